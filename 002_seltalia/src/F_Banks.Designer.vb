<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Banks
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Banks))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblRoutingNumber = New System.Windows.Forms.Label()
        Me.txtRoutingNumber = New selsaRio.ExtendedTextbox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New selsaRio.ExtendedTextbox()
        Me.tlpToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblCaveat = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(206, 151)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 39)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpToolTips.SetToolTip(Me.btnCancel, "Exit discarding any changes")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(102, 64)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(170, 76)
        Me.txtAddress.TabIndex = 2
        Me.tlpToolTips.SetToolTip(Me.txtAddress, "(Optional) Enter the financial institution's name and/or telephone number")
        Me.txtAddress.WordWrap = False
        '
        'lblRoutingNumber
        '
        Me.lblRoutingNumber.AutoSize = True
        Me.lblRoutingNumber.Location = New System.Drawing.Point(12, 41)
        Me.lblRoutingNumber.Name = "lblRoutingNumber"
        Me.lblRoutingNumber.Size = New System.Drawing.Size(84, 13)
        Me.lblRoutingNumber.TabIndex = 22
        Me.lblRoutingNumber.Text = "Routing Number"
        '
        'txtRoutingNumber
        '
        Me.txtRoutingNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRoutingNumber.Location = New System.Drawing.Point(102, 38)
        Me.txtRoutingNumber.Name = "txtRoutingNumber"
        Me.txtRoutingNumber.Size = New System.Drawing.Size(170, 20)
        Me.txtRoutingNumber.TabIndex = 1
        Me.txtRoutingNumber.belnezaDecimalPoint = False
        Me.txtRoutingNumber.belnezaHighlightText = True
        Me.txtRoutingNumber.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.NumbersOnly
        Me.txtRoutingNumber.belnezaMinusSign = False
        Me.txtRoutingNumber.belnezaThousandsSeparator = False
        Me.txtRoutingNumber.belnezaTrimSpaces = True
        Me.tlpToolTips.SetToolTip(Me.txtRoutingNumber, "Enter the financial instituition's routing number")
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(12, 67)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblAddress.TabIndex = 23
        Me.lblAddress.Text = "Address"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOK.Location = New System.Drawing.Point(134, 151)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(66, 39)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpToolTips.SetToolTip(Me.btnOK, "Save changes and exit")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(35, 13)
        Me.lblName.TabIndex = 25
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(102, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(170, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.belnezaDecimalPoint = True
        Me.txtName.belnezaHighlightText = True
        Me.txtName.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtName.belnezaMinusSign = True
        Me.txtName.belnezaThousandsSeparator = True
        Me.txtName.belnezaTrimSpaces = True
        Me.tlpToolTips.SetToolTip(Me.txtName, "Enter the financial institution's name")
        '
        'lblCaveat
        '
        Me.lblCaveat.Location = New System.Drawing.Point(12, 85)
        Me.lblCaveat.Name = "lblCaveat"
        Me.lblCaveat.Size = New System.Drawing.Size(73, 55)
        Me.lblCaveat.TabIndex = 26
        Me.lblCaveat.Text = "(Only first 3 lines print on deposit slips)"
        '
        'F_Banks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(290, 202)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCaveat)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.lblRoutingNumber)
        Me.Controls.Add(Me.txtRoutingNumber)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "F_Banks"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bank"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblRoutingNumber As System.Windows.Forms.Label
    Friend WithEvents txtRoutingNumber As selsaRio.ExtendedTextbox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As selsaRio.ExtendedTextbox
    Friend WithEvents tlpToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents lblCaveat As System.Windows.Forms.Label
End Class
