Imports System.IO
Imports seltalia

''' <summary>
''' BLL_Banks and BLL_Depositors: one record a line in "&lt;folder&gt;&lt;user&gt;_banks.txt" and
''' "_depositors.txt", in name order.
''' </summary>
Public Class StoredListTests
   Implements IDisposable

   ''' <summary>
   ''' The folder path ends with a separator because file names are formed by appending the user and
   ''' suffix, as in "ANN_banks.txt". Each test gets a new instance, so each test gets its own
   ''' folder.
   ''' </summary>
   Private ReadOnly mtFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar

   Public Sub New()
      Directory.CreateDirectory(mtFolder)
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      ' The recursive delete removes the saved lists along with the folder.
      Directory.Delete(mtFolder, True)
   End Sub

   <Fact>
   Public Sub AddressesOfSeveralLinesComeBackWhole()
      ' The address holds line breaks, an empty line and symbols, and all of these must survive
      ' storage as one line per record.
      Dim tAddress As String = "1 Main St %^& Co." & vbCrLf & "Suite ~5 ^2" & vbCrLf & vbCrLf & "Springfield"
      Dim ilBanks As New BLL_Banks(mtFolder, "ANN")
      ilBanks.Add(New BLL_Bank With {.Name = "First", .RoutingNumber = "111000025", .Address = tAddress})
      ilBanks.Add(New BLL_Bank With {.Name = "Second", .RoutingNumber = "222000111"})
      ilBanks.Save()

      ' Two records give two lines, even though the first address spans four lines.
      Assert.Equal(2, File.ReadAllLines(mtFolder & "ANN_banks.txt").Length)
      Dim ilLoaded As New BLL_Banks(mtFolder, "ANN")
      Assert.Equal(tAddress, ilLoaded(0).Address)
      ' AddressArray splits the address on its line breaks and keeps the empty line.
      Assert.Equal({"1 Main St %^& Co.", "Suite ~5 ^2", "", "Springfield"}, ilLoaded(0).AddressArray)
      Assert.Equal("222000111", ilLoaded(1).RoutingNumber)
      ' A bank with no address gives an empty array, not an array holding one empty string.
      Assert.Empty(ilLoaded(1).AddressArray)
   End Sub

   <Fact>
   Public Sub DepositorsKeepAccountTypeNumberAndAddress()
      Dim ilDepositors As New BLL_Depositors(mtFolder, "ANN")
      ilDepositors.Add(New BLL_Depositor With {.Name = "Ann", .AccountType = AccountType.Savings, .AccountNumber = "000123456789", .Address = "2 Elm St" & vbCrLf & "Shelbyville"})
      ilDepositors.Save()
      ' The account number does not appear as-is in the file, yet it loads back unchanged below.
      Assert.DoesNotContain("000123456789", File.ReadAllText(mtFolder & "ANN_depositors.txt"))

      Dim ilLoaded As New BLL_Depositors(mtFolder, "ANN")
      Assert.Equal(AccountType.Savings, ilLoaded(0).AccountType)
      Assert.Equal("000123456789", ilLoaded(0).AccountNumber)
      Assert.Equal({"2 Elm St", "Shelbyville"}, ilLoaded(0).AddressArray)
      Assert.Equal(ilDepositors(0).Key, ilLoaded(0).Key)
   End Sub

   <Fact>
   Public Sub SavedInNameOrderWhateverTheCase()
      Dim ilDepositors As New BLL_Depositors(mtFolder, "ANN")
      For Each tName As String In {"zeta", "Alpha", "beta"}
         ilDepositors.Add(New BLL_Depositor With {.Name = tName, .AccountNumber = "1"})
      Next
      ilDepositors.Save()

      Dim ilLoaded As New BLL_Depositors(mtFolder, "ANN")
      ' The names come back in name order, not in the order they were added.
      Assert.Equal({"Alpha", "beta", "zeta"}, Enumerable.Range(0, ilLoaded.Count).Select(Function(i) ilLoaded(i).Name))
   End Sub

   <Fact>
   Public Sub DeletesByPositionOrByKey()
      Dim ilBanks As New BLL_Banks(mtFolder, "ANN")
      Dim abkKept As New BLL_Bank With {.Name = "Kept"}
      ilBanks.Add(New BLL_Bank With {.Name = "First"})
      ilBanks.Add(abkKept)
      ilBanks.Add(New BLL_Bank With {.Name = "Third"})
      abkKept.Key = "kept key"
      ' Removing index 0 drops "First". Index 9 is past the end, and removing it changes nothing
      ' without throwing.
      ilBanks.RemoveByIndex(0)
      ilBanks.RemoveByIndex(9)
      ilBanks(1).Key = "third key"
      ' A new bank that carries only the key removes the stored bank with that key, here "Third".
      ilBanks.Remove(New BLL_Bank With {.Key = "third key"})
      Assert.Equal(1, ilBanks.Count)
      Assert.Equal("Kept", ilBanks(0).Name)
      ' IndexOf by key gives the position as a string.
      Assert.Equal("0", ilBanks.IndexOf("kept key"))
      ' An index past the end gives Nothing instead of throwing.
      Assert.Null(ilBanks(5))
   End Sub
End Class
