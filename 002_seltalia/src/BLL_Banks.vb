' Keeps one user's banks in memory and in a text file, one bank per line with its fields joined by
' a fixed delimiter. The constructor builds the file path and loads any existing lines. Add,
' Remove and the indexer change memory only, so nothing reaches disk until Save rewrites the whole
' file sorted by name. Items are matched by their Key rather than by reference.
#Region " imports "
Imports System.IO
Imports belneza_stringbuilder
Imports belneza_strings
Imports belneza_bubblesort
Imports elsario
Imports selberio
#End Region

Public Class BLL_Banks
   Inherits CollectionBase
#Region " Declarations "
   Private mtFilePath As String = ""

   Private Const strBANKS_FILE As String = "_banks.txt"
   Private Const strSTRING_DELIMITER As String = "%^&"
#End Region
#Region " Public "
#Region " New "
   ''' <summary>
   ''' The path is plain concatenation, so FileFolder must end with a separator: folder "C:\Data\"
   ''' and user "USER1" give "C:\Data\USER1_banks.txt". When no file exists, the collection starts
   ''' empty but keeps the path for Save.
   ''' </summary>
   Public Sub New( _
          ByVal FileFolder As String, _
          ByVal UserID As String _
       )
      Dim tc As New C_StringBuilder
      With tc
         .AppendString(FileFolder)
         .AppendString(UserID)
         .AppendString(strBANKS_FILE)
         mtFilePath = .FullText
      End With
      tc = Nothing

      If Not File.Exists(mtFilePath) Then
         Exit Sub
      End If

      Dim tst_in As IO.StreamReader = File.OpenText(mtFilePath)
      Dim tcs As New C_Strings
      Dim abk_item As BLL_Bank
      Dim atr_input() As String

      Do While tst_in.Peek <> -1
         atr_input = tcs.SplitMultiple(tst_in.ReadLine, strSTRING_DELIMITER, True)
         ' A line with fewer than three fields is skipped, and a line with exactly three loads a
         ' bank with no address.
         If atr_input.GetUpperBound(0) >= 2 Then
            abk_item = New BLL_Bank
            With abk_item
               .Key = atr_input(0)
               .Name = atr_input(1)
               .RoutingNumber = atr_input(2)
               If atr_input.GetUpperBound(0) = 3 Then 'older file without address - future update support
                  .SaveAddress = atr_input(3)
               End If
            End With
            List.Add(abk_item)
            abk_item = Nothing
         End If
      Loop

      tst_in.Close()
      tst_in.Dispose()
   End Sub
#End Region
#Region " Methods "
   Public Sub Add(ByVal NewItem As BLL_Bank)
      List.Add(NewItem)
   End Sub
   ''' <summary>
   ''' Removes the first item whose Key equals RemoveItem's, so a different object with the same key
   ''' also matches. With no match, the list is unchanged. RemoveItem must not be Nothing while the
   ''' list has items.
   ''' </summary>
   Public Sub Remove(ByVal RemoveItem As BLL_Bank)
      If List.Count > 0 Then
         Dim abk_test As BLL_Bank
         Dim iX As Int32
         Dim ItemKey As String = RemoveItem.Key
         For iX = 0 To List.Count - 1
            abk_test = DirectCast(List.Item(iX), BLL_Bank)
            If abk_test.Key = ItemKey Then
               List.Remove(abk_test)
               Exit For
            End If
         Next
         abk_test = Nothing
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
      Dim abk_item As BLL_Bank
      ' With no items, both arrays are empty, the write loop never runs, and Save leaves an empty
      ' file.
      Dim atr_sort(Count - 1) As String
      Dim atr_itm_loc(Count - 1) As String
      For iX As Int32 = 0 To List.Count - 1
         abk_item = Item(iX)
         atr_sort(iX) = abk_item.Name.ToLower
         atr_itm_loc(iX) = iX.ToString
      Next
      Dim bbs_sort As New C_String_Sort_ASC
      ' The index array travels with the names, so afterwards atr_itm_loc(iX) names the item to
      ' write at position iX. For example, "Zeta" and "alpha" give {"zeta","alpha"} and {"0","1"},
      ' which sort to {"alpha","zeta"} and {"1","0"}, so item 1 is written first. Lowercasing
      ' makes the order ignore case.
      bbs_sort.Sort(atr_sort, atr_itm_loc, True)
      bbs_sort = Nothing
      Dim bst_out As IO.StreamWriter = File.CreateText(mtFilePath)
      Dim tsb As New C_StringBuilder
      For iX As Int32 = 0 To atr_sort.GetUpperBound(0)
         abk_item = Item(CInt(atr_itm_loc(iX)))
         With abk_item
            tsb.Clear()
            tsb.AppendString(.Key)
            tsb.AppendString(strSTRING_DELIMITER)
            tsb.AppendString(.Name)
            tsb.AppendString(strSTRING_DELIMITER)
            tsb.AppendString(.RoutingNumber)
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
   ''' Reading an out-of-range index returns Nothing instead of throwing, and the setter ignores
   ''' such an index.
   ''' </summary>
   Default Public Property Item(ByVal Index As Int32) As BLL_Bank
      Get
         Try
            Return DirectCast(List.Item(Index), BLL_Bank)
         Catch ex As Exception
            Return Nothing
         End Try
      End Get
      Set(ByVal value As BLL_Bank)
         Try
            List.Item(Index) = value
         Catch ex As Exception
            ' invalid index - ignore
         End Try
      End Set
   End Property
   ''' <summary>
   ''' Returns the position as text, or "-1" when the key is absent or the list is empty, so callers
   ''' must convert it before using it as an index.
   ''' </summary>
   Public ReadOnly Property IndexOf(ByVal ItemKey As String) As String
      Get
         Dim iIndex As String = "-1"
         If List.Count > 0 Then
            Dim abk_test As BLL_Bank
            For iX As Int32 = 0 To List.Count - 1
               abk_test = DirectCast(List.Item(iX), BLL_Bank)
               If abk_test.Key = ItemKey Then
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
