Imports cyvolor

''' <summary>
''' Tests C_Extended_Listbox through the indexes its calls return and the order of its entries
''' afterwards. Each test builds its own list and changes it by adding, inserting, moving, removing,
''' renaming or sorting. Texts then gives the result as one comma-joined string to compare. NewList
''' gives every entry a tag of "t" plus its text, and the tag-sort test relies on those tags.
''' </summary>
Public Class CyvolorTests
   Private Function Texts(ByVal elb As C_Extended_Listbox) As String
      ' VB takes the upper bound here, so the array has one slot for each entry from 0 through
      ' BottomIndex.
      Dim atr(elb.BottomIndex) As String
      For iX As Integer = 0 To elb.BottomIndex
         atr(iX) = elb.Text(iX)
      Next
      Return String.Join(",", atr)
   End Function

   Private Function NewList(ByVal ParamArray Entries() As String) As C_Extended_Listbox
      Dim elb As New C_Extended_Listbox
      For Each tEntry As String In Entries
         elb.Add(tEntry, "t" & tEntry)
      Next
      Return elb
   End Function

   <Fact>
   Public Sub AddsInsertsRemovesAndClears()
      Dim elb As C_Extended_Listbox = NewList("b", "d")
      Assert.Equal(2, elb.Add("e"))
      Assert.Equal(0, elb.InsertAt(0, "a"))
      Assert.Equal(2, elb.InsertAt(2, "c", "tc"))
      ' An index past the end appends, so f lands at 5, behind a, b, c, d and e.
      Assert.Equal(5, elb.InsertAt(99, "f"))
      Assert.Equal("a,b,c,d,e,f", Texts(elb))
      Dim dtBound As DataTable = elb.DataTable
      elb.RemoveAt(2)
      ' An index out of range is ignored, which leaves five entries in the same bound table.
      elb.RemoveAt(42)
      Assert.Equal("a,b,d,e,f", Texts(elb))
      Assert.Same(dtBound, elb.DataTable)
      Assert.Equal(5, dtBound.Rows.Count)
      elb.Clear()
      Assert.True(elb.NoItems)
   End Sub

   <Fact>
   Public Sub EmptyTextIsRefused()
      Dim elb As C_Extended_Listbox = NewList("a")
      Assert.Equal(-1, elb.Add(""))
      Assert.Equal(-1, elb.InsertAt(0, Nothing))
      elb.Text(0) = ""
      Assert.Equal("a", Texts(elb))
      Assert.Equal(0, New C_Extended_Listbox().InsertAt(5, "first"))
   End Sub

   <Fact>
   Public Sub MovesEntriesUpAndDown()
      Dim elb As C_Extended_Listbox = NewList("a", "b", "c", "d")
      ' Entry 3 moves up two places, so a,b,c,d becomes a,d,b,c and its new index 1 is returned.
      Assert.Equal(1, elb.MoveUp(3, 2))
      Assert.Equal("a,d,b,c", Texts(elb))
      ' A distance past the end stops at the last index, 3.
      Assert.Equal(3, elb.MoveDown(0, 9))
      Assert.Equal("d,b,c,a", Texts(elb))
      Assert.Equal(0, elb.MoveUp(0))
      Assert.Equal(-1, elb.MoveDown(7))
   End Sub

   <Fact>
   Public Sub MovesAreRefusedWhileSorted()
      Dim elb As C_Extended_Listbox = NewList("b", "a")
      elb.Sorted = True
      Assert.Equal(-1, elb.MoveUp(1))
      Assert.Equal(-1, elb.MoveDown(0))
      Assert.Equal("a,b", Texts(elb))
   End Sub

   <Fact>
   Public Sub SortsByTextOrTagEitherWayWithOrWithoutCase()
      Dim elb As New C_Extended_Listbox
      elb.Add("b", "2")
      elb.Add("C", "1")
      elb.Add("a", "3")
      elb.Sorted = True
      Assert.Equal("a,b,C", Texts(elb))
      elb.SortCaseSensitive = True
      Assert.Equal("C,a,b", Texts(elb))
      elb.SortAscending = False
      Assert.Equal("b,a,C", Texts(elb))
      ' Sorted reads False once SortedOnTag is set, yet the order follows the tags, still
      ' descending: a (3), b (2), C (1).
      elb.SortedOnTag = True
      Assert.False(elb.Sorted)
      Assert.Equal("a,b,C", Texts(elb))
   End Sub

   <Fact>
   Public Sub StaysSortedWhenEntriesChange()
      Dim elb As C_Extended_Listbox = NewList("b", "d")
      elb.Sorted = True
      Assert.Equal(1, elb.Add("c"))
      Assert.Equal(0, elb.InsertAt(2, "a"))
      elb.Text(0) = "e"
      Assert.Equal("b,c,d,e", Texts(elb))
      elb.SortedOnTag = True
      ' Entries added without a tag sort ahead of tb and td, so index 0 holds c, and tagging it tz
      ' moves it last.
      elb(0) = "tz"
      Assert.Equal("e,b,d,c", Texts(elb))
   End Sub

   <Fact>
   Public Sub ReadsAndWritesTextAndTagsAndBindsTheTable()
      Dim elb As C_Extended_Listbox = NewList("a", "b")
      elb.Text(1) = "B"
      elb(1) = "new tag"
      ' Writing past the end is ignored, and reading past it gives an empty string, as the asserts
      ' below show.
      elb(5) = "ignored"
      Assert.Equal("B", elb.Text(1))
      Assert.Equal("new tag", elb(1))
      Assert.Equal("", elb(5))
      Assert.Equal("", elb.Text(-1))
      Assert.Equal("B", elb.DataTable.Rows(1)(elb.TextColumnName))
      Assert.Equal("new tag", elb.DataTable.Rows(1)("Tag"))
   End Sub
End Class
