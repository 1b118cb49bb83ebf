' Keeps objects of one record type in a VB Collection keyed by the text of each object's ID,
' giving lookup by ID or by 1-based position, removal, and add or insert with automatic IDs. An
' object whose ID is zero or less gets one above the highest held ID when added or inserted. A
' missing ID or a position past the end yields a fresh placeholder titled "N/A" instead of
' Nothing. Enumeration walks the held objects in collection order.
Imports SJVars.clsShared

Public Class clsGenericBase(Of t As {New, clsBaseIface})
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' 1-based Microsoft.VisualBasic.Collection keyed by CStr(ID); changing an object's ID after
    ''' adding leaves it under its old key.
    ''' </summary>
    Private colData As New Collection

    Public Sub New()
    End Sub

#Region " Properties "

    Default Public ReadOnly Property ByID(ByVal ID As Integer) As t
        Get
            If Contains(ID) Then
                ' The ID goes through a String so the collection looks it up by key; an Integer
                ' argument would be taken as a position.
                Dim strID As String = ID
                Return CType(colData(strID), t)
            Else
                ' A new, unstored object on each call, so changes made to it are not kept.
                Return cBlank
            End If
        End Get
    End Property

    Public ReadOnly Property ByIndex(ByVal Index As Integer) As t
        Get
            ' Positions are 1-based; anything above Count returns the placeholder.
            If Index > Count Then
                Return cBlank
            Else
                'Return t value from collection
                Return CType(colData(Index), t)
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
        Return Contains(ID)
    End Function

    Public Function IDFromIndex(ByVal Index As Integer) As Integer
        If Index > 0 And Index <= colData.Count Then
            ' Reads id through late binding on the stored object; positions outside 1 to Count
            ' give -1.
            Return CInt(colData(Index).id)
        Else
            Return -1
        End If
    End Function

#End Region

#Region " Methods "

    Public Function Contains(ByVal ID As Integer) As Boolean
        Return colData.Contains(CStr(ID))
    End Function

    Public Function IndexFromID(ByVal ID As Integer) As Integer
        Dim intReturn As Integer = -1

        Try
            Dim i As Integer
            ' Linear scan, since keys give no position; returns the first 1-based match, or -1.
            For i = 1 To colData.Count
                If colData(i).ID = ID Then
                    intReturn = i
                    Exit For
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return intReturn
    End Function

    Public Sub Clear()
        Try
            Dim i As Object
            ' Calls clear on each object through late binding; a failure is logged and ends the
            ' loop, but the collection is still emptied below.
            For Each i In colData
                i.clear()
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        colData.Clear()
    End Sub

    Public Sub RemoveByID(ByVal ID As Integer)
        Try
            Dim strID As String = ID
            ' An absent ID is ignored.
            If colData.Contains(strID) Then
                colData.Remove(strID)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub RemoveByIndex(ByVal Index As Integer)
        ' Positions outside 1 to Count are ignored.
        If Index > 0 And Index <= colData.Count Then colData.Remove(Index)
    End Sub

    Public Function Added(ByRef cObject As t) As Boolean
        'Add object to collection

        Dim strID As String

        Try
            ' IDs of zero or less are replaced, and because cObject is ByRef the caller's variable
            ' sees the new ID; with IDs 2 and 5 held, the new object gets 6.
            If cObject.ID <= 0 Then cObject.ID = GenerateID()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        strID = CStr(cObject.ID)

        Try
            ' An object already under this ID is replaced, and the newcomer is appended at the
            ' end, so replacing moves it from its old position.
            If colData.Contains(strID) Then colData.Remove(strID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            colData.Add(cObject, strID)
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    Public Function Inserted(ByRef cObject As t, ByVal BeforeIndex As Integer) As Boolean
        'Insert object into collection

        If cObject.ID <= 0 Then cObject.ID = GenerateID()

        Dim intCount As Integer = colData.Count
        Dim strID As String = cObject.ID

        Try
            ' A BeforeIndex past the end appends, otherwise the object goes before that position;
            ' there is no duplicate check here, so a held ID or a position below 1 makes Add
            ' throw, which is logged and returns False.
            If BeforeIndex > intCount Then
                colData.Add(cObject, strID)
            ElseIf BeforeIndex <= intCount Then
                colData.Add(cObject, strID, BeforeIndex)
            End If
            Return True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

#End Region

#Region " Private Methods and Properties "

    Private ReadOnly Property cBlank() As t
        Get
            ' Relies on the New constraint on t; the placeholder is never added to the collection.
            Dim thing As New t

            thing.Title = "N/A"

            Return thing
        End Get
    End Property

    Private Function GenerateID() As Integer
        Dim i As Object
        Dim intID, intMaxID As Integer

        ' The maximum starts at 0, so an empty collection gives 1 and negative IDs never count;
        ' with IDs 3 and 9 the result is 10, and gaps left by removals are not reused.
        For Each i In colData
            intID = i.id
            If intID > intMaxID Then intMaxID = intID
        Next

        Return intMaxID + 1
    End Function

    ''' <summary>The sort order that places a new object after every one held.</summary>
    Protected Function NextSortOrder() As Integer
        ' DefaultIfEmpty supplies 0 for an empty collection, so the first object gets 1; sort
        ' orders 3 and 7 give 8.
        Return colData.Cast(Of t).Select(Function(o) o.SortOrder).DefaultIfEmpty().Max() + 1
    End Function

#End Region

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return colData.GetEnumerator
    End Function

    ''' <summary>
    ''' Exposes the live collection to the assembly; items added through it skip ID generation and
    ''' duplicate-key replacement.
    ''' </summary>
    Friend ReadOnly Property colObjects() As Collection
        Get
            Return colData
        End Get
    End Property
End Class
