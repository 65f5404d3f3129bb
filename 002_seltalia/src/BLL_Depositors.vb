' Keeps one user's depositors in memory and in a text file, one per line. The fields are key,
' name, account type number, account number and address, joined by a fixed delimiter. The
' constructor builds the path and loads the file if it exists. List changes stay in memory until
' Save rewrites the whole file sorted by name. On load the account number reaches the depositor as
' plain text, and Save encrypts the decrypted value again for the file.
#Region " imports "
Imports System.IO
Imports belneza_stringbuilder
Imports belneza_strings
Imports belneza_bubblesort
Imports elsario
Imports selberio
#End Region

Public Class BLL_Depositors
   Inherits CollectionBase
#Region " Declarations "
   Private mtFilePath As String = ""

   Private Const strDEPOSITORS_FILE As String = "_depositors.txt"
   Private Const strSTRING_DELIMITER As String = "%^&"
#End Region
#Region " Public "
#Region " New "
   ''' <summary>
   ''' FileFolder must end with a separator because the path is joined directly: "C:\Data\" and
   ''' "USER1" give "C:\Data\USER1_depositors.txt". Without the file, the collection starts empty.
   ''' </summary>
   Public Sub New( _
          ByVal FileFolder As String, _
          ByVal UserID As String _
       )
      Dim tc As New C_StringBuilder
      With tc
         .AppendString(FileFolder)
         .AppendString(UserID)
         .AppendString(strDEPOSITORS_FILE)
         mtFilePath = .FullText
      End With
      tc = Nothing

      If Not File.Exists(mtFilePath) Then
         Exit Sub
      End If

      Dim tst_in As IO.StreamReader = File.OpenText(mtFilePath)
      Dim tcs As New C_Strings
      Dim dpt_item As BLL_Depositor
      Dim atr_input() As String

      Do While tst_in.Peek <> -1
         atr_input = tcs.SplitMultiple(tst_in.ReadLine, strSTRING_DELIMITER, True)
         ' A line needs at least four fields or it is skipped, and a line with exactly four loads
         ' a depositor without an address.
         If atr_input.GetUpperBound(0) >= 3 Then
            dpt_item = New BLL_Depositor
            With dpt_item
               .Key = atr_input(0)
               .Name = atr_input(1)
               ' The account type field holds the enum's integer value as Save writes it.
               ' Non-integer text makes CInt throw out of the constructor.
               .AccountType = CType(CInt(atr_input(2)), M_Common.AccountType)
               ' Save writes the account number encrypted, its special characters escaped as in
               ' the address. A field that is no whole number of 28-character chunks was written
               ' plain by an earlier version, and is encrypted by the next Save.
               atr_input(3) = tcs.ReinsertSpecialChar(atr_input(3), True)
               If atr_input(3).Length Mod 28 = 0 Then atr_input(3) = New Decrypt(atr_input(3)).PlainText
               ' Whichever branch ran, the value is plain here, and the AccountNumber setter
               ' encrypts it for storage.
               .AccountNumber = atr_input(3)
               If atr_input.GetUpperBound(0) = 4 Then 'older file without address - future update support
                  .SaveAddress = atr_input(4)
               End If
            End With
            List.Add(dpt_item)
            dpt_item = Nothing
         End If
      Loop

      tst_in.Close()
      tst_in.Dispose()
   End Sub
#End Region
#Region " Methods "
   Public Sub Add(ByVal NewItem As BLL_Depositor)
      List.Add(NewItem)
   End Sub
   ''' <summary>
   ''' Matches by Key and removes only the first match. A Nothing RemoveItem fails on its Key when
   ''' the list is not empty.
   ''' </summary>
   Public Sub Remove(ByVal RemoveItem As BLL_Depositor)
      If List.Count > 0 Then
         Dim dpt_test As BLL_Depositor
         Dim iX As Int32
         Dim ItemKey As String = RemoveItem.Key
         For iX = 0 To List.Count - 1
            dpt_test = DirectCast(List.Item(iX), BLL_Depositor)
            If dpt_test.Key = ItemKey Then
               List.Remove(dpt_test)
               Exit For
            End If
         Next
         dpt_test = Nothing
      End If
   End Sub
   Public Sub RemoveAll()
      If List.Count > 0 Then
         For iX As Int32 = List.Count - 1 To 0 Step -1
            List.RemoveAt(iX)
         Next
      End If
   End Sub
   Public Sub RemoveByIndex(ByVal Index As Int32)
      Try
         List.RemoveAt(Index)
      Catch ex As Exception
         'probably index out of range - ignore
      End Try
   End Sub
   Public Sub Save()
      Dim dpt_item As BLL_Depositor
      Dim iCount As Int32 = -1
      ' A Count of zero gives empty arrays, so Save then writes an empty file.
      Dim atr_sort(Count - 1) As String
      Dim atr_itm_loc(Count - 1) As String
      For Each dpt_item In List
         iCount += 1
         atr_sort(iCount) = dpt_item.Name.ToLower
         atr_itm_loc(iCount) = iCount.ToString
      Next
      Dim bbs_sort As New C_String_Sort_ASC
      ' After sorting by lowercased name, atr_itm_loc(iX) holds the original index of the
      ' depositor to write at position iX. For names "b" and "A", it ends as {"1","0"}.
      bbs_sort.Sort(atr_sort, atr_itm_loc, True)
      bbs_sort = Nothing
      Dim bst_out As IO.StreamWriter = File.CreateText(mtFilePath)
      Dim tsb As New C_StringBuilder
      Dim tcs As New C_Strings
      For iX As Int32 = 0 To atr_sort.GetUpperBound(0)
         dpt_item = Item(CInt(atr_itm_loc(iX)))
         With dpt_item
            tsb.Clear()
            tsb.AppendString(.Key)
            tsb.AppendString(strSTRING_DELIMITER)
            tsb.AppendString(.Name)
            tsb.AppendString(strSTRING_DELIMITER)
            ' Written as an integer so that the constructor's CInt can restore it.
            tsb.AppendString(CInt(.AccountType).ToString)
            tsb.AppendString(strSTRING_DELIMITER)
            ' Encrypted again, as the depositor holds it, and escaped so that the delimiter
            ' cannot appear inside the field.
            tsb.AppendString(tcs.RemoveSpecialChar(New Encrypt(.AccountNumber).EncryptedText, True))
            tsb.AppendString(strSTRING_DELIMITER)
            tsb.AppendString(.SaveAddress)
            bst_out.WriteLine(tsb.FullText)
         End With
      Next
      bst_out.Close()
      bst_out.Dispose()
   End Sub
#End Region
#Region " Properties "
   ''' <summary>
   ''' An out-of-range index gives Nothing on read and is ignored on write.
   ''' </summary>
   Default Public Property Item(ByVal Index As Int32) As BLL_Depositor
      Get
         Try
            Return DirectCast(List.Item(Index), BLL_Depositor)
         Catch ex As Exception
            Return Nothing
         End Try
      End Get
      Set(ByVal Value As BLL_Depositor)
         Try
            List.Item(Index) = value
         Catch ex As Exception
            ' invalid index - ignore
         End Try
      End Set
   End Property
   ''' <summary>
   ''' Returns the text index of the first key match, or "-1" if there is none.
   ''' </summary>
   Public ReadOnly Property IndexOf(ByVal ItemKey As String) As String
      Get
         Dim iIndex As String = "-1"
         If List.Count > 0 Then
            Dim dpt_test As BLL_Depositor
            For iX As Int32 = 0 To List.Count - 1
               dpt_test = DirectCast(List.Item(iX), BLL_Depositor)
               If dpt_test.Key = ItemKey Then
                  iIndex = CStr(iX)
                  Exit For
               End If
            Next
         End If
         Return iIndex
      End Get
   End Property
#End Region
#End Region
End Class
