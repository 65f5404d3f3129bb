Imports System.IO
Imports ixsanor

''' <summary>
''' Opens a Print_Window on the text file named on the command line: a .rtf file as rich text,
''' any other as plain text in a fixed-width font.
''' </summary>
Module Program
   <STAThread>
   Sub Main(ByVal Args() As String)
      Dim rtbText As New RichTextBox With {.Font = New Font("Courier New", 10)}
      If Args(0).EndsWith(".rtf") Then
         rtbText.LoadFile(Args(0), RichTextBoxStreamType.RichText)
      Else
         rtbText.Text = File.ReadAllText(Args(0))
      End If
      Dim prnt_window As New Print_Window With {.TitleText = Path.GetFileName(Args(0)), .DocumentName = Path.GetFileName(Args(0))}
      prnt_window.Go(New C_Print_Source(rtbText))
      Console.WriteLine("Tooltips active: " & prnt_window.TooltipsActive)
   End Sub
End Module
