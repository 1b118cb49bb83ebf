' Helpers for VB Collections.
Namespace Lorbeto

    Public Class clsCollections

        Private cLog As clsLog

        Public Sub New(ByVal LoggingClass As clsLog)
            cLog = LoggingClass
        End Sub

        ''' <summary>Sorts the items in place, ascending by their text (case ignored). The keys are lost.</summary>
        Public Sub SortSimpleCollection_DeletesKeys(ByVal Col As Microsoft.VisualBasic.Collection)
            If Col Is Nothing OrElse Col.Count < 2 Then Exit Sub
            Dim Items As New List(Of Object)
            For Each o As Object In Col
                Items.Add(o)
            Next
            Dim Sorted As List(Of Object) = Items.OrderBy(Function(o) If(o Is Nothing, "", o.ToString()), StringComparer.OrdinalIgnoreCase).ToList()
            Col.Clear()
            For Each o As Object In Sorted
                Col.Add(o)
            Next
        End Sub

    End Class

End Namespace
