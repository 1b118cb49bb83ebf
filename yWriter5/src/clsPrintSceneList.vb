Option Strict On
Option Explicit On
Imports SJVars.clsShared

Namespace yWriter5
Public Class clsPrintSceneList

    Public Event PrintProgress(ByVal ProgressString As String)

    ''' <summary>
    ''' Builds an HTML table of the picked chapters' scenes, one row per scene with its position,
    ''' title and file link. Chapters appear in the order the picker returns them.
    ''' </summary>
    Public Sub PrintSceneList(ByVal cProject As yW5Lib.clsProject)

        ' Any error is logged and execution resumes at the next statement, so one failing scene
        ' does not stop the list.
        On Error GoTo PrintList_Err

        Dim cChapter As yW5Lib.clsChapter
        Dim ChapterStr As String = ""
        Dim Printed As Boolean

        Printed = False

        ' no chapters, so no print
        If cProject.ChapterCount = 0 Then Exit Sub

        ' pick the chapters desired
        Dim PickChapters As New frmPickChapters(cProject)

        PickChapters.ShowDialog()

        If Not PickChapters.Cancelled Then
            ' get the ID's of the picked chapters
            Dim PickedList As Collection = PickChapters.PickedIDs

            cSubs.BusyMouse()

            ' print the main story description
            Dim RList As New Lorbeto.clsReport(cLog, cSettings, "Scene List from " & cProject.Title)
            RList.AddTitle()
            RList.AddBR(2)

            ' Output the chapter and scene information to a table
            RList.OpenTable("cellpadding=5")

            For Each C As Integer In PickedList
                cChapter = cProject.Chapters.ChapterByID(C)


                ' skip this chapter if it is unused and unused are to be omitted
                If Not PickChapters.WithUnused And cChapter.Unused Then
                    Continue For
                End If

                Dim ChapterPrint As Boolean = False

                ' print the chapter's scene
                For idx As Integer = 1 To cChapter.SceneCount
                    Dim cScene As yW5Lib.clsScene = cProject.SceneByID(cChapter.SceneIDByIndex(idx))

                    ' add the scene unless it is unused and unused are to be omitted
                    If PickChapters.WithUnused Or Not cScene.Unused Then

                        RList.OpenRow("")

                        ' add the chapter post only on th first scene row
                        If Not ChapterPrint Then
                            RList.AddCell(cChapter.ShortTitle, "width=10%")
                            ChapterPrint = True
                        Else
                            ' add empty cell
                            RList.AddCell("", "")
                        End If

                        RList.OpenCell("")

                        ' add scene post and title
                        RList.AddText("<B>" & idx & ")</B> ", True)
                        RList.AddText(cScene.Title & "<br />", True)

                        ' add reference to the scene file
                        RList.AddText("File: <a href='file:///" & yW5Lib.modSubs.RTFPathV5(cProject.ProjectPath()) _
                                      & "\" & cScene.RTFFilename & "'>" & cScene.RTFFilename & "</a>", True)

                        RList.CloseCell()
                        RList.CloseRow()
                        Printed = True
                    End If
                Next
            Next

            RList.CloseTable()
            RList.AddFooter(Lorbeto.App.Title)

            ' If every scene was filtered out, a message is shown instead of an empty report.
            If Printed Then
                RList.Show()
                RaiseEvent PrintProgress("Printing Complete")
            Else
                cLang.TransMsgBox("There are no scenes to print")
            End If

            cSubs.NormalMouse()
        End If

        PickChapters.Dispose()

        Exit Sub

PrintList_Err:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
End Class
End Namespace
