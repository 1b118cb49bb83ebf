' Lists, for every item in the project, the scenes that contain that item, in chapter and scene
' order. The ordered scene IDs are fetched once and rescanned for each item. Each item produces a
' bold header row, one numbered row per matching scene showing the chapter title in parentheses
' before the scene title, and a count row. Errors are logged and execution resumes at the next
' statement.
Option Strict Off
Option Explicit On 

Imports Lorbeto
Imports yW5Lib
Imports SJVars

Namespace yWriter5
Public Class clsPrintScenesPerItem

    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintScenesPerItem(ByVal cProject As clsProject)

        On Error GoTo PrintScenesPerItemError

        Dim cChapter As yW5Lib.clsChapter
        Dim cScene As yW5Lib.clsScene
        Dim cItem As yW5Lib.clsItem
        Dim SceneCounter As Integer
        Dim colSceneIDs As Collection

        clsShared.cSubs.BusyMouse()

        Dim repItemScenes As New clsReport(clsShared.cLog, clsShared.cSettings, "Scenes per Item")

        repItemScenes.AddTitle()
        repItemScenes.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        repItemScenes.AddBR(2)
        repItemScenes.SetTableBorder(1)
        repItemScenes.OpenTable("cellpadding=5")

        ' Get scenes ordered by chapters and scene numbers
        colSceneIDs = cProject.SceneIDsInOrder(cProject.AllChapters, False)

        For Each cItem In cProject.Items
            ' Reset for each item, so numbering restarts at 1 and the final value is that item's
            ' total.
            SceneCounter = 0
            repItemScenes.OpenRow("")
            repItemScenes.AddCell(repItemScenes.Bold(cItem.Title), "colspan=2 align=left")
            repItemScenes.CloseRow()

            For Each SceneID As Integer In colSceneIDs

                cScene = cProject.SceneByID(SceneID)

                ' Each item is tested against every scene, so the work grows as items times
                ' scenes.
                If cScene.ContainsItemID(cItem.ID) Then
                    cChapter = cProject.ChapterByID(cScene.BelongsToChID)
                    ' add to list
                    SceneCounter = SceneCounter + 1
                    repItemScenes.OpenRow("")
                    repItemScenes.AddCell(SceneCounter, "")
                    repItemScenes.AddCell("(" & cChapter.Title & ") " & cScene.Title, "")
                    repItemScenes.CloseRow()
                End If

            Next

            ' append summary row
            repItemScenes.OpenRow("")
            ' An item found in no scene still gets its header row plus "Appears in 0 scene(s)".
            repItemScenes.AddCell("Appears in " & SceneCounter & " scene(s)", "colspan=2 align=left")
            repItemScenes.CloseRow()
        Next 'cItem

        repItemScenes.CloseTable()

        repItemScenes.AddFooter(Lorbeto.App.Title)

        repItemScenes.Show()

        RaiseEvent PrintProgress("Printing Complete")
        clsShared.cSubs.NormalMouse()

        Exit Sub

PrintScenesPerItemError:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

End Class
End Namespace
