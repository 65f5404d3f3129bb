' Shows a loan amortization schedule as a printable report, with optional payment dates. The
' caller sets the write-only loan properties and then calls StartNow, which opens the form
' modally. When the form is shown, it fills in a first payment date in the month after today.
' Clicking View builds a monospaced rich text report one row per month, using the shared rtbText
' field and the Add* helpers. It then hands the text to a print window and disposes it after that
' window returns.
Imports System.Windows.Forms

Partial Public Class F_AmortizeLoan
    ''' <summary>
    ''' Indexed from 1 to miMonths by the schedule loop, so element 0 is never read and the array
    ''' needs at least miMonths + 1 elements.
    ''' </summary>
    Dim mdInterestPayments() As Double
    Dim mdLoanPayment As Double = 0
    Dim miMonths As Integer = 0
    Dim mtLoanAmount As String = ""
    Dim mtPaymentsMadeAt As String = ""
    Dim mtRate As String = ""
    Dim rtbText As RichTextBox

    Private Sub F_AmortizeLoan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Ctrl+T flips tooltips for the form and keeps the date box's own tooltip state in step
        ' with it.
        If e.Control AndAlso e.KeyCode = Keys.T Then 'Ctrl+T for Tooltips
            tlpToolTips.Active = Not tlpToolTips.Active
            dtbFirstPaymentDate.Tooltips_Active = tlpToolTips.Active

        ElseIf e.KeyCode = Keys.F1 Then 'F1 for help
            Dim vb6 As New C_VB6_Interop
            vb6.ShowHelp("amortize loan.htm")
        End If
    End Sub

    Private Sub F_AmortizeLoan_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim dates As New selberio.C_DateRoutines
        Dim newDate As Date = Now.AddMonths(1)

        ' A payment timing that starts with "End" defaults to the last day of next month and ticks
        ' the last-date box; anything else defaults to the 1st. For example, shown on Jan 15, this
        ' gives Feb 28 (or 29) or Feb 1.
        Select Case mtPaymentsMadeAt.StartsWith("End")
            Case True
                dtbFirstPaymentDate.TextBox_Text = dates.LastDateInMonth(newDate).ToShortDateString()
                chkLastDateInMonth.Checked = True
            Case Else
                dtbFirstPaymentDate.TextBox_Text = dates.FirstDateInMonth(newDate).ToShortDateString()
        End Select
    End Sub

    Private Sub btnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.Click
        Dim amount As Decimal
        Dim MaxLengthAmount As Integer
        Dim interestAmount As Decimal
        Dim principalAmount As Decimal
        Dim payment As Decimal
        Dim paymentNumber As Integer
        Dim MaxLengthNumber As Integer
        Dim monthsText As String
        Dim PaddingNumber As Integer
        Dim PaddingMoney As Integer
        Dim dtFirstPayment As Date = Nothing

        If chkIncludePaymentDates.Checked Then
            ' The date is only checked and converted when dates are wanted; with dates off,
            ' dtFirstPayment stays at its default and is never printed.
            If dtbFirstPaymentDate.DateValid Then
                dtFirstPayment = dtbFirstPaymentDate.TextBox_Text
            Else
                DisplayOops("The First Payment Date is not a valid date", False, "Oops!")
                dtbFirstPaymentDate.Focus()
                Exit Sub
            End If
        End If

        TurnOnHourglass()

        Dim stringRoutines As New belneza_strings.C_Strings
        ' The loan amount arrives as text, so it is reduced to a number before it is formatted and
        ' amortized.
        amount = stringRoutines.CleanNumber(mtLoanAmount)
        stringRoutines = Nothing

        'Setup report
        rtbText = New RichTextBox()
        ' A fixed-pitch font is what makes the space-padded columns line up.
        rtbText.Font = New System.Drawing.Font("Courier New", 10, FontStyle.Regular)

        AddCenteredText("Estimated Loan Amorization Schedule", True)
        AddBlankLine()

        ' Labels are padded to 20 characters so the header values start in one column.
        PaddingMoney = 20
        monthsText = miMonths.ToString()
        AddText("Loan Amount:".PadRight(PaddingMoney), False)
        AddText(amount.ToString("C2"), True)
        AddText("Rate:".PadRight(PaddingMoney), False)
        AddText(mtRate, False)
        AddText("%", True)
        AddText("Term:".PadRight(PaddingMoney), False)
        AddText(monthsText, False)
        AddText(" months", True)
        AddText("Payments Made At:".PadRight(PaddingMoney), False)
        AddText(mtPaymentsMadeAt, True)
        AddBlankLine()
        AddBlankLine()

        PaddingNumber = 6
        ' The number column is at least 6 wide and widens only for month counts longer than 6
        ' digits.
        If PaddingNumber < monthsText.Length Then PaddingNumber = monthsText.Length

        MaxLengthNumber = 9
        ' Money columns are as wide as the raw loan amount text, with a minimum of 9, plus 2 for
        ' spacing. For example, "250,000.00" has length 10, giving 12.
        MaxLengthAmount = mtLoanAmount.Length
        If MaxLengthAmount < MaxLengthNumber Then MaxLengthAmount = MaxLengthNumber
        MaxLengthAmount += 2
        Dim sbHeading As New belneza_stringbuilder.C_StringBuilder
        With sbHeading
            .AppendPadded("Number", PaddingNumber, " ", False, True)
            If chkIncludePaymentDates.Checked Then
                ' The date heading is padded to the money column width so the dates line up under
                ' it.
                .AppendPadded("Date   ", MaxLengthAmount, " ", False, True)
            End If
            .AppendPadded("Payment", MaxLengthAmount, " ", False, True)
            .AppendPadded("Interest", MaxLengthAmount, " ", False, True)
            .AppendPadded("Principal", MaxLengthAmount, " ", False, True)
            .AppendPadded("Balance", MaxLengthAmount, " ", False, True)
            AddBoldText(.FullText, True)
        End With

        ' Formatting to two decimals and assigning back to a Decimal rounds the payment to cents,
        ' e.g. 536.8216 becomes 536.82.
        payment = mdLoanPayment.ToString("C2")
        interestAmount = 0
        principalAmount = 0
        Dim StartingAmount As Decimal = amount

        Dim dateRoutines As New selberio.C_DateRoutines
        For paymentNumber = 1 To miMonths
            ' Each month's interest gets the same two-decimal rounding as the payment, so rows add
            ' up in cents.
            interestAmount = mdInterestPayments(paymentNumber).ToString("C2")
            Select Case paymentNumber
                ' The final row takes the whole remaining balance as principal, so the balance
                ' ends at exactly 0 and rounding drift goes into the last payment. For example, a
                ' remaining 536.50 with 2.68 interest gives a final payment of 539.18.
                Case miMonths
                    payment = amount + interestAmount
                    principalAmount = amount
                    amount = 0
                Case Else
                    ' Every other row splits the fixed payment, with principal being whatever the
                    ' interest leaves over.
                    principalAmount = payment - interestAmount
                    amount = amount - principalAmount
            End Select

            With sbHeading
                .Clear()
                .AppendPadded(paymentNumber.ToString(), PaddingNumber, " ", False, True)
                If chkIncludePaymentDates.Checked Then
                    ' Row 1 prints the entered date unchanged, and each later row steps one month
                    ' from the previous row's date.
                    If (paymentNumber > 1) Then
                        dtFirstPayment = dtFirstPayment.AddMonths(1)
                        If chkLastDateInMonth.Checked Then
                            ' Re-snapping keeps end-of-month dates from drifting. Jan 31 plus a
                            ' month is Feb 28, and Feb 28 plus a month would be Mar 28 without
                            ' this, but it becomes Mar 31.
                            dtFirstPayment = dateRoutines.LastDateInMonth(dtFirstPayment)
                        End If
                    End If
                    .AppendPadded(dtFirstPayment, MaxLengthAmount, " ", False, True)
                End If

                .AppendPadded(payment.ToString("N2"), MaxLengthAmount, " ", False, True)
                .AppendPadded(interestAmount.ToString("N2"), MaxLengthAmount, " ", False, True)
                .AppendPadded(principalAmount.ToString("N2"), MaxLengthAmount, " ", False, True)
                .AppendPadded(amount.ToString("N2"), MaxLengthAmount, " ", False, True)

                Select Case chkIncludeUnderlines.Checked
                    Case True
                        AddUnderlinedText(.FullText, True)
                    Case False
                        AddText(.FullText, True)
                End Select
            End With
        Next
        sbHeading = Nothing

        ' From here the print source holds the rich text box, so the field is released and the
        ' helpers must not be called again until a new box is made.
        Dim printSource As New ixsanor.C_Print_Source(rtbText)
        rtbText = Nothing

        TurnOnArrow()
        Dim view As New ixsanor.Print_Window
        With view
            .TooltipsActive = tlpToolTips.Active
            .AllowDrop = False
            .TitleText = "Loan Amortization"
            .DocumentName = "myOwn10-Key Loan Amortization"
            ' Go is expected to block until the print window closes, because the window is
            ' disposed right after it.
            .Go(printSource)
            ' The tooltip state is read back because the user may toggle it inside the print
            ' window.
            tlpToolTips.Active = .TooltipsActive
            .Dispose()
        End With
        view = Nothing
        ' The rich text box is disposed through the print source once viewing is finished.
        printSource.Text.Dispose()

        dtbFirstPaymentDate.Tooltips_Active = tlpToolTips.Active
        ' The date box's tooltips are resynced and it regains focus, so another View can follow.
        dtbFirstPaymentDate.Focus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Sub StartNow()
        ' The properties must be set before this call, because ShowDialog blocks and Shown reads
        ' mtPaymentsMadeAt.
        dtbFirstPaymentDate.DateTextbox_Tooltip = "Enter the date of the first monthly payment"
        Me.ShowDialog()
    End Sub

    Public WriteOnly Property InterestPayments() As Double()
        Set(ByVal value As Double())
            mdInterestPayments = value
        End Set
    End Property

    Public WriteOnly Property LoanAmount() As String
        Set(ByVal value As String)
            mtLoanAmount = value
        End Set
    End Property

    Public WriteOnly Property LoanPayment() As Double
        Set(ByVal value As Double)
            mdLoanPayment = value
        End Set
    End Property

    Public WriteOnly Property Months() As Integer
        Set(ByVal value As Integer)
            miMonths = value
        End Set
    End Property

    Public WriteOnly Property PaymentsMadeAt() As String
        Set(ByVal value As String)
            mtPaymentsMadeAt = value
        End Set
    End Property

    Public WriteOnly Property Rate() As String
        Set(ByVal value As String)
            mtRate = value
        End Set
    End Property

    Public Property TooltipsActive() As Boolean
        Get
            Return tlpToolTips.Active
        End Get
        Set(ByVal value As Boolean)
            ' Setting this updates both the form's tooltips and the date box's separate flag, so
            ' they stay in sync.
            tlpToolTips.Active = value
            dtbFirstPaymentDate.Tooltips_Active = value
        End Set
    End Property

#Region "RichText appending"
    Private Sub AddBlankLine()
        ' A space plus a newline makes the empty line.
        AddText(" ")
    End Sub

    Private Sub AddBoldText(ByVal NewText As String, Optional ByVal WithCrLf As Boolean = False)
        ' Each styled helper records the text length before appending, selects only the newly
        ' added run, and restyles it, leaving earlier text untouched.
        Dim start As Long = rtbText.TextLength
        rtbText.AppendText(NewText)
        Dim lgh As Long = rtbText.TextLength
        rtbText.Select(start, lgh - start)
        rtbText.SelectionFont = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)
        If WithCrLf Then AddCrLF()
    End Sub

    Private Sub AddCenteredText(ByVal NewText As String, Optional ByVal AsBold As Boolean = False, Optional ByVal WithCrLf As Boolean = True)
        Dim start As Long = rtbText.TextLength
        rtbText.AppendText(NewText)
        Dim lgh As Long = rtbText.TextLength
        rtbText.Select(start, lgh - start)
        rtbText.SelectionAlignment = HorizontalAlignment.Center
        If AsBold Then rtbText.SelectionFont = New System.Drawing.Font("Courier New", 10, FontStyle.Bold)

        If WithCrLf Then
            AddCrLF()
            ' After the newline, the caret is collapsed at the end and alignment is reset, so the
            ' next paragraph is left-aligned instead of centered.
            rtbText.SelectionStart = rtbText.TextLength
            rtbText.SelectionLength = 0
            rtbText.SelectionAlignment = HorizontalAlignment.Left
        End If
    End Sub

    Private Sub AddCrLF()
        ' Every line break in the report is a CR/LF pair.
        rtbText.AppendText(vbCrLf)
    End Sub

    Private Sub AddText(ByVal NewText As String, Optional ByVal WithCrLf As Boolean = True)
        rtbText.AppendText(NewText)
        ' AddText defaults to ending the line, unlike the bold and underline helpers, which
        ' default to staying on it.
        If WithCrLf Then AddCrLF()
    End Sub

    Private Sub AddUnderlinedText(ByVal NewText As String, Optional ByVal WithCrLf As Boolean = False)
        Dim start As Long = rtbText.TextLength
        rtbText.AppendText(NewText)
        Dim lgh As Long = rtbText.TextLength
        rtbText.Select(start, lgh - start)
        ' Underlining replaces the font on the selected run, so underlined rows are not also bold.
        rtbText.SelectionFont = New System.Drawing.Font("Courier New", 10, FontStyle.Underline)
        If WithCrLf Then AddCrLF()
    End Sub
#End Region
End Class
