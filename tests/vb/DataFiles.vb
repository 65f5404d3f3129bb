Imports System.IO
Imports seltalia

''' <summary>
''' The calling program's data files of this user, for the tests that open the dialogs through
''' C_VB6_Interop: each test starts with none, and the files that were there are put back after it.
''' </summary>
Public Class DataFiles
   Implements IDisposable

   Friend ReadOnly Folder As String
   Friend ReadOnly User As String
   ''' <summary>
   ''' Holds the original bytes of each data file present at construction, keyed by path; a file
   ''' that was absent then has no key, so Dispose does not recreate it.
   ''' </summary>
   Private ReadOnly mdicSaved As New Dictionary(Of String, Byte())

   Public Sub New()
      Dim oVB6 As New C_VB6_Interop
      Folder = oVB6.AppCommonPath
      User = oVB6.UsersID
      ' The folder must exist before any test writes its files into it.
      Directory.CreateDirectory(Folder)
      For Each tFile As String In {BanksFile, DepositorsFile}
         If File.Exists(tFile) Then
            mdicSaved(tFile) = File.ReadAllBytes(tFile)
            File.Delete(tFile)
         End If
      Next
   End Sub

   Friend ReadOnly Property BanksFile() As String
      Get
         ' Folder is joined to User with no separator, so Folder must already end with one for the
         ' file to lie inside it.
         Return Folder & User & "_banks.txt"
      End Get
   End Property

   Friend ReadOnly Property DepositorsFile() As String
      Get
         Return Folder & User & "_depositors.txt"
      End Get
   End Property

   Friend Sub AddBank(ByVal Name As String, ByVal RoutingNumber As String, ByVal Address As String)
      Dim ilBanks As New BLL_Banks(Folder, User)
      ilBanks.Add(New BLL_Bank With {.Name = Name, .RoutingNumber = RoutingNumber, .Address = Address})
      ' Saving through BLL_Banks writes the file in the same form that BLL_Banks loads back.
      ilBanks.Save()
   End Sub

   Friend Sub AddDepositor(ByVal Name As String, ByVal AccountNumber As String, ByVal Address As String)
      Dim ilDepositors As New BLL_Depositors(Folder, User)
      ilDepositors.Add(New BLL_Depositor With {.Name = Name, .AccountNumber = AccountNumber, .Address = Address})
      ilDepositors.Save()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      For Each tFile As String In {BanksFile, DepositorsFile}
         ' Deleting first removes any file the test created even when nothing was saved;
         ' File.Delete does not throw for a missing file.
         File.Delete(tFile)
         If mdicSaved.ContainsKey(tFile) Then File.WriteAllBytes(tFile, mdicSaved(tFile))
      Next
   End Sub
End Class
