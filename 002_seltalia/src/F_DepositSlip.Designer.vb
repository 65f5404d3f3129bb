<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_DepositSlip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_DepositSlip))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnView = New System.Windows.Forms.Button()
        Me.cmbBanks = New System.Windows.Forms.ComboBox()
        Me.lblBank = New System.Windows.Forms.Label()
        Me.btnBankEdit = New System.Windows.Forms.Button()
        Me.btnDepositorEdit = New System.Windows.Forms.Button()
        Me.lblDepositor = New System.Windows.Forms.Label()
        Me.cmbDepositors = New System.Windows.Forms.ComboBox()
        Me.lblDepositDate = New System.Windows.Forms.Label()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.txtCurrency = New selsaRio.ExtendedTextbox()
        Me.lblCoins = New System.Windows.Forms.Label()
        Me.txtCoins = New selsaRio.ExtendedTextbox()
        Me.lblCash = New System.Windows.Forms.Label()
        Me.txtCash = New selsaRio.ExtendedTextbox()
        Me.lblChecks = New System.Windows.Forms.Label()
        Me.txtTotalChecks = New selsaRio.ExtendedTextbox()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.txtItems = New selsaRio.ExtendedTextbox()
        Me.lblCashBack = New System.Windows.Forms.Label()
        Me.txtCashBack = New selsaRio.ExtendedTextbox()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.txtTotal = New selsaRio.ExtendedTextbox()
        Me.lblSubtotal = New System.Windows.Forms.Label()
        Me.txtSubtotal = New selsaRio.ExtendedTextbox()
        Me.lblDashes = New System.Windows.Forms.Label()
        Me.lblDoubleDashes = New System.Windows.Forms.Label()
        Me.lvwTape = New System.Windows.Forms.ListView()
        Me.chdrHidden = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chdrItem = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chdrAmount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chdrNote = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblRoutingNumber = New System.Windows.Forms.Label()
        Me.lblAccountNumber = New System.Windows.Forms.Label()
        Me.lblAccountType = New System.Windows.Forms.Label()
        Me.btnBankDelete = New System.Windows.Forms.Button()
        Me.btnBankAdd = New System.Windows.Forms.Button()
        Me.btnDepositorDelete = New System.Windows.Forms.Button()
        Me.btnDepositorAdd = New System.Windows.Forms.Button()
        Me.tlpTooltips = New System.Windows.Forms.ToolTip(Me.components)
        Me.dtbDepositDate = New belneza_datetextbox.DateTextbox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(487, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 39)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpTooltips.SetToolTip(Me.btnCancel, "Exit the Deposit Slip window")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnView
        '
        Me.btnView.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnView.Image = CType(resources.GetObject("btnView.Image"), System.Drawing.Image)
        Me.btnView.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnView.Location = New System.Drawing.Point(415, 330)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(66, 39)
        Me.btnView.TabIndex = 6
        Me.btnView.Text = "&View"
        Me.btnView.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tlpTooltips.SetToolTip(Me.btnView, "Display the completed deposit slip")
        Me.btnView.UseVisualStyleBackColor = True
        '
        'cmbBanks
        '
        Me.cmbBanks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBanks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBanks.FormattingEnabled = True
        Me.cmbBanks.Location = New System.Drawing.Point(85, 12)
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Size = New System.Drawing.Size(156, 21)
        Me.cmbBanks.TabIndex = 0
        Me.tlpTooltips.SetToolTip(Me.cmbBanks, "Select the financial institution where the deposit is being made")
        '
        'lblBank
        '
        Me.lblBank.AutoSize = True
        Me.lblBank.Location = New System.Drawing.Point(10, 15)
        Me.lblBank.Name = "lblBank"
        Me.lblBank.Size = New System.Drawing.Size(32, 13)
        Me.lblBank.TabIndex = 3
        Me.lblBank.Text = "Bank"
        '
        'btnBankEdit
        '
        Me.btnBankEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBankEdit.Image = CType(resources.GetObject("btnBankEdit.Image"), System.Drawing.Image)
        Me.btnBankEdit.Location = New System.Drawing.Point(504, 9)
        Me.btnBankEdit.Name = "btnBankEdit"
        Me.btnBankEdit.Size = New System.Drawing.Size(25, 25)
        Me.btnBankEdit.TabIndex = 6
        Me.btnBankEdit.TabStop = False
        Me.tlpTooltips.SetToolTip(Me.btnBankEdit, "Edit the displayed Bank")
        Me.btnBankEdit.UseVisualStyleBackColor = True
        '
        'btnDepositorEdit
        '
        Me.btnDepositorEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDepositorEdit.Image = CType(resources.GetObject("btnDepositorEdit.Image"), System.Drawing.Image)
        Me.btnDepositorEdit.Location = New System.Drawing.Point(504, 36)
        Me.btnDepositorEdit.Name = "btnDepositorEdit"
        Me.btnDepositorEdit.Size = New System.Drawing.Size(25, 25)
        Me.btnDepositorEdit.TabIndex = 7
        Me.btnDepositorEdit.TabStop = False
        Me.tlpTooltips.SetToolTip(Me.btnDepositorEdit, "Edit the displayed Depositor")
        Me.btnDepositorEdit.UseVisualStyleBackColor = True
        '
        'lblDepositor
        '
        Me.lblDepositor.AutoSize = True
        Me.lblDepositor.Location = New System.Drawing.Point(10, 42)
        Me.lblDepositor.Name = "lblDepositor"
        Me.lblDepositor.Size = New System.Drawing.Size(52, 13)
        Me.lblDepositor.TabIndex = 10
        Me.lblDepositor.Text = "Depositor"
        '
        'cmbDepositors
        '
        Me.cmbDepositors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDepositors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDepositors.FormattingEnabled = True
        Me.cmbDepositors.Location = New System.Drawing.Point(85, 39)
        Me.cmbDepositors.Name = "cmbDepositors"
        Me.cmbDepositors.Size = New System.Drawing.Size(156, 21)
        Me.cmbDepositors.TabIndex = 1
        Me.tlpTooltips.SetToolTip(Me.cmbDepositors, "Select the person making the deposit")
        '
        'lblDepositDate
        '
        Me.lblDepositDate.AutoSize = True
        Me.lblDepositDate.Location = New System.Drawing.Point(10, 71)
        Me.lblDepositDate.Name = "lblDepositDate"
        Me.lblDepositDate.Size = New System.Drawing.Size(69, 13)
        Me.lblDepositDate.TabIndex = 16
        Me.lblDepositDate.Text = "Deposit Date"
        '
        'lblCurrency
        '
        Me.lblCurrency.AutoSize = True
        Me.lblCurrency.Location = New System.Drawing.Point(10, 99)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(49, 13)
        Me.lblCurrency.TabIndex = 20
        Me.lblCurrency.Text = "Currency"
        '
        'txtCurrency
        '
        Me.txtCurrency.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrency.Location = New System.Drawing.Point(85, 96)
        Me.txtCurrency.Name = "txtCurrency"
        Me.txtCurrency.Size = New System.Drawing.Size(156, 20)
        Me.txtCurrency.TabIndex = 3
        Me.txtCurrency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCurrency.belnezaDecimalPoint = True
        Me.txtCurrency.belnezaHighlightText = True
        Me.txtCurrency.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.NumbersOnly
        Me.txtCurrency.belnezaMinusSign = False
        Me.txtCurrency.belnezaThousandsSeparator = False
        Me.txtCurrency.belnezaTrimSpaces = False
        Me.tlpTooltips.SetToolTip(Me.txtCurrency, "Enter the amount of bills in the deposit")
        '
        'lblCoins
        '
        Me.lblCoins.AutoSize = True
        Me.lblCoins.Location = New System.Drawing.Point(10, 125)
        Me.lblCoins.Name = "lblCoins"
        Me.lblCoins.Size = New System.Drawing.Size(33, 13)
        Me.lblCoins.TabIndex = 22
        Me.lblCoins.Text = "Coins"
        '
        'txtCoins
        '
        Me.txtCoins.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoins.Location = New System.Drawing.Point(85, 122)
        Me.txtCoins.Name = "txtCoins"
        Me.txtCoins.Size = New System.Drawing.Size(156, 20)
        Me.txtCoins.TabIndex = 4
        Me.txtCoins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCoins.belnezaDecimalPoint = True
        Me.txtCoins.belnezaHighlightText = True
        Me.txtCoins.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.NumbersOnly
        Me.txtCoins.belnezaMinusSign = False
        Me.txtCoins.belnezaThousandsSeparator = False
        Me.txtCoins.belnezaTrimSpaces = False
        Me.tlpTooltips.SetToolTip(Me.txtCoins, "Enter the amount of change in the deposit")
        '
        'lblCash
        '
        Me.lblCash.AutoSize = True
        Me.lblCash.Location = New System.Drawing.Point(10, 151)
        Me.lblCash.Name = "lblCash"
        Me.lblCash.Size = New System.Drawing.Size(31, 13)
        Me.lblCash.TabIndex = 24
        Me.lblCash.Text = "Cash"
        '
        'txtCash
        '
        Me.txtCash.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCash.Location = New System.Drawing.Point(85, 148)
        Me.txtCash.Name = "txtCash"
        Me.txtCash.ReadOnly = True
        Me.txtCash.Size = New System.Drawing.Size(156, 20)
        Me.txtCash.TabIndex = 23
        Me.txtCash.TabStop = False
        Me.txtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCash.belnezaDecimalPoint = True
        Me.txtCash.belnezaHighlightText = True
        Me.txtCash.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtCash.belnezaMinusSign = True
        Me.txtCash.belnezaThousandsSeparator = True
        Me.txtCash.belnezaTrimSpaces = False
        '
        'lblChecks
        '
        Me.lblChecks.AutoSize = True
        Me.lblChecks.Location = New System.Drawing.Point(10, 177)
        Me.lblChecks.Name = "lblChecks"
        Me.lblChecks.Size = New System.Drawing.Size(43, 13)
        Me.lblChecks.TabIndex = 26
        Me.lblChecks.Text = "Checks"
        '
        'txtTotalChecks
        '
        Me.txtTotalChecks.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalChecks.Location = New System.Drawing.Point(85, 174)
        Me.txtTotalChecks.Name = "txtTotalChecks"
        Me.txtTotalChecks.ReadOnly = True
        Me.txtTotalChecks.Size = New System.Drawing.Size(156, 20)
        Me.txtTotalChecks.TabIndex = 25
        Me.txtTotalChecks.TabStop = False
        Me.txtTotalChecks.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotalChecks.belnezaDecimalPoint = True
        Me.txtTotalChecks.belnezaHighlightText = True
        Me.txtTotalChecks.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtTotalChecks.belnezaMinusSign = True
        Me.txtTotalChecks.belnezaThousandsSeparator = True
        Me.txtTotalChecks.belnezaTrimSpaces = False
        '
        'lblItems
        '
        Me.lblItems.AutoSize = True
        Me.lblItems.Location = New System.Drawing.Point(10, 307)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(32, 13)
        Me.lblItems.TabIndex = 28
        Me.lblItems.Text = "Items"
        '
        'txtItems
        '
        Me.txtItems.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItems.Location = New System.Drawing.Point(85, 304)
        Me.txtItems.Name = "txtItems"
        Me.txtItems.ReadOnly = True
        Me.txtItems.Size = New System.Drawing.Size(156, 20)
        Me.txtItems.TabIndex = 27
        Me.txtItems.TabStop = False
        Me.txtItems.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtItems.belnezaDecimalPoint = True
        Me.txtItems.belnezaHighlightText = True
        Me.txtItems.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtItems.belnezaMinusSign = True
        Me.txtItems.belnezaThousandsSeparator = True
        Me.txtItems.belnezaTrimSpaces = False
        '
        'lblCashBack
        '
        Me.lblCashBack.AutoSize = True
        Me.lblCashBack.Location = New System.Drawing.Point(10, 242)
        Me.lblCashBack.Name = "lblCashBack"
        Me.lblCashBack.Size = New System.Drawing.Size(59, 13)
        Me.lblCashBack.TabIndex = 30
        Me.lblCashBack.Text = "Cash Back"
        '
        'txtCashBack
        '
        Me.txtCashBack.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCashBack.Location = New System.Drawing.Point(85, 239)
        Me.txtCashBack.Name = "txtCashBack"
        Me.txtCashBack.Size = New System.Drawing.Size(156, 20)
        Me.txtCashBack.TabIndex = 5
        Me.txtCashBack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCashBack.belnezaDecimalPoint = True
        Me.txtCashBack.belnezaHighlightText = True
        Me.txtCashBack.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.NumbersOnly
        Me.txtCashBack.belnezaMinusSign = False
        Me.txtCashBack.belnezaThousandsSeparator = False
        Me.txtCashBack.belnezaTrimSpaces = False
        Me.tlpTooltips.SetToolTip(Me.txtCashBack, "Enter the amount of money to be returned to you from the deposit")
        '
        'lblTotal
        '
        Me.lblTotal.AutoSize = True
        Me.lblTotal.Location = New System.Drawing.Point(10, 281)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(31, 13)
        Me.lblTotal.TabIndex = 32
        Me.lblTotal.Text = "Total"
        '
        'txtTotal
        '
        Me.txtTotal.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(85, 278)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(156, 20)
        Me.txtTotal.TabIndex = 31
        Me.txtTotal.TabStop = False
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal.belnezaDecimalPoint = True
        Me.txtTotal.belnezaHighlightText = True
        Me.txtTotal.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtTotal.belnezaMinusSign = True
        Me.txtTotal.belnezaThousandsSeparator = True
        Me.txtTotal.belnezaTrimSpaces = False
        '
        'lblSubtotal
        '
        Me.lblSubtotal.AutoSize = True
        Me.lblSubtotal.Location = New System.Drawing.Point(10, 216)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Size = New System.Drawing.Size(53, 13)
        Me.lblSubtotal.TabIndex = 34
        Me.lblSubtotal.Text = "Sub Total"
        '
        'txtSubtotal
        '
        Me.txtSubtotal.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubtotal.Location = New System.Drawing.Point(85, 213)
        Me.txtSubtotal.Name = "txtSubtotal"
        Me.txtSubtotal.ReadOnly = True
        Me.txtSubtotal.Size = New System.Drawing.Size(156, 20)
        Me.txtSubtotal.TabIndex = 33
        Me.txtSubtotal.TabStop = False
        Me.txtSubtotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSubtotal.belnezaDecimalPoint = True
        Me.txtSubtotal.belnezaHighlightText = True
        Me.txtSubtotal.belnezaKeyStrokes = selsaRio.ExtendedTextbox.KeystrokeOption.All
        Me.txtSubtotal.belnezaMinusSign = True
        Me.txtSubtotal.belnezaThousandsSeparator = True
        Me.txtSubtotal.belnezaTrimSpaces = False
        '
        'lblDashes
        '
        Me.lblDashes.AutoSize = True
        Me.lblDashes.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDashes.Location = New System.Drawing.Point(83, 197)
        Me.lblDashes.Name = "lblDashes"
        Me.lblDashes.Size = New System.Drawing.Size(168, 14)
        Me.lblDashes.TabIndex = 35
        Me.lblDashes.Text = "-----------------------"
        Me.lblDashes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDoubleDashes
        '
        Me.lblDoubleDashes.AutoSize = True
        Me.lblDoubleDashes.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDoubleDashes.Location = New System.Drawing.Point(84, 262)
        Me.lblDoubleDashes.Name = "lblDoubleDashes"
        Me.lblDoubleDashes.Size = New System.Drawing.Size(168, 14)
        Me.lblDoubleDashes.TabIndex = 36
        Me.lblDoubleDashes.Text = "======================="
        Me.lblDoubleDashes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvwTape
        '
        Me.lvwTape.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwTape.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdrHidden, Me.chdrItem, Me.chdrAmount, Me.chdrNote})
        Me.lvwTape.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwTape.FullRowSelect = True
        Me.lvwTape.HideSelection = False
        Me.lvwTape.Location = New System.Drawing.Point(251, 66)
        Me.lvwTape.Name = "lvwTape"
        Me.lvwTape.Size = New System.Drawing.Size(302, 258)
        Me.lvwTape.TabIndex = 37
        Me.lvwTape.TabStop = False
        Me.lvwTape.UseCompatibleStateImageBehavior = False
        Me.lvwTape.View = System.Windows.Forms.View.Details
        '
        'chdrHidden
        '
        Me.chdrHidden.Text = ""
        Me.chdrHidden.Width = 0
        '
        'chdrItem
        '
        Me.chdrItem.Text = "Item"
        Me.chdrItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chdrItem.Width = 50
        '
        'chdrAmount
        '
        Me.chdrAmount.Text = "Amount"
        Me.chdrAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.chdrAmount.Width = 112
        '
        'chdrNote
        '
        Me.chdrNote.Text = ""
        Me.chdrNote.Width = 147
        '
        'lblRoutingNumber
        '
        Me.lblRoutingNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRoutingNumber.Font = New System.Drawing.Font("MICR Encoding", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoutingNumber.Location = New System.Drawing.Point(308, 16)
        Me.lblRoutingNumber.Name = "lblRoutingNumber"
        Me.lblRoutingNumber.Size = New System.Drawing.Size(166, 13)
        Me.lblRoutingNumber.TabIndex = 38
        Me.lblRoutingNumber.Text = "A123456789A"
        Me.lblRoutingNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAccountNumber.Font = New System.Drawing.Font("MICR Encoding", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccountNumber.Location = New System.Drawing.Point(306, 42)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(168, 13)
        Me.lblAccountNumber.TabIndex = 39
        Me.lblAccountNumber.Text = "00200056789C"
        Me.lblAccountNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAccountType
        '
        Me.lblAccountType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAccountType.AutoSize = True
        Me.lblAccountType.Location = New System.Drawing.Point(248, 42)
        Me.lblAccountType.Name = "lblAccountType"
        Me.lblAccountType.Size = New System.Drawing.Size(52, 13)
        Me.lblAccountType.TabIndex = 40
        Me.lblAccountType.Text = "Checking"
        '
        'btnBankDelete
        '
        Me.btnBankDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBankDelete.Image = CType(resources.GetObject("btnBankDelete.Image"), System.Drawing.Image)
        Me.btnBankDelete.Location = New System.Drawing.Point(528, 9)
        Me.btnBankDelete.Name = "btnBankDelete"
        Me.btnBankDelete.Size = New System.Drawing.Size(25, 25)
        Me.btnBankDelete.TabIndex = 42
        Me.btnBankDelete.TabStop = False
        Me.tlpTooltips.SetToolTip(Me.btnBankDelete, "Delete the displayed Bank")
        Me.btnBankDelete.UseVisualStyleBackColor = True
        '
        'btnBankAdd
        '
        Me.btnBankAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBankAdd.Image = CType(resources.GetObject("btnBankAdd.Image"), System.Drawing.Image)
        Me.btnBankAdd.Location = New System.Drawing.Point(480, 9)
        Me.btnBankAdd.Name = "btnBankAdd"
        Me.btnBankAdd.Size = New System.Drawing.Size(25, 25)
        Me.btnBankAdd.TabIndex = 41
        Me.btnBankAdd.TabStop = False
        Me.tlpTooltips.SetToolTip(Me.btnBankAdd, "Add a new Bank")
        Me.btnBankAdd.UseVisualStyleBackColor = True
        '
        'btnDepositorDelete
        '
        Me.btnDepositorDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDepositorDelete.Image = CType(resources.GetObject("btnDepositorDelete.Image"), System.Drawing.Image)
        Me.btnDepositorDelete.Location = New System.Drawing.Point(528, 36)
        Me.btnDepositorDelete.Name = "btnDepositorDelete"
        Me.btnDepositorDelete.Size = New System.Drawing.Size(25, 25)
        Me.btnDepositorDelete.TabIndex = 44
        Me.btnDepositorDelete.TabStop = False
        Me.tlpTooltips.SetToolTip(Me.btnDepositorDelete, "Delete the displayed Depositor")
        Me.btnDepositorDelete.UseVisualStyleBackColor = True
        '
        'btnDepositorAdd
        '
        Me.btnDepositorAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDepositorAdd.Image = CType(resources.GetObject("btnDepositorAdd.Image"), System.Drawing.Image)
        Me.btnDepositorAdd.Location = New System.Drawing.Point(480, 36)
        Me.btnDepositorAdd.Name = "btnDepositorAdd"
        Me.btnDepositorAdd.Size = New System.Drawing.Size(25, 25)
        Me.btnDepositorAdd.TabIndex = 43
        Me.btnDepositorAdd.TabStop = False
        Me.tlpTooltips.SetToolTip(Me.btnDepositorAdd, "Add a new Depositor")
        Me.btnDepositorAdd.UseVisualStyleBackColor = True
        '
        'dtbDepositDate
        '
        Me.dtbDepositDate.ButtonIsTabStop = False
        Me.dtbDepositDate.DateName = Nothing
        Me.dtbDepositDate.Location = New System.Drawing.Point(85, 66)
        Me.dtbDepositDate.Name = "dtbDepositDate"
        Me.dtbDepositDate.Size = New System.Drawing.Size(107, 24)
        Me.dtbDepositDate.TabIndex = 2
        Me.dtbDepositDate.TextBox_Backcolor = System.Drawing.Color.Empty
        Me.dtbDepositDate.TextBox_Text = ""
        Me.dtbDepositDate.Tooltips_Active = True
        '
        'F_DepositSlip
        '
        Me.AcceptButton = Me.btnView
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(565, 381)
        Me.Controls.Add(Me.dtbDepositDate)
        Me.Controls.Add(Me.btnDepositorDelete)
        Me.Controls.Add(Me.btnDepositorAdd)
        Me.Controls.Add(Me.btnBankDelete)
        Me.Controls.Add(Me.btnBankAdd)
        Me.Controls.Add(Me.lblAccountType)
        Me.Controls.Add(Me.lblAccountNumber)
        Me.Controls.Add(Me.lblRoutingNumber)
        Me.Controls.Add(Me.lvwTape)
        Me.Controls.Add(Me.lblDoubleDashes)
        Me.Controls.Add(Me.lblDashes)
        Me.Controls.Add(Me.lblSubtotal)
        Me.Controls.Add(Me.txtSubtotal)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblCashBack)
        Me.Controls.Add(Me.txtCashBack)
        Me.Controls.Add(Me.lblItems)
        Me.Controls.Add(Me.txtItems)
        Me.Controls.Add(Me.lblChecks)
        Me.Controls.Add(Me.txtTotalChecks)
        Me.Controls.Add(Me.lblCash)
        Me.Controls.Add(Me.txtCash)
        Me.Controls.Add(Me.lblCoins)
        Me.Controls.Add(Me.txtCoins)
        Me.Controls.Add(Me.lblCurrency)
        Me.Controls.Add(Me.txtCurrency)
        Me.Controls.Add(Me.lblDepositDate)
        Me.Controls.Add(Me.btnDepositorEdit)
        Me.Controls.Add(Me.lblDepositor)
        Me.Controls.Add(Me.cmbDepositors)
        Me.Controls.Add(Me.btnBankEdit)
        Me.Controls.Add(Me.lblBank)
        Me.Controls.Add(Me.cmbBanks)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(573, 415)
        Me.Name = "F_DepositSlip"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deposit Slip"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents cmbBanks As System.Windows.Forms.ComboBox
    Friend WithEvents lblBank As System.Windows.Forms.Label
    Friend WithEvents btnBankEdit As System.Windows.Forms.Button
    Friend WithEvents btnDepositorEdit As System.Windows.Forms.Button
    Friend WithEvents lblDepositor As System.Windows.Forms.Label
    Friend WithEvents cmbDepositors As System.Windows.Forms.ComboBox
    Friend WithEvents lblDepositDate As System.Windows.Forms.Label
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents txtCurrency As selsaRio.ExtendedTextbox
    Friend WithEvents lblCoins As System.Windows.Forms.Label
    Friend WithEvents txtCoins As selsaRio.ExtendedTextbox
    Friend WithEvents lblCash As System.Windows.Forms.Label
    Friend WithEvents txtCash As selsaRio.ExtendedTextbox
    Friend WithEvents lblChecks As System.Windows.Forms.Label
    Friend WithEvents txtTotalChecks As selsaRio.ExtendedTextbox
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents txtItems As selsaRio.ExtendedTextbox
    Friend WithEvents lblCashBack As System.Windows.Forms.Label
    Friend WithEvents txtCashBack As selsaRio.ExtendedTextbox
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents txtTotal As selsaRio.ExtendedTextbox
    Friend WithEvents lblSubtotal As System.Windows.Forms.Label
    Friend WithEvents txtSubtotal As selsaRio.ExtendedTextbox
    Friend WithEvents lblDashes As System.Windows.Forms.Label
    Friend WithEvents lblDoubleDashes As System.Windows.Forms.Label
    Friend WithEvents lvwTape As System.Windows.Forms.ListView
    Friend WithEvents chdrHidden As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdrItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdrAmount As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdrNote As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblRoutingNumber As System.Windows.Forms.Label
    Friend WithEvents lblAccountNumber As System.Windows.Forms.Label
    Friend WithEvents lblAccountType As System.Windows.Forms.Label
    Friend WithEvents btnBankDelete As System.Windows.Forms.Button
    Friend WithEvents btnBankAdd As System.Windows.Forms.Button
    Friend WithEvents btnDepositorDelete As System.Windows.Forms.Button
    Friend WithEvents btnDepositorAdd As System.Windows.Forms.Button
    Friend WithEvents tlpTooltips As System.Windows.Forms.ToolTip
    Friend WithEvents dtbDepositDate As belneza_datetextbox.DateTextbox
End Class
