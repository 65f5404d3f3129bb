<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Print_Window
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tlpToolTips As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Preview As System.Windows.Forms.Button
    Friend WithEvents btnPageSetup As System.Windows.Forms.Button
    Friend WithEvents prtPreviewControl As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents rtbText As ExtendedRichTextBox.RichTextBoxPrintCtrl
    Friend WithEvents lblPleaseWait As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Print_Window))
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Preview = New System.Windows.Forms.Button
        Me.btnPageSetup = New System.Windows.Forms.Button
        Me.prtPreviewControl = New System.Windows.Forms.PrintPreviewControl
        Me.rtbText = New ExtendedRichTextBox.RichTextBoxPrintCtrl
        Me.lblPleaseWait = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.tlpToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.Location = New System.Drawing.Point(508, 350)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(75, 24)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tlpToolTips.SetToolTip(Me.btnPrint, "Print on any available printer")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(590, 350)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 24)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tlpToolTips.SetToolTip(Me.btnClose, "Exit Print Window")
        '
        'Preview
        '
        Me.Preview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Preview.Image = CType(resources.GetObject("Preview.Image"), System.Drawing.Image)
        Me.Preview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Preview.Location = New System.Drawing.Point(426, 350)
        Me.Preview.Name = "Preview"
        Me.Preview.Size = New System.Drawing.Size(75, 24)
        Me.Preview.TabIndex = 3
        Me.Preview.Text = "Pre&view"
        Me.Preview.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tlpToolTips.SetToolTip(Me.Preview, "View printed document")
        '
        'btnPageSetup
        '
        Me.btnPageSetup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPageSetup.Image = CType(resources.GetObject("btnPageSetup.Image"), System.Drawing.Image)
        Me.btnPageSetup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPageSetup.Location = New System.Drawing.Point(344, 350)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(75, 24)
        Me.btnPageSetup.TabIndex = 2
        Me.btnPageSetup.Text = "&Setup"
        Me.btnPageSetup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tlpToolTips.SetToolTip(Me.btnPageSetup, "Printer setup")
        '
        'prtPreviewControl
        '
        Me.prtPreviewControl.AutoZoom = False
        Me.prtPreviewControl.Location = New System.Drawing.Point(18, 444)
        Me.prtPreviewControl.Name = "prtPreviewControl"
        Me.prtPreviewControl.Size = New System.Drawing.Size(100, 100)
        Me.prtPreviewControl.TabIndex = 5
        Me.prtPreviewControl.TabStop = False
        Me.prtPreviewControl.Visible = False
        Me.prtPreviewControl.Zoom = 1
        '
        'rtbText
        '
        Me.rtbText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.rtbText.Location = New System.Drawing.Point(12, 12)
        Me.rtbText.Name = "rtbText"
        Me.rtbText.Size = New System.Drawing.Size(653, 327)
        Me.rtbText.TabIndex = 0
        Me.rtbText.Text = ""
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.AutoSize = True
        Me.lblPleaseWait.ForeColor = System.Drawing.Color.Red
        Me.lblPleaseWait.Location = New System.Drawing.Point(108, 356)
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.Size = New System.Drawing.Size(187, 13)
        Me.lblPleaseWait.TabIndex = 6
        Me.lblPleaseWait.Text = "Please wait ... populating print window"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(12, 350)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 24)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "S&ave"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tlpToolTips.SetToolTip(Me.btnSave, "Save to disc")
        '
        'Print_Window
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(677, 386)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblPleaseWait)
        Me.Controls.Add(Me.rtbText)
        Me.Controls.Add(Me.prtPreviewControl)
        Me.Controls.Add(Me.btnPageSetup)
        Me.Controls.Add(Me.Preview)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnClose)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(685, 420)
        Me.Name = "Print_Window"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Window"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
