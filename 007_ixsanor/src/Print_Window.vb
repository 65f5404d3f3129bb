Imports System.Drawing.Printing

Public Class Print_Window

    ''' <summary>
    ''' Index of the next character to print. It is shared between BeginPrint and PrintPage.
    ''' </summary>
    Private _checkPrint As Integer
    ''' <summary>
    ''' The character index where the job ends, the pages it has laid out so far, and the range
    ''' chosen in the print dialog. All three are set in BeginPrint.
    ''' </summary>
    Private _endPrint As Integer
    Private _pagesPrinted As Integer
    Private _printRange As PrintRange
    Private _lastSavePath As String = ""
    ''' <summary>
    ''' Used when the window is shown without Go, so the text-loading step still has a source to
    ''' read.
    ''' </summary>
    Private _printSource As New C_Print_Source
    Private _tooltipsActive As Boolean = True

    Friend WithEvents _printDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents _printSetupDialog As System.Windows.Forms.PageSetupDialog
    Friend WithEvents _printPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents _printDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog

#Region " Print Document and Dialog Events "

    'the print windows events
    Private Sub Print_Window_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Takes effect only when set before the window loads.
        btnSave.Visible = _showSave
    End Sub

    Private Sub Print_Window_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The print objects are created and the text is loaded only once the window is on screen.
        ' Until then the "please wait" label stays visible. The toolbar buttons depend on the
        ' objects created here.
        InitializeWindow()
        ' Applies the Ctrl+T state, or the value set through TooltipsActive, once the window is
        ' shown.
        tlpToolTips.Active = _tooltipsActive
    End Sub

    'Perform actions depending on which button was clicked.
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A new dialog is created for each save, so only _lastSavePath carries over between saves.
        _saveFileDialog = New SaveFileDialog
        With _saveFileDialog
            .AddExtension = True
            .CheckFileExists = False
            .CheckPathExists = True
            .Filter = "Richtext (*.rtf)|*.rtf|Text (*.txt)|*.txt"
            .FilterIndex = 0
            .InitialDirectory = _lastSavePath
            .OverwritePrompt = True
            .RestoreDirectory = True
            .ShowHelp = False
            .SupportMultiDottedExtensions = True
            .Title = "Save Print Document"
            .ValidateNames = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The extension test is case-sensitive. Any name not ending in lower-case ".rtf",
                ' including ".RTF", is written as plain text.
                If .FileName.EndsWith(".rtf") Then
                    rtbText.SaveFile(.FileName, RichTextBoxStreamType.RichText)
                Else
                    rtbText.SaveFile(.FileName, RichTextBoxStreamType.PlainText)
                End If
                _lastSavePath = IO.Path.GetDirectoryName(.FileName)
            End If
            .Dispose()
        End With

        rtbText.Focus()
    End Sub

    Private Sub btnPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetup.Click
        With _printSetupDialog
            Select Case .ShowDialog
                Case Windows.Forms.DialogResult.OK
                ' Copies the user's choices back into the document so that Preview and Print both
                ' use them. On Cancel the earlier settings stay.
                _printDocument.DefaultPageSettings = .PageSettings
                _printDocument.PrinterSettings = .PrinterSettings
            End Select
        End With
        rtbText.Focus()
    End Sub

    Private Sub Preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Preview.Click
        _printDocument.DocumentName = _documentName
        ' Each job starts from a plain print controller: under Mono the preview and the print
        ' dialog each keep the one that the other left on the document.
        _printDocument.PrintController = New StandardPrintController
        With _printPreviewDialog
            ' Opens the preview maximized so a full page fits on screen.
            .WindowState = FormWindowState.Maximized
            .ShowDialog()
        End With
        rtbText.Focus()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        'Give printDocument a value and show the print dialog.
        _printDocument.DocumentName = _documentName
        _printDialog.Document = _printDocument
        _printDocument.PrintController = New StandardPrintController
        ' Prints only when the user confirms the dialog. Cancel prints nothing.
        If _printDialog.ShowDialog = Windows.Forms.DialogResult.OK Then _printDocument.Print()
        rtbText.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

#Region " RTB Events "

    ' rtbText events
    Private Sub rtbText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbText.KeyDown
        ' Marking every key as handled keeps the text read-only. Because KeyPreview is on, the
        ' form's KeyDown still sees Ctrl+T before this handler runs.
        e.Handled = True
    End Sub

    Private Sub rtbText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbText.KeyPress
        ' Also swallows typed characters that KeyDown alone does not stop.
        e.Handled = True
    End Sub

#End Region

#Region " Print Doc Events "

    Private Sub _printDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _printDocument.BeginPrint
        ' Resets the character position at the start of every job. Preview and Print run separate
        ' jobs on the same document, so without this reset a print after a preview would start
        ' where the preview ended.
        _checkPrint = 0
        _endPrint = rtbText.TextLength
        _pagesPrinted = 0
        ' The range chosen in the print dialog applies to a print. The preview shows every page.
        _printRange = PrintRange.AllPages
        If Not _printDocument.PrintController.IsPreview Then _printRange = _printDocument.PrinterSettings.PrintRange
        If _printRange = PrintRange.Selection Then
            _checkPrint = rtbText.SelectionStart
            ' SelectedText counts each line break once, as Text does. Under Mono, SelectionLength
            ' counts a line break selected with the mouse twice.
            _endPrint = rtbText.SelectionStart + rtbText.SelectedText.Length
        End If
    End Sub
    ''' <summary>
    ''' Prints one page starting at character index _checkPrint. RichTextBoxPrintCtrl.Print returns
    ''' the index of the first character that did not fit, and the next PrintPage call continues
    ''' from there. Pages are requested until every character up to _endPrint has been printed, or
    ''' until the last page of a range of pages.
    ''' </summary>
    Private Sub _printDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _printDocument.PrintPage

        ' For a range of pages, the pages before FromPage are laid out on a scratch page, which
        ' finds the character where FromPage starts.
        If _printRange = PrintRange.SomePages Then
            Using bmpScratch As New Bitmap(1, 1), grScratch As Graphics = Graphics.FromImage(bmpScratch)
                Do While _pagesPrinted < _printDocument.PrinterSettings.FromPage - 1 AndAlso _checkPrint < _endPrint
                    _checkPrint = rtbText.Print(_checkPrint, _endPrint, New PrintPageEventArgs(grScratch, e.MarginBounds, e.PageBounds, e.PageSettings))
                    _pagesPrinted += 1
                Loop
            End Using
        End If

        'Use the Print method in the RichTextBoxPrintCtrl control.
        _checkPrint = rtbText.Print(_checkPrint, _endPrint, e)
        _pagesPrinted += 1

        'Do we have more pages to print?
        If (_checkPrint < _endPrint) AndAlso Not (_printRange = PrintRange.SomePages AndAlso _pagesPrinted >= _printDocument.PrinterSettings.ToPage) Then e.HasMorePages = True Else e.HasMorePages = False

    End Sub

#End Region

#Region " Print window properties "

    Private _documentName As String = "Print Window Document"
    Private _hideSelection As Boolean = False
    Private _showSave As Boolean = True
    Private _titleText As String = "Print Window"

    'Public properties  - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -

#Region " Appearance "

#Region " General "

    Public Property DocumentName() As String
        Get
            Return _documentName
        End Get
        Set(ByVal Value As String)
            ' In VB, Nothing compares equal to String.Empty. A Nothing value is therefore stored
            ' as "" and the getter never returns Nothing. OrElse stops Length from being read on
            ' Nothing.
            If Value = [String].Empty OrElse Value.Length <= 0 Then
                _documentName = ""
            Else
                _documentName = Value
            End If
        End Set
    End Property

    Public Property HideSelection() As Boolean
        Get
            Return _hideSelection
        End Get
        Set(ByVal Value As Boolean)
            _hideSelection = Value
        End Set
    End Property

    Public Property ShowSave() As Boolean
        Get
            Return _showSave
        End Get
        Set(ByVal Value As Boolean)
            _showSave = Value
        End Set
    End Property

    Public Property TitleText() As String
        Get
            Return _titleText
        End Get
        Set(ByVal Value As String)
            ' Same rule as DocumentName: Nothing or empty is stored as "".
            If Value = [String].Empty OrElse Value.Length <= 0 Then
                _titleText = ""
            Else
                _titleText = Value
            End If
        End Set
    End Property

#End Region

#End Region

#Region " Page Setup "

    'Page Setup properties  - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -

    Private _allowMargins As Boolean = True
    Private _allowOrientation As Boolean = True
    Private _allowPaper As Boolean = True
    Private _allowPrinter As Boolean = True
    Private _marginBottom As Integer = 100
    Private _marginLeft As Integer = 100
    Private _marginRight As Integer = 100
    Private _marginTop As Integer = 100
    Private _landscape As Boolean = False

    Public Property AllowMargins() As Boolean
        Get
            Return _allowMargins
        End Get
        Set(ByVal Value As Boolean)
            _allowMargins = Value
        End Set
    End Property

    Public Property AllowOrientation() As Boolean
        Get
            Return _allowOrientation
        End Get
        Set(ByVal Value As Boolean)
            _allowOrientation = Value
        End Set
    End Property

    Public Property AllowPaper() As Boolean
        Get
            Return _allowPaper
        End Get
        Set(ByVal Value As Boolean)
            _allowPaper = Value
        End Set
    End Property

    Public Property AllowPrinter() As Boolean
        Get
            Return _allowPrinter
        End Get
        Set(ByVal Value As Boolean)
            _allowPrinter = Value
        End Set
    End Property

    'Get the user value. If the value exceeds the limits
    'adjust the value to the limit.
    Public Property BottomMargin() As Single
        Get
            Return _marginBottom / 100
        End Get
        Set(ByVal Value As Single)
            Dim v As Single
            Select Case Value
                Case Is < 0
                    v = 0
                Case Is > 22
                    v = 22
                Case Else
                    v = Value
            End Select
            ' Stored in hundredths of an inch, the unit used by PrintDocument margins. For
            ' example, 1.25 is stored as 125, and the default of 100 reads back as 1.0. All four
            ' margins accept 0 to 22, as the document's margins take no negative value.
            _marginBottom = CInt(v * 100)
        End Set
    End Property

    Public Property Landscape() As Boolean
        Get
            Return _landscape
        End Get
        Set(ByVal Value As Boolean)
            _landscape = Value
        End Set
    End Property

    'Get the user value. If the value exceeds the limits
    'adjust the value to the limit.
    Public Property LeftMargin() As Single
        Get
            Return _marginLeft / 100
        End Get
        Set(ByVal Value As Single)
            Dim v As Single
            Select Case Value
                Case Is < 0
                    v = 0
                Case Is > 22
                    v = 22
                Case Else
                    v = Value
            End Select
            ' Left and right are clamped to 0 to 22 inches, so a negative value is stored as 0.
            ' CInt rounds to the nearest hundredth.
            _marginLeft = CInt(v * 100)
        End Set
    End Property

    'Get the user value. If the value exceeds the limits
    'adjust the value to the limit.
    Public Property RightMargin() As Single
        Get
            Return _marginRight / 100
        End Get
        Set(ByVal Value As Single)
            Dim v As Single
            Select Case Value
                Case Is < 0
                    v = 0
                Case Is > 22
                    v = 22
                Case Else
                    v = Value
            End Select
            _marginRight = CInt(v * 100)
        End Set
    End Property

    'Get the user value. If the value exceeds the limits
    'adjust the value to the limit.
    Public Property TopMargin() As Single
        Get
            Return _marginTop / 100
        End Get
        Set(ByVal Value As Single)
            Dim v As Single
            Select Case Value
                Case Is < 0
                    v = 0
                Case Is > 22
                    v = 22
                Case Else
                    v = Value
            End Select
            _marginTop = CInt(v * 100)
        End Set
    End Property

#End Region

#Region " Print Dialog "

    'Print dialog properties  - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 

    Private _allowPrintToFile As Boolean = True
    Private _allowSelection As Boolean = True
    Private _allowSomePages As Boolean = True
    Private _showHelp As Boolean = False
    Private _showNetwork As Boolean = False

    Public Property AllowPrintToFile() As Boolean
        Get
            Return _allowPrintToFile
        End Get
        Set(ByVal Value As Boolean)
            _allowPrintToFile = Value
        End Set
    End Property

    Public Property AllowSelection() As Boolean
        Get
            Return _allowSelection
        End Get
        Set(ByVal Value As Boolean)
            _allowSelection = Value
        End Set
    End Property

    Public Property AllowSomePages() As Boolean
        Get
            Return _allowSomePages
        End Get
        Set(ByVal Value As Boolean)
            _allowSomePages = Value
        End Set
    End Property

    Public Property ShowHelp() As Boolean
        Get
            Return _showHelp
        End Get
        Set(ByVal Value As Boolean)
            _showHelp = Value
        End Set
    End Property

    Public Property ShowNetwork() As Boolean
        Get
            Return _showNetwork
        End Get
        Set(ByVal Value As Boolean)
            _showNetwork = Value
        End Set
    End Property

    Public Property TooltipsActive() As Boolean
        Get
            Return _tooltipsActive
        End Get
        Set(ByVal Value As Boolean)
            _tooltipsActive = Value
        End Set
    End Property

#End Region

#End Region

#Region " Sub - - Initialize Window "

    ''' <summary>
    ''' This is the only place the public properties are read. Values set after the window has been
    ''' shown do not reach the dialogs, the margins or the text box.
    ''' </summary>
    Private Sub InitializeWindow()

        ' Under Mono only the first PrintDocument of a run gets the printer's default paper; later
        ' ones get A4. Listing the installed printers makes Mono read the printers afresh, so this
        ' window's document starts on the default paper too.
        Dim scPrinters As PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters
        _printDocument = New PrintDocument
        _printSetupDialog = New PageSetupDialog
        _printDialog = New PrintDialog
        _printPreviewDialog = New PrintPreviewDialog
        ' Each click opens these again, so they are disposed with the window's components.
        components.Add(_printSetupDialog)
        components.Add(_printDialog)
        components.Add(_printPreviewDialog)

        'Attach the print document to the page setup and print dialog.
        'setup dialog apperarnces
        With _printSetupDialog
            .AllowMargins = _allowMargins
            .AllowOrientation = _allowOrientation
            .AllowPaper = _allowPaper
            .AllowPrinter = _allowPrinter
            .ShowHelp = _showHelp
            .ShowNetwork = _showNetwork
            .Document = _printDocument
        End With

        'Assign page settings
        With _printSetupDialog.Document.DefaultPageSettings
            ' Copies the stored hundredths straight into the document's margins. Landscape is set
            ' here as well, before the user opens Setup.
            .Margins.Top = _marginTop
            .Margins.Left = _marginLeft
            .Margins.Right = _marginRight
            .Margins.Bottom = _marginBottom
            .Landscape = _landscape
        End With

        _printPreviewDialog.Document = _printDocument

        'print dialog appearances
        With _printDialog
            .AllowPrintToFile = _allowPrintToFile
            .AllowSelection = _allowSelection
            .AllowSomePages = _allowSomePages
            .ShowHelp = _showHelp
            .ShowNetwork = _showNetwork
            .Document = _printDocument
        End With

        'set title 
        Me.Text = _titleText

        'set rich text box options
        With rtbText
            .HideSelection = _hideSelection
            ' Links are detected only for rich text sources, which are re-enabled below. All other
            ' sources show plain, unlinked text.
            .DetectUrls = False

            'set text
            Select Case _printSource.SourceType
                Case C_Print_Source.SrcType.None
                    .Text = ""
                Case C_Print_Source.SrcType.Richtextbox
                    .DetectUrls = True
                    ' Rich text sources keep their own formatting. The font is not replaced.
                    .Rtf = _printSource.Text.Rtf
                Case C_Print_Source.SrcType.Textbox, _
                C_Print_Source.SrcType.ExtendedListbox, _
                C_Print_Source.SrcType.Treeview, _
                C_Print_Source.SrcType.Listbox
                    ' Plain sources take the font of the control they came from, so the preview
                    ' looks like the source.
                    .Font = _printSource.ControlFont
                    .Rtf = _printSource.Text.Rtf
                ' Any source type not listed leaves the box empty, the same as None.
                Case Else
                    .Text = ""
            End Select
        End With

        lblPleaseWait.Visible = False
    End Sub

#End Region

    'public methods
    Public Sub Go(ByVal prtSource As C_Print_Source)
        ' Stores the source before showing the window modally. The text is loaded from it on
        ' Shown.
        _printSource = prtSource
        Me.ShowDialog()
    End Sub

    'the print window hot key event
    Private Sub Print_Window_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'ctrl + t activates and deactivates the tooltips
        If e.Control AndAlso e.KeyCode = Keys.T Then
            ' Toggles the tooltips for this window. The new state also updates the field read back
            ' through TooltipsActive.
            _tooltipsActive = Not _tooltipsActive
            tlpToolTips.Active = _tooltipsActive
        End If
    End Sub

End Class
