Imports cyvolor

''' <summary>
''' Adds the command line's entries, each "text=tag", to a C_Extended_Listbox, then shows the list
''' as added, with its last entry moved to the top, and sorted by text and by tag.
''' </summary>
Module Program
   Sub Main(ByVal Args() As String)
      Dim elb As New C_Extended_Listbox
      For Each tEntry As String In Args
         Dim atrParts() As String = tEntry.Split("="c)
         If atrParts.Length > 1 Then elb.Add(atrParts(0), atrParts(1)) Else elb.Add(atrParts(0))
      Next
      Show("As added", elb)
      elb.MoveUp(elb.BottomIndex, elb.ItemCount)
      Show("Last moved to top", elb)
      elb.Sorted = True
      Show("By text", elb)
      elb.SortAscending = False
      Show("By text, descending", elb)
      elb.SortedOnTag = True
      elb.SortAscending = True
      Show("By tag", elb)
   End Sub

   Private Sub Show(ByVal Title As String, ByVal elb As C_Extended_Listbox)
      Console.Write(Title.PadRight(22) & ":")
      For iX As Integer = 0 To elb.BottomIndex
         Console.Write(" " & elb.Text(iX) & "=" & elb(iX))
      Next
      Console.WriteLine()
   End Sub
End Module
