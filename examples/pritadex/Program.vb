Imports pritadex

''' <summary>
''' Puts the command line's words into a ListBox and a CheckedListBox, selects and checks them
''' all, then clears them, printing the counts. With no words the list is empty and only beeps.
''' </summary>
Module Program
   Sub Main(ByVal Args() As String)
      Dim lbx As New ListBox With {.SelectionMode = SelectionMode.MultiExtended}
      Dim clbx As New CheckedListBox
      lbx.Items.AddRange(Args)
      clbx.Items.AddRange(Args)
      Dim clb As New C_Listbox
      clb.ListboxSelectAll(lbx)
      clb.CheckedListboxSelectAll(clbx)
      Console.WriteLine("After select all:   " & lbx.SelectedItems.Count & " of " & lbx.Items.Count & " selected, " & clbx.CheckedItems.Count & " checked")
      clb.ListboxUnselectAll(lbx)
      clb.CheckedListboxUnselectAll(clbx)
      Console.WriteLine("After unselect all: " & lbx.SelectedItems.Count & " selected, " & clbx.CheckedItems.Count & " checked")
   End Sub
End Module
