Imports System.IO
Imports ixsanor
Imports seltalia
Imports selberio

''' <summary>
''' The calling program's other calls of C_VB6_Interop: the loan schedule, the list, help and the
''' update check.
''' </summary>
Public Class AmortizationAndListTests
   ''' <summary>
   ''' All calls of a test go through this one instance, so a setting made in a form, such as
   ''' TooltipsActive, can be read from it afterwards.
   ''' </summary>
   Private ReadOnly moVB6 As New C_VB6_Interop

   ''' <summary>
   ''' Opens the schedule of a loan, by default of 1,200.00 over 12 months, at 12% as the calling
   ''' program computes it: the monthly payment, and each month's interest on what is left.
   ''' </summary>
   Private Function ShowLoan(ByVal PaymentsMadeAt As String, Optional ByVal Amount As Integer = 1200, Optional ByVal Months As Integer = 12) As Action
      ' 12% a year, paid monthly, is 0.01 a month. For 1,200.00 over 12 months the payment is 12 /
      ' (1 - 1.01^-12), about 106.62.
      Dim dRate As Double = 0.01
      Dim dPayment As Double = Amount * dRate / (1 - (1 + dRate) ^ -Months)
      Dim dBalance As Double = Amount
      ' Index 0 is left unused, and months run from 1 to Months.
      Dim adInterest(Months) As Double
      For iX As Integer = 1 To Months
         adInterest(iX) = Math.Round(dBalance * dRate, 2)
         ' Each month's interest is on the balance in cents. In month 1 it is 12.00, so 94.62 is
         ' paid off and 1,105.38 is left.
         dBalance -= Math.Round(dPayment, 2) - adInterest(iX)
      Next
      ' The call is returned unmade, for Drive to run.
      Return Sub() moVB6.ShowAmortization(Amount.ToString, "12", Months, PaymentsMadeAt, dPayment, adInterest)
   End Function

   ''' <summary>
   ''' Sets the first payment date and the check boxes, presses View, and returns the schedule.
   ''' </summary>
   Private Function Schedule(ByVal PaymentsMadeAt As String, ByVal FirstPayment As String, ByVal WithDates As Boolean, ByVal WithUnderlines As Boolean, Optional ByVal Amount As Integer = 1200, Optional ByVal Months As Integer = 12) As RichTextBox
      Dim rtbSchedule As RichTextBox = Nothing
      ' The handlers follow the windows in the order they appear. The loan form presses View, the
      ' Print_Window that View opens hands over its box and closes, and the loan form, back on
      ' top, is closed.
      Drive(ShowLoan(PaymentsMadeAt, Amount, Months),
            OnForm(Of F_AmortizeLoan)(
               Sub(f)
                  f.dtbFirstPaymentDate.TextBox_Text = FirstPayment
                  f.chkIncludePaymentDates.Checked = WithDates
                  f.chkIncludeUnderlines.Checked = WithUnderlines
                  Click(f.btnView)
               End Sub),
            OnForm(Of Print_Window)(
               Sub(f)
                  ' The box is kept so its lines and fonts can be read after its window has
                  ' closed.
                  rtbSchedule = f.rtbText
                  f.Close()
               End Sub),
            OnForm(Of F_AmortizeLoan)(AddressOf CloseIt))
      Return rtbSchedule
   End Function

   <Fact>
   Public Sub ViewShowsTheScheduleDownToNothing()
      Dim atrLines() As String = Schedule("Beginning of month", "01/15/2027", True, False).Lines
      Assert.Contains("Loan Amount:".PadRight(20) & CSng(1200).ToString("C2"), atrLines)
      Assert.Contains("Term:".PadRight(20) & "12 months", atrLines)
      Assert.Contains("Payments Made At:".PadRight(20) & "Beginning of month", atrLines)
      Dim iHeading As Integer = Array.FindIndex(atrLines, Function(l) l.StartsWith("Number Date"))
      ' The heading and the 12 monthly rows.
      Dim atrRows() As String = atrLines.Skip(iHeading).Take(13).ToArray()
      ' Every value of a column has the same width, so every row is as long as the heading.
      Assert.All(atrRows, Sub(l) Assert.Equal(atrRows(0).Length, l.Length))
      ' Month 1 as traced in ShowLoan: a payment of 106.62 is 12.00 interest and 94.62 principal,
      ' leaving 1,105.38.
      Assert.Equal({"1", "01/15/2027", "106.62", "12.00", "94.62", "1,105.38"}, atrRows(1).Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
      Assert.Equal({"12", "12/15/2027"}, atrRows(12).Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Take(2))
      ' The last row's balance ends at nothing.
      Assert.EndsWith(" 0.00", atrRows(12).TrimEnd())
   End Sub

   ''' <summary>
   ''' On a loan of 300,000.00 over 360 months, each row's principal is its payment less its
   ''' interest, and each balance is the one before less the principal, to the cent.
   ''' </summary>
   <Fact>
   Public Sub LargeLoanKeepsItsCents()
      ' With an empty date and no dates shown, each row is its number, payment, interest,
      ' principal and balance.
      Dim atrLines() As String = Schedule("Beginning of month", "", False, False, 300000, 360).Lines
      Dim iHeading As Integer = Array.FindIndex(atrLines, Function(l) l.StartsWith("Number"))
      ' Decimal, so the sums are exact to the cent.
      Dim decBalance As Decimal = 300000
      For Each tRow As String In atrLines.Skip(iHeading + 1).Take(360)
         ' The number is skipped, leaving payment, interest, principal and balance.
         Dim adecRow() As Decimal = tRow.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Skip(1).Select(Function(t) CDec(t)).ToArray()
         decBalance -= adecRow(2)
         ' Principal equals payment less interest, and the printed balance equals the running one.
         Assert.Equal({adecRow(0) - adecRow(1), decBalance}, {adecRow(2), adecRow(3)})
      Next
      Assert.Equal(0D, decBalance)
   End Sub

   <Fact>
   Public Sub DatesAndUnderlinesFollowTheirCheckBoxes()
      Dim rtbSchedule As RichTextBox = Schedule("End of month", "01/31/2027", True, True)
      Dim atrLines() As String = rtbSchedule.Lines
      Dim iHeading As Integer = Array.FindIndex(atrLines, Function(l) l.StartsWith("Number"))
      ' "Number " takes 7 characters, so the date column starts at 7. End-of-month dates keep to
      ' the last day, so February gives the 28th in 2027.
      Assert.Equal({"01/31/2027", "02/28/2027", "03/31/2027"}, atrLines.Skip(iHeading + 1).Take(3).Select(Function(l) l.Substring(7, 10)))
      ' One character inside the first row is selected to read its font.
      rtbSchedule.Select(rtbSchedule.GetFirstCharIndexFromLine(iHeading + 1) + 2, 1)
      Assert.True(rtbSchedule.SelectionFont.Underline)

      atrLines = Schedule("End of month", "", False, False).Lines
      ' Without dates the Payment column follows Number directly.
      Assert.Contains(atrLines, Function(l) l.StartsWith("Number Payment"))
   End Sub

   <Fact>
   Public Sub FirstPaymentDefaultsToTheFirstOrLastDayOfNextMonth()
      Dim dates As New C_DateRoutines
      ' The expected default depends on today, so it is worked out here from next month.
      Dim dtNextMonth As Date = Now.AddMonths(1)
      Drive(ShowLoan("Beginning of month"),
            OnForm(Of F_AmortizeLoan)(
               Sub(f)
                  Assert.Equal(dates.FirstDateInMonth(dtNextMonth).ToShortDateString(), f.dtbFirstPaymentDate.TextBox_Text)
                  Assert.False(f.chkLastDateInMonth.Checked)
                  f.Close()
               End Sub))
      Drive(ShowLoan("End of month"),
            OnForm(Of F_AmortizeLoan)(
               Sub(f)
                  Assert.Equal(dates.LastDateInMonth(dtNextMonth).ToShortDateString(), f.dtbFirstPaymentDate.TextBox_Text)
                  Assert.True(f.chkLastDateInMonth.Checked)
                  f.Close()
               End Sub))
   End Sub

   <Fact>
   Public Sub BadFirstPaymentDateIsRefused()
      Drive(ShowLoan("Beginning of month"),
            OnForm(Of F_AmortizeLoan)(
               Sub(f)
                  ' February has no 30th, so View must refuse it with a message and open no
                  ' Print_Window.
                  f.dtbFirstPaymentDate.TextBox_Text = "02/30/2027"
                  Click(f.btnView)
               End Sub),
            OnMessage("The First Payment Date is not a valid date", "OK"),
            OnForm(Of F_AmortizeLoan)(
               Sub(f)
                  Assert.Empty(Application.OpenForms.OfType(Of Print_Window)())
                  f.Close()
               End Sub))
   End Sub

   <Fact>
   Public Sub CtrlTInTheLoanWindowCarriesBackToTheCaller()
      ' Starting from True, the False at the end can only come from Ctrl+T in the form.
      moVB6.TooltipsActive = True
      Drive(ShowLoan("Beginning of month"),
            OnForm(Of F_AmortizeLoan)(
               Sub(f)
                  PressKey(f, Keys.Control Or Keys.T)
                  Assert.False(f.dtbFirstPaymentDate.Tooltips_Active)
                  f.Close()
               End Sub))
      Assert.False(moVB6.TooltipsActive)
   End Sub

   <Fact>
   Public Sub ListShowsItsLinesFromIndex1InAFixedWidthFont()
      Dim tLines As String() = Nothing
      ' Element 0 stands for the unused index, and only the rest should be shown.
      Drive(Sub() moVB6.ShowList({"not shown", "Total    12.50", "Tax       1.00"}),
            OnForm(Of Print_Window)(
               Sub(f)
                  tLines = f.rtbText.Lines
                  Assert.Equal(New Font("Courier New", 8).Name, f.rtbText.Font.Name)
                  Assert.Equal("List", f.Text)
                  f.Close()
               End Sub))
      Assert.Equal({"Total    12.50", "Tax       1.00"}, tLines.Take(2))
   End Sub

   <Fact>
   Public Sub HelpOpensOnlyWithTheHelpFileInTheDataFolder()
      ' AppCommonPath is joined without a separator, so it must end with one.
      Dim tHelpFile As String = moVB6.AppCommonPath & "myOwn10-Key.chm"
      Directory.CreateDirectory(moVB6.AppCommonPath)
      Dim bHadFile As Boolean = File.Exists(tHelpFile)
      ' The first call runs without the help file when there was none. The test passes when
      ' neither call throws.
      moVB6.ShowHelp("deposit slip.htm")
      If Not bHadFile Then File.WriteAllText(tHelpFile, "")
      Try
         moVB6.ShowHelp("deposit slip.htm")
      Finally
         ' Only a file this test made is deleted.
         If Not bHadFile Then File.Delete(tHelpFile)
      End Try
   End Sub

   <Fact>
   Public Sub UpdateCheckStartsTheUpdaterWithEachArgument()
      Dim tFolder As String = AppDomain.CurrentDomain.BaseDirectory
      Dim tLog As String = Path.Combine(tFolder, "myOwn10-Key Update.log")
      File.Delete(tLog)
      moVB6.CheckForUpdateNow(tFolder)
      WaitForLines(tLog, 1)
      ' The folder is passed once with a trailing separator and once without, and each must reach
      ' the updater.
      moVB6.CheckForUpdateSilent(tFolder.TrimEnd(Path.DirectorySeparatorChar))
      WaitForLines(tLog, 2)
      ' Substring(20) drops the "yyyy-MM-dd HH:mm:ss " time stamp, leaving the argument.
      Assert.Equal({"/checknow", "/silent"}, File.ReadAllLines(tLog).Select(Function(l) l.Substring(20)))
   End Sub

   ''' <summary>
   ''' Waits, up to 30 seconds, until the updater has written Count lines to its log.
   ''' </summary>
   Private Sub WaitForLines(ByVal Log As String, ByVal Count As Integer)
      Dim dtLimit As Date = Now.AddSeconds(30)
      ' The updater runs as its own process, so its log lines can come after the call has
      ' returned. The log is polled every 200 ms until the lines are there or time runs out.
      Do Until File.Exists(Log) AndAlso File.ReadAllLines(Log).Length >= Count OrElse Now > dtLimit
         Threading.Thread.Sleep(200)
      Loop
   End Sub
End Class
