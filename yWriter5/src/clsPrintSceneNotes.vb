' Builds a scene-notes report for chapters the user picks in frmPickChapters. The picked chapter
' IDs are walked in order, and each chapter's scenes are walked by position. Every scene with
' non-empty notes adds three table rows to a clsReport: a heading row, a title row and a notes
' row. The report is shown only if at least one scene had notes; otherwise a translated message
' box appears. Any runtime error is logged and execution resumes at the statement after the one
' that failed.
Option Strict Off
Option Explicit On 

Imports Lorbeto
Imports yW5Lib
Imports SJVars

Namespace yWriter5
Public Class clsPrintSceneNotes

    ''' <summary>
    ''' Raised once with "Printing Complete" after the report is shown; it is not raised when no
    ''' scene had notes.
    ''' </summary>
    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintSceneNotes(ByVal cProject As clsProject)

        ' Errors go to the handler at the end, which logs them and resumes at the next statement,
        ' so one failing lookup does not stop the whole report.
        On Error GoTo PrintSceneNotesError

        Dim cScene As yW5Lib.clsScene
        Dim cChapter As yW5Lib.clsChapter
        Dim xView As yW5Lib.clsCharacter
        Dim notes As String
        Dim i As Integer
        Dim colChapIDs As Collection
        Dim HasData As Boolean
        Dim FirstScene As Boolean
        Dim ChapNum As String = ""
        Dim frmPC As frmPickChapters


        ' With no chapters, the method returns before any dialog or busy cursor appears.
        If cProject.ChapterCount = 0 Then
            Exit Sub
        End If

        frmPC = New frmPickChapters(cProject)
        frmPC.ShowDialog()

        ' On cancel the dialog is disposed here; otherwise it stays alive until the end, because
        ' its WithUnused flag is read inside the loops.
        If (frmPC.Cancelled) Then frmPC.Dispose() : Exit Sub
        colChapIDs = frmPC.PickedIDs

        clsShared.cSubs.BusyMouse()

        Dim repNotes As New clsReport(clsShared.cLog, clsShared.cSettings, "Scene Notes from " & cProject.Title)

        repNotes.AddTitle()
        repNotes.AddBR(2)
        repNotes.OpenTable("cellpadding=5")

        For Each ChID As Integer In colChapIDs
            cChapter = cProject.Chapters.ChapterByID(ChID)
            ' VB's Or evaluates both sides. A chapter is used if unused chapters were requested or
            ' the chapter is not marked unused.
            If (frmPC.WithUnused Or Not cChapter.Unused) Then

                ' Reset for each chapter so the chapter's short title fills the first cell of only
                ' its first scene with notes; later scenes get a blank cell.
                FirstScene = False 'to do with courtesy heading in table for each scene

                For i = 1 To cChapter.SceneCount

                    ' i is the 1-based position within the chapter and is also the printed scene
                    ' number. For example, the third scene prints "Scene 3" even if scenes 1 and 2
                    ' had no notes.
                    cScene = cProject.SceneByID(cChapter.SceneIDByIndex(i))
                    If (frmPC.WithUnused Or Not cScene.Unused) Then
                        ' look for scene notes
                        notes = cScene.Notes
                        ' Scenes with empty notes add no rows and do not count toward HasData.
                        If notes <> "" Then
                            repNotes.OpenRow("")

                            ' courtesy chapter title in first column
                            If (Not FirstScene) Then
                                repNotes.AddCell(cChapter.ShortTitle, "width=10%")
                                FirstScene = True
                            Else
                                repNotes.AddCell("", "")
                            End If

                            repNotes.OpenCell("")
                            'scene title and VP
                            'add scene number
                            repNotes.AddText("Scene <B>" & i & "</B>, ", True)
                            xView = cProject.CharByID(cScene.ViewPointID)
                            repNotes.AddText("Viewpoint: <B>" & xView.Title & "</B>", True)
                            repNotes.CloseCell()
                            repNotes.CloseRow()

                            ' add whole title in one row :
                            repNotes.OpenRow("")
                            repNotes.AddCell("", "")
                            repNotes.AddCell("Title: " & cScene.Title, "")
                            repNotes.CloseRow()

                            'and whole notes in one row without cell break :
                            repNotes.OpenRow("")
                            repNotes.AddCell("", "")
                            ' Trailing line breaks are stripped from the notes before they go into
                            ' the cell.
                            repNotes.AddCell("Notes: " & clsShared.cText.StripCRLFFromEnd((cScene.Notes)), "")
                            repNotes.CloseRow()

                            HasData = True
                        End If
                    End If
                Next 'i
            End If
        Next 'ChID

        repNotes.CloseTable()

        repNotes.AddFooter(Lorbeto.App.Title)

        ' HasData stays False unless at least one notes row was written, so an empty report is
        ' never shown.
        If HasData Then
            repNotes.Show()
            RaiseEvent PrintProgress("Printing Complete")
        Else
            clsShared.cLang.TransMsgBox("There are no scene notes to print")
        End If

        clsShared.cSubs.NormalMouse()

        frmPC.Dispose()

        Exit Sub

PrintSceneNotesError:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

End Class
End Namespace
