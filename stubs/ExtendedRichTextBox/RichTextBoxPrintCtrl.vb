' STAND-IN: a small replacement for the outside RichTextBoxPrintCtrl control, which is not to be
' had here. It keeps only what Print_Window calls: a RichTextBox that prints its text a page at a
' time. It draws with the page's Graphics, so it works under Mono; each line is drawn in the font
' of its first character, and a line too wide for the margins is cut at the right margin. Lines
' are placed in hundredths of an inch, the unit of the margins, so the printer and the preview
' break the pages on the same lines.
Imports System.Drawing.Printing

''' <summary>
''' A RichTextBox that prints its own text.
''' </summary>
Public Class RichTextBoxPrintCtrl
   Inherits RichTextBox

   ''' <summary>
   ''' Draws the text from charFrom on one page, inside e.MarginBounds, and returns the index of the
   ''' first character that did not fit, or charTo when all of it did.
   ''' </summary>
   Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
      Dim rBounds As Rectangle = e.MarginBounds
      Dim sngTop As Single = rBounds.Top
      Dim iSaveStart As Integer = SelectionStart
      ' Put back at the end. Under Mono, SelectionLength counts a line break selected with the mouse
      ' twice; SelectedText counts it once, as Select does.
      Dim iSaveLength As Integer = SelectedText.Length
      Dim tText As String = Text.Replace(vbCrLf, vbLf)
      e.Graphics.SetClip(rBounds)
      Dim iNext As Integer = charFrom
      Do While iNext < charTo
         Dim iLineEnd As Integer = tText.IndexOf(vbLf, iNext)
         If iLineEnd < 0 OrElse iLineEnd > charTo Then iLineEnd = charTo
         Dim tLine As String = tText.Substring(iNext, iLineEnd - iNext).TrimEnd(CChar(vbCr))
         [Select](iNext, 0)
         Dim fntLine As Font = If(SelectionFont, Font)
         ' At 100 dots an inch the height is in hundredths of an inch, on every page's Graphics.
         Dim sngHeight As Single = fntLine.GetHeight(100)
         ' A line that does not fit goes to the next page, unless it is the first of this one.
         If sngTop + sngHeight > rBounds.Bottom AndAlso sngTop > rBounds.Top Then Exit Do
         ' On Mono's printer page, the Graphics at the printer's resolution, DrawString leaves the
         ' page's unit out: its point is in points, and a font's size in pixels at 96 dots an inch
         ' is taken as points. Only its transform's offset keeps the page's unit. So the line is
         ' moved into place by the transform and, on the printer, drawn at 72/96 of that size.
         Dim gsState As Drawing2D.GraphicsState = e.Graphics.Save()
         e.Graphics.TranslateTransform(rBounds.Left, sngTop)
         If e.Graphics.DpiX = e.PageSettings.PrinterResolution.X Then e.Graphics.ScaleTransform(0.75F, 0.75F)
         e.Graphics.DrawString(tLine, fntLine, Brushes.Black, 0, 0)
         e.Graphics.Restore(gsState)
         sngTop += sngHeight
         iNext = Math.Min(iLineEnd + 1, charTo)
      Loop
      [Select](iSaveStart, iSaveLength)
      Return iNext
   End Function
End Class
