' Lists, for every location in the project, the scenes set there, in chapter and scene order, as a
' bordered two-column table. Each location gets a bold header row, numbered rows in the form
' "(chapter title) scene title", and a count row. The scene ID list is fetched once and rescanned
' for each location. Errors are logged and execution resumes at the next statement.
Option Strict Off
Option Explicit On 

Imports Lorbeto
Imports yW5Lib
Imports SJVars

Namespace yWriter5
Public Class clsPrintScenesPerLocation

    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintScenesPerLocation(ByVal cProject As clsProject)

        On Error GoTo PrintScenesPerLocationError

        Dim cChapter As yW5Lib.clsChapter
        Dim cScene As yW5Lib.clsScene
        Dim cLocation As yW5Lib.clsLocation
        Dim SceneCounter As Integer
        Dim colSceneIDs As Collection

        clsShared.cSubs.BusyMouse()

        Dim repLocationScenes As New clsReport(clsShared.cLog, clsShared.cSettings, "Scenes per Location")

        repLocationScenes.AddTitle()
        repLocationScenes.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        repLocationScenes.AddBR(2)
        repLocationScenes.SetTableBorder(1)
        repLocationScenes.OpenTable("cellpadding=5")

        ' Get scenes ordered by chapters and scene numbers
        colSceneIDs = cProject.SceneIDsInOrder(False)

        For Each cLocation In cProject.Locations
            ' Reset for each location, giving 1-based numbering within the location and its total
            ' for the summary row.
            SceneCounter = 0
            repLocationScenes.OpenRow("")
            repLocationScenes.AddCell(repLocationScenes.Bold(cLocation.Title), "colspan=2 align=left")
            repLocationScenes.CloseRow()

            For Each SceneID As Integer In colSceneIDs
                cScene = cProject.SceneByID(SceneID)
                ' The chapter is looked up only for matching scenes, because its title is needed
                ' only for the printed row.
                If cScene.ContainsLocID(cLocation.ID) Then
                    cChapter = cProject.ChapterByID(cScene.BelongsToChID)
                    ' add to list
                    SceneCounter = SceneCounter + 1
                    repLocationScenes.OpenRow("")
                    repLocationScenes.AddCell(SceneCounter, "")
                    repLocationScenes.AddCell("(" & cChapter.Title & ") " & cScene.Title, "")
                    repLocationScenes.CloseRow()
                End If

            Next

            ' append summary row
            repLocationScenes.OpenRow("")
            ' For example, a location used in two scenes ends with "Appears in 2 scene(s)"; an
            ' unused location shows 0.
            repLocationScenes.AddCell("Appears in " & SceneCounter & " scene(s)", "colspan=2 align=left")
            repLocationScenes.CloseRow()
        Next 'cLocation

        repLocationScenes.CloseTable()
        repLocationScenes.AddFooter(Lorbeto.App.Title)
        repLocationScenes.Show()

        RaiseEvent PrintProgress("Printing Complete")
        clsShared.cSubs.NormalMouse()

        Exit Sub

PrintScenesPerLocationError:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

End Class
End Namespace
