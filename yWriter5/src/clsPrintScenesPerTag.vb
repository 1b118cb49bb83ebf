' Reports which scenes carry each tag the user chooses. The tag list is gathered from the project,
' and if there are no tags the user is told how to add them. frmPickTags then narrows the list.
' Each chosen tag gets a bold header row, followed by one row per matching scene (short chapter
' title, then scene title), or a single placeholder row if nothing matches. Errors are logged and
' execution resumes at the next statement.
Option Strict Off
Option Explicit On

Imports Lorbeto
Imports yW5Lib
Imports SJVars

Namespace yWriter5
Public Class clsPrintScenesPerTag

    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintScenesPerTag(ByVal cProject As clsProject)

        On Error GoTo PrintScenesPerTagError

        Dim cScene As yW5Lib.clsScene
        Dim cChapter As yW5Lib.clsChapter
        Dim colSceneIDs As Collection
        Dim SceneCounter As Integer
        Dim colTagIDs As Collection

        'Get the tags list
        colTagIDs = cProject.SceneTags(False)

        ' Without any scene tags there is nothing to pick, so a translated hint is shown and no
        ' dialog opens.
        If colTagIDs.Count = 0 Then
            clsShared.cLang.TransMsgBox("This report only works if you enter one or more tags on your scenes. (Scene Editor, Details tab.)")
            Exit Sub
        End If

        Dim frmTags As New frmPickTags(colTagIDs)

        frmTags.ShowDialog()

        ' An empty pick ends the method before the busy cursor is set, so there is no cursor to
        ' restore.
        If frmTags.colPickedTags.Count = 0 Then
            Exit Sub
        End If

        ' From here on, the variable holds only the chosen tags, and those drive the outer loop.
        colTagIDs = frmTags.colPickedTags

        clsShared.cSubs.BusyMouse()

        Dim repSceneTags As New clsReport(clsShared.cLog, clsShared.cSettings, "Scenes per Tag")

        repSceneTags.AddTitle()
        repSceneTags.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        repSceneTags.AddBR(2)
        repSceneTags.SetTableBorder(1)
        repSceneTags.OpenTable("cellpadding=5")

        colSceneIDs = cProject.SceneIDsInOrder(False)

        For Each cTag As String In colTagIDs

            ' The counter only records whether the tag matched any scene; it is not printed.
            SceneCounter = 0
            repSceneTags.OpenRow("")
            repSceneTags.AddCell(repSceneTags.Bold(cTag), "colspan=2 align=left")
            repSceneTags.CloseRow()

            colSceneIDs = cProject.SceneIDsInOrder(False)
            For Each SceneID As Integer In colSceneIDs

                cScene = cProject.SceneByID(SceneID)
                ' The chapter is fetched for every scene, before the tag test.
                cChapter = cProject.ChapterByID(cScene.BelongsToChID)

                ' Each scene is tested against the single tag text being reported.
                If cScene.PassesTagFilter(cTag) Then
                    SceneCounter = SceneCounter + 1
                    repSceneTags.OpenRow("")
                    repSceneTags.AddCell("(" & cChapter.ShortTitle & ")", "")
                    repSceneTags.AddCell(cScene.Title, "")
                    repSceneTags.CloseRow()
                End If
            Next
            ' A chosen tag that no scene passes still appears, with "No scenes with this tag" in
            ' the second column.
            If SceneCounter = 0 Then
                repSceneTags.OpenRow("")
                repSceneTags.AddCell("", "")
                repSceneTags.AddCell("No scenes with this tag", "")
                repSceneTags.CloseRow()
            End If
        Next

        repSceneTags.CloseTable()

        repSceneTags.AddFooter(Lorbeto.App.Title)

        repSceneTags.Show()

        RaiseEvent PrintProgress("Printing Complete")
        clsShared.cSubs.NormalMouse()

        Exit Sub

PrintScenesPerTagError:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

End Class
End Namespace
