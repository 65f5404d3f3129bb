Imports System.IO
Imports seltalia

''' <summary>
''' Does the calling program's part, and no more: makes the data folder, as its install would, and
''' opens the dialogs through C_VB6_Interop as it does.
'''   deposit TAPEFILE   the deposit slip for a tape: a tape line a line, its value, operation
'''                      and note separated by tabs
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
      End Select
      Console.WriteLine("Tooltips active: " & oVB6.TooltipsActive)
   End Sub
End Module
