''' <summary>
''' Keeps an ordered set of items, each with an ID and a Title, in a VB Collection. Each item is
''' stored under its ID converted to a string, so lookups by ID go through the key and lookups by
''' position use the 1-based collection index. Added and Inserted call GenerateID to give a fresh ID
''' to any item whose ID is zero or less. An unknown ID, or an index past Count, returns a new
''' placeholder titled "N/A" instead of Nothing. Enumeration walks the underlying collection
''' directly.
''' </summary>
Public Class clsGenericYW3Base(Of t As {clsGenericYW3Iface, New})
    Implements IEnumerable
    Friend colData As New Collection
    ''' <summary>
    ''' Looks the item up by its string key; an ID that is not present yields the placeholder from
    ''' cBlank rather than an error.
    ''' </summary>
    Default Public ReadOnly Property ByID(ByVal ID As Integer) As t
        Get
            If IDUsed(ID) Then
                Return colData(CStr(ID))
            Else
                Return cBlank
            End If
        End Get
    End Property
    Public ReadOnly Property ByIndex(ByVal Index As Integer) As t
        Get
            If Index > Count() Then
                Return cBlank
            Else
                Return colData(Index)
            End If
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            If colData Is Nothing Then
                Return 0
            Else
                Return colData.Count
            End If
        End Get
    End Property
    Public Function IDUsed(ByVal ID As Integer) As Boolean
        If colData.Contains(CStr(ID)) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads the item's ID late-bound; any index outside 1 to Count returns -1.
    ''' </summary>
    Public Function IDFromIndex(ByVal Index As Integer) As Integer
        If Index > 0 And Index <= colData.Count Then
            Return colData(Index).id
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Scans in collection order and returns -1 when no item has that ID; e.g. with IDs 4, 9 and 2,
    ''' asking for 9 gives 2.
    ''' </summary>
    Public Function IndexFromID(ByVal ID As Integer) As Integer
        IndexFromID = -1
        For I As Integer = 1 To colData.Count
            If colData(I).ID = ID Then IndexFromID = I : Exit For
        Next
    End Function
    ''' <summary>
    ''' Each item's clear is called late-bound inside one Try, so the first failure ends that loop,
    ''' but colData is still emptied afterwards.
    ''' </summary>
    Public Sub Clear()
        Try
            Dim item As Object
            For Each item In colData
                item.clear()
            Next item
        Catch E As Exception
        End Try
        colData.Clear()
    End Sub
    Public Sub RemoveByID(ByVal ID As Integer)
        Try
            If IDUsed(ID) Then colData.Remove(CStr(ID))
        Catch E As Exception

        End Try
    End Sub
    Public Sub RemoveByIndex(ByVal Index As Integer)
        If Index <= colData.Count Then colData.Remove(Index)
    End Sub
    ''' <summary>
    ''' An entry with the same ID is removed first, so the new object replaces it and moves to the
    ''' end of the order.
    ''' </summary>
    Public Function Added(ByRef cObject As t) As Boolean
        Try
            If cObject.ID <= 0 Then
                cObject.ID = GenerateID()
            End If
        Catch E As Exception

        End Try
        Try
            If IDUsed(cObject.ID) Then colData.Remove(CStr(cObject.ID))
        Catch E As Exception

        End Try
        Try
            colData.Add(cObject, CStr(cObject.ID))
            Return True
        Catch E As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unlike Added, no existing entry is removed, so a duplicate ID makes Collection.Add throw and
    ''' the function return False; a BeforeIndex above Count appends.
    ''' </summary>
    Public Function Inserted(ByRef cObject As t, ByVal BeforeIndex As Integer) As Boolean
        If cObject.ID <= 0 Then
            cObject.ID = GenerateID()
        End If
        Dim xCount As Integer = colData.Count
        Try
            If BeforeIndex > xCount Then
                colData.Add(cObject, CStr(cObject.ID))
            ElseIf BeforeIndex <= xCount Then
                colData.Add(cObject, CStr(cObject.ID), BeforeIndex)
            End If
            Return True
        Catch E As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds a new instance on every read, so changes made to a returned placeholder are kept
    ''' nowhere.
    ''' </summary>
    Private ReadOnly Property cBlank() As t
        Get
            cBlank = New t
            cBlank.Title = "N/A"
        End Get
    End Property
    ''' <summary>
    ''' Returns the highest current ID plus one: IDs 3 and 7 give 8, and an empty collection gives
    ''' 1.
    ''' </summary>
    Private Function GenerateID() As Integer
        Dim xObject As Object
        Dim HighID As Integer
        For Each xObject In colData
            If xObject.ID > HighID Then HighID = xObject.ID
        Next xObject
        GenerateID = HighID + 1
    End Function
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = colData.GetEnumerator
    End Function
End Class
