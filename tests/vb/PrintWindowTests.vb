Imports System.Drawing.Printing
Imports System.IO
Imports ixsanor

Public Class PrintWindowTests
   ''' <summary>
   ''' Lines of 70 characters of 10-pt Courier: 420 points, which fit between 1-inch margins on
   ''' Letter and on A4.
   ''' </summary>
   Private Function Document(ByVal Lines As Integer) As RichTextBox
      ' Courier New is monospaced, so every DocumentLine is the same 420-point width. That lets
      ' the print tests check that no line wraps or gets clipped.
      Dim rtbDocument As New RichTextBox With {.Font = New Font("Courier New", 10)}
      rtbDocument.Text = String.Join(vbLf, Enumerable.Range(1, Lines).Select(Function(i) DocumentLine(i)))
      Return rtbDocument
   End Function

   Private Function DocumentLine(ByVal Number As Integer) As String
      Return "Line " & Number.ToString("000") & ": " & New String("-"c, 52) & " end " & Number.ToString("000")
   End Function

   ''' <summary>
   ''' What a command prints, such as pdftotext or lpstat.
   ''' </summary>
   Private Function Run(ByVal Command As String, ByVal Arguments As String) As String
      ' RedirectStandardOutput only works with UseShellExecute set to False.
      Dim prcRun As Process = Process.Start(New ProcessStartInfo(Command, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
      ' The output is read to the end before WaitForExit. Otherwise a command that fills the pipe
      ' buffer would block, and the wait would never return.
      Dim tOutput As String = prcRun.StandardOutput.ReadToEnd()
      prcRun.WaitForExit()
      Return tOutput
   End Function

   ''' <summary>
   ''' The number of the newest job that the PDF printer has taken.
   ''' </summary>
   Private Function LastJob() As Integer
      ' Only lines starting "PDF-" count. The job number is the text between those 4 characters
      ' and the first space, so "PDF-12 ..." gives Substring(4, 2) = "12". DefaultIfEmpty(0) makes
      ' an empty queue history return 0 instead of Max throwing.
      Return Run("lpstat", "-W all -o PDF").Split(CChar(vbLf)).Where(Function(l) l.StartsWith("PDF-")).Select(Function(l) CInt(l.Substring(4, l.IndexOf(" "c) - 4))).DefaultIfEmpty(0).Max()
   End Function

   ''' <summary>
   ''' Prints Source from a new Print_Window to the PDF printer, and gives the PDF once it is whole.
   ''' BeforePrint acts on the window before Print is clicked.
   ''' </summary>
   Private Function PrintedPdf(ByVal Source As RichTextBox, Optional ByVal BeforePrint As Action(Of Print_Window) = Nothing) As String
      ' The test looks for the printed file in a "PDF" folder under the user's profile.
      Dim tFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
      ' Start time minus one second, so a file stamped within the same coarse timestamp second as
      ' the start is still counted as new.
      Dim dtStart As Date = Now.AddSeconds(-1)
      ' The newest job number before printing lets the wait tell when this print has reached the
      ' printer.
      Dim iJob As Integer = LastJob()
      Dim tPdf As String = Nothing
      Dim prnt_window As New Print_Window
      ' Go runs first and shows the window. The later steps are given in the order the forms and
      ' dialogs are expected to appear: the window, the Print dialog, the wait for the PDF, then
      ' the window again to close it.
      Drive(Sub() prnt_window.Go(New C_Print_Source(Source)),
            OnForm(Of Print_Window)(
               Sub(f)
                  ' BeforePrint runs before Print is clicked, so settings it changes, such as the
                  ' print range, apply to this job.
                  If BeforePrint IsNot Nothing Then BeforePrint(f)
                  Click(f.btnPrint)
               End Sub),
            OnDialog("Print", Sub(d) ClickButton(d, "OK")),
            WaitUntil(Function()
                         ' Each poll reassigns tPdf, so the function returns the file from the
                         ' last poll. If the folder does not exist yet, the result is Nothing
                         ' rather than an exception.
                         tPdf = If(Directory.Exists(tFolder), Directory.GetFiles(tFolder, "*.pdf").FirstOrDefault(Function(p) File.GetLastWriteTime(p) >= dtStart), Nothing)
                         ' Once the printer has taken this job and has no job left, the PDF is whole.
                         Return tPdf IsNot Nothing AndAlso LastJob() > iJob AndAlso Run("lpstat", "-o PDF") = ""
                      End Function),
            OnForm(Of Print_Window)(AddressOf CloseIt))
      ' This is the PDF seen on the final poll, the one where the printer had taken a newer job
      ' and its queue was empty.
      Return tPdf
   End Function

   ''' <summary>
   ''' A step that finds the open preview showing at least 3 pages, and no new job at the printer.
   ''' </summary>
   Private Function PreviewShowsPagesAndPrintsNothing(ByVal Job As Func(Of Integer)) As Func(Of Boolean)
      Return OnForm(Of PrintPreviewDialog)(
         Sub(d)
            ' Reads the non-public "page_infos" field of the preview control by reflection. It is
            ' Nothing until the preview has rendered pages.
            Dim apiPages As Array = CType(GetType(PrintPreviewControl).GetField("page_infos", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d.PrintPreviewControl), Array)
            Assert.True(apiPages IsNot Nothing AndAlso apiPages.Length >= 3, "The preview shows too few pages")
            ' Job is a function, so it is evaluated when this step runs, not when the step is
            ' built. Callers can advance their expected job number between steps.
            Assert.Equal(Job(), LastJob())
            ' Closing the preview lets the next step find the Print_Window again.
            d.Close()
         End Sub)
   End Function

   <Fact>
   Public Sub ShowsARichTextSourceReadOnly()
      Dim rtbSource As RichTextBox = Document(3)
      rtbSource.Select(0, 4)
      ' Only the first 4 characters, "Line", are bold. The check below shows that formatting, not
      ' just text, reaches the window.
      rtbSource.SelectionFont = New Font("Courier New", 10, FontStyle.Bold)
      Dim prnt_window As New Print_Window With {.TitleText = "Three lines"}
      Drive(Sub() prnt_window.Go(New C_Print_Source(rtbSource)),
            OnForm(Of Print_Window)(
               Sub(f)
                  ' Typing into the window's text box must leave its text unchanged, which is what
                  ' read-only means here.
                  TypeCharacter(f.rtbText, "x"c)
                  ' The window's text may end with extra line feeds, so they are trimmed before
                  ' comparing.
                  Assert.Equal(rtbSource.Text, f.rtbText.Text.TrimEnd(CChar(vbLf)))
                  ' With the caret at position 0, SelectionFont reports the font of the first
                  ' characters, which were made bold in the source.
                  f.rtbText.Select(0, 0)
                  Assert.True(f.rtbText.SelectionFont.Bold)
                  Assert.Equal("Three lines", f.Text)
                  f.Close()
               End Sub))
   End Sub

   <Fact>
   Public Sub ShowsAListSourceOneItemALineInTheListsFont()
      ' An 8-point font differs from the 10-point default used elsewhere, so the font check below
      ' means something.
      Dim lbxSource As New ListBox With {.Font = New Font("Courier New", 8)}
      lbxSource.Items.AddRange(New Object() {"one", "two"})
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(lbxSource)),
            OnForm(Of Print_Window)(
               Sub(f)
                  ' Only the first two lines are compared, so a trailing empty line does not
                  ' matter.
                  Assert.Equal({"one", "two"}, f.rtbText.Lines.Take(2))
                  Assert.Equal(lbxSource.Font.Name, f.rtbText.Font.Name)
                  f.Close()
               End Sub))
   End Sub

   <Fact>
   Public Sub PreviewShowsEveryPage()
      Dim iPages As Integer = 0
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(150))),
            OnForm(Of Print_Window)(
               Sub(f)
                  ' The handler is added after Go, so it counts the pages that the preview
                  ' renders.
                  AddHandler f._printDocument.PrintPage, Sub(s, e) iPages += 1
                  Click(f.Preview)
               End Sub),
            OnForm(Of PrintPreviewDialog)(AddressOf CloseIt),
            OnForm(Of Print_Window)(AddressOf CloseIt))
      ' 150 lines fill more than two Letter pages of 648 points between the margins whenever a
      ' line takes over 8.64 points (2 × 648 / 150). A 10-point font does, so at least 3 pages are
      ' expected.
      Assert.True(iPages >= 3, iPages & " pages")
   End Sub

   <Fact>
   Public Sub PrintWritesEveryLineWholeWithinTheMargins()
      Dim tPdf As String = PrintedPdf(Document(150))
      ' pdftotext ends each page with a form feed, so the text is split on form feeds as well as
      ' line feeds. Lines are trimmed because -layout keeps indentation.
      Dim atrPrinted() As String = Run("pdftotext", "-layout """ & tPdf & """ -").Split({vbLf, vbFormFeed}, StringSplitOptions.None).Select(Function(l) l.Trim()).ToArray()
      For iX As Integer = 1 To 150
         ' Each DocumentLine must appear whole on one printed line.
         Assert.Contains(DocumentLine(iX), atrPrinted)
      Next
      ' The first word stands 1 inch, 72 points, from the top and left edges of the page, and no word
      ' runs past the right margin, 1 inch from the right edge.
      Dim tWords As String = Run("pdftotext", "-bbox """ & tPdf & """ -")
      ' The first <word> element in the -bbox output gives the left and top of the first word on
      ' the first page.
      Dim mtcFirstWord As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(tWords, "<word xMin=""([0-9.]+)"" yMin=""([0-9.]+)""")
      Assert.InRange(CDbl(mtcFirstWord.Groups(1).Value), 69, 75)
      Assert.InRange(CDbl(mtcFirstWord.Groups(2).Value), 69, 75)
      ' The right margin is the page width minus 72 points.
      Dim dRightMargin As Double = CDbl(Text.RegularExpressions.Regex.Match(tWords, "<page width=""([0-9.]+)""").Groups(1).Value) - 72
      ' The rightmost end of any word may exceed the margin by at most 3 points.
      Assert.InRange(Text.RegularExpressions.Regex.Matches(tWords, "xMax=""([0-9.]+)""").Cast(Of Text.RegularExpressions.Match)().Max(Function(m) CDbl(m.Groups(1).Value)), 0, dRightMargin + 3)
   End Sub

   <Fact>
   Public Sub EachWindowOfARunPrintsOnThePrintersDefaultPaper()
      ' 78 characters of 10-pt Courier, as a row of the deposit slip: 468 points, the width between
      ' 1-inch margins on Letter.
      Dim rtbRow As New RichTextBox With {.Font = New Font("Courier New", 10), .Text = "Row " & New String("-"c, 70) & " end"}
      ' Two windows in a row each print one PDF, so a paper setting left over from the first
      ' window would show in the second.
      For iWindow As Integer = 1 To 2
         Dim tPdf As String = PrintedPdf(rtbRow)
         ' pdfinfo reports the page size. 612 × 792 points is Letter.
         Assert.Contains("612 x 792 pts (letter)", Run("pdfinfo", """" & tPdf & """"))
         ' The 78-character row is 78 × 6 = 468 points, exactly the width between the margins. It
         ' must still print on one line.
         Assert.Contains(rtbRow.Text, Run("pdftotext", "-layout """ & tPdf & """ -"))
      Next
   End Sub

   ''' <summary>
   ''' The numbers of the document's lines in a PDF, in the order printed.
   ''' </summary>
   Private Function PrintedLines(ByVal Pdf As String) As Integer()
      ' Only the "Line NNN:" at the start of each line matches, not the number after "end", so
      ' each printed line is counted once.
      Return Text.RegularExpressions.Regex.Matches(Run("pdftotext", "-layout """ & Pdf & """ -"), "Line (\d{3}):").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) CInt(m.Groups(1).Value)).ToArray()
   End Function

   ''' <summary>
   ''' The range chosen in the print dialog: pages 2 to 3 of 5 print two pages' lines from where page 2
   ''' starts, and a selection prints only its lines. The preview still shows every page.
   ''' </summary>
   <Fact>
   Public Sub PrintsTheChosenPagesOrTheSelection()
      Dim ChoosePages As Action(Of Print_Window) =
         Sub(f)
            f._printDocument.PrinterSettings.PrintRange = PrintRange.SomePages
            f._printDocument.PrinterSettings.FromPage = 2
            f._printDocument.PrinterSettings.ToPage = 3
         End Sub
      ' 250 lines make about 5 pages, so pages 2 and 3 are in the middle of the document.
      Dim tPdf As String = PrintedPdf(Document(250), ChoosePages)
      ' pdfinfo must report exactly 2 pages.
      Assert.Matches("Pages: +2\n", Run("pdfinfo", """" & tPdf & """"))
      Dim aiPrinted() As Integer = PrintedLines(tPdf)
      ' The printed line numbers must form one unbroken run.
      Assert.Equal(Enumerable.Range(aiPrinted(0), aiPrinted.Length), aiPrinted)
      Assert.Equal(2 * (aiPrinted(0) - 1), aiPrinted.Length)

      tPdf = PrintedPdf(Document(150),
                        Sub(f)
                           f.rtbText.Select(f.rtbText.GetFirstCharIndexFromLine(2), f.rtbText.GetFirstCharIndexFromLine(5) - f.rtbText.GetFirstCharIndexFromLine(2))
                           f._printDocument.PrinterSettings.PrintRange = PrintRange.Selection
                        End Sub)
      Assert.Equal({3, 4, 5}, PrintedLines(tPdf))

      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(150))),
            OnForm(Of Print_Window)(
               Sub(f)
                  ChoosePages(f)
                  Click(f.Preview)
               End Sub),
            PreviewShowsPagesAndPrintsNothing(Function() LastJob()),
            OnForm(Of Print_Window)(AddressOf CloseIt))
   End Sub

   <Fact>
   Public Sub PreviewAndPrintEachDoTheirOwnJobInAnyOrder()
      Dim iJob As Integer = LastJob()
      ' Preview, then Print: after the print, exactly one new job.
      Dim PreviewThenPrint As Func(Of Func(Of Boolean)()) =
         Function() {OnForm(Of Print_Window)(Sub(f) Click(f.Preview)),
                     PreviewShowsPagesAndPrintsNothing(Function() iJob),
                     OnForm(Of Print_Window)(Sub(f) Click(f.btnPrint)),
                     OnDialog("Print", Sub(d) ClickButton(d, "OK")),
                     WaitUntil(Function()
                                  ' Returning False keeps the wait going until the print job
                                  ' appears.
                                  If LastJob() = iJob Then Return False
                                  ' Exactly one new job is allowed for one click on Print.
                                  Assert.Equal(iJob + 1, LastJob())
                                  ' Advancing iJob means the second round's preview check and wait
                                  ' expect the job number after this print.
                                  iJob += 1
                                  Return True
                               End Function)}
      Dim prnt_window As New Print_Window
      ' PreviewThenPrint is called twice to build two separate step arrays. On one window, a
      ' preview follows a print and a print follows a preview.
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(150))),
            PreviewThenPrint().Concat(PreviewThenPrint()).Concat({OnForm(Of Print_Window)(AddressOf CloseIt)}).ToArray())
   End Sub

   <Fact>
   Public Sub PageSetupMarginsAndOrientationReachThePage()
      Dim pgsPrinted As PageSettings = Nothing
      Dim rMargins As Rectangle = Rectangle.Empty
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(3))),
            OnForm(Of Print_Window)(Sub(f) Click(f.btnPageSetup)),
            OnDialog("Page Setup",
               Sub(d)
                  ' The dialog's controls are found by their internal names. Entering "50" in the
                  ' left box sets a 50-millimetre margin.
                  Controls(Of Control)(d).First(Function(c) c.Name = "textbox_left").Text = "50"
                  Controls(Of RadioButton)(d).First(Function(c) c.Name = "radio_landscape").Checked = True
                  ClickButton(d, "OK")
               End Sub),
            OnForm(Of Print_Window)(
               Sub(f)
                  AddHandler f._printDocument.PrintPage,
                     Sub(s, e)
                        ' The last page printed in the preview leaves its settings and margin
                        ' bounds here for the asserts below.
                        pgsPrinted = e.PageSettings
                        rMargins = e.MarginBounds
                     End Sub
                  Click(f.Preview)
               End Sub),
            OnForm(Of PrintPreviewDialog)(AddressOf CloseIt),
            OnForm(Of Print_Window)(AddressOf CloseIt))
      Assert.True(pgsPrinted.Landscape)
      ' 50 millimetres are 197 hundredths of an inch.
      Assert.InRange(rMargins.Left, 195, 199)
   End Sub

   <Fact>
   Public Sub SaveWritesRichTextOrPlainText()
      ' A random folder name keeps the saved files separate from other runs.
      Dim tFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
      Directory.CreateDirectory(tFolder)
      Dim rtbSource As RichTextBox = Document(2)
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(rtbSource)),
            OnForm(Of Print_Window)(Sub(f) Click(f.btnSave)),
            OnDialog("Save Print Document", Sub(d) SaveAs(d, Path.Combine(tFolder, "doc.rtf"))),
            OnForm(Of Print_Window)(Sub(f) Click(f.btnSave)),
            OnDialog("Save Print Document", Sub(d) SaveAs(d, Path.Combine(tFolder, "doc.txt"))),
            OnForm(Of Print_Window)(AddressOf CloseIt))
      Assert.StartsWith("{\rtf", File.ReadAllText(Path.Combine(tFolder, "doc.rtf")))
      ' Trailing whitespace and line breaks are trimmed before comparing with the source text.
      Assert.Equal(rtbSource.Text, File.ReadAllText(Path.Combine(tFolder, "doc.txt")).TrimEnd())
   End Sub

   ''' <summary>
   ''' Types the file name into Mono's save dialog and presses Save.
   ''' </summary>
   Private Sub SaveAs(ByVal Dialog As Form, ByVal FileName As String)
      ' The file-name box is taken to be the combo box of exactly the ComboBox type that has no
      ' items. Derived types and combo boxes with items are skipped.
      Controls(Of ComboBox)(Dialog).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Items.Count = 0).Text = FileName
      ClickButton(Dialog, "Save")
   End Sub

   <Fact>
   Public Sub CtrlTTogglesTheTooltips()
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(1))),
            OnForm(Of Print_Window)(
               Sub(f)
                  ' Ctrl+T must switch the window's tooltips off.
                  PressKey(f, Keys.Control Or Keys.T)
                  Assert.False(f.tlpToolTips.Active)
                  f.Close()
               End Sub))
      ' The setting is still readable from the Print_Window object after its form is closed.
      Assert.False(prnt_window.TooltipsActive)
   End Sub

   <Fact>
   Public Sub MarginsKeepTheirRanges()
      ' The setters clamp their values: −1 and −30 become 0, 30 becomes 22, and 1.25 is kept.
      Dim prnt_window As New Print_Window With {.LeftMargin = -1, .RightMargin = 30, .TopMargin = -30, .BottomMargin = 1.25}
      Assert.Equal(0, prnt_window.LeftMargin)
      Assert.Equal(22, prnt_window.RightMargin)
      Assert.Equal(0, prnt_window.TopMargin)
      ' A second window shows that a negative bottom margin is also raised to 0.
      Assert.Equal(0, New Print_Window With {.BottomMargin = -1}.BottomMargin)
      Assert.Equal(1.25, prnt_window.BottomMargin)
   End Sub
End Class
