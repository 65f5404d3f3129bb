''' <summary>
''' What the forms of this part share: the account types, the message for a refused input, and
''' the wait cursor.
''' </summary>
Public Module M_Common
#Region " Enums "
   ''' <summary>
   ''' Stored in the depositors file as its integer value.
   ''' </summary>
   Public Enum AccountType
      Checking
      Savings
   End Enum
#End Region
#Region " Methods "
   ''' <summary>
   ''' Tells the user why an input was refused. Critical shows the error icon instead of the
   ''' warning one.
   ''' </summary>
   Public Sub DisplayOops(ByVal Message As String, ByVal Critical As Boolean, ByVal Title As String)
      Dim micIcon As MessageBoxIcon = MessageBoxIcon.Exclamation
      If Critical Then micIcon = MessageBoxIcon.Error
      MessageBox.Show(Message, Title, MessageBoxButtons.OK, micIcon)
   End Sub
   Public Sub TurnOnHourglass()
      Cursor.Current = Cursors.WaitCursor
   End Sub
   Public Sub TurnOnArrow()
      Cursor.Current = Cursors.Default
   End Sub
#End Region
End Module
