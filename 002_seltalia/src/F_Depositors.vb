''' <summary>
''' Dialog for entering or editing one depositor's name, account type, account number and address. A
''' caller may set Depositor before showing it, and the Shown handler copies those values into the
''' fields. OK checks the required fields, replaces Depositor with a new object built from the
''' fields, sets DialogResult to OK and closes, so the caller reads Depositor afterwards.
''' </summary>
Public Class F_Depositors

  ''' <summary>
  ''' Nothing means the form opens with blank fields.
  ''' </summary>
  Private moDepositor As BLL_Depositor = Nothing

#Region "Events"
  Private Sub F_Depositors_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    'let ctl-t toggle tooltips on or off
    If e.Control And e.KeyCode = Keys.T Then
      tlpToolTips.Active = Not tlpToolTips.Active
      e.Handled = True
    ElseIf e.KeyCode = Keys.F1 Then
      Dim oHelp As New C_VB6_Interop
      oHelp.ShowHelp("deposit slip.htm")
    End If
  End Sub

  Private Sub F_Depositors_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
    'populate fields with existing data if necessary
    If moDepositor IsNot Nothing Then
      With moDepositor
        txtName.Text = .Name
        txtAccountNumber.Text = .AccountNumber
        ' Any other AccountType value leaves the radio buttons in their designer state.
        Select Case .AccountType
          Case AccountType.Checking
            rdoChecking.Checked = True
          Case AccountType.Savings
            rdoSavings.Checked = True
        End Select
        txtAddress.Text = .Address
      End With
    End If
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Only name and account number are required, so the address may be empty.
    If txtName.TextLength <= 0 Then
      DisplayOops("A Name is required", False, "Oops!")
      txtName.Focus()
      Exit Sub
    ElseIf txtAccountNumber.TextLength <= 0 Then
      DisplayOops("An Account Number is required", False, "Oops!")
      txtAccountNumber.Focus()
      Exit Sub
    End If

    ' A new object is built instead of editing the one passed in, so the caller's original object
    ' is never changed by this form.
    moDepositor = New BLL_Depositor
    With moDepositor
      .Name = txtName.Text
      ' Savings is chosen whenever Checking is not checked.
      If rdoChecking.Checked Then
        .AccountType = AccountType.Checking
      Else
        .AccountType = AccountType.Savings
      End If
      .AccountNumber = txtAccountNumber.Text
      ' AddressArray splits on CrLf, while under Mono a typed line ends in LF alone.
      .Address = String.Join(vbCrLf, txtAddress.Lines).Trim
    End With

    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

  ''' <summary>
  ''' Cancel leaves moDepositor untouched, so a depositor set before showing is still returned.
  ''' </summary>
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub
#End Region

#Region "Properties"
  Public Property Depositor() As BLL_Depositor
    Get
      Depositor = moDepositor
    End Get
    Set(ByVal Value As BLL_Depositor)
      moDepositor = Value
    End Set
  End Property

  ''' <summary>
  ''' Exposes the same flag that Ctrl+T toggles.
  ''' </summary>
  Public Property TooltipsActive() As Boolean
    Get
      TooltipsActive = tlpToolTips.Active
    End Get
    Set(ByVal Value As Boolean)
      tlpToolTips.Active = Value
    End Set
  End Property
#End Region

End Class
