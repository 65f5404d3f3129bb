Imports ixsanor
Imports seltalia

''' <summary>
''' The deposit slip, its banks and depositors, opened as the calling program opens them: through
''' C_VB6_Interop.ShowDepositSlip with the tape's values, operations and notes from index 1.
''' </summary>
Public Class DepositSlipTests
   Implements IDisposable

   ''' <summary>
   ''' xUnit builds a new instance for each test, so every test starts without data files, and
   ''' Dispose puts back what was there.
   ''' </summary>
   Private ReadOnly moData As New DataFiles
   Private ReadOnly moVB6 As New C_VB6_Interop

   Public Sub Dispose() Implements IDisposable.Dispose
      moData.Dispose()
   End Sub

   ''' <summary>
   ''' Opens the slip for a tape of lines "value operation note".
   ''' </summary>
   Private Function ShowSlip(ByVal ParamArray TapeLines() As String) As Action
      ' Each array has one slot more than the tape and leaves index 0 unused, because the values
      ' start at index 1; three lines give arrays of four.
      Dim atrValue(TapeLines.Length), atrOperation(TapeLines.Length), atrNote(TapeLines.Length) As String
      For iX As Integer = 1 To TapeLines.Length
         ' Fields are split on single spaces, so a note must be one word: "25.50 + rent" gives
         ' "25.50", "+" and "rent".
         Dim atrFields() As String = TapeLines(iX - 1).Split(" "c)
         atrValue(iX) = atrFields(0)
         atrOperation(iX) = atrFields(1)
         atrNote(iX) = atrFields(2)
      Next
      ' The call is returned rather than run, so Drive can start its timer before the modal slip
      ' blocks.
      Return Sub() moVB6.ShowDepositSlip(atrValue, atrOperation, atrNote)
   End Function

   Private Function Checks(ByVal Count As Integer) As String()
      ' Checks(2) gives "1.00 + check1" and "2.00 + check2".
      Return Enumerable.Range(1, Count).Select(Function(i) i & ".00 + check" & i).ToArray()
   End Function

   Private Function SlipLines(ByVal Window As Print_Window) As String()
      ' Splitting on LF and trimming CR makes the lines compare alike whether the box holds CRLF
      ' or LF endings.
      Return Window.rtbText.Text.Split(CChar(vbLf)).Select(Function(l) l.TrimEnd(CChar(vbCr))).ToArray()
   End Function

   Private Function HeaderOfPage(ByVal Lines() As String, ByVal Page As Integer) As Integer
      ' Gives the index of the header line for that page, or -1 when the slip has no such page.
      Return Array.FindIndex(Lines, Function(l) l.EndsWith("DEPOSIT SLIP Pg " & Page))
   End Function

   <Fact>
   Public Sub ViewShowsTheSlipForTheTapesChecksAndCash()
      ' The bank address has two lines, joined with CRLF.
      moData.AddBank("First Bank", "111000025", "1 Main St" & vbCrLf & "Springfield")
      moData.AddDepositor("Ann Smith", "12345", "2 Elm St")
      Dim atrSlip() As String = Nothing
      Drive(ShowSlip("100.00 + Ann", "25.50 + rent", "7 - coffee", "0 + nothing", "1,250.75 + payroll", "1376.25 = total"),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' Only the three positive "+" lines become checks; the subtraction, the zero
                  ' line and the "=" total line are left out.
                  Assert.Equal(3, f.lvwTape.Items.Count)
                  ' Skip(1) passes over the item's own text, which leaves its number, its grouped
                  ' amount and its note.
                  Assert.Equal({"3", "1,250.75", "payroll"}, f.lvwTape.Items(2).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) s.Text))
                  Assert.Equal("3", f.txtItems.Text)
                  ' The checks add up as 100.00 + 25.50 + 1,250.75 = 1,376.25.
                  Assert.Equal("1,376.25", f.txtTotalChecks.Text)
                  f.txtCurrency.Text = "100"
                  ' Each value is followed by LoseFocus because the totals are read only after the
                  ' field is left, as tabbing away would do.
                  LoseFocus(f.txtCurrency)
                  f.txtCoins.Text = "2.5"
                  LoseFocus(f.txtCoins)
                  f.txtCashBack.Text = "20"
                  LoseFocus(f.txtCashBack)
                  ' Cash is currency plus coins: 100 + 2.50 = 102.50.
                  Assert.Equal("102.50", f.txtCash.Text)
                  ' The subtotal is checks plus cash, 1,376.25 + 102.50 = 1,478.75, and the total
                  ' takes off the 20.00 cash back to give 1,458.75.
                  Assert.Equal("1,478.75", f.txtSubtotal.Text)
                  Assert.Equal("1,458.75", f.txtTotal.Text)
                  ' The only saved bank is selected on opening, so its routing number is shown.
                  Assert.Equal("111000025", f.lblRoutingNumber.Text)
                  ' The date is set through the date box's text, so the printed slip carries
                  ' 03/16/2026.
                  f.dtbDepositDate.TextBox_Text = "03/16/2026"
                  Click(f.btnView)
               End Sub),
            OnForm(Of Print_Window)(
               Sub(f)
                  atrSlip = SlipLines(f)
                  f.Close()
               End Sub),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))

      ' The depositor was saved without an account type and prints as Checking on the header line
      ' of page 1.
      Assert.Equal("Checking" & Space(53) & "DEPOSIT SLIP Pg 1", atrSlip(0))
      ' The last expected line carries the routing number, then the account number, then the
      ' deposit 1,458.75 written as 145875 without its point.
      For Each tLine As String In {"Ann Smith", "2 Elm St", "Date: 03/16/2026", "First Bank", "1 Main St", "Springfield",
                                   "Currency:" & Space(10) & "100.00".PadLeft(20), "Checks:" & Space(12) & "1,376.25".PadLeft(20) & "    Items: 3",
                                   "Less Cash Received:" & "20.00".PadLeft(20), "Deposit:" & Space(11) & "1,458.75".PadLeft(20), "Cut here",
                                   "A111000025A     12345C     145875"}
         Assert.Contains(tLine, atrSlip)
      Next
      ' The bottom slip starts on the same row whatever is above it, and the checks follow on page 2.
      Assert.Equal("Cut here", atrSlip(49))
      Dim iPage2 As Integer = HeaderOfPage(atrSlip, 2)
      ' Page 2 opens with a Checks heading, then one row per check: its number in six columns, its
      ' amount in 21, then its note.
      Assert.Equal({"Checks", "     1" & "100.00".PadLeft(21) & " Ann"}, atrSlip.Skip(iPage2 + 1).Take(2).Select(Function(l) l.TrimEnd()))
   End Sub

   <Fact>
   Public Sub LargeAmountsKeepTheirCents()
      Drive(ShowSlip("123456.78 + loan", "0.01 + fee"),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' Amounts above a hundred thousand keep their grouping and their cents.
                  Assert.Equal("123,456.78", f.lvwTape.Items(0).SubItems(2).Text)
                  ' The two checks add up as 123,456.78 + 0.01 = 123,456.79.
                  Assert.Equal("123,456.79", f.txtTotalChecks.Text)
                  f.txtCurrency.Text = "100000.01"
                  LoseFocus(f.txtCurrency)
                  Assert.Equal("100,000.01", f.txtCash.Text)
                  ' Checks of 123,456.79 plus cash of 100,000.01 give 223,456.80, exact to the
                  ' cent.
                  Assert.Equal("223,456.80", f.txtTotal.Text)
                  CloseIt(f)
               End Sub))
   End Sub

   <Fact>
   Public Sub ChecksFill61RowsOnPage2And62OnEachLaterPage()
      moData.AddBank("First Bank", "111000025", "")
      moData.AddDepositor("Ann Smith", "12345", "")
      Dim atrSlip() As String = Nothing
      Drive(ShowSlip(Checks(130)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnView)),
            OnForm(Of Print_Window)(
               Sub(f)
                  atrSlip = SlipLines(f)
                  f.Close()
               End Sub),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))

      Dim iPage2 As Integer = HeaderOfPage(atrSlip, 2)
      Dim iPage3 As Integer = HeaderOfPage(atrSlip, 3)
      Dim iPage4 As Integer = HeaderOfPage(atrSlip, 4)
      ' With 130 checks, rows 1 to 61 fall on page 2, rows 62 to 123 on page 3 and rows 124 to 130
      ' on page 4; the last row of a page sits two lines above the next header.
      Assert.StartsWith("    61", atrSlip(iPage3 - 2))
      Assert.StartsWith("    62", atrSlip(iPage3 + 1))
      Assert.StartsWith("   123", atrSlip(iPage4 - 2))
      ' Row 124 follows the page 4 header directly, so row 130 lies seven lines below that header.
      Assert.StartsWith("   130", atrSlip(iPage4 + 7))
      Assert.Equal(-1, HeaderOfPage(atrSlip, 5))
      ' Page 3's header comes 64 lines after page 2's: the header, the heading, 61 rows and one
      ' more line.
      Assert.Equal(iPage2 + 64, iPage3)
   End Sub

   <Fact>
   Public Sub ViewRefusesWithoutBankDepositorOrGoodDate()
      ' With no data files the bank is checked first; each later Drive opens a fresh slip that
      ' reads the file just saved.
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnView)),
            OnMessage("A Bank is required", "OK"),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))
      ' The bank is saved between two runs, so the next slip fails on the depositor instead.
      moData.AddBank("First Bank", "111000025", "")
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnView)),
            OnMessage("A Depositor is required", "OK"),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))
      moData.AddDepositor("Ann Smith", "12345", "")
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' Month 13 and day 45 make no valid date, even with a bank and a depositor set.
                  f.dtbDepositDate.TextBox_Text = "13/45/2026"
                  Click(f.btnView)
               End Sub),
            OnMessage("The Deposit Date is not a valid date", "OK"),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))
   End Sub

   <Fact>
   Public Sub BanksAreAddedEditedAndDeletedInNameOrder()
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnBankAdd)),
            OnForm(Of F_Banks)(
               Sub(f)
                  Assert.Equal("Add Bank", f.Text)
                  f.txtName.Text = "Zeta Bank"
                  f.txtRoutingNumber.Text = "111000025"
                  f.txtAddress.Text = "1 Main St" & vbLf & "Springfield"
                  Click(f.btnOK)
               End Sub),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnBankAdd)),
            OnForm(Of F_Banks)(
               Sub(f)
                  f.txtName.Text = "alpha bank"
                  f.txtRoutingNumber.Text = "222000111"
                  Click(f.btnOK)
               End Sub),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' Names are listed without regard to case, so "alpha bank" comes before "Zeta
                  ' Bank" although it was added second.
                  Assert.Equal({"alpha bank", "Zeta Bank"}, f.cmbBanks.Items.Cast(Of String)())
                  ' The bank just added is the one selected.
                  Assert.Equal("222000111", f.lblRoutingNumber.Text)
                  f.cmbBanks.SelectedIndex = 1
                  Assert.Equal("111000025", f.lblRoutingNumber.Text)
                  Click(f.btnBankEdit)
               End Sub),
            OnForm(Of F_Banks)(
               Sub(f)
                  ' The address typed with LF alone comes back with CRLF between its lines.
                  Assert.Equal("1 Main St" & vbCrLf & "Springfield", f.txtAddress.Text)
                  f.txtRoutingNumber.Text = "111000026"
                  Click(f.btnOK)
               End Sub),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  Assert.Equal("111000026", f.lblRoutingNumber.Text)
                  f.cmbBanks.SelectedIndex = 0
                  ' Index 0 is alpha bank, which is deleted once the question is answered Yes.
                  Click(f.btnBankDelete)
               End Sub),
            OnMessage("Delete the displayed Bank?", "Yes"),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))

      ' Reading the file anew proves that the edit and the delete were saved, not only shown.
      Dim ilBanks As New BLL_Banks(moData.Folder, moData.User)
      Assert.Equal(1, ilBanks.Count)
      Assert.Equal("Zeta Bank", ilBanks(0).Name)
      Assert.Equal("111000026", ilBanks(0).RoutingNumber)
      ' The stored address splits back into the two lines that were typed.
      Assert.Equal({"1 Main St", "Springfield"}, ilBanks(0).AddressArray)
   End Sub

   <Fact>
   Public Sub DepositorsAreAddedEditedAndDeleted()
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnDepositorAdd)),
            OnForm(Of F_Depositors)(
               Sub(f)
                  f.txtName.Text = "Bob Jones"
                  f.rdoSavings.Checked = True
                  f.txtAccountNumber.Text = "987654"
                  f.txtAddress.Text = "3 Oak Ave" & vbLf & "Suite 2"
                  Click(f.btnOK)
               End Sub),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnDepositorAdd)),
            OnForm(Of F_Depositors)(
               Sub(f)
                  f.txtName.Text = "Ann Smith"
                  f.txtAccountNumber.Text = "12345"
                  Click(f.btnOK)
               End Sub),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' Ann Smith is listed first although she was added second.
                  Assert.Equal({"Ann Smith", "Bob Jones"}, f.cmbDepositors.Items.Cast(Of String)())
                  f.cmbDepositors.SelectedIndex = 1
                  ' Choosing a depositor shows the account type and number from the saved record.
                  Assert.Equal("Savings", f.lblAccountType.Text)
                  Assert.Equal("987654", f.lblAccountNumber.Text)
                  Click(f.btnDepositorEdit)
               End Sub),
            OnForm(Of F_Depositors)(
               Sub(f)
                  Assert.True(f.rdoSavings.Checked)
                  Assert.Equal("3 Oak Ave" & vbCrLf & "Suite 2", f.txtAddress.Text)
                  ' Switching to Checking in the edit form is saved and shown on return.
                  f.rdoChecking.Checked = True
                  Click(f.btnOK)
               End Sub),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  Assert.Equal("Checking", f.lblAccountType.Text)
                  f.cmbDepositors.SelectedIndex = 0
                  Click(f.btnDepositorDelete)
               End Sub),
            OnMessage("Delete the displayed Depositor?", "Yes"),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))

      Dim ilDepositors As New BLL_Depositors(moData.Folder, moData.User)
      Assert.Equal(1, ilDepositors.Count)
      Assert.Equal("Bob Jones", ilDepositors(0).Name)
      Assert.Equal(AccountType.Checking, ilDepositors(0).AccountType)
      Assert.Equal("987654", ilDepositors(0).AccountNumber)
      Assert.Equal({"3 Oak Ave", "Suite 2"}, ilDepositors(0).AddressArray)
   End Sub

   ''' <summary>
   ''' The steps that add a bank and a depositor through their forms, with each address typed as
   ''' under Mono, where Enter ends a line with LF alone, then press View. Seen gets each window.
   ''' </summary>
   Private Function AddBankAndDepositorThenView(ByVal BankAddress() As String, ByVal DepositorAddress() As String, ByVal Seen As Action(Of Form)) As Func(Of Boolean)()
      ' The steps are returned rather than run, so each test can append its own steps with Concat;
      ' Seen is called on the slip once and on each form it adds through.
      Return {OnForm(Of F_DepositSlip)(
                 Sub(f)
                    Seen(f)
                    Click(f.btnBankAdd)
                 End Sub),
              OnForm(Of F_Banks)(
                 Sub(f)
                    Seen(f)
                    f.txtName.Text = "Second National Bank"
                    f.txtRoutingNumber.Text = "021000021"
                    f.txtAddress.Text = String.Join(vbLf, BankAddress)
                    Click(f.btnOK)
                 End Sub),
              OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnDepositorAdd)),
              OnForm(Of F_Depositors)(
                 Sub(f)
                    Seen(f)
                    f.txtName.Text = "Zed Doe"
                    f.txtAccountNumber.Text = "123456789"
                    f.txtAddress.Text = String.Join(vbLf, DepositorAddress)
                    Click(f.btnOK)
                 End Sub),
              OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnView))}
   End Function

   <Fact>
   Public Sub AddressesTypedInTheFormsStandALineARowOnTheSlip()
      Dim atrSlip() As String = Nothing
      ' Seen does nothing here, because this test only reads the printed slip.
      Drive(ShowSlip(Checks(1)),
            AddBankAndDepositorThenView({"100 Main Street", "Suite 200", "Springfield, IL 62701", "USA"}, {"12 Elm Road", "Shelbyville, IL 62565"}, Sub(f) Return).Concat({
            OnForm(Of Print_Window)(
               Sub(f)
                  atrSlip = SlipLines(f)
                  f.Close()
               End Sub),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt)}).ToArray())

      ' The bank's first three address lines only.
      Dim iBank As Integer = Array.IndexOf(atrSlip, "Second National Bank")
      Assert.Equal({"100 Main Street", "Suite 200", "Springfield, IL 62701"}, atrSlip.Skip(iBank + 1).Take(3))
      ' The fourth address line, USA, appears nowhere on the slip.
      Assert.DoesNotContain("USA", atrSlip)
      ' On the bottom slip each address line has its own row, and the amounts start at column 40.
      Assert.Contains(atrSlip, Function(l) l.StartsWith("12 Elm Road".PadRight(39) & "Currency:"))
      ' The second address line shares its row with the Coins label, as the first shares its row
      ' with Currency.
      Assert.Contains(atrSlip, Function(l) l.StartsWith("Shelbyville, IL 62565".PadRight(39) & "Coins:"))
   End Sub

   <Fact>
   Public Sub BanksAndDepositorsNeedNameAndNumber()
      ' The name is checked before the number, and the form stays open after each message until
      ' Cancel is clicked.
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnBankAdd)),
            OnForm(Of F_Banks)(Sub(f) Click(f.btnOK)),
            OnMessage("A Name is required", "OK"),
            OnForm(Of F_Banks)(
               Sub(f)
                  f.txtName.Text = "First Bank"
                  Click(f.btnOK)
               End Sub),
            OnMessage("A Routing Number is required", "OK"),
            OnForm(Of F_Banks)(Sub(f) Click(f.btnCancel)),
            OnForm(Of F_DepositSlip)(Sub(f) Click(f.btnDepositorAdd)),
            OnForm(Of F_Depositors)(Sub(f) Click(f.btnOK)),
            OnMessage("A Name is required", "OK"),
            OnForm(Of F_Depositors)(
               Sub(f)
                  f.txtName.Text = "Ann Smith"
                  Click(f.btnOK)
               End Sub),
            OnMessage("An Account Number is required", "OK"),
            OnForm(Of F_Depositors)(Sub(f) Click(f.btnCancel)),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))
      ' Cancelling both forms leaves no file written.
      Assert.False(IO.File.Exists(moData.BanksFile))
      Assert.False(IO.File.Exists(moData.DepositorsFile))
   End Sub

   <Fact>
   Public Sub EveryWindowIsDisposedOnceClosed()
      Dim lstWindows As New List(Of Form)
      ' Keep adds a window only if it is not yet listed, so each window is counted once.
      Dim Keep As Action(Of Form) = Sub(f)
                                       If Not lstWindows.Contains(f) Then lstWindows.Add(f)
                                    End Sub
      Drive(ShowSlip(Checks(1)),
            AddBankAndDepositorThenView({"1 Main St"}, {"2 Elm St"}, Keep).Concat({
            OnForm(Of Print_Window)(
               Sub(f)
                  Keep(f)
                  ' Preview opens a PrintPreviewDialog over the print window.
                  Click(f.Preview)
               End Sub),
            OnForm(Of PrintPreviewDialog)(
               Sub(f)
                  Keep(f)
                  f.Close()
               End Sub),
            OnForm(Of Print_Window)(AddressOf CloseIt),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt)}).ToArray())
      ' The five windows are the slip, the bank form, the depositor form, the print window and the
      ' preview.
      Assert.Equal(5, lstWindows.Count)
      Assert.All(lstWindows, Sub(f) Assert.True(f.IsDisposed, f.GetType().Name & " is not disposed"))
      ' What is left to the finalizer would dispose it now, after the windows that own it.
      lstWindows.Clear()
      GC.Collect()
      GC.WaitForPendingFinalizers()
   End Sub

   <Fact>
   Public Sub CtrlTTogglesTheTooltipsAndTheCallerKeepsTheState()
      ' Tooltips start on, so the three Ctrl+T presses below leave them off.
      moVB6.TooltipsActive = True
      Drive(ShowSlip(Checks(1)),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' One Ctrl+T on the slip turns off its own tooltips and those of its date box.
                  PressKey(f, Keys.Control Or Keys.T)
                  Assert.False(f.tlpTooltips.Active)
                  Assert.False(f.dtbDepositDate.Tooltips_Active)
                  Click(f.btnBankAdd)
               End Sub),
            OnForm(Of F_Banks)(
               Sub(f)
                  ' The bank form opens with the state the slip had, which is off.
                  Assert.False(f.tlpToolTips.Active)
                  PressKey(f, Keys.Control Or Keys.T)
                  Click(f.btnCancel)
               End Sub),
            OnForm(Of F_DepositSlip)(
               Sub(f)
                  ' The toggle made in the bank form carries back to the slip, which is on again.
                  Assert.True(f.tlpTooltips.Active)
                  Click(f.btnDepositorAdd)
               End Sub),
            OnForm(Of F_Depositors)(
               Sub(f)
                  PressKey(f, Keys.Control Or Keys.T)
                  Click(f.btnCancel)
               End Sub),
            OnForm(Of F_DepositSlip)(AddressOf CloseIt))
      ' The third toggle, made in the depositor form, is the state handed back to the caller.
      Assert.False(moVB6.TooltipsActive)
   End Sub
End Class
