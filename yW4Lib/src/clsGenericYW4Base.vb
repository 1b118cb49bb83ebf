''' <summary>
''' Keeps items of one type in a Visual Basic Collection keyed by each item's ID as a string, so
''' they can be found by ID or by 1-based position in insertion order. Added and Inserted give a new
''' ID (highest in use plus one) to any item whose ID is zero or below. Lookups by ID, and by an
''' index above Count, return a fresh placeholder item titled "N/A" instead of Nothing. Items are
''' read late-bound through ID and clear, so each stored item must expose them.
''' </summary>
Public Class clsGenericYW4Base(Of t As {New, clsGenericYW4Iface})
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are CStr(ID), and positions are 1-based and shift whenever items are removed or
    ''' inserted.
    ''' </summary>
    Friend colData As New Collection
    Default Public ReadOnly Property ByID(ByVal ID As Integer) As t
        Get
            If IDUsed(ID) Then
                Return CType(colData.Item(CStr(ID)), t)
            Else
                Return cBlank
            End If
        End Get
    End Property
    Public ReadOnly Property ByIndex(ByVal Index As Integer) As t
        Get
            ' Only an index above Count is caught here, and the placeholder is returned for it.
            If Index > Count Then
                Return cBlank
            Else
                Return CType(colData.Item(Index), t)
            End If
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            If colData Is Nothing Then Return 0
            Return colData.Count
        End Get
    End Property
    Public Function IDUsed(ByVal ID As Integer) As Boolean
        If colData.Contains(ID) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function IDFromIndex(ByVal Index As Integer) As Integer
        If Index > 0 And Index <= colData.Count Then
            Return colData.Item(Index).id
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' A linear scan, so its cost grows with Count; it returns -1 when no item has the ID.
    ''' </summary>
    Public Function IndexFromID(ByVal ID As Integer) As Integer
        Dim i As Integer
        IndexFromID = -1
        For i = 1 To colData.Count
            If colData.Item(i).ID = ID Then
                IndexFromID = i
                Exit For
            End If
        Next i
        Exit Function
    End Function
    Public Sub Clear()
        Try
            Dim p As Object
            ' An exception from any item's clear ends the loop early, but the collection is still
            ' emptied afterwards.
            For Each p In colData
                p.clear()
            Next
        Catch ex As Exception

        End Try
        colData.Clear()
    End Sub
    Public Sub RemoveByID(ByVal ID As Integer)
        Try
            If Me.IDUsed(ID) Then colData.Remove(CStr(ID))
        Catch ex As Exception

        End Try
    End Sub
    Public Sub RemoveByIndex(ByVal Index As Integer)
        If Index <= colData.Count Then colData.Remove(Index)
    End Sub
    Public Function Added(ByRef cObject As t) As Boolean
        Try
            If cObject.ID <= 0 Then
                'give it a new ID
                cObject.ID = GenerateID()
            End If
        Catch ex As Exception

        End Try

        ' Removing an item with the same ID first lets the new object replace it, but the
        ' replacement moves to the end of the order.
        Try
            If IDUsed(cObject.ID) Then
                colData.Remove(CStr(cObject.ID))
            End If
        Catch ex As Exception

        End Try

        Try
            Call colData.Add(cObject, cObject.ID, , ) 'add to the collection
            Added = True
        Catch ex As Exception
            Added = False
        End Try
    End Function
    Public Function Inserted(ByRef cObject As t, ByVal BeforeIndex As Integer) As Boolean
        If cObject.ID <= 0 Then
            'give it a new ID
            cObject.ID = GenerateID()
        End If
        Dim iCount As Integer = colData.Count
        Try
            ' An index past the end appends the item; otherwise it goes before that 1-based
            ' position, so BeforeIndex 1 makes it the first item.
            If BeforeIndex > iCount Then
                colData.Add(cObject, cObject.ID)
            ElseIf BeforeIndex <= iCount Then
                colData.Add(cObject, cObject.ID, BeforeIndex)
            End If
            Inserted = True
        Catch ex As Exception
            Inserted = False
        End Try
    End Function
    Private ReadOnly Property cBlank() As t
        Get
            ' A new instance is built on every call and never stored, so changes made to it are
            ' lost.
            Dim Bl As New t
            Bl.Title = "N/A"
            Return Bl
        End Get
    End Property
    ''' <summary>
    ''' Returns the highest ID present plus one: IDs 3 and 7 give 8, and an empty collection gives
    ''' 1.
    ''' </summary>
    Private Function GenerateID() As Integer
        '  1/21/09 -
        '  returns a unique ID number that's not used already in the collection
        Dim ThisObject As Object
        Dim HighestNumber As Integer
        For Each ThisObject In colData
            If ThisObject.ID > HighestNumber Then
                HighestNumber = ThisObject.ID
            End If
        Next
        GenerateID = HighestNumber + 1
        Exit Function
    End Function
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return colData.GetEnumerator()
    End Function
End Class
