Namespace belneza_bubblesort
   ''' <summary>
   ''' Bubble sort of a string array into ascending order.
   ''' </summary>
   Public Class C_String_Sort_ASC
      ''' <summary>
      ''' Sorts Values ascending by binary comparison. Tags, when it has as many elements, is
      ''' reordered in step, so Tags(i) still belongs to Values(i) afterwards. Without IncludeZero
      ''' element 0 is left where it is.
      ''' </summary>
      Public Sub Sort( _
             ByRef Values() As String, _
             Optional ByRef Tags() As String = Nothing, _
             Optional ByVal IncludeZero As Boolean = True _
          )
         Dim iStart As Integer = 0
         If Not IncludeZero Then iStart = 1
         Dim iLast As Integer = Values.GetUpperBound(0)
         Dim bDoTags As Boolean = Tags IsNot Nothing AndAlso Tags.GetUpperBound(0) = iLast
         For iPassEnd As Integer = iLast To iStart + 1 Step -1
            Dim bSwapped As Boolean = False
            For iX As Integer = iStart To iPassEnd - 1
               If Values(iX) > Values(iX + 1) Then
                  SwitchValues(Values, iX)
                  If bDoTags Then SwitchValues(Tags, iX)
                  bSwapped = True
               End If
            Next
            ' A pass with no swaps means the rest is already in order.
            If Not bSwapped Then Exit For
         Next
      End Sub
      Private Sub SwitchValues(ByVal Values() As String, ByVal Index As Integer)
         Dim tValue As String = Values(Index)
         Values(Index) = Values(Index + 1)
         Values(Index + 1) = tValue
      End Sub
   End Class
End Namespace
