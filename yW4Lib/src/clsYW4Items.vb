' Keeps the project's items in the generic base collection and rebuilds it from XML. ImportYW4
' splits the ITEMS block into fragments, builds a clsYW4Item from each one and passes it through
' AddItem, which marks the objects it accepts.
Imports SJVars

Public Class clsYW4Items
    Inherits yW4Lib.clsGenericYW4Base(Of clsYW4Item)

    Public Function ItemByID(ByVal ID As Integer) As clsYW4Item
        ItemByID = Me.ByID(ID)
    End Function

    Public Function ItemByIndex(ByVal Index As Integer) As clsYW4Item
        ItemByIndex = Me.ByIndex(Index)
    End Function

    Public Function AddItem(ByRef Item As clsYW4Item) As Boolean
        If Added(Item) Then
            Item.AddedToProject = True
            AddItem = True
        Else
            AddItem = False
        End If
    End Function

    Public Function ImportYW4(ByVal XMLData As String) As Boolean
        On Error GoTo trap
        Dim strItems() As String
        Dim i As Integer
        Dim objItem As clsYW4Item
        ImportYW4 = True
        Clear()

        ReDim strItems(1)
        clsShared.cHtml.ExtractXMLArray(XMLData, "<ITEMS>", "</ITEMS>", "</ITEM>", strItems)
        For i = 0 To UBound(strItems)
            ' Only fragments that contain <ITEM>, compared without regard to case, become items.
            If InStr(1, strItems(i), "<ITEM>", vbTextCompare) > 0 Then
                objItem = New clsYW4Item
                objItem.ImportYW4(strItems(i))
                ' clsYW4Item never reads a sort order, so each item gets its array position plus
                ' one. Fragments 0 and 2 become 1 and 3 even when fragment 1 is skipped.
                If objItem.SortOrder = 0 Then
                    objItem.SortOrder = i + 1
                End If
                ' A rejected item stops the import and returns False, but items added before it
                ' stay in the collection.
                If Not AddItem(objItem) Then
                    clsShared.cLog.AddAction("Unable to add item " & objItem.Title & " to project.", "", "")
                    Return False
                End If
            End If
        Next
        strItems = Nothing
        Exit Function
trap:
        ImportYW4 = False
    End Function

End Class
