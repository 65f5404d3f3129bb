<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AmortizeLoan
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_AmortizeLoan))
        Me.btnView = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkIncludePaymentDates = New System.Windows.Forms.CheckBox
        Me.dtbFirstPaymentDate = New belneza_datetextbox.DateTextbox
        Me.lblFirstPaymentDate = New System.Windows.Forms.Label
        Me.chkLastDateInMonth = New System.Windows.Forms.CheckBox
        Me.chkIncludeUnderlines = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnView
        '
        Me.btnView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnView.Image = CType(resources.GetObject("btnView.Image"), System.Drawing.Image)
        Me.btnView.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnView.Location = New System.Drawing.Point(80, 144)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(66, 39)
        Me.btnView.TabIndex = 4
        Me.btnView.Text = "&View"
        Me.btnView.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpToolTips.SetToolTip(Me.btnView, "Display the amortization schedule")
        Me.btnView.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(152, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 39)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpToolTips.SetToolTip(Me.btnCancel, "Exit the Amortize Loan window")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkIncludePaymentDates
        '
        Me.chkIncludePaymentDates.AutoSize = True
        Me.chkIncludePaymentDates.Checked = True
        Me.chkIncludePaymentDates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludePaymentDates.Location = New System.Drawing.Point(12, 22)
        Me.chkIncludePaymentDates.Name = "chkIncludePaymentDates"
        Me.chkIncludePaymentDates.Size = New System.Drawing.Size(172, 17)
        Me.chkIncludePaymentDates.TabIndex = 0
        Me.chkIncludePaymentDates.Text = "Include monthly payment dates"
        Me.tlpToolTips.SetToolTip(Me.chkIncludePaymentDates, "Check to include a Date column")
        Me.chkIncludePaymentDates.UseVisualStyleBackColor = True
        '
        'dtbFirstPaymentDate
        '
        Me.dtbFirstPaymentDate.ButtonIsTabStop = False
        Me.dtbFirstPaymentDate.DateName = "First Payment Date"
        Me.dtbFirstPaymentDate.Location = New System.Drawing.Point(111, 48)
        Me.dtbFirstPaymentDate.Name = "dtbFirstPaymentDate"
        Me.dtbFirstPaymentDate.Size = New System.Drawing.Size(107, 24)
        Me.dtbFirstPaymentDate.TabIndex = 1
        Me.dtbFirstPaymentDate.TextBox_Backcolor = System.Drawing.Color.Empty
        Me.dtbFirstPaymentDate.TextBox_Text = ""
        Me.dtbFirstPaymentDate.Tooltips_Active = True
        '
        'lblFirstPaymentDate
        '
        Me.lblFirstPaymentDate.AutoSize = True
        Me.lblFirstPaymentDate.Location = New System.Drawing.Point(9, 53)
        Me.lblFirstPaymentDate.Name = "lblFirstPaymentDate"
        Me.lblFirstPaymentDate.Size = New System.Drawing.Size(96, 13)
        Me.lblFirstPaymentDate.TabIndex = 11
        Me.lblFirstPaymentDate.Text = "First Payment Date"
        '
        'chkLastDateInMonth
        '
        Me.chkLastDateInMonth.AutoSize = True
        Me.chkLastDateInMonth.Location = New System.Drawing.Point(12, 82)
        Me.chkLastDateInMonth.Name = "chkLastDateInMonth"
        Me.chkLastDateInMonth.Size = New System.Drawing.Size(168, 17)
        Me.chkLastDateInMonth.TabIndex = 2
        Me.chkLastDateInMonth.Text = "Payment on last date in month"
        Me.tlpToolTips.SetToolTip(Me.chkLastDateInMonth, "Check when payment is last date each month")
        Me.chkLastDateInMonth.UseVisualStyleBackColor = True
        '
        'chkIncludeUnderlines
        '
        Me.chkIncludeUnderlines.AutoSize = True
        Me.chkIncludeUnderlines.Location = New System.Drawing.Point(12, 109)
        Me.chkIncludeUnderlines.Name = "chkIncludeUnderlines"
        Me.chkIncludeUnderlines.Size = New System.Drawing.Size(112, 17)
        Me.chkIncludeUnderlines.TabIndex = 3
        Me.chkIncludeUnderlines.Text = "Include underlines"
        Me.tlpToolTips.SetToolTip(Me.chkIncludeUnderlines, "Check to add underlines under each payment")
        Me.chkIncludeUnderlines.UseVisualStyleBackColor = True
        '
        'F_AmortizeLoan
        '
        Me.AcceptButton = Me.btnView
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(230, 195)
        Me.Controls.Add(Me.chkIncludeUnderlines)
        Me.Controls.Add(Me.chkLastDateInMonth)
        Me.Controls.Add(Me.chkIncludePaymentDates)
        Me.Controls.Add(Me.lblFirstPaymentDate)
        Me.Controls.Add(Me.dtbFirstPaymentDate)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_AmortizeLoan"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Amortize Loan"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tlpToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents dtbFirstPaymentDate As belneza_datetextbox.DateTextbox
    Friend WithEvents lblFirstPaymentDate As System.Windows.Forms.Label
    Friend WithEvents chkIncludePaymentDates As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastDateInMonth As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeUnderlines As System.Windows.Forms.CheckBox
End Class
