''' <summary>
''' Keeps a list of text items, each with an optional tag string, as rows of a two-column DataTable
''' that callers can read through the DataTable property. Items are added, inserted, moved, removed
''' and edited by index. While Sorted or SortedOnTag is set, adding or inserting re-sorts the rows,
''' and so does editing the column that is the sort key. Reordering never replaces the table object:
''' InsertNthRow, MoveTableRow and SortTheDataTable snapshot the rows into a C_CloneTable, clear the
''' table and import the rows back in the new order. Moving items up or down is refused while either
''' sort mode is on.
''' </summary>
Public Class C_Extended_Listbox

    ''' <summary>
    ''' Holds an independent copy of the rows so the live table can be cleared and refilled from it,
    ''' reading rows back by index through the default property.
    ''' </summary>
    Private Class C_CloneTable
        Private _cloneTable As DataTable
        Public Sub New(parentTable As DataTable)
            _cloneTable = parentTable.Copy()
        End Sub
        Public ReadOnly Property ItemCount() As Integer
            Get
                Return _cloneTable.Rows.Count
            End Get
        End Property
        Public ReadOnly Property BottomIndex() As Integer
            Get
                Return ItemCount - 1
            End Get
        End Property
        Default Public ReadOnly Property ExistingRow(index As Integer) As DataRow
            Get
                Return _cloneTable.Rows(index)
            End Get
        End Property
    End Class

    Private _dataTable As New DataTable
    Private _sorted As Boolean = False
    Private _sortedOnTag As Boolean = False
    Private _sortCaseSensitive As Boolean = False
    Private _sortAscending As Boolean = True

    Private strTag As String = "Tag"
    Private strListText As String = "ListText"

    ''' <summary>
    ''' Creates the Tag and ListText columns. With no DataType given they hold strings, and every
    ''' other member finds them by these names.
    ''' </summary>
    Public Sub New()
        For i As Integer = 0 To 1
            Dim newColumn As New DataColumn
            Select Case i
                Case 0
                    newColumn.ColumnName = strTag
                Case 1
                    newColumn.ColumnName = strListText
            End Select
            _dataTable.Columns.Add(newColumn)
            newColumn = Nothing
        Next
    End Sub

    Public Function Add(newText As String, Optional newTag As String = Nothing) As Integer
        ' Empty or Nothing text is rejected with -1 and no row is added.
        If newText = Nothing OrElse newText.Length <= 0 Then Return -1
        Dim extRow As DataRow = _dataTable.NewRow
        ' A missing tag is stored as an empty string, so the Tag column of an added row never
        ' holds DBNull.
        If newTag = Nothing Then
            extRow.Item(strTag) = ""
        Else
            extRow.Item(strTag) = newTag
        End If
        extRow.Item(strListText) = newText
        _dataTable.Rows.Add(extRow)
        extRow = Nothing
        ' The row was appended last, so when unsorted the result is BottomIndex. When sorted, the
        ' row may have moved and is found again by its text and tag.
        If Sorted Or SortedOnTag Then
            SortTheDataTable()
            Return IndexOfNewRow(newText, newTag)
        Else
            Return BottomIndex
        End If
    End Function

    Public Sub Clear()
        _dataTable.Rows.Clear()
    End Sub

    Public Function InsertAt(index As Integer, insertText As String, Optional insertTag As String = Nothing) As Integer
        If insertText = Nothing OrElse insertText.Length <= 0 Then Return -1
        Dim retValue As Integer
        ' On an empty table the index is forced to 1, which meets the second case (1 >= 0), so the
        ' item is simply added.
        If NoItems Then index = 1
        ' Index -3 or 0 puts the item first, an index at or past the count appends it, and any
        ' index in between pushes the rows from that index down by one.
        Select Case index
            Case Is <= 0
                InsertNthRow(0, insertText, insertTag)
                retValue = 0
            Case Is >= _dataTable.Rows.Count
                retValue = Add(insertText, insertTag)
            Case Else
                InsertNthRow(index, insertText, insertTag)
                retValue = index
        End Select
        If Sorted Or SortedOnTag Then
            SortTheDataTable()
            Return IndexOfNewRow(insertText, insertTag)
        Else
            Return retValue
        End If
    End Function

    Public Function MoveUp(index As Integer, Optional howManyRows As Integer = 1) As Integer
        If Sorted Or SortedOnTag Then Return -1
        If ItemCount < 2 Then
            Return index
        End If
        ' Index 0 is already at the top and comes back unchanged. Negative indices or indices past
        ' the bottom give -1.
        Select Case index
            Case 0
                Return index
            Case 1 To BottomIndex
                'move up 1 place
            Case Else
                Return -1
        End Select
        Dim newRowIndex As Integer = index - howManyRows
        ' The move is clamped at the top, so index 3 with howManyRows 5 lands at 0.
        If newRowIndex < 0 Then newRowIndex = 0
        MoveTableRow(index, newRowIndex)
        Return newRowIndex
    End Function

    Public Function MoveDown(index As Integer, Optional howManyRows As Integer = 1) As Integer
        If Sorted Or SortedOnTag Then Return -1
        If ItemCount < 2 Then
            Return index
        End If
        ' The bottom row comes back unchanged, and negative or too-large indices give -1.
        Select Case index
            Case 0 To BottomIndex - 1
                'move down 1 place
            Case BottomIndex
                Return index
            Case Else
                Return -1
        End Select
        Dim newRowIndex As Integer = index + howManyRows
        ' The move is clamped at the bottom, so in a five-row list index 2 moved by 4 lands at 4.
        If newRowIndex > BottomIndex Then newRowIndex = BottomIndex
        MoveTableRow(index, newRowIndex)
        Return newRowIndex
    End Function

    Public Sub RemoveAt(index As Integer)
        ' A copy is taken first so the list can be restored if the removal throws, for example on
        ' an index outside 0 to BottomIndex.
        Dim cloneTable As DataTable = _dataTable.Copy()
        Try
            _dataTable.Rows.RemoveAt(index)
        Catch ex As Exception
            Clear()
            ' The rows go back into the same table object, so a reference obtained earlier from
            ' the DataTable property still shows the list.
            _dataTable.Merge(cloneTable)
        End Try
        cloneTable = Nothing
    End Sub

#Region "Public Properties"
    Public ReadOnly Property BottomIndex As Integer
        Get
            Return ItemCount - 1
        End Get
    End Property

    ''' <summary>
    ''' Returns the live table itself, so outside references see every change, including the
    ''' rebuilds done by sorting and moving.
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return _dataTable
        End Get
    End Property

    Public ReadOnly Property ItemCount As Integer
        Get
            Return _dataTable.Rows.Count
        End Get
    End Property

    Public ReadOnly Property NoItems() As Boolean
        Get
            Return ItemCount <= 0
        End Get
    End Property

    ''' <summary>
    ''' Changing the direction re-sorts at once when a sort mode is on. Otherwise it only takes
    ''' effect at the next sort.
    ''' </summary>
    Public Property SortAscending() As Boolean
        Get
            Return _sortAscending
        End Get
        Set(value As Boolean)
            _sortAscending = value
            If Sorted Or SortedOnTag Then SortTheDataTable()
        End Set
    End Property

    Public Property SortCaseSensitive() As Boolean
        Get
            Return _sortCaseSensitive
        End Get
        Set(value As Boolean)
            _sortCaseSensitive = value
            If Sorted Or SortedOnTag Then SortTheDataTable()
        End Set
    End Property

    Public Property Sorted() As Boolean
        Get
            Return _sorted
        End Get
        Set(value As Boolean)
            _sorted = value
            ' Turning Sorted on switches SortedOnTag off, whose setter does nothing more for
            ' False, and then sorts once. Turning it off keeps the current order.
            If _sorted = True Then
                SortedOnTag = False
                SortTheDataTable()
            End If
        End Set
    End Property

    Public Property SortedOnTag() As Boolean
        Get
            Return _sortedOnTag
        End Get
        Set(value As Boolean)
            _sortedOnTag = value
            If _sortedOnTag = True Then
                Sorted = False
                SortTheDataTable()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default property, so list(i) reads or writes the tag. The getter returns an empty string
    ''' instead of raising when the index lookup throws.
    ''' </summary>
    Default Public Property Tag(index As Integer) As String
        Get
            Dim retValue As String
            Try
                retValue = _dataTable.Rows(index).Item(strTag).ToString()
            Catch ex As Exception
                retValue = ""
            End Try
            Return retValue
        End Get
        Set(Value As String)
            ' Writes to an index outside the list are ignored, and a Nothing value is stored as an
            ' empty string.
            If Not ValidIndex(index) Then Exit Property
            If Value = Nothing Then Value = ""
            _dataTable.Rows(index).Item(strTag) = Value
            ' Only the tag sort depends on this column, so only that mode re-sorts, after which
            ' the row may sit at a different index.
            If SortedOnTag Then SortTheDataTable()
        End Set
    End Property

    Public Property Text(index As Integer) As String
        Get
            Dim retValue As String
            Try
                retValue = _dataTable.Rows(index).Item(strListText).ToString()
            Catch ex As Exception
                retValue = ""
            End Try
            Return retValue
        End Get
        Set(Value As String)
            If Not ValidIndex(index) Then Exit Property
            ' Empty text is refused as in Add, so no row's text is ever set to empty here.
            If Value = Nothing OrElse Value.Length <= 0 Then Exit Property
            _dataTable.Rows(index).Item(strListText) = Value
            If Sorted Then SortTheDataTable()
        End Set
    End Property

    Public ReadOnly Property TextColumnName() As String
        Get
            Return strListText
        End Get
    End Property
#End Region

#Region "Private procedures and functions"
    ''' <summary>
    ''' Scans from the bottom up and returns the first row whose text and tag both match, so with
    ''' duplicates the highest matching index wins. Returns -1 if nothing matches.
    ''' </summary>
    Private Function IndexOfNewRow(newText As String, newTag As String) As Integer
        For i As Integer = BottomIndex To 0 Step -1
            Dim currentRow As DataRow = _dataTable.Rows(i)
            If currentRow(strListText) = newText AndAlso currentRow(strTag) = newTag Then
                Return i
            End If
            currentRow = Nothing
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Rebuilds the table with the new item placed before the row at index. With rows A, B, C and
    ''' index 1, the loop imports A, adds X, then imports B and C, giving A, X, B, C. InsertAt only
    ''' calls it with an index below the row count, so the loop reaches it.
    ''' </summary>
    Private Sub InsertNthRow(index As Integer, insertText As String, insertTag As String)
        Dim existingTable As New C_CloneTable(Me.DataTable)
        Clear()
        For i As Integer = 0 To existingTable.BottomIndex
            If i = index Then
                Add(insertText, insertTag)
            End If
            _dataTable.ImportRow(existingTable.ExistingRow(i))
        Next
        existingTable = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the table with the row at index moved to newIndex. The moved row is skipped at its
    ''' old place and emitted beside the row at newIndex: before it when moving up, after it when
    ''' moving down. Rows A, B, C, D with index 3 and newIndex 1 become A, D, B, C. Index 0 and
    ''' newIndex 2 give B, C, A, D.
    ''' </summary>
    Private Sub MoveTableRow(index As Integer, newIndex As Integer)
        Dim existingTable As New C_CloneTable(Me.DataTable)
        Clear()
        For i As Integer = 0 To existingTable.BottomIndex
            Select Case i
                Case index
                    'ignore this row
                Case newIndex
                    'insert before or after this row
                    If index > newIndex Then
                        _dataTable.ImportRow(existingTable.ExistingRow(index))
                        _dataTable.ImportRow(existingTable.ExistingRow(i))
                    Else
                        _dataTable.ImportRow(existingTable.ExistingRow(i))
                        _dataTable.ImportRow(existingTable.ExistingRow(index))
                    End If
                Case Else
                    _dataTable.ImportRow(existingTable.ExistingRow(i))
            End Select
        Next
        existingTable = Nothing
    End Sub

    Private Sub SortTheDataTable()
        ' A list of zero or one row is already in order. Callers only get here with Sorted or
        ' SortedOnTag set, which decides the key below.
        If ItemCount < 2 Then Exit Sub
        Dim lastIndex As Integer = BottomIndex
        Dim arrayValuesToSort(lastIndex) As String
        ' Each slot holds the original row index as text; C_String_Sort_ASC swaps it alongside
        ' the sort key, so afterwards it gives the row order to rebuild.
        Dim tagIndexValues(lastIndex) As String
        For i As Integer = 0 To lastIndex
            Select Case True
                Case Sorted
                    arrayValuesToSort(i) = Text(i)
                Case SortedOnTag
                    arrayValuesToSort(i) = Tag(i)
            End Select
            ' Case-insensitive sorting compares upper-cased copies of the keys, and the rows
            ' themselves keep their original case.
            If Not _sortCaseSensitive Then arrayValuesToSort(i) = arrayValuesToSort(i).ToUpper()
            tagIndexValues(i) = i.ToString()
        Next

        Dim stringSort As New belneza_bubblesort.C_String_Sort_ASC
        stringSort.Sort(arrayValuesToSort, tagIndexValues)

        Dim startIndex, endIndex, incDec As Integer
        ' Descending order reads the ascending result backwards. Texts b, A, c give keys B, A, C
        ' with indices 0, 1, 2. Ascending, these become A, B, C with indices 1, 0, 2, so
        ' descending imports rows 2, 0, 1, giving c, b, A.
        Select Case SortAscending
            Case False
                startIndex = lastIndex
                endIndex = 0
                incDec = -1
            Case True
                startIndex = 0
                endIndex = lastIndex
                incDec = 1
        End Select
        Dim existingTable As New C_CloneTable(Me.DataTable)
        Clear()
        For i As Integer = startIndex To endIndex Step incDec
            ' The index strings carried through the sort are turned back into row numbers of the
            ' snapshot.
            _dataTable.ImportRow(existingTable.ExistingRow(CInt(tagIndexValues(i))))
        Next
        existingTable = Nothing
    End Sub

    ''' <summary>
    ''' True only for 0 through BottomIndex. On an empty list BottomIndex is -1, so every index is
    ''' invalid.
    ''' </summary>
    Private Function ValidIndex(ByVal index As Integer) As Boolean
        Select Case index
            Case Is < 0
                Return False
            Case Is > BottomIndex
                Return False
        End Select
        Return True
    End Function
#End Region


End Class
