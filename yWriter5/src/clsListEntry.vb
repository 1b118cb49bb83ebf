' Holds a title, an integer ID and a sort order, with no behaviour of its own.
Namespace yWriter5
Class clsListEntry
    Public Title As String
    Public ID As Integer
    Public SortOrder As Integer
End Class
End Namespace
