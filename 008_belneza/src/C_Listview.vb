Namespace belneza_listview
   ''' <summary>
   ''' ListView routines shared by all apps.
   ''' </summary>
   Public Class C_Listview
      ''' <summary>
      ''' Gives the column at Index the width that the other columns leave in the list's client
      ''' area, so the columns fill the list without a horizontal scroll bar.
      ''' </summary>
      Public Sub ResizeColumn(ByVal List As ListView, ByVal Index As Integer)
         Dim iOthers As Integer = 0
         For Each chdrColumn As ColumnHeader In List.Columns
            If chdrColumn.Index <> Index Then iOthers += chdrColumn.Width
         Next
         List.Columns(Index).Width = Math.Max(0, List.ClientSize.Width - iOthers)
      End Sub
   End Class
End Namespace
