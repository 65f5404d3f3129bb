Imports System.Text

Namespace belneza_stringbuilder
   ''' <summary>
   ''' Builds a text piece by piece. FullText reads all that was appended since the last Clear.
   ''' </summary>
   Public Class C_StringBuilder
#Region " Declarations "
      Private moText As New StringBuilder
#End Region
#Region " Methods "
      Public Sub AppendString(ByVal Text As String)
         moText.Append(Text)
      End Sub
      ''' <summary>
      ''' Appends Text filled out with PadCharacter to Width characters, so that every value of a
      ''' column takes the same width and the next column starts at the same place. PadOnLeft
      ''' right-aligns the text; SpaceAfter adds one space between this column and the next. A text
      ''' longer than Width is appended whole.
      ''' </summary>
      Public Sub AppendPadded( _
             ByVal Text As String, _
             ByVal Width As Integer, _
             ByVal PadCharacter As String, _
             ByVal PadOnLeft As Boolean, _
             ByVal SpaceAfter As Boolean _
          )
         If PadOnLeft Then
            moText.Append(Text.PadLeft(Width, CChar(PadCharacter)))
         Else
            moText.Append(Text.PadRight(Width, CChar(PadCharacter)))
         End If
         If SpaceAfter Then moText.Append(" ")
      End Sub
      Public Sub Clear()
         moText.Length = 0
      End Sub
#End Region
#Region " Properties "
      Public ReadOnly Property FullText() As String
         Get
            Return moText.ToString
         End Get
      End Property
#End Region
   End Class
End Namespace
