''' <summary>Sorts the rows of a list view by the text of one column, up or down.</summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Private mvarSortColumn As Integer
    Private mvarOrder As SortOrder = SortOrder.None

    Public Property SortColumn() As Integer
        Get
            Return mvarSortColumn
        End Get
        Set(ByVal Value As Integer)
            mvarSortColumn = Value
        End Set
    End Property

    Public Property Order() As SortOrder
        Get
            Return mvarOrder
        End Get
        Set(ByVal Value As SortOrder)
            mvarOrder = Value
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim nResult As Integer = String.Compare(ColumnText(x), ColumnText(y), StringComparison.CurrentCultureIgnoreCase)
        Select Case mvarOrder
            Case SortOrder.Ascending
                Return nResult
            Case SortOrder.Descending
                Return -nResult
            Case Else
                Return 0
        End Select
    End Function

    ' A row with fewer cells than the column sorts as empty.
    Private Function ColumnText(ByVal lvI As ListViewItem) As String
        If mvarSortColumn < lvI.SubItems.Count Then Return lvI.SubItems(mvarSortColumn).Text
        Return ""
    End Function
End Class
