#Region " Imports "
Imports System.Drawing.Printing
Imports ixsanor
Imports belneza_strings
#End Region

Public Class F_DepositSlip

#Region " Constants "

    ''' <summary>
    ''' 19 is the length of "Less Cash Received:", the longest caption. Caption plus money is 19 +
    ''' 20 = 39, half of intPAGE_WIDTH.
    ''' </summary>
    Private Const intCAPTION_WIDTH = 19            'Width of caption column
    ''' <summary>
    ''' LeftColumn pads to this value plus 2 and then drops one character, giving a left column of
    ''' exactly 39 characters. The literal AddSpaces(39) calls on the bottom slip must match that
    ''' width.
    ''' </summary>
    Private Const intDEPOSIT_SLIP_INDENT = 38         'Number of characters to indent deposit slips
    Private Const intITEM_WIDTH As Integer = 6        'Maximum width of Item numbers
    Private Const intNOTE_WIDTH As Integer = 50       'Maximum width of Note
    Private Const intMONEY_WIDTH As Integer = 20       'Maximum width of dollar and cents numbers
    Private Const intPAGE_ROWS As Integer = 62         'Number of rows to print per page (66 less 4 blank rows at top)
    Private Const intPAGE_WIDTH = 78            'Width of page
    Private Const strBANKS_FILE As String = "_banks.xml"   'File containing list of Banks
    Private Const strDEPOSITORS_FILE As String = "_depositors.xml"   'File containing list of Depositors
    Private Const strDEPOSIT_SLIP_CAPTION As String = "DEPOSIT SLIP Pg " 'Text for title of the printed document

#End Region

#Region " Local Variables "

    ''' <summary>
    ''' Parallel with mtTapeOperation and mtTapeNote: index n of each array describes the same tape
    ''' line.
    ''' </summary>
    Private mtTapeValue() As String          'Values shown on calculator tape
    Private mtTapeOperation() As String      'Operations shown on calculator tape
    Private mtTapeNote() As String           'Note values shown on calculator tape
    Private miItems As Integer = 0           'Total number of checks in deposit
    Private msTotalChecks As Decimal = 0     'Total amount of checks in deposit

    Private mtCommonAppDataFolder As String = ""      'All users data folder for this program
    Private mtUserID As String = ""           'User ID for this program

    Private miRowsPrinted As Integer = 0       'Number of rows printed to current page
    ''' <summary>
    ''' The top part of page 1 is padded until this many rows are counted, so the cut line always
    ''' starts on the same row.
    ''' </summary>
    Private miNbrTopRows As Integer = 49       'Number of rows printed at top of page
    Private rtbText As RichTextBox = Nothing   'RichTextBox containing print stream(s)

#End Region

#Region " Event Handlers "

    '**************************************************************************************************
    '* Procedure:  F_DepositSlip_KeyDown                                      Date:        5/29/2014  *
    '*                                                                                                *
    '* Comments:   Handle key down events on the form                                                 *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub F_DepositSlip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'Do local processing first
        If e.Control AndAlso e.KeyCode = Keys.T Then
            'Toggle tooltip display
            Me.tlpTooltips.Active = Not Me.tlpTooltips.Active
            ' KeyPreview is set on the form, so Ctrl+T and F1 arrive here whichever control has
            ' focus. The date control keeps its own tooltip state and is set to match.
            Me.dtbDepositDate.Tooltips_Active = tlpTooltips.Active
        ElseIf e.KeyCode = Keys.F1 Then
            'Display help window
            Dim ilObject As New C_VB6_Interop
            ilObject.ShowHelp("deposit slip.htm")
        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  F_DepositSlip_Shown                                        Date:        11/29/2013 *
    '*                                                                                                *
    '* Comments:   Event handler for the form shown event                                             *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub F_DepositSlip_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'Give screen time to paint
        Me.Refresh()

        'Initialize the form
        PopulateBanks()
        ' Both lists load before the totals. Each list selects its first entry, and that entry's
        ' change handler fills the routing, account type and account number labels.
        PopulateDepositors()
        dtbDepositDate.TextBox_Text = Now.ToShortDateString
        ' Formatting first turns empty boxes into 0.00, which the CDec calls in CalculateTotal
        ' need.
        txtCurrency.Text = FormattedValue(txtCurrency.Text)
        txtCoins.Text = FormattedValue(txtCoins.Text)
        txtCashBack.Text = FormattedValue(txtCashBack.Text)
        txtTotalChecks.Text = msTotalChecks.ToString("N2")

        'Calculate the totals
        CalculateTotal()
        txtItems.Text = miItems.ToString

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnBankAdd_Click                                           Date:        4/23/2014  *
    '*                                                                                                *
    '* Comments:   Event handler for the Add Bank button                                              *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnBankAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBankAdd.Click

        Dim ifBanks As New F_Banks

        'Show the Banks form
        ifBanks.Text = "Add Bank"
        ifBanks.TooltipsActive = Me.tlpTooltips.Active
        If ifBanks.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim ilBanks As New BLL_Banks(mtCommonAppDataFolder, mtUserID)

            'Add the new item to the collection
            ilBanks.Add(ifBanks.Bank)
            ilBanks.Save()
            ilBanks = Nothing

            'Load the banks display with the new item
            PopulateBanks()

            'Select the new item
            If cmbBanks.Items.Count > 1 Then
                For liLoopIndex As Integer = 0 To cmbBanks.Items.Count - 1
                    If cmbBanks.Items(liLoopIndex) = ifBanks.Bank.Name Then
                        cmbBanks.SelectedIndex = liLoopIndex
                        Exit For
                    End If
                Next
            End If
        End If

        'Save tooltip status from the banks form in case user manually toggled it
        Me.tlpTooltips.Active = ifBanks.TooltipsActive
        ifBanks.Dispose()
        Me.dtbDepositDate.Tooltips_Active = Me.tlpTooltips.Active

        'Return focus to the tape
        Me.lvwTape.Focus()

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnBanksEdit_Click                                         Date:        4/23/2014  *
    '*                                                                                                *
    '* Comments:   Event handler for the Edit Bank button                                             *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnBanksEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBankEdit.Click

        If Me.cmbBanks.SelectedIndex >= 0 Then
            'Save the item's index in the collection for restoration later
            Dim liSaveIndex As Integer = Me.cmbBanks.SelectedIndex

            'Load the collection
            Dim ilBanks As New BLL_Banks(mtCommonAppDataFolder, mtUserID)

            'Show the Banks form
            Dim ifBanks As New F_Banks
            ifBanks.Text = "Edit Bank"
            ifBanks.TooltipsActive = Me.tlpTooltips.Active
            ' The combo position addresses the collection directly, so the combo must keep the
            ' order in which PopulateBanks filled it from the collection.
            ifBanks.Bank = ilBanks(liSaveIndex)
            If ifBanks.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Replace the item with the new values
                ilBanks(liSaveIndex) = ifBanks.Bank
                ilBanks.Save()
                ilBanks = Nothing

                'Load the banks display with the replaced item
                PopulateBanks()

                'Select the new item
                If cmbBanks.Items.Count > 1 Then
                    For liLoopIndex As Integer = 0 To cmbBanks.Items.Count - 1
                        If cmbBanks.Items(liLoopIndex) = ifBanks.Bank.Name Then
                            cmbBanks.SelectedIndex = liLoopIndex
                            Exit For
                        End If
                    Next
                End If
            End If

            'Save tooltip status from the banks form in case user manually toggled it
            Me.tlpTooltips.Active = ifBanks.TooltipsActive
            ifBanks.Dispose()
            Me.dtbDepositDate.Tooltips_Active = Me.tlpTooltips.Active
        Else
            Beep()
        End If

        'Return focus to the tape
        Me.lvwTape.Focus()

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnBankDelete_Click                                        Date:        4/23/2014  *
    '*                                                                                                *
    '* Comments:   Event handler for the Delete Bank button                                           *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnBankDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBankDelete.Click

        If Me.cmbBanks.SelectedIndex >= 0 Then
            'Double-check that the user wants to delete the item
            If MessageBox.Show("Delete the displayed Bank?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                'Load the collection and remove the item from the collection
                Dim ilBanks As New BLL_Banks(mtCommonAppDataFolder, mtUserID)
                ' Removes by combo position, which relies on the same ordering as PopulateBanks.
                ' After the reload the first bank is selected again.
                ilBanks.RemoveByIndex(cmbBanks.SelectedIndex)
                ilBanks.Save()
                ilBanks = Nothing

                'Load the banks display without the removed bank
                PopulateBanks()
            End If
        Else
            Beep()
        End If

        'Return focus to the tape
        Me.lvwTape.Focus()

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnDepositorAdd_Click                                      Date:        11/30/2013 *
    '*                                                                                                *
    '* Comments:   Event handler for the Add Depositor button                                         *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnDepositorAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDepositorAdd.Click

        Dim ifDepositors As New F_Depositors

        'Show the Depositors form
        ifDepositors.Text = "Add Depositor"
        ifDepositors.TooltipsActive = Me.tlpTooltips.Active
        If ifDepositors.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim ilDepositors As New BLL_Depositors(mtCommonAppDataFolder, mtUserID)

            'Add the new item to the collection
            ilDepositors.Add(ifDepositors.Depositor)
            ilDepositors.Save()
            ilDepositors = Nothing

            'Load the depositors display with the new item
            PopulateDepositors()

            'Select the new item
            If cmbDepositors.Items.Count > 1 Then
                ' With a single entry it is already selected. Duplicate names select the earliest
                ' match.
                For liLoopIndex As Integer = 0 To cmbDepositors.Items.Count - 1
                    If cmbDepositors.Items(liLoopIndex) = ifDepositors.Depositor.Name Then
                        cmbDepositors.SelectedIndex = liLoopIndex
                        Exit For
                    End If
                Next
            End If
        End If

        'Save tooltip status from the depositors form in case user manually toggled it
        Me.tlpTooltips.Active = ifDepositors.TooltipsActive
        ifDepositors.Dispose()
        Me.dtbDepositDate.Tooltips_Active = Me.tlpTooltips.Active

        'Return focus to the tape
        Me.lvwTape.Focus()

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnDepositorEdit_Click                                     Date:        11/30/2013 *
    '*                                                                                                *
    '* Comments:   Event handler for the Edit Depositor button                                        *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnDepositorEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDepositorEdit.Click

        If Me.cmbDepositors.SelectedIndex >= 0 Then
            'Save the item's index in the collection for restoration later
            Dim liSaveIndex As Integer = Me.cmbDepositors.SelectedIndex

            'Load the collection
            Dim ilDepositors As New BLL_Depositors(mtCommonAppDataFolder, mtUserID)

            'Show the Depositors form
            Dim ifDepositors As New F_Depositors
            ifDepositors.Text = "Edit Depositor"
            ifDepositors.TooltipsActive = Me.tlpTooltips.Active
            ' The combo position addresses the depositor collection directly, so the combo order
            ' must match the collection order.
            ifDepositors.Depositor = ilDepositors(liSaveIndex)
            If ifDepositors.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Replace the item with the new values
                ilDepositors(liSaveIndex) = ifDepositors.Depositor
                ilDepositors.Save()
                ilDepositors = Nothing

                'Load the depositors display with the replaced item
                PopulateDepositors()

                'Select the new item
                If cmbDepositors.Items.Count > 1 Then
                    For liLoopIndex As Integer = 0 To cmbDepositors.Items.Count - 1
                        If cmbDepositors.Items(liLoopIndex) = ifDepositors.Depositor.Name Then
                            cmbDepositors.SelectedIndex = liLoopIndex
                            Exit For
                        End If
                    Next
                End If
            End If

            'Save tooltip status from the depositors form in case user manually toggled it
            Me.tlpTooltips.Active = ifDepositors.TooltipsActive
            ifDepositors.Dispose()
            Me.dtbDepositDate.Tooltips_Active = Me.tlpTooltips.Active
        Else
            Beep()
        End If

        'Return focus to the tape
        Me.lvwTape.Focus()

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnDepositorDelete_Click                                   Date:        11/30/2013 *
    '*                                                                                                *
    '* Comments:   Event handler for the Delete Depositor button                                      *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnDepositorDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDepositorDelete.Click

        If Me.cmbDepositors.SelectedIndex >= 0 Then
            'Double-check that the user wants to delete the item
            If MessageBox.Show("Delete the displayed Depositor?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                'Load the collection and remove the item from the collection
                Dim ilDepositors As New BLL_Depositors(mtCommonAppDataFolder, mtUserID)
                ' Removes by combo position. After the reload the first depositor is selected
                ' again.
                ilDepositors.RemoveByIndex(cmbDepositors.SelectedIndex)
                ilDepositors.Save()
                ilDepositors = Nothing

                'Load the depositors display without the removed depositor
                PopulateDepositors()
            End If
        Else
            Beep()
        End If

        'Return focus to the tape
        Me.lvwTape.Focus()

    End Sub

    '**************************************************************************************************
    '* Procedure:  btnView_Click                                              Date:        11/29/2013 *
    '*                                                                                                *
    '* Comments:   Event handler for the view button                                                  *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub btnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.Click

        'Give focus back to the tape
        Me.lvwTape.Focus()

        'Check that all required fields have values
        If EditOK() = True Then
            ' EditOK makes sure both combos have a selection and the date is valid. DepositSlip
            ' depends on this because it indexes both collections with the selected positions.
            Dim ilPrintSource As New C_Print_Source(DepositSlip)
            rtbText = Nothing
            Dim ifPrintWindow As New Print_Window

            With ifPrintWindow
                'Setup the print window customizations
                .TooltipsActive = Me.tlpTooltips.Active
                .AllowDrop = False
                .AllowPaper = False
                .AllowPrintToFile = False
                .AllowMargins = False
                .AllowOrientation = False
                .AllowSomePages = False
                .AllowSelection = False
                .BottomMargin = 0.5F
                .ShowSave = False
                .TitleText = "Deposit Slip"
                .DocumentName = "Deposit Slip"

                'Go to the print and the preview and monitor
                .Go(ilPrintSource)

                'Cache the tooltips status
                Me.tlpTooltips.Active = .TooltipsActive
                Me.dtbDepositDate.Tooltips_Active = Me.tlpTooltips.Active
                .Dispose()
            End With
            ilPrintSource.Text.Dispose()

        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  cmbBanks_SelectedIndexChanged                              Date:        4/23/2014  *
    '*                                                                                                *
    '* Comments:   Event handler for the Bank combo box's selected index change                       *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub cmbBanks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBanks.SelectedIndexChanged

        Dim ilBanks As New BLL_Banks(mtCommonAppDataFolder, mtUserID)
        Dim ilBank As BLL_Bank = ilBanks(cmbBanks.SelectedIndex)
        ' The MICR line is built from this label rather than from storage, so the label must
        ' follow the selection.
        lblRoutingNumber.Text = ilBank.RoutingNumber

    End Sub

    '**************************************************************************************************
    '* Procedure:  cmbDepositors_SelectedIndexChanged                         Date:        11/30/2013 *
    '*                                                                                                *
    '* Comments:   Event handler for the Depositor combo box selected index change                    *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub cmbDepositors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDepositors.SelectedIndexChanged

        Dim ilDepositors As New BLL_Depositors(mtCommonAppDataFolder, mtUserID)
        Dim ilDepositor As BLL_Depositor = ilDepositors(cmbDepositors.SelectedIndex)
        ' lblAccountType heads page 1 of the slip, and lblAccountNumber feeds the MICR line.
        lblAccountType.Text = ilDepositor.AccountType.ToString
        lblAccountNumber.Text = ilDepositor.AccountNumber

    End Sub

    '**************************************************************************************************
    '* Procedure:  lvwTape_SizeChanged                                        Date:        1/26/2014  *
    '*                                                                                                *
    '* Comments:   Event handler for the tape size change event                                       *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub lvwTape_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwTape.SizeChanged

        Dim icListView As New belneza_listview.C_Listview
        ' Index 3 is chdrNote, the last of the four columns added in the designer.
        icListView.ResizeColumn(lvwTape, 3)

    End Sub

    '**************************************************************************************************
    '* Procedure:  txtCashBack_LostFocus                                      Date:        1/4/2013   *
    '*                                                                                                '
    '* Comments:   Event handler for the Cash Back textbox lost focus                                 '
    '*                                                                                                '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub txtCashBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashBack.LostFocus

        'Format the Cash Back value
        txtCashBack.Text = FormattedValue(txtCashBack.Text)

        'Calculate the total
        CalculateTotal()

    End Sub

    '**************************************************************************************************
    '* Procedure:  txtCoins_LostFocus                                         Date:        1/4/2013   *
    '*                                                                                                '
    '* Comments:   Event handler for the Coins textbox lost focus                                     '
    '*                                                                                                '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub txtCoins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCoins.LostFocus

        'Format the Coins value
        txtCoins.Text = FormattedValue(txtCoins.Text)

        'Calculate the total
        CalculateTotal()

    End Sub

    '**************************************************************************************************
    '* Procedure:  txtCurrency_LostFocus                                      Date:        1/4/2013   *
    '*                                                                                                '
    '* Comments:   Event handler for the Currency textbox lost focus                                  '
    '*                                                                                                '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub txtCurrency_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtCurrency.LostFocus

        'Format the Currency value
        txtCurrency.Text = FormattedValue(txtCurrency.Text)

        'Calculate the total
        CalculateTotal()

    End Sub
#End Region

#Region " Public Methods "

    '**************************************************************************************************
    '* Procedure:  StartNow                                                   Date:        11/29/2013 *
    '*                                                                                                *
    '* Comments:   Public interface to show form and get it started                                   *
    '*                                                                                                *
    '**************************************************************************************************
    Public Sub StartNow()

        ' Callers set TapeValue, TapeOperation, TapeNote, AppDataFolder and UserID before calling
        ' this, because Shown loads both lists from that folder and user. miItems and
        ' msTotalChecks are added to here and are not reset by this method.
        Me.lvwTape.Items.Clear()
        Dim lsValue As Decimal = 0
        ' Index 0 of the tape arrays is never read. TapeOperation and TapeNote must be at least as
        ' long as TapeValue, because the same index reads all three.
        For liLoop As Integer = 1 To mtTapeValue.GetUpperBound(0)
            Try
                ' CleanNumber can return an empty string, which fails conversion to Decimal. The
                ' catch turns that into 0, and a 0 is never counted as a check.
                lsValue = CleanNumber(mtTapeValue(liLoop))
            Catch ex As Exception
                lsValue = 0
            End Try
            If mtTapeOperation(liLoop).Trim = "+" AndAlso lsValue > 0 Then
                'Capture this check item
                miItems += 1
                msTotalChecks += lsValue
                Dim lILvwItm As New ListViewItem
                With lILvwItm
                    ' The item's own Text stays empty for the zero-width chdrHidden column.
                    ' Subitems 1 to 3 fill Item, Amount and Note, and AddCheck reads them by those
                    ' indexes.
                    .SubItems.Add(miItems.ToString)
                    .SubItems.Add(lsValue.ToString("N2"))
                    .SubItems.Add(mtTapeNote(liLoop))
                End With

                Me.lvwTape.Items.Add(lILvwItm)
                lILvwItm = Nothing
            End If
        Next
        Me.dtbDepositDate.DateTextbox_Tooltip = "Enter the deposit date"

        ' The totals are built before the dialog opens because the Shown handler copies
        ' msTotalChecks and miItems into the boxes.
        Me.ShowDialog()

    End Sub

#End Region

#Region " Properties "

    '**************************************************************************************************
    '* Property:  AppDataFolder                                               Date:        4/22/2014  *
    '*                                                                                                '
    '* Comments:   Set the value of the common appdata folder                                         '
    '*                                                                                                '
    '**************************************************************************************************
    Public WriteOnly Property AppDataFolder As String
        Set(value As String)
            'Set the value
            Me.mtCommonAppDataFolder = value
        End Set
    End Property

    '**************************************************************************************************
    '* Property:  TapeValue                                                   Date:        11/29/2013 *
    '*                                                                                                *
    '* Comments:   Set the value of the calculator tape array                                         *
    '*                                                                                                *
    '**************************************************************************************************
    Public WriteOnly Property TapeValue() As String()
        Set(ByVal value() As String)
            'Set the value
            mtTapeValue = value
        End Set
    End Property

    '**************************************************************************************************
    '* Property:  TapeOperation                                               Date:        1/25/2013  *
    '*                                                                                                *
    '* Comments:   Set the value of the calculator tape operation array                               *
    '*                                                                                                *
    '**************************************************************************************************
    Public WriteOnly Property TapeOperation() As String()
        Set(ByVal value() As String)
            'Set the value
            mtTapeOperation = value
        End Set
    End Property

    '**************************************************************************************************
    '* Property:  TapeNote                                                    Date:        1/25/2013  *
    '*                                                                                                *
    '* Comments:   Set the value of the calculator tape note array                                    *
    '*                                                                                                *
    '**************************************************************************************************
    Public WriteOnly Property TapeNote() As String()
        Set(ByVal value() As String)
            'Set the value
            mtTapeNote = value
        End Set
    End Property

    '**************************************************************************************************
    '* Property:  TooltipsActive                                              Date:        6/10/2013  *
    '*                                                                                                '
    '* Comments:   Handle the Tooltips Active toggles                                                 '
    '*                                                                                                '
    '**************************************************************************************************
    Public Property TooltipsActive() As Boolean

        Get
            'Return the current activity state of the tooltips
            Return tlpTooltips.Active
        End Get

        Set(lbActive As Boolean)
            'Set the appropriate activity state
            tlpTooltips.Active = lbActive
            Me.dtbDepositDate.Tooltips_Active = lbActive

        End Set

    End Property

    '**************************************************************************************************
    '* Property:  UserID                                                      Date:        1/4/2013   *
    '*                                                                                                '
    '* Comments:   Set the value of the UserID                                                        '
    '*                                                                                                '
    '**************************************************************************************************
    Public WriteOnly Property UserID() As String
        Set(ByVal value As String)
            'Set the value
            mtUserID = value
        End Set
    End Property

#End Region

#Region " Private Methods "

    '**************************************************************************************************
    '* Procedure:  AddAddress                                                 Date:        2/2/2014   *
    '*                                                                                                *
    '* Comments:   Adds an address to the document                                                    *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddAddress(ByRef addr() As String)

        'Loop through the address lines
        Dim liLimit As Integer = 2
        If addr.GetUpperBound(0) < liLimit Then liLimit = addr.GetUpperBound(0)
        If liLimit > -1 Then
            For liLoopIndex As Integer = 0 To liLimit
                AddText(addr(liLoopIndex), True)
            Next
        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddBlankLine                                               Date:        2/3/2014   *
    '*                                                                                                *
    '* Comments:   Adds a blank line to the print stream                                              *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddBlankLine()

        ' A single space keeps the line non-empty, and the row counter moves with it.
        rtbText.AppendText(" " & vbCrLf)
        miRowsPrinted += 1

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddBoldText                                                Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the passed bold text to the end of the RichText stream                        *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddBoldText(NewText As String, Optional WithCrLf As Boolean = False)

        'Save current print stream length
        Dim llBeforeLength As Long = rtbText.TextLength

        'Add new text to the rich text string
        rtbText.AppendText(NewText)

        'Save new print stream length
        Dim llAfterLength As Long = rtbText.TextLength

        'Highlight only the newly added text
        rtbText.Select(llBeforeLength, llAfterLength - llBeforeLength)

        'Define the font
        rtbText.SelectionFont = New Font("Courier New", 10, FontStyle.Bold)

        'Append CrLf if specified
        If WithCrLf Then

            AddCrLF()

        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddCheck                                                   Date:        2/1/2014   *
    '*                                                                                                *
    '* Comments:   Adds the specified check to the document                                           *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddCheck(CheckNbr As Integer)

        Dim lILvwItm As New ListViewItem

        With lILvwItm

            'Get the check
            lILvwItm = lvwTape.Items(CheckNbr)

            'Print out the item number
            AddText(lILvwItm.SubItems(1).Text.PadLeft(intITEM_WIDTH), False)
            AddSpaces(1)

            'Print out the amount
            AddText(lILvwItm.SubItems(2).Text.PadLeft(intMONEY_WIDTH), False)
            AddSpaces(1)

            'Print the note
            AddText(lILvwItm.SubItems(3).Text.PadRight(intNOTE_WIDTH).Substring(0, intNOTE_WIDTH), True)

        End With

        lILvwItm = Nothing

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddChecks                                                  Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the check totals to the document                                              *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddChecks(Optional CarRtnLnFd As Boolean = False)

        'Print out the Check line
        AddText("Checks:".PadRight(intCAPTION_WIDTH), False)
        AddText(txtTotalChecks.Text.PadLeft(intMONEY_WIDTH), CarRtnLnFd)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddCoins                                                   Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the coins value to the document                                               *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddCoins()

        'Print out the Coins line
        AddText("Coins:".PadRight(intCAPTION_WIDTH), False)
        AddText(txtCoins.Text.PadLeft(intMONEY_WIDTH), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddCrLF                                                    Date:        2/3/2014   *
    '*                                                                                                *
    '* Comments:   Adds a CrLf to the print stream with appropriate updates                           *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddCrLF()

        'Append the line break
        rtbText.AppendText(vbCrLf)
        miRowsPrinted += 1

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddCurrency                                                Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the currency value to the document                                            *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddCurrency()

        'Print out the currency line
        AddText("Currency:".PadRight(intCAPTION_WIDTH), False)
        AddText(txtCurrency.Text.PadLeft(intMONEY_WIDTH), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddDate                                                    Date:        2/1/2014   *
    '*                                                                                                *
    '* Comments:   Adds the deposit date to the document                                              *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddDate(Optional WithCrLf As Boolean = True, Optional InLeftCol As Boolean = False)

        'Print the deposit date title and value
        AddBoldText("Date: ", False)
        AddText(dtbDepositDate.TextBox_Text, WithCrLf)

        'If a left column date is requested, pad the right side with the correct number of characters
        If InLeftCol Then
            Dim liOriginalLength As Integer
            ' Rebuilds the text just printed in order to measure it. "Date: " plus a 10-character
            ' date is 16 characters, so 23 spaces follow. Callers that pass InLeftCol must pass
            ' WithCrLf False, or the spaces start the next line.
            Dim lsString As String = "Date: " & dtbDepositDate.TextBox_Text
            liOriginalLength = lsString.Length
            lsString = LeftColumn(lsString)
            AddSpaces(lsString.Length - liOriginalLength)
        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddDeposit                                                 Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the deposit total to the document                                             *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddDeposit()

        'Print the Deposit line
        AddText("Deposit:".PadRight(intCAPTION_WIDTH), False)
        AddText(txtTotal.Text.PadLeft(intMONEY_WIDTH), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddDocumentTitle                                           Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the document title to the text stream                                         *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddDocumentTitle(PgNbr As Integer)

        'Setup the page number and the width of the spaces between Account Type and Deposit slip
        Dim lsPgNbr As String = PgNbr.ToString

        'If page number is 1, print the account type, otherwise not
        Select Case PgNbr
            Case 1
                AddBoldText(lblAccountType.Text, False)
                ' Right-aligns the title to intPAGE_WIDTH. With "Checking" (8 characters) on page
                ' 1 this gives 78 - 8 - 16 - 1 = 53 spaces, where 16 is the length of
                ' strDEPOSIT_SLIP_CAPTION and 1 is the length of the page number.
                AddSpaces(intPAGE_WIDTH - lblAccountType.Text.Length - strDEPOSIT_SLIP_CAPTION.Length - lsPgNbr.Length)

            Case Else
                AddSpaces(intPAGE_WIDTH - strDEPOSIT_SLIP_CAPTION.Length - lsPgNbr.Length)

        End Select

        'Print the deposit slip title
        AddBoldText(strDEPOSIT_SLIP_CAPTION & lsPgNbr, True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddItems                                                   Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the total checks and total count to the document                              *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddItems()

        'Place the deposits line on the page
        AddText("Items: ", False)
        AddText(txtItems.Text, True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddLessCashReceived                                        Date:        1/31/2014  *
    '*                                                                                                '
    '* Comments:   Adds the cash back to the print stream                                             '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub AddLessCashReceived()

        'Print out cash back
        AddText("Less Cash Received:".PadRight(intCAPTION_WIDTH), False)
        AddText(txtCashBack.Text.PadLeft(intMONEY_WIDTH), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddMICRText                                                Date:        2/6/2014   *
    '*                                                                                                *
    '* Comments:   Adds the passed micr text to the end of the MICR stream                           *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddMICRText(NewText As String, Optional WithCrLf As Boolean = False)

        'Save current print stream length
        Dim llBeforeLength As Long = rtbText.TextLength

        'Add new text to the rich text string
        rtbText.AppendText(NewText)

        'Save new print stream length
        Dim llAfterLength As Long = rtbText.TextLength

        'Highlight only the newly added text
        rtbText.Select(llBeforeLength, llAfterLength - llBeforeLength)

        'Define the font
        rtbText.SelectionFont = New Font("MICR Encoding", 18, FontStyle.Bold)

        'Append CrLf if specified
        If WithCrLf Then

            AddCrLF()

        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddSmallText                                               Date:        2/4/2014   *
    '*                                                                                                *
    '* Comments:   Adds the passed small text to the end of the RichText stream                       *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddSmallText(NewText As String, Optional WithCrLf As Boolean = False)

        'Save current print stream length
        Dim llBeforeLength As Long = rtbText.TextLength

        'Add new text to the rich text string
        rtbText.AppendText(NewText)

        'Save new print stream length
        Dim llAfterLength As Long = rtbText.TextLength

        'Highlight only the newly added text
        rtbText.Select(llBeforeLength, llAfterLength - llBeforeLength)

        'Define the font
        rtbText.SelectionFont = New Font("Arial", 7, FontStyle.Regular)

        'Append CrLf if specified
        If WithCrLf Then

            AddCrLF()

        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddSpaces                                                  Date:        2/3/2014   *
    '*                                                                                                '
    '* Comments:   Adds the specified number of spaces to the print stream                            '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub AddSpaces(NbrSpaces As Integer)

        'Load a string with enough spaces
        Dim lsSpaces As String = ""
        ' A zero or negative count builds an empty string, so an over-long title or left column
        ' adds no padding instead of failing.
        For loop_index As Integer = 0 To NbrSpaces - 1
            lsSpaces &= " "
        Next

        'Append the spaces to the output stream
        AddText(lsSpaces)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddSubtotal                                                Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Adds the subtotal to the document                                                  *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddSubtotal()

        'Show the subtotal
        AddText("Subtotal:".PadRight(intCAPTION_WIDTH), False)
        AddText(txtSubtotal.Text.PadLeft(intMONEY_WIDTH), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddSubtotalLine                                            Date:        1/31/2014  *
    '*                                                                                                '
    '* Comments:   Adds the total line above to the document                                          '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub AddSubtotalLine()

        'Indent past the caption column
        AddSpaces(intCAPTION_WIDTH)
        ' 19 spaces followed by 20 dashes put the rule under the money column. AddTotalLine does
        ' the same with equals signs.
        AddText("-".PadLeft(intMONEY_WIDTH, "-"c), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddText                                                    Date:        2/3/2014   *
    '*                                                                                                *
    '* Comments:   Adds the passed text to the end of the RichText stream                             *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddText(NewText As String, Optional WithCrLf As Boolean = False)

        'Save current print stream length
        Dim llBeforeLength As Long = rtbText.TextLength

        'Add new text to the rich text string
        rtbText.AppendText(NewText)

        'Save new print stream length
        Dim llAfterLength As Long = rtbText.TextLength

        'Highlight only the newly added text
        rtbText.Select(llBeforeLength, llAfterLength - llBeforeLength)

        'Define the font
        rtbText.SelectionFont = New Font("Courier New", 10, FontStyle.Regular)

        'Append CrLf if specified
        If WithCrLf Then

            ' All column alignment comes from character counts, which only works because body text
            ' uses the fixed-width Courier New.
            AddCrLF()

        End If

    End Sub

    '**************************************************************************************************
    '* Procedure:  AddTotalLine                                               Date:        11/29/2013 *
    '*                                                                                                *
    '* Comments:   Adds the total line above the deposit line                                         *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub AddTotalLine()

        'Indent past the caption column
        AddSpaces(intCAPTION_WIDTH)
        AddText("=".PadLeft(intMONEY_WIDTH, "="c), True)

    End Sub

    '**************************************************************************************************
    '* Procedure:  CalculateTotal                                             Date:        1/7/2014   *
    '*                                                                                                '
    '* Comments:   Calculate the totals for the deposit slip                                          '
    '*                                                                                                '
    '**************************************************************************************************
    Private Sub CalculateTotal()

        'Calculate the Cash

        Dim lsCash As Decimal = 0D
        ' CDec needs numeric text in all three boxes. Shown and the LostFocus handlers run
        ' FormattedValue first, which turns blank or unparseable input into 0.00. Example: 100.00
        ' currency and 2.50 coins give cash of 102.50; adding 250.00 in checks gives 352.50;
        ' taking off 20.00 cash back gives 332.50.
        lsCash = CDec(txtCurrency.Text) + CDec(txtCoins.Text)
        txtCash.Text = FormattedValue(lsCash.ToString)

        'Calculate the Subtotal
        Dim lsSubtotal As Decimal = 0D
        lsSubtotal = lsCash + msTotalChecks
        txtSubtotal.Text = FormattedValue(lsSubtotal.ToString)

        'Calculate the Total
        Dim lsTotal As Decimal = 0D
        lsTotal = lsSubtotal - CDec(txtCashBack.Text)
        txtTotal.Text = FormattedValue(lsTotal.ToString)

    End Sub

    '******************************************************************************************************
    '* Procedure:  CleanNumber                                              Date:        6/10/2013        *
    '*                                                                                                    *
    '* Comments:   Returns the passed string with all characters other than digits and the last          *
    '*             decimal point removed, returns "" if the passed string is empty.                       *
    '*                                                                                                    *
    '******************************************************************************************************
    Public Function CleanNumber(ByVal NumberString As String) As String

        'Don't blow up if erroneously passed a Nothing string
        If NumberString = Nothing Then
            ' In Visual Basic, comparing a string with = Nothing is also true for an empty string,
            ' so both cases return here.
            Return ""
        End If

        'If a number cannot be identified, return the empty string
        If NumberString.Length <= 0 Then
            Return ""

        End If

        'Save the location of the decimal point if there is one in the number string
        Dim liLastDecimalPointLocation As Integer = NumberString.LastIndexOf(".")

        'Remove all non-numeric characters from the number string
        CleanNumber = ""
        Dim lsSingleChar As String
        ' Only digits and the last decimal point are kept. For example, "-1,234.5.6" becomes
        ' "12345.6". The minus sign is dropped, so the sign of a tape line must come from its
        ' operation.
        For liIndex As Integer = 0 To NumberString.Length - 1
            lsSingleChar = NumberString.Substring(liIndex, 1)
            If lsSingleChar >= "0" AndAlso lsSingleChar <= "9" Then
                CleanNumber &= NumberString.Substring(liIndex, 1)
            ElseIf lsSingleChar = "." AndAlso liIndex = liLastDecimalPointLocation Then
                CleanNumber &= NumberString.Substring(liIndex, 1)
            End If
        Next

    End Function

    '**************************************************************************************************
    '* Procedure:  Depositslip                                                Date:        2/3/2014   *
    '*                                                                                                '
    '* Comments:   Builds the Deposit Slip                                                            '
    '*                                                                                                '
    '**************************************************************************************************
    Private Function DepositSlip() As RichTextBox

        ' A new box per build means a repeated View starts from an empty stream. Every Add helper
        ' writes to rtbText and needs this to exist first.
        rtbText = New RichTextBox
        rtbText.Font = New Font("Courier New", 8, FontStyle.Regular)

        'Setup and show the top slip
        miRowsPrinted = 0
        Dim liPageNbr As Integer = 1
        AddDocumentTitle(liPageNbr)

        AddBlankLine()

        Dim liDepositor As Integer = cmbDepositors.SelectedIndex
        Dim ilDepositors As New BLL_Depositors(mtCommonAppDataFolder, mtUserID)
        Dim ilDepositor As BLL_Depositor = ilDepositors(liDepositor)
        ilDepositors = Nothing

        AddBoldText(ilDepositor.Name, True)
        AddAddress(ilDepositor.AddressArray)

        AddBlankLine()
        AddDate()
        AddSpaces(6)
        ' AddDate already ended the row, so the notice starts a new row indented six spaces.
        AddSmallText("Deposits may not be available for immediate withdrawal", True)
        AddBlankLine()

        Dim liBank As Integer = cmbBanks.SelectedIndex
        Dim ilBanks As New BLL_Banks(mtCommonAppDataFolder, mtUserID)
        Dim ilBank As BLL_Bank = ilBanks(liBank)
        ilBanks = Nothing

        AddBoldText(ilBank.Name, True)
        AddAddress(ilBank.AddressArray)
        AddBlankLine()

        'Add the body of the slip
        AddBoldText("Deposit Summary", True)
        AddCurrency()
        AddCoins()
        AddChecks()
        ' AddChecks was called without a line end, so Items follows on the same row after four
        ' spaces.
        AddSpaces(4)
        AddItems()
        AddSubtotalLine()
        AddSubtotal()
        AddLessCashReceived()
        AddTotalLine()
        AddDeposit()

        'Fill the page to the top of the deposit slip at the bottom of the page
        Do Until miRowsPrinted >= miNbrTopRows
            AddBlankLine()
        Loop

        'Add the bottom of the slip
        AddSmallText("Cut here", True)
        AddText("-".PadRight(intPAGE_WIDTH, "-"c), True)
        AddDocumentTitle(liPageNbr)

        ' Any text of up to 39 characters comes back from LeftColumn as exactly 39, so the
        ' right-hand amounts start at character 40. 39 + 19 + 20 = 78, the page width.
        AddBoldText(LeftColumn(ilDepositor.Name), True)
        Dim ltAddresses() As String = ilDepositor.AddressArray
        If ltAddresses.GetUpperBound(0) >= 0 Then
            AddText(LeftColumn(ltAddresses(0)), False)
            AddCurrency()
        Else
            ' When the depositor has fewer than three address lines, 39 spaces take the place of
            ' the left column so the money column stays at character 40.
            AddSpaces(39)
            AddCurrency()
        End If
        If ltAddresses.GetUpperBound(0) >= 1 Then
            AddText(LeftColumn(ltAddresses(1)), False)
            AddCoins()
        Else
            AddSpaces(39)
            AddCoins()
        End If
        If ltAddresses.GetUpperBound(0) >= 2 Then
            AddText(LeftColumn(ltAddresses(2)), False)
            AddChecks(True)
        Else
            AddSpaces(39)
            AddChecks(True)
        End If
        AddSpaces(39)
        AddSubtotalLine()

        ' With InLeftCol the date is padded to the 39-character left column and no line end is
        ' written, so the Subtotal amount follows on the same row.
        AddDate(False, True)
        AddSubtotal()
        ' AddSubtotal already ended the row, so the notice starts a new row.
        AddSpaces(6)
        AddSmallText("Deposits may not be available for immediate withdrawal", True)

        AddSpaces(39)
        AddLessCashReceived()

        AddSpaces(39)
        AddTotalLine()

        ' 6 + 30 + 3 characters fill the 39-character left column, so the Deposit amount lines up
        ' under the other amounts.
        AddBoldText("Sign: ", False)
        AddText("_".PadRight(30, "_"c), False)
        AddSpaces(3)
        AddDeposit()

        AddSpaces(6)
        AddSmallText("Sign here for cash received, if required", True)

        'Add the MICR line
        AddBlankLine()
        ' The bank name fills the left column, so Items starts at character 40 on the same row.
        AddBoldText(LeftColumn(ilBank.Name), False)
        AddItems()
        AddBlankLine()
        ' The routing number is printed between two "A" characters and the account number is
        ' followed by "C", both in the MICR font and separated by five spaces.
        AddMICRText("A" & lblRoutingNumber.Text & "A", False)
        AddSpaces(5)
        AddMICRText(lblAccountNumber.Text & "C", False)
        AddSpaces(5)
        Dim o_C_strings As New C_Strings
        AddMICRText(o_C_strings.CleanInteger(txtTotal.Text), True)

        'If there is no tape to include then stop here
        Dim liItems As Integer = txtItems.Text
        If liItems <= 0 Then

            Return rtbText

        End If

        'Print out each page of checks
        Dim intValueAdjust = 5
        If ilBank.AddressArray.GetUpperBound(0) < 0 AndAlso ilDepositor.AddressArray.GetUpperBound(0) < 0 Then
            intValueAdjust += 1
        End If
        ilBank = Nothing
        ilDepositor = Nothing
        ' Pads out the first page before any check pages start. The loop stops once the row count
        ' passes intPAGE_ROWS + intValueAdjust. That is 68 rows, or 69 when neither the bank nor
        ' the depositor has an address line.
        Do Until miRowsPrinted > intPAGE_ROWS + intValueAdjust
            AddBlankLine()
        Loop

        Dim liLastCheckPrinted As Integer = -1
        ' liLastCheckPrinted is the zero-based index of the last check written, and -1 means none
        ' yet. Each pass writes one page, and page numbers carry on from the slip page, so the
        ' first check page is 2.
        Do Until liLastCheckPrinted >= liItems

            'Reset the rows printed counter
            miRowsPrinted = 0

            'Show the deposit slip title
            liPageNbr += 1
            AddDocumentTitle(liPageNbr)
            ' The Checks heading appears only on the first check page, which is why that page
            ' holds one check fewer.
            If liPageNbr = 2 Then
                AddBoldText("Checks", True)
            End If

            'Print the checks
            Dim liFirstCheckPrinted = liLastCheckPrinted + 1
            ' A page takes checks while its row count is 62 or less. Page 2 starts at 2 rows
            ' (title and heading), so it holds 61 checks. Later pages start at 1 row and hold 62.
            ' For example, 100 checks print as 61 on page 2 and 39 on page 3.
            For liLoop As Integer = liFirstCheckPrinted To liItems - 1 Step 1

                'Check for end of page
                If miRowsPrinted > intPAGE_ROWS Then

                    Exit For

                End If

                AddCheck(liLoop)
                liLastCheckPrinted += 1

            Next

            'Add checks if there are items remaining to be added
            If liLastCheckPrinted >= liItems - 1 Then
                ' Stops once the last index reaches liItems - 1. Otherwise the blank line below is
                ' counted on the page just finished, before the next pass resets the counter.
                Exit Do
            Else
                AddBlankLine()
            End If

        Loop

        Return rtbText

    End Function

    '**************************************************************************************************
    '* Procedure:  EditOK                                                     Date:        2/1/2014   *
    '*                                                                                                *
    '* Comments:   Check that all data passed edits before proceeding                                 *
    '*                                                                                                *
    '**************************************************************************************************
    Private Function EditOK() As Boolean

        EditOK = False

        'Bank required
        If cmbBanks.SelectedIndex < 0 Then
            DisplayOops("A Bank is required", False, "Error")
            cmbBanks.Focus()
            ' Checks stop at the first failure, which gets the message and the focus. The function
            ' returns False unless all three checks pass.
            Return EditOK

        Else
            'Depositor required
            If cmbDepositors.SelectedIndex < 0 Then
                DisplayOops("A Depositor is required", False, "Error")
                cmbDepositors.Focus()

            Else
                'It must be a valid date
                If Not dtbDepositDate.DateValid Then
                    DisplayOops("The Deposit Date is not a valid date", False, "Error")
                    dtbDepositDate.Focus()

                Else
                    'Everything passed edit
                    EditOK = True

                End If

            End If

        End If

    End Function

    '**************************************************************************************************
    '* Procedure:  FormattedValue                                             Date:        1/31/2014  *
    '*                                                                                                *
    '* Comments:   Formats and returns the passed numeric string                                      *
    '*                                                                                                '
    '**************************************************************************************************
    Private Function FormattedValue(ByVal RawString As String) As String

        'Create, format, and return the value
        Dim lsValue As Decimal = 0
        Try
            ' The implicit String-to-Decimal conversion throws on empty or non-numeric text. The
            ' catch leaves 0, so the result is always a two-decimal string such as 0.00, or
            ' 1,234.50 under a culture with comma grouping.
            lsValue = RawString
        Catch ex As Exception

        End Try

        FormattedValue = lsValue.ToString("N2")

    End Function

    '******************************************************************************************************
    '* Procedure: LeftColumn                                                Date:        1/27/2014        *
    '*                                                                                                    *
    '* Comments:   Returns the passed base string formatted properly for left column of dept slips        *
    '*                                                                                                    *
    '******************************************************************************************************
    Private Function LeftColumn(ByVal BaseText As String) As String

        'Create the left column string from the base string
        Dim ltText As String = BaseText.PadRight(intDEPOSIT_SLIP_INDENT + 2)

        'Return the left column string without the tailing space
        Return ltText.Substring(0, ltText.Length - 1)

    End Function

    '**************************************************************************************************
    '* Procedure:  PopulateBanks                                              Date:        4/23/2014  *
    '*                                                                                                *
    '* Comments:   Populates the bank combo with the list of banks                                    *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub PopulateBanks()

        'Turn on the hourglass
        TurnOnHourglass()

        'Clear the banks list
        Me.cmbBanks.Items.Clear()
        Me.lblRoutingNumber.Text = ""

        'Load the banks list
        Dim ilBanks As New BLL_Banks(mtCommonAppDataFolder, mtUserID)

        'Populate the banks list
        Dim ilBank As BLL_Bank
        For Each ilBank In ilBanks
            Me.cmbBanks.Items.Add(ilBank.Name)
        Next

        'Select the first item if it exists
        If Me.cmbBanks.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which fills lblRoutingNumber. With no
            ' banks the label stays blank from the clear above.
            Me.cmbBanks.SelectedIndex = 0
        End If

        'Turn off the hourglass
        TurnOnArrow()

    End Sub

    '**************************************************************************************************
    '* Procedure:  PopulateDepositors                                         Date:        11/30/2013 *
    '*                                                                                                *
    '* Comments:   Populates the depositor combo with the list of depositors                          *
    '*                                                                                                *
    '**************************************************************************************************
    Private Sub PopulateDepositors()

        'Turn on the hourglass
        TurnOnHourglass()

        'Clear the depositors list
        Me.cmbDepositors.Items.Clear()
        Me.lblAccountType.Text = ""
        Me.lblAccountNumber.Text = ""

        'Load the depositors list
        Dim ilDepositors As New BLL_Depositors(mtCommonAppDataFolder, mtUserID)

        'Populate the depositors list
        Dim ilDepositor As BLL_Depositor
        For Each ilDepositor In ilDepositors
            Me.cmbDepositors.Items.Add(ilDepositor.Name)
        Next

        'Select the first item if it exists
        If Me.cmbDepositors.Items.Count > 0 Then
            ' Raises SelectedIndexChanged, which fills the account labels. With no depositors they
            ' stay blank.
            Me.cmbDepositors.SelectedIndex = 0
        End If

        'Turn off the hourglass
        TurnOnArrow()

    End Sub

#End Region

End Class
