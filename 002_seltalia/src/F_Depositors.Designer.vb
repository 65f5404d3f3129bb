<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Depositors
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Depositors))
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblAccountNumber = New System.Windows.Forms.Label
        Me.txtAccountNumber = New selsaRio.ExtendedTextbox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblAccountType = New System.Windows.Forms.Label
        Me.txtName = New selsaRio.ExtendedTextbox
        Me.btnOK = New System.Windows.Forms.Button
        Me.rdoChecking = New System.Windows.Forms.RadioButton
        Me.rdoSavings = New System.Windows.Forms.RadioButton
        Me.lblName = New System.Windows.Forms.Label
        Me.tlpToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCaveat = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(12, 90)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblAddress.TabIndex = 32
        Me.lblAddress.Text = "Address"
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.AutoSize = True
        Me.lblAccountNumber.Location = New System.Drawing.Point(12, 64)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(87, 13)
        Me.lblAccountNumber.TabIndex = 31
        Me.lblAccountNumber.Text = "Account Number"
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccountNumber.Location = New System.Drawing.Point(101, 61)
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(170, 20)
        Me.txtAccountNumber.TabIndex = 3
        Me.txtAccountNumber.belnezaDecimalPoint = False
        Me.txtAccountNumber.belnezaHighlightText = True
        Me.txtAccountNumber.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.NumbersOnly
        Me.txtAccountNumber.belnezaMinusSign = False
        Me.txtAccountNumber.belnezaThousandsSeparator = False
        Me.txtAccountNumber.belnezaTrimSpaces = False
        Me.tlpToolTips.SetToolTip(Me.txtAccountNumber, "Enter the depositor's account number")
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(101, 87)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(170, 76)
        Me.txtAddress.TabIndex = 4
        Me.tlpToolTips.SetToolTip(Me.txtAddress, "(Optional) Enter the depositor's address and/or telephone number")
        Me.txtAddress.WordWrap = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(205, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 39)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpToolTips.SetToolTip(Me.btnCancel, "Exit discarding any changes")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblAccountType
        '
        Me.lblAccountType.AutoSize = True
        Me.lblAccountType.Location = New System.Drawing.Point(12, 40)
        Me.lblAccountType.Name = "lblAccountType"
        Me.lblAccountType.Size = New System.Drawing.Size(74, 13)
        Me.lblAccountType.TabIndex = 34
        Me.lblAccountType.Text = "Account Type"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(101, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(170, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.belnezaDecimalPoint = True
        Me.txtName.belnezaHighlightText = True
        Me.txtName.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtName.belnezaMinusSign = True
        Me.txtName.belnezaThousandsSeparator = True
        Me.txtName.belnezaTrimSpaces = True
        Me.tlpToolTips.SetToolTip(Me.txtName, "Enter depositor's name")
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOK.Location = New System.Drawing.Point(133, 176)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(66, 39)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpToolTips.SetToolTip(Me.btnOK, "Save any changes and exit")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'rdoChecking
        '
        Me.rdoChecking.AutoSize = True
        Me.rdoChecking.Checked = True
        Me.rdoChecking.Location = New System.Drawing.Point(101, 38)
        Me.rdoChecking.Name = "rdoChecking"
        Me.rdoChecking.Size = New System.Drawing.Size(70, 17)
        Me.rdoChecking.TabIndex = 1
        Me.rdoChecking.TabStop = True
        Me.rdoChecking.Text = "Checking"
        Me.tlpToolTips.SetToolTip(Me.rdoChecking, "Select for a checking account")
        Me.rdoChecking.UseVisualStyleBackColor = True
        '
        'rdoSavings
        '
        Me.rdoSavings.AutoSize = True
        Me.rdoSavings.Location = New System.Drawing.Point(177, 38)
        Me.rdoSavings.Name = "rdoSavings"
        Me.rdoSavings.Size = New System.Drawing.Size(63, 17)
        Me.rdoSavings.TabIndex = 2
        Me.rdoSavings.Text = "Savings"
        Me.tlpToolTips.SetToolTip(Me.rdoSavings, "Select for a savings account")
        Me.rdoSavings.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 38
        Me.lblName.Text = "Name"
        '
        'lblCaveat
        '
        Me.lblCaveat.Location = New System.Drawing.Point(12, 108)
        Me.lblCaveat.Name = "lblCaveat"
        Me.lblCaveat.Size = New System.Drawing.Size(73, 55)
        Me.lblCaveat.TabIndex = 39
        Me.lblCaveat.Text = "(Only first 3 lines print on deposit slips)"
        '
        'F_Depositors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(286, 227)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCaveat)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.rdoSavings)
        Me.Controls.Add(Me.rdoChecking)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblAccountType)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblAccountNumber)
        Me.Controls.Add(Me.txtAccountNumber)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "F_Depositors"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Depositor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblAccountNumber As System.Windows.Forms.Label
    Friend WithEvents txtAccountNumber As selsaRio.ExtendedTextbox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblAccountType As System.Windows.Forms.Label
    Friend WithEvents txtName As selsaRio.ExtendedTextbox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rdoChecking As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSavings As System.Windows.Forms.RadioButton
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents tlpToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents lblCaveat As System.Windows.Forms.Label
End Class
