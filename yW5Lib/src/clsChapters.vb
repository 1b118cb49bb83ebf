' The project's chapters, in order: the <CHAPTERS> section of <CHAPTER> records.
Option Explicit On
Imports System.Text
Imports SJVars

''' <summary>
''' Every chapter added through AddChapter or InsertChapter has its Saved event forwarded as this
''' collection's Saved, so clsProject hears all chapter saves through a single handler.
''' </summary>
Public Class clsChapters
    Inherits clsGenericBase(Of clsChapter)

    ''' <summary>
    ''' Raised with the chapter's ID whenever a chapter in the collection raises Saved; clsProject
    ''' raises it again as SavedChapter.
    ''' </summary>
    Public Event Saved(ByVal ID As Integer)

    Public Function ChapterByID(ByVal ID As Integer) As clsChapter
        Return ByID(ID)
    End Function

    Public Function ChapterByIndex(ByVal Index As Integer) As clsChapter
        Return ByIndex(Index)
    End Function

    Public Function ChapterIndex(ByVal ID As Integer) As Integer
        Return IndexFromID(ID)
    End Function

    ''' <summary>
    ''' The live collection of chapters in order, as SceneIDsInOrder walks it.
    ''' </summary>
    Public ReadOnly Property colChapters() As Collection
        Get
            Return colObjects
        End Get
    End Property

    ''' <summary>
    ''' When Added rejects the chapter, False is returned and no handler is attached. On success the
    ''' chapter is flagged and its saves are forwarded.
    ''' </summary>
    Public Function AddChapter(ByRef Chapter As clsChapter) As Boolean
        ' A chapter without a place goes last.
        If Chapter.SortOrder = 0 Then Chapter.SortOrder = NextSortOrder()
        If Added(Chapter) Then
            Chapter.AddedToProject = True
            AddHandler Chapter.Saved, AddressOf Chapter_Saved
            Return True
        End If
        Return False
    End Function

    Public Function InsertChapter(ByRef Chapter As clsChapter, ByVal BeforeIndex As Integer) As Boolean
        ' SortOrder is left as the caller gave it, so a chapter inserted with SortOrder 0 would be
        ' moved to the front by Resort.
        If Inserted(Chapter, BeforeIndex) Then
            Chapter.AddedToProject = True
            AddHandler Chapter.Saved, AddressOf Chapter_Saved
            Return True
        End If
        Return False
    End Function

    Public Sub RemoveChapterByID(ByVal ID As Integer)
        ' The handler is detached before removal, so the dropped chapter no longer reaches this
        ' collection's Saved. An unknown ID is only logged.
        If IDUsed(ID) Then
            RemoveHandler ChapterByID(ID).Saved, AddressOf Chapter_Saved
            RemoveByID(ID)
        Else
            clsShared.cLog.AddAction("Tried to remove chapter ID " & CStr(ID) & " but it's not in the project.", "", "")
        End If
    End Sub

    Private Sub Chapter_Saved(ByVal ID As Integer)
        RaiseEvent Saved(ID)
    End Sub

    ''' <summary>
    ''' The chapters' Saved handlers are detached before they are dropped.
    ''' </summary>
    Public Shadows Sub Clear()
        ' Each handler is detached before the chapters are dropped. Because this Clear uses
        ' Shadows, a call made through a clsGenericBase reference runs the base Clear and skips
        ' this detaching.
        For Each cCh As clsChapter In Me
            RemoveHandler cCh.Saved, AddressOf Chapter_Saved
        Next
        MyBase.Clear()
    End Sub

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Clear()
        ' After Clear every record is new, and passing False means loading raises no Saved events.
        Return UpdateFromXML(XMLData, False)
    End Function

    ''' <summary>
    ''' A record whose ID is already here updates that chapter in place (keeping its position);
    ''' other records are added at the end. With TriggerSaveEvent each one raises Saved.
    ''' </summary>
    Public Function UpdateFromXML(ByVal XMLData As String, Optional ByVal TriggerSaveEvent As Boolean = True) As Boolean
        Dim Arr(1) As String
        Dim cCh As clsChapter
        Try
            ' The section is split at each closing CHAPTER tag, and pieces without the opening tag
            ' are skipped.
            clsShared.cHtml.ExtractXMLArray(XMLData, "<CHAPTERS>", "</CHAPTERS>", "</CHAPTER>", Arr)
            For idx As Integer = 0 To UBound(Arr)
                If InStr(1, Arr(idx), "<CHAPTER>", CompareMethod.Text) > 0 Then
                    cCh = New clsChapter
                    ' Each record is first parsed into a throwaway chapter just to learn its ID.
                    cCh.CreateFromXML(Arr(idx))
                    If cCh.ID > 0 AndAlso Contains(cCh.ID) Then
                        ' For an ID already present, the existing object is parsed again in place,
                        ' so references held elsewhere and its attached Saved handler stay valid.
                        ' Its SortOrder is saved first and restored afterwards, because
                        ' CreateFromXML replaces it.
                        cCh = ChapterByID(cCh.ID)
                        Dim SortOrder As Integer = cCh.SortOrder
                        cCh.CreateFromXML(Arr(idx))
                        cCh.SortOrder = SortOrder
                    Else
                        ' A new chapter with no sort order takes its position in the section, so
                        ' the fourth record gets 4. SortOrder is therefore at least 1 before
                        ' AddChapter runs, and the NextSortOrder default there is not used.
                        If cCh.SortOrder = 0 Then cCh.SortOrder = idx + 1
                        ' A rejected chapter ends the update with False, and records processed
                        ' before it stay applied.
                        If AddChapter(cCh) = False Then
                            clsShared.cLog.AddAction("Unable to add chapter " & cCh.Title & " to project.", "", "")
                            Return False
                        End If
                    End If
                    If TriggerSaveEvent Then cCh.TriggerSaveEvent()
                End If
            Next
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chapters are written in collection order, which after Resort matches SortOrder.
    ''' </summary>
    Public Function WriteXML(ByRef SBP As StringBuilder) As Boolean
        Try
            SBP.AppendLine(vbTab & "<CHAPTERS>")
            For Each cCh As clsChapter In Me
                SBP.AppendLine(cCh.DataAsXML)
            Next
            SBP.AppendLine(vbTab & "</CHAPTERS>")
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Orders the chapters by SortOrder (a stable bubble sort), then renumbers them from 1.
    ''' </summary>
    Public Sub Resort()
        ' Each pass compares neighbours, and a chapter whose SortOrder is lower than its
        ' predecessor's is removed and re-inserted at the predecessor's index. For example, orders
        ' 3, 1, 2 become 1, 3, 2 and then 1, 2, 3 in the first pass, and a second pass with no
        ' moves ends the loop. Equal orders never move, so ties keep their relative order.
        Dim idx As Integer
        Dim cLast, cCh As clsChapter
        Dim Sorted As Boolean
        Do
            Sorted = True
            For idx = 1 To Count - 1
                cLast = ByIndex(idx)
                cCh = ByIndex(idx + 1)
                If cCh.SortOrder < cLast.SortOrder Then
                    Sorted = False
                    ' The base RemoveByID is used, not RemoveChapterByID, so the chapter's Saved
                    ' handler stays attached while it moves.
                    RemoveByID(cCh.ID)
                    If Inserted(cCh, idx) = False Then
                        ' If re-insertion fails, the chapter is appended at the end so it is not
                        ' lost, and sorting stops before the renumbering.
                        Added(cCh)
                        clsShared.cLog.AddAction("Error while sorting Chapters - could not put " & cCh.Title & " back.", "", "")
                        Exit Sub
                    End If
                End If
            Next
        Loop Until Sorted
        ' Once sorted, SortOrder becomes 1 to Count in list order, closing gaps and ties; for
        ' example, orders 2, 2, 7 become 1, 2, 3.
        idx = 0
        For Each cCh In Me
            idx += 1
            cCh.SortOrder = idx
        Next
    End Sub

End Class '/clsChapters
