Imports System.IO
Imports seltalia

''' <summary>
''' Does the calling program's part, and no more: makes the data folder, as its install would, and
''' opens the dialogs through C_VB6_Interop as it does.
'''   deposit TAPEFILE   the deposit slip for a tape: a tape line a line, its value, operation
'''                      and note separated by tabs
'''   amortize AMOUNT RATE MONTHS PAYMENTS-MADE-AT
'''                      the schedule of a loan at RATE percent a year, paid monthly
'''   list FILE          the lines of a text file
'''   help TOPIC         the help topic, when the help file is in the data folder
'''   update now|silent APPFOLDER
'''                      starts the updater in APPFOLDER
''' </summary>
Module Program
   <STAThread>
   Sub Main(ByVal Args() As String)
      Dim oVB6 As New C_VB6_Interop
      Directory.CreateDirectory(oVB6.AppCommonPath)
      Select Case Args(0)
         Case "deposit"
            ' The tape arrays start at index 1, as the calling program hands them on.
            Dim atrLines() As String = File.ReadAllLines(Args(1))
            Dim atrValue(atrLines.Length) As String
            Dim atrOperation(atrLines.Length) As String
            Dim atrNote(atrLines.Length) As String
            For iX As Integer = 1 To atrLines.Length
               Dim atrFields() As String = (atrLines(iX - 1) & vbTab & vbTab).Split(CChar(vbTab))
               atrValue(iX) = atrFields(0)
               atrOperation(iX) = atrFields(1)
               atrNote(iX) = atrFields(2)
            Next
            oVB6.ShowDepositSlip(atrValue, atrOperation, atrNote)
         Case "amortize"
            ' The monthly payment, and each month's interest on what the payments before it left.
            Dim iMonths As Integer = CInt(Args(3))
            Dim dRate As Double = CDbl(Args(2)) / 1200
            Dim dPayment As Double = CDbl(Args(1)) * dRate / (1 - (1 + dRate) ^ -iMonths)
            Dim dBalance As Double = CDbl(Args(1))
            Dim adInterest(iMonths) As Double
            For iX As Integer = 1 To iMonths
               adInterest(iX) = Math.Round(dBalance * dRate, 2)
               dBalance -= Math.Round(dPayment, 2) - adInterest(iX)
            Next
            oVB6.ShowAmortization(Args(1), Args(2), iMonths, String.Join(" ", Args.Skip(4)), dPayment, adInterest)
         Case "list"
            ' Index 0 is not shown.
            oVB6.ShowList({""}.Concat(File.ReadAllLines(Args(1))).ToArray())
         Case "help"
            oVB6.ShowHelp(Args(1))
         Case "update"
            If Args(1) = "now" Then
               oVB6.CheckForUpdateNow(Args(2))
            Else
               oVB6.CheckForUpdateSilent(Args(2))
            End If
      End Select
      Console.WriteLine("Tooltips active: " & oVB6.TooltipsActive)
   End Sub
End Module
