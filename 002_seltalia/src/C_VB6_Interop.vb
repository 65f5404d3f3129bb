' Gives a VB6 caller access to .NET windows and services: deposit slips, loan amortization, help
' topics, printable lists, the updater and the current user's ID. A shared tooltip flag is handed
' to each window before it starts and read back afterwards, so a change made in one window carries
' into the next. The common data folder is computed once, in the constructor, and reused for
' deposit slip data and the help file.
#Region " imports "
Imports System.Drawing
Imports System.IO
Imports System.Security.Principal
Imports System.Windows.Forms
Imports belneza_datetextbox
Imports selsario
Imports ixsanor
Imports belneza_strings
#End Region

Public Class C_VB6_Interop
#Region " Constants "
   Private Const strAPP_NAME As String = "myOwn10-Key"
   Private Const strHELP_FILE As String = "myOwn10-Key.chm"
   Private Const strUPDATE_FILE As String = "myOwn10-Key Update.exe"
#End Region
#Region " Declarations "
   Private mbTooltipsActive As Boolean = True
   Private mtAppCommonPath As String = ""
#End Region
#Region " Public "
#Region " New "
   Public Sub New()
      SetCommonPath()
   End Sub
#End Region
#Region " Methods "
   ''' <summary>
   ''' The two update entry points differ only in the switch passed to the updater, "/checknow" or
   ''' "/silent".
   ''' </summary>
   Public Sub CheckForUpdateNow( _
          ByVal AppPath As String _
       )
      CheckForUpdate("checknow", AppPath)
   End Sub
   Public Sub CheckForUpdateSilent( _
          ByVal AppPath As String _
       )
      CheckForUpdate("silent", AppPath)
   End Sub
   Public Sub ShowDepositSlip( _
            ByVal TapeValue() As String, _
            ByVal TapeOperation() As String, _
            ByVal TapeNote() As String _
          )
      Dim fds_deposit_slip As New F_DepositSlip
      With fds_deposit_slip
         ' New has already set the path, so the stored one is normally used; the other branch
         ' computes it only if it is empty.
         If mtAppCommonPath.Length <= 0 Then
            .AppDataFolder = AppCommonPath()
         Else
            .AppDataFolder = mtAppCommonPath
         End If
         .TapeValue = TapeValue
         .TapeOperation = TapeOperation
         .TapeNote = TapeNote
         .UserID = UsersID
         .TooltipsActive = mbTooltipsActive
         .StartNow()
         mbTooltipsActive = .TooltipsActive
         .Dispose()
      End With
   End Sub
   Public Sub ShowAmortization( _
            ByVal LoanAmount As String, _
            ByVal Rate As String, _
            ByVal Months As Int32, _
            ByVal PaymentsMadeAt As String, _
            ByVal LoanPayment As Double, _
            ByVal InterestPayments() As Double _
          )
      Dim laf_AmortizeLoan As New F_AmortizeLoan
      With laf_AmortizeLoan
         .LoanAmount = LoanAmount
         .Rate = Rate
         .Months = Months
         .PaymentsMadeAt = PaymentsMadeAt
         .LoanPayment = LoanPayment
         .InterestPayments = InterestPayments
         .TooltipsActive = mbTooltipsActive
         .StartNow()
      End With
      mbTooltipsActive = laf_AmortizeLoan.TooltipsActive
      laf_AmortizeLoan.Dispose()
   End Sub
   Public Sub ShowHelp(ByVal Topic As String)
      Dim tHelpFile As String = mtAppCommonPath & strHELP_FILE
      ' When the help file is not present, the call returns without showing anything.
      If File.Exists(tHelpFile) Then
         Dim tHelp_Parent As New Control
         Help.ShowHelp(tHelp_Parent, tHelpFile, HelpNavigator.Topic, Topic)
      End If
   End Sub
   Public Sub ShowList(ByVal ListArray() As String)
      Dim trib_temp_list As New ListBox
      With trib_temp_list
         ' A fixed-width font gives every character the same width in the printed list.
         .Font = New Font("Courier New", 8, FontStyle.Regular)
         ' Element 0 is not added; only indexes 1 through the upper bound become list items, so a
         ' one-element array gives an empty list.
         For iX As Int32 = 1 To ListArray.GetUpperBound(0)
            .Items.Add(ListArray(iX))
         Next
      End With
      ReDim ListArray(-1) ' clear list array from VB6
      Dim cps As New C_Print_Source(trib_temp_list)
      trib_temp_list = Nothing
      Dim prnt_window As New Print_Window
      With prnt_window
         .TooltipsActive = mbTooltipsActive
         .AllowDrop = False
         .TitleText = "List"
         .DocumentName = "myOwn10-Key List"
         .Go(cps)
         mbTooltipsActive = .TooltipsActive
         .Dispose()
      End With
   End Sub
#End Region
#Region " Properties "
   Public Property TooltipsActive() As Boolean
      Get
         Return mbTooltipsActive
      End Get
      Set(ByVal value As Boolean)
         mbTooltipsActive = value
      End Set
   End Property
   Public ReadOnly Property UsersID() As String
      Get
         Dim wiUser As WindowsIdentity = WindowsIdentity.GetCurrent()
         Dim atrSplit() As String = Split(wiUser.Name, "\")
         Return atrSplit(atrSplit.GetUpperBound(0)).ToUpper
      End Get
   End Property
   ''' <summary>
   ''' The path is set once and then kept, so AppName takes effect only while the path is still
   ''' empty, and New has already filled it.
   ''' </summary>
   Public ReadOnly Property AppCommonPath(Optional ByVal AppName As String = "") As String
      Get
         SetCommonPath(AppName)
         Return mtAppCommonPath
      End Get
   End Property
#End Region
#End Region
#Region " Private "
   Private Sub CheckForUpdate( _
          ByVal CheckType As String, _
          ByVal AppPath As String _
       )
      Dim tc As New C_Strings
      Dim cpi As New ProcessStartInfo
      With cpi
         .FileName = tc.AddChar(AppPath, "\") & strUPDATE_FILE
         .Arguments = "/" & CheckType
      End With
      tc = Nothing
      ' The updater runs on by itself; only this side's handle on it is released.
      Process.Start(cpi)?.Dispose()
   End Sub
   Private Sub SetCommonPath(Optional ByVal AppName As String = "")
      ' Returns at once if a path exists, so the folder is computed only once per instance.
      If mtAppCommonPath.Length > 0 Then
         Exit Sub
      End If
      ' Builds the common application data folder, adds a backslash if missing, then the
      ' application name and a trailing backslash, ending in "\myOwn10-Key\" by default.
      mtAppCommonPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
      If Not mtAppCommonPath.EndsWith("\") Then
         mtAppCommonPath &= "\"
      End If
      If AppName.Length <= 0 Then
         mtAppCommonPath &= strAPP_NAME
      Else
         mtAppCommonPath &= AppName
      End If
      mtAppCommonPath &= "\"
   End Sub
#End Region
End Class
