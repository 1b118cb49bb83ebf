' Declares events about creating scenes, finishing an edit, and switching to another scene, tab,
' or search string.
Namespace yWriter5
Public Class clsScenesEditor

    Public Event CreateScene(ByVal BelongsToChID As Integer, ByVal InsertBeforeScID As Integer, ByVal InsertAfterScID As Integer)
    Public Event FinishedEdit(ByVal ScID As Integer)
    Public Event EditDifferentScene(ByVal NewScID As Integer, ByVal WhichTab As Integer, ByVal SearchString As String)

End Class
End Namespace
