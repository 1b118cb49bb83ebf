' Lists, for every character in the project, the scenes that include that character, as a bordered
' two-column table. The ordered scene IDs are fetched once and then rescanned for each character.
' Each character gets a bold header row, one numbered row per matching scene and a closing count
' row. Scenes where the character is the viewpoint are marked with a bold "VP". Errors are logged
' and execution resumes at the next statement.
Option Strict Off
Option Explicit On

Imports Lorbeto
Imports yW5Lib
Imports SJVars

Namespace yWriter5
Public Class clsPrintScenesPerCharacter

    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintScenesPerCharacter(ByVal cProject As clsProject)

        On Error GoTo PrintScenesPerCharacterError

        Dim cChapter As yW5Lib.clsChapter
        Dim cScene As yW5Lib.clsScene
        Dim cCharacter As yW5Lib.clsCharacter
        Dim SceneCounter As Integer
        Dim colSceneIDs As Collection

        clsShared.cSubs.BusyMouse()

        Dim repCharScenes As New clsReport(clsShared.cLog, clsShared.cSettings, "Scenes per Character")

        repCharScenes.AddTitle()
        repCharScenes.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        repCharScenes.AddBR(2)
        repCharScenes.SetTableBorder(1)
        repCharScenes.OpenTable("cellpadding=5")

        ' Get scenes ordered by chapters and scene numbers
        colSceneIDs = cProject.SceneIDsInOrder(cProject.AllChapters, False)

        For Each cCharacter In cProject.Chars
            ' Reset for each character, so numbering restarts at 1 and the final value becomes
            ' that character's total.
            SceneCounter = 0
            repCharScenes.OpenRow("")
            repCharScenes.AddCell(repCharScenes.Bold(cCharacter.Title), "colspan=2 align=left")
            repCharScenes.CloseRow()

            For Each SceneID As Integer In colSceneIDs
                cScene = cProject.SceneByID(SceneID)
                ' Every scene is tested for every character, so the work grows as characters times
                ' scenes.
                If cScene.ContainsCharID(cCharacter.ID) Then
                    cChapter = cProject.ChapterByID(cScene.BelongsToChID)
                    ' add to list
                    SceneCounter = SceneCounter + 1
                    repCharScenes.OpenRow("")
                    ' The number is the running count within this character, not the scene's
                    ' position in its chapter.
                    repCharScenes.AddCell(SceneCounter, "")
                    'bold VP
                    If cScene.ViewPointID = cCharacter.ID Then
                        repCharScenes.AddCell("(" & cChapter.Title & ") " & repCharScenes.Bold("VP") & " " & cScene.Title, "")
                    Else
                        repCharScenes.AddCell("(" & cChapter.Title & ") " & cScene.Title, "")
                    End If
                    repCharScenes.CloseRow()
                End If
            Next

            ' append summary row
            repCharScenes.OpenRow("")
            ' For example, a character in three scenes gets "Appears in 3 scene(s)"; one in none
            ' still gets a header and "Appears in 0 scene(s)".
            repCharScenes.AddCell("Appears in " & SceneCounter & " scene(s)", "colspan=2 align=left")
            repCharScenes.CloseRow()
        Next 'cCharacter

        repCharScenes.CloseTable()
        repCharScenes.AddFooter(Lorbeto.App.Title)
        repCharScenes.Show()

        RaiseEvent PrintProgress("Printing Complete")
        clsShared.cSubs.NormalMouse()

        Exit Sub

PrintScenesPerCharacterError:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

End Class
End Namespace
