' Opens the chapter editor as a modal dialog and lets the user step to the previous or next
' chapter from inside it. EditChapter keeps the project in a module field so the form's
' PrevChapter and NextChapter events can find the neighbouring chapter and call EditChapter again,
' opening a new dialog over the current one. When collaboration is enabled, a chapter lock is
' taken before the dialog opens and released after it closes.
Imports SJVars.clsShared

Namespace yWriter5
Public Module modEditChapter
    Private cProject As yW5Lib.clsProject

    ''' <summary>
    ''' Returns True only when the dialog closes with OK. A locked chapter or an exception leaves
    ''' the default False.
    ''' </summary>
    Public Function EditChapter(ByRef ProjectClass As yW5Lib.clsProject, ByVal ChID As Integer, Optional ByVal WhichTab As Integer = 0) As Boolean

        Dim frm As frmEditChapter
    

        Try
            If EnableCollab Then
                'Lock chapter
                If yW5Lib.modShared.cCollab.ChapterLocked(ChID) Then
                    MsgBox("Another user is editing that Chapter")
                    Exit Function
                Else
                    yW5Lib.modShared.cCollab.CreateChapterLock(ChID)
                End If
            End If

            cProject = ProjectClass

            frm = New frmEditChapter(cProject, ChID)
            ' The handlers are attached before the modal call so that navigation requests raised
            ' while the form is open reach this module.
            AddHandler frm.PrevChapter, AddressOf PrevChapter
            AddHandler frm.NextChapter, AddressOf NextChapter
            If frm.ShowDialog() = DialogResult.OK Then
                EditChapter = True
            End If
            RemoveHandler frm.PrevChapter, AddressOf PrevChapter
            RemoveHandler frm.NextChapter, AddressOf NextChapter

            frm.Dispose()
            frm = Nothing

            If EnableCollab Then
                'Remove chapter lock
                yW5Lib.modShared.cCollab.RemoveChapterLock(ChID)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    Private Sub PrevChapter(ByVal CurrentID As Integer)

        Dim Index As Integer

        Index = cProject.Chapters.IndexFromID(CurrentID)

        ' Indexes are 1-based, so stepping back from the first chapter wraps to the last: with 5
        ' chapters, index 1 becomes 5.
        If Index = 1 Then
            Index = cProject.Chapters.Count
        Else
            Index -= 1
        End If

        EditChapter(cProject, cProject.Chapters.IDFromIndex(Index))

    End Sub

    Private Sub NextChapter(ByVal CurrentID As Integer)

        Dim Index As Integer

        Index = cProject.Chapters.IndexFromID(CurrentID)

        ' This mirrors PrevChapter: with 5 chapters, index 5 wraps to 1.
        If Index = cProject.Chapters.Count Then
            Index = 1
        Else
            Index += 1
        End If

        EditChapter(cProject, cProject.Chapters.IDFromIndex(Index))

    End Sub

    Public Function AddEditChapters(ByRef cProject As yW5Lib.clsProject, ByVal ShowChooser As Boolean) As Boolean

        'Displays form to allow a user to select an existing chapter to edit or add a new chapter

        Dim ListForm As frmList

        ListForm = New frmList(cProject, eRecord.eChapter)

        ' Only OK gives True; any other result leaves False.
        Select Case ListForm.ShowDialog(ShowChooser)
            Case DialogResult.OK
                AddEditChapters = True
        End Select

    End Function

End Module
End Namespace
