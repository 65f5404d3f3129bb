Imports pritadex

Public Class PritadexTests
   <Fact>
   Public Sub SelectsAndUnselectsAllInAListBox()
      ' MultiExtended lets every item be selected at once. With the default single-item mode,
      ' SelectedIndices could never reach 3.
      Dim lbx As New ListBox With {.SelectionMode = SelectionMode.MultiExtended}
      lbx.Items.AddRange(New Object() {"a", "b", "c"})
      Dim clb As New C_Listbox
      clb.ListboxSelectAll(lbx)
      Assert.Equal(3, lbx.SelectedIndices.Count)
      clb.ListboxUnselectAll(lbx)
      Assert.Equal(0, lbx.SelectedIndices.Count)
   End Sub

   <Fact>
   Public Sub ChecksAndUnchecksAllInACheckedListBox()
      Dim clbx As New CheckedListBox
      clbx.Items.AddRange(New Object() {"a", "b", "c"})
      Dim clb As New C_Listbox
      ' Checking is separate from selecting, so the result is read from CheckedItems.
      clb.CheckedListboxSelectAll(clbx)
      Assert.Equal(3, clbx.CheckedItems.Count)
      clb.CheckedListboxUnselectAll(clbx)
      Assert.Equal(0, clbx.CheckedItems.Count)
   End Sub

   <Fact>
   Public Sub EmptyListsAreLeftAlone()
      ' A SelectionMode of None, together with no items, shows that the calls below change nothing
      ' and complete without error.
      Dim lbx As New ListBox With {.SelectionMode = SelectionMode.None}
      Dim clbx As New CheckedListBox
      Dim clb As New C_Listbox
      clb.ListboxSelectAll(lbx, False)
      clb.ListboxUnselectAll(lbx)
      clb.CheckedListboxSelectAll(clbx)
      clb.CheckedListboxUnselectAll(clbx, False)
      ' Both lists are still empty after every call.
      Assert.Equal(0, lbx.Items.Count)
      Assert.Equal(0, clbx.CheckedItems.Count)
   End Sub
End Class
