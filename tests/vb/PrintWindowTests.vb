Imports System.Drawing.Printing
Imports System.IO
Imports ixsanor

Public Class PrintWindowTests
   Private Function Document(ByVal Lines As Integer) As RichTextBox
      Dim rtbDocument As New RichTextBox With {.Font = New Font("Courier New", 10)}
      rtbDocument.Text = String.Join(vbLf, Enumerable.Range(1, Lines).Select(Function(i) "Line " & i))
      Return rtbDocument
   End Function

   <Fact>
   Public Sub ShowsARichTextSourceReadOnly()
      Dim rtbSource As RichTextBox = Document(3)
      rtbSource.Select(0, 4)
      rtbSource.SelectionFont = New Font("Courier New", 10, FontStyle.Bold)
      Dim prnt_window As New Print_Window With {.TitleText = "Three lines"}
      Drive(Sub() prnt_window.Go(New C_Print_Source(rtbSource)),
            OnForm(Of Print_Window)(
               Sub(f)
                  TypeCharacter(f.rtbText, "x"c)
                  Assert.Equal(rtbSource.Text, f.rtbText.Text.TrimEnd(CChar(vbLf)))
                  f.rtbText.Select(0, 0)
                  Assert.True(f.rtbText.SelectionFont.Bold)
                  Assert.Equal("Three lines", f.Text)
                  f.Close()
               End Sub))
   End Sub

   <Fact>
   Public Sub ShowsAListSourceOneItemALineInTheListsFont()
      Dim lbxSource As New ListBox With {.Font = New Font("Courier New", 8)}
      lbxSource.Items.AddRange(New Object() {"one", "two"})
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(lbxSource)),
            OnForm(Of Print_Window)(
               Sub(f)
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
                  AddHandler f._printDocument.PrintPage, Sub(s, e) iPages += 1
                  Click(f.Preview)
               End Sub),
            OnForm(Of PrintPreviewDialog)(AddressOf CloseIt),
            OnForm(Of Print_Window)(AddressOf CloseIt))
      Assert.True(iPages >= 3, iPages & " pages")
   End Sub

   <Fact>
   Public Sub PrintWritesThePagesToThePrinter()
      Dim tFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
      Dim dtStart As Date = Now.AddSeconds(-1)
      Dim iPages As Integer = 0
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(150))),
            OnForm(Of Print_Window)(
               Sub(f)
                  AddHandler f._printDocument.PrintPage, Sub(s, e) iPages += 1
                  Click(f.btnPrint)
               End Sub),
            OnDialog("Print", Sub(d) ClickButton(d, "OK")),
            WaitUntil(Function() Directory.Exists(tFolder) AndAlso Directory.GetFiles(tFolder, "*.pdf").Any(Function(p) File.GetLastWriteTime(p) >= dtStart)),
            OnForm(Of Print_Window)(AddressOf CloseIt))
      Assert.True(iPages >= 3, iPages & " pages")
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
                  Controls(Of Control)(d).First(Function(c) c.Name = "textbox_left").Text = "50"
                  Controls(Of RadioButton)(d).First(Function(c) c.Name = "radio_landscape").Checked = True
                  ClickButton(d, "OK")
               End Sub),
            OnForm(Of Print_Window)(
               Sub(f)
                  AddHandler f._printDocument.PrintPage,
                     Sub(s, e)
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
      Assert.Equal(rtbSource.Text, File.ReadAllText(Path.Combine(tFolder, "doc.txt")).TrimEnd())
   End Sub

   ''' <summary>
   ''' Types the file name into Mono's save dialog and presses Save.
   ''' </summary>
   Private Sub SaveAs(ByVal Dialog As Form, ByVal FileName As String)
      Controls(Of ComboBox)(Dialog).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Items.Count = 0).Text = FileName
      ClickButton(Dialog, "Save")
   End Sub

   <Fact>
   Public Sub CtrlTTogglesTheTooltips()
      Dim prnt_window As New Print_Window
      Drive(Sub() prnt_window.Go(New C_Print_Source(Document(1))),
            OnForm(Of Print_Window)(
               Sub(f)
                  PressKey(f, Keys.Control Or Keys.T)
                  Assert.False(f.tlpToolTips.Active)
                  f.Close()
               End Sub))
      Assert.False(prnt_window.TooltipsActive)
   End Sub

   <Fact>
   Public Sub MarginsKeepTheirRanges()
      Dim prnt_window As New Print_Window With {.LeftMargin = -1, .RightMargin = 30, .TopMargin = -30, .BottomMargin = 1.25}
      Assert.Equal(0, prnt_window.LeftMargin)
      Assert.Equal(22, prnt_window.RightMargin)
      Assert.Equal(-22, prnt_window.TopMargin)
      Assert.Equal(1.25, prnt_window.BottomMargin)
   End Sub
End Class
