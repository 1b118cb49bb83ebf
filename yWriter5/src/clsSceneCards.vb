' Keeps scene cards in a keyed collection, one card for each scene ID, and lets callers look them
' up by position or by ID, or loop over them with For Each.
Namespace yWriter5
Public Class clsSceneCards
    Implements System.Collections.IEnumerable

    Private mvarCards As New Collection

    Public Sub Clear()

        mvarCards.Clear()

    End Sub

    Public Function Count() As Integer
        Count = mvarCards.Count()
    End Function

    Public Function Contains(ByVal ID As String) As Boolean

        Contains = mvarCards.Contains(ID)

    End Function

    Public Sub Add(ByRef SceneCard As clsSceneCard)

        Dim Key As String

        ' The scene ID, converted to a string, is the key, so adding a card for an ID already
        ' present replaces the old card and moves it to the end.
        Key = SceneCard.ScID

        If mvarCards.Contains(Key) = True Then
            mvarCards.Remove(Key)
        End If

        mvarCards.Add(SceneCard, Key)

    End Sub

    Public Function ItemByIndex(ByVal Index As Integer) As clsSceneCard

        Try
            ' The collection is 1-based; an index out of range returns Nothing instead of raising
            ' an error.
            ItemByIndex = mvarCards.Item(Index)
        Catch ex As Exception
            ItemByIndex = Nothing
        End Try

    End Function

    Public Function ItembyID(ByVal ID As String) As clsSceneCard

        Try
            ItembyID = mvarCards.Item((ID))
        Catch ex As Exception
            ItembyID = Nothing
        End Try

    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

        GetEnumerator = mvarCards.GetEnumerator

    End Function

End Class
End Namespace
