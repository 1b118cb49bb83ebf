' Keeps the project's notes in the generic base collection, rebuilds it from the PROJECTNOTES
' block of the XML, and removes notes by ID or by index.
Imports SJVars

Public Class clsYW4Notes
    Inherits yW4Lib.clsGenericYW4Base(Of clsYW4Note)

    Public Function NoteByID(ByVal ID As Integer) As clsYW4Note
        NoteByID = Me.ByID(ID)
    End Function

    Public Function NoteByIndex(ByVal Index As Integer) As clsYW4Note
        NoteByIndex = Me.ByIndex(Index)
    End Function

    Public Function AddNote(ByRef Note As clsYW4Note) As Boolean
        If Added(Note) Then
            Note.AddedToProject = True
            AddNote = True
        Else
            AddNote = False
        End If
    End Function

    ''' <summary>
    ''' RemoveByID runs only when IDUsed reports the ID as present, so an unknown ID does nothing
    ''' here; RemoveNoteByIndex passes its index on unchecked.
    ''' </summary>
    Public Sub RemoveNoteByID(ByVal ID As Integer)
        If IDUsed(ID) Then
            RemoveByID(ID)
        End If
    End Sub

    Public Sub RemoveNoteByIndex(ByVal Index As Integer)
        RemoveByIndex(Index)
    End Sub

    Public Function ImportYW4(ByVal XMLData As String) As Boolean
        On Error GoTo trap
        Dim strNotes() As String
        Dim i As Integer
        Dim objNote As clsYW4Note
        ImportYW4 = True
        Clear()

        ReDim strNotes(1)
        clsShared.cHtml.ExtractXMLArray(XMLData, "<PROJECTNOTES>", "</PROJECTNOTES>", "</PROJECTNOTE>", strNotes)
        For i = 0 To UBound(strNotes)
            If InStr(1, strNotes(i), "<PROJECTNOTE>", vbTextCompare) > 0 Then
                objNote = New clsYW4Note
                objNote.ImportYW4(strNotes(i))
                ' Only a zero SortOrder is replaced: fragment 3 with SortOrder 0 becomes 4, while
                ' a fragment with SortOrder 7 stays 7.
                If objNote.SortOrder = 0 Then
                    objNote.SortOrder = i + 1
                End If
                ' A rejected note is logged, the import returns False, and notes added earlier
                ' stay in the collection.
                If Not AddNote(objNote) Then
                    ImportYW4 = False
                    clsShared.cLog.AddAction("Unable to add note " & objNote.Title & " to project.", "", "")
                    Exit Function
                End If
            End If
        Next
        strNotes = Nothing
        Exit Function
trap:
        ' Errors reach this point without being logged and make the import return False.
        Return False
    End Function
End Class
