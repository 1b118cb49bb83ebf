' Two item classes, a note and a part, wrap the shared fields of clsBase in their own tags, and
' two collections load, write and order those items. Loading clears the collection, splits the
' outer tag block into one chunk per item, parses each chunk into a new item and adds it, stopping
' at the first item that cannot be added. Writing appends each item's tagged text inside the outer
' tags, in the collection's enumeration order. The notes collection also relays each member note's
' Saved event as its own Saved, attaching the handler on add and detaching it on removal or clear.
Option Strict Off
Option Explicit On
Imports System.Text
Imports TalbeFen
Imports SJVars

Public Class clsNote
    Inherits clsBase

    ''' <summary>
    ''' Set to True by AddNote on a successful add; clsNote.Clear does not reset it itself.
    ''' </summary>
    Public AddedToProject As Boolean
    Public Const ObjectName As String = "Note"

    Public Sub Clear()
        BaseClear()
    End Sub

    ''' <summary>
    ''' Retval is assigned only after the whole string is built, so an exception yields an empty
    ''' string rather than a half-written element.
    ''' </summary>
    Public Function DataAsXML() As String
        Dim Retval As String = ""

        Try
            Dim SBT As New StringBuilder

            SBT.Append(vbTab & "<PROJECTNOTE>" & vbNewLine)
            SBT.Append(BaseDataAsXML())
            SBT.Append(vbTab & "</PROJECTNOTE>")

            Retval = SBT.ToString

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return Retval
    End Function

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Dim Retval As Boolean = False

        Try
            ' Clearing first means any field reset by BaseClear and absent from XMLData keeps its
            ' cleared value instead of one left from earlier data.
            Clear()
            Retval = BaseCreateFromXML(XMLData)

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return Retval
    End Function

End Class '/clsNote

Public Class clsNotes
    Inherits clsGenericBase(Of clsNote)

    ''' <summary>
    ''' Raised by Note_Saved with the ID that a member note passed to its own Saved event.
    ''' </summary>
    Public Event Saved(ByVal ID As Integer)

    Public Function NoteByID(ByVal ID As Integer) As clsNote
        Dim Retval As clsNote

        Retval = ByID(ID)

        Return Retval
    End Function

    Public Function NoteByIndex(ByVal Index As Integer) As clsNote
        Dim Retval As clsNote

        Retval = ByIndex(Index)

        Return Retval
    End Function

    Public Function AddNote(ByRef Note As clsNote) As Boolean
        Dim Retval As Boolean

        ' The handler is attached only when the add succeeds, so a rejected note never forwards
        ' Saved. A note without a place goes last.
        If Note.SortOrder = 0 Then Note.SortOrder = NextSortOrder()
        If Added(Note) = True Then
            Note.AddedToProject = True
            Retval = True
            AddHandlers(Note)
        Else
            Retval = False
        End If

        Return Retval
    End Function

    Public Sub RemoveNoteByID(ByVal ID As Integer)

        ' The ID is checked first so that a missing note is only logged, and RemoveHandlers is
        ' never handed a lookup result for an ID that is not in the collection.
        If IDUsed(ID) = True Then
            Dim cN As clsNote = NoteByID(ID)
            ' Detaching happens before removal, while the note is still reachable, so a removed
            ' note no longer raises this collection's Saved.
            RemoveHandlers(cN)
            RemoveByID(ID)
        Else
            clsShared.cLog.AddAction("Tried to remove note ID " & CStr(ID) & " but it's not in the project.", "", "")
        End If
    End Sub

    Private Sub RemoveHandlers(ByRef Note As clsNote)
        Try
            ' Exceptions are swallowed, so a failed detach never stops a removal or Clear.
            RemoveHandler Note.Saved, AddressOf Note_Saved

        Catch ex As Exception

        End Try
    End Sub

    Private Sub AddHandlers(ByRef Note As clsNote)
        Try
            AddHandler Note.Saved, AddressOf Note_Saved

        Catch ex As Exception

        End Try
    End Sub


    Private Sub Note_Saved(ByVal ID As Integer)
        Try
            RaiseEvent Saved(ID)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The notes' Saved handlers are detached before they are dropped.
    ''' </summary>
    Public Shadows Sub Clear()
        ' The handlers must be detached here because MyBase.Clear drops the notes without going
        ' through RemoveNoteByID.
        For Each cN As clsNote In Me
            RemoveHandlers(cN)
        Next
        MyBase.Clear()
    End Sub

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Clear()
        ' False keeps a fresh load from calling TriggerSaveEvent on each loaded note.
        Return UpdateFromXML(XMLData, False)
    End Function

    Public Function UpdateFromXML(ByVal XMLData As String, ByVal TriggerSaveEvent As Boolean) As Boolean
        Dim Arr(1) As String
        Dim idx As Integer
        Dim cN As clsNote

        UpdateFromXML = True
        clsShared.cHtml.ExtractXMLArray(XMLData, "<PROJECTNOTES>", "</PROJECTNOTES>", "</PROJECTNOTE>", Arr)
        For idx = 0 To Arr.Length - 1
            ' CompareMethod.Text makes the tag match case-insensitive; chunks without the opening
            ' tag, such as empty array entries, are skipped.
            If InStr(1, Arr(idx), "<PROJECTNOTE>", CompareMethod.Text) > 0 Then
                cN = New clsNote
                cN.CreateFromXML(Arr(idx))
                ' The position in the chunk list becomes the default order, e.g. the third chunk
                ' (idx 2) gets SortOrder 3, so AddNote will not use NextSortOrder for it.
                If cN.SortOrder = 0 Then cN.SortOrder = idx + 1
                ' Stopping here keeps the notes already added, so a False result can leave a
                ' partly loaded collection.
                If AddNote(cN) = False Then
                    UpdateFromXML = False
                    clsShared.cLog.AddAction("Unable to add note " & cN.Title & " to project.", "", "")
                    Exit Function
                Else
                    ' AddNote has already attached Note_Saved, so any Saved raised during this
                    ' call reaches this collection's Saved.
                    If TriggerSaveEvent = True Then cN.TriggerSaveEvent()
                End If
            End If
        Next idx
        Arr = Nothing
    End Function

    Public Function WriteXML(ByRef SBP As StringBuilder) As Boolean
        ' On an error the handler sets False, logs it and resumes at the next statement, so
        ' writing continues and the closing tag is still appended.
        On Error GoTo WriteXMLErr
        Dim cL As clsNote
        Dim enmL As System.Collections.IEnumerator

        WriteXML = True

        SBP.AppendLine(vbTab & "<PROJECTNOTES>")
        enmL = Me.GetEnumerator
        While enmL.MoveNext
            ' Option Strict Off lets the Object from Current be assigned to a clsNote without a
            ' cast.
            cL = enmL.Current
            SBP.AppendLine(cL.DataAsXML)
        End While
        SBP.AppendLine(vbTab & "</PROJECTNOTES>")


        Exit Function

WriteXMLErr:
        WriteXML = False
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    ''' <summary>
    ''' The loop reads positions 1 through Count, comparing each adjacent pair and moving the later
    ''' item in front of the earlier one when out of order. For SortOrders 3,1,2 the first pass
    ''' gives 1,3,2 and then 1,2,3, and a second pass with no moves ends the loop.
    ''' </summary>
    Public Sub Resort()
        ' simple bubble sort
        Dim idx As Integer
        Dim cLast As clsNote
        Dim cN As clsNote
        Dim Sorted As Boolean

        Do
            Sorted = True
            For idx = 1 To Count - 1
                cLast = ByIndex(idx)
                cN = ByIndex(idx + 1)
                ' Strict less-than leaves equal SortOrders in place, so ties keep their order and
                ' the loop still ends.
                If cN.SortOrder < cLast.SortOrder Then
                    Sorted = False
                    ' RemoveByID is used instead of RemoveNoteByID, so the note's Saved handler
                    ' stays attached while it is moved.
                    RemoveByID(cN.ID)
                    ' If the insert fails, the note is added again at whatever place Added puts
                    ' it, and sorting stops with the collection partly ordered.
                    If Inserted(cN, idx) = False Then
                        Added(cN)
                        clsShared.cLog.AddAction("Error while sorting Notes - could not put " & cN.Title & " back.", "", "")
                        Exit Sub
                    End If
                End If

            Next
        Loop Until Sorted = True
    End Sub

End Class '/clsNotes

Public Class clsPart
    Inherits clsBase

    Public AddedToProject As Boolean
    ''' <summary>
    ''' Written and read as the BelongsTo element; Clear sets it to 0.
    ''' </summary>
    Private mvarBelongsToBookID As Integer
    Public Const ObjectName As String = "Part"

    Public Sub Clear()
        BaseClear()
        mvarBelongsToBookID = 0
    End Sub

    Public Property BelongsToBookID() As Integer
        Get
            BelongsToBookID = mvarBelongsToBookID
        End Get
        Set(ByVal value As Integer)
            mvarBelongsToBookID = CInt(value)
        End Set
    End Property

    Public Function DataAsXML() As String
        Dim Retval As String = ""

        Try
            Dim sbT As New StringBuilder

            sbT.Append(vbTab & "<PROJECTPART>" & vbNewLine)
            sbT.Append(BaseDataAsXML())
            sbT.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarBelongsToBookID, "<BelongsTo>", "</BelongsTo>"))
            sbT.Append(vbTab & "</PROJECTPART>")

            Retval = sbT.ToString

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return Retval
    End Function

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Dim Retval As Boolean = False

        Try
            Clear()
            If BaseCreateFromXML(XMLData) = True Then
                ' Read only when the base fields parsed, so a failed parse leaves it at the 0 set
                ' by Clear.
                mvarBelongsToBookID = clsShared.cHtml.ExtractInt(XMLData, "<BelongsTo>", "</BelongsTo>")
                Retval = True
            End If

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return Retval
    End Function

End Class '/clsPart

Public Class clsParts
    Inherits clsGenericBase(Of clsPart)

    Public Function PartByID(ByVal ID As Integer) As clsPart
        Dim Retval As clsPart

        Retval = ByID(ID)
        Return Retval
    End Function

    Public Function PartByIndex(ByVal Index As Integer) As clsPart
        Dim Retval As clsPart

        Retval = ByIndex(Index)
        Return Retval
    End Function

    Public Function AddPart(ByRef Part As clsPart) As Boolean
        Dim Retval As Boolean

        ' Unlike AddNote, no SortOrder is assigned here; a part added with 0 keeps 0.
        Retval = Added(Part)
        If Retval = True Then Part.AddedToProject = True
        Return Retval
    End Function

    Public Sub RemovePartByID(ByVal ID As Integer)
        If IDUsed(ID) = True Then
            RemoveByID(ID)
        Else
            clsShared.cLog.AddAction("Tried to remove Part ID " & CStr(ID) & " but it's not in the project.", "", "")
        End If
    End Sub

    Public Sub RemovePartByIndex(ByVal Index As Integer)
        ' No existence check or logging is done here, unlike RemovePartByID.
        RemoveByIndex(Index)
    End Sub

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        ' Unlike WriteXML, an error here logs and returns False without resuming, leaving any
        ' parts already added in the collection.
        On Error GoTo CreateFromXMLErr
        Dim Arr(1) As String
        Dim idx As Integer
        Dim cP As clsPart

        CreateFromXML = True
        Clear()
        clsShared.cHtml.ExtractXMLArray(XMLData, "<PROJECTPARTS>", "</PROJECTPARTS>", "</PROJECTPART>", Arr)

        For idx = 0 To UBound(Arr)
            If InStr(1, Arr(idx), "<PROJECTPART>", CompareMethod.Text) > 0 Then
                cP = New clsPart
                cP.CreateFromXML(Arr(idx))
                ' As with notes, the chunk position supplies a missing order, e.g. idx 0 gives
                ' SortOrder 1.
                If cP.SortOrder = 0 Then cP.SortOrder = idx + 1
                If AddPart(cP) = False Then
                    CreateFromXML = False
                    clsShared.cLog.AddAction("Unable to add Part " & cP.Title & " to project.", "", "")
                    Exit Function
                End If
            End If
        Next idx
        Arr = Nothing
        Exit Function
CreateFromXMLErr:
        clsShared.cLog.AddAction(Err(), Reflection.MethodBase.GetCurrentMethod)
        Return False
    End Function

    Public Function WriteXML(ByRef SBP As StringBuilder) As Boolean
        On Error GoTo WriteXMLErr
        Dim cL As clsPart
        Dim enmL As System.Collections.IEnumerator

        WriteXML = True

        SBP.AppendLine(vbTab & "<PROJECTPARTS>")
        enmL = Me.GetEnumerator
        While enmL.MoveNext
            cL = enmL.Current
            SBP.AppendLine(cL.DataAsXML)
        End While
        SBP.AppendLine(vbTab & "</PROJECTPARTS>")

        Exit Function

WriteXMLErr:
        WriteXML = False
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    Public Sub Resort()
        ' simple bubble sort
        Dim idx As Integer
        Dim cLast As clsPart
        Dim cP As clsPart
        Dim Sorted As Boolean

        Do
            Sorted = True
            For idx = 1 To Count - 1
                cLast = ByIndex(idx)
                cP = ByIndex(idx + 1)
                If cP.SortOrder < cLast.SortOrder Then
                    Sorted = False
                    ' As in the notes sort, the out-of-order part is lifted out and put back at
                    ' idx, ahead of the part it was compared with.
                    RemoveByID(cP.ID)
                    If Inserted(cP, idx) = False Then
                        AddPart(cP)
                        clsShared.cLog.AddAction("Error while sorting Parts - could not put " & cP.Title & " back.", "", "")
                        Exit Sub
                    End If
                End If

            Next
        Loop Until Sorted = True
    End Sub

End Class '/clsParts
