' Reports, for each character, how many used scenes have that character as viewpoint. A scene
' counts as used only when neither it nor its chapter is marked unused. UpdateScenesPerChar
' recounts all per-character totals from scratch, and ShowScenesPerChar calls it first, then lists
' the counts with percentages. Both log errors and continue with the next statement.
Option Strict Off
Option Explicit On
Imports yW5Lib
Imports SJVars.clsShared
Namespace yWriter5
Module modScenesPerChar

    Public Sub ShowScenesPerChar(ByVal cProject As clsProject)

        On Error GoTo Err_Handler

        Dim [cChar] As clsCharacter
        Dim Perc As String
        Dim TotalScenes As Integer
        Dim Msg As String = ""

        ' Counts are recomputed before each report so they match the current scenes.
        UpdateScenesPerChar(cProject)
        TotalScenes = cProject.UsedSceneCount
        ' This guard also keeps the percentage below from dividing by zero.
        If TotalScenes = 0 Then
            cLang.TransMsgBox("All scenes in this project have been marked unused")
            Exit Sub
        End If

        cSubs.BusyMouse()

        For Each [cChar] In cProject.Chars
            If [cChar].VPSceneCount = 0 Then
                Perc = "(0.00%)"
            Else
                ' The % format multiplies by 100: a character with 3 of 12 used scenes gets 0.25,
                ' shown as "(25.00%)".
                Perc = Format([cChar].VPSceneCount / TotalScenes, "(0.00%)")
            End If
            Msg = Msg & [cChar].Title & ": " & [cChar].VPSceneCount & " " & Perc & vbCrLf
        Next

        If Msg = "" Then
            cLang.TransMsgBox("No characters in project")
        Else
            cLang.TransMsgBox("@1@(Does not include unused scenes or scenes within unused chapters)", MsgBoxStyle.OkOnly, "", Msg & vbCrLf)
        End If

        Exit Sub

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        ' Resume Next continues after the failing line, so one bad character or scene skips only
        ' that step, not the whole report.
        Resume Next
    End Sub

    Public Sub UpdateScenesPerChar(ByVal cProject As clsProject)

        On Error GoTo Err_Handler

        Dim [cChar] As clsCharacter
        Dim cScene As clsScene
        Dim ScenesAreSetUsed As Boolean
        Dim VPID As Integer
        Dim i, j As Integer

        cSubs.BusyMouse()

        ' All three counters accumulate below, so they are zeroed first.
        For Each [cChar] In cProject.Chars
            [cChar].VPSceneCount = 0
            [cChar].VPSceneCountUnused = 0
            [cChar].SceneCount = 0
        Next

        For Each cScene In cProject.Scenes
            ScenesAreSetUsed = False
            If cScene.Unused = False Then
                If cProject.ChapterByID(cScene.BelongsToChID).Unused = False Then
                    ScenesAreSetUsed = True
                End If
            End If
            VPID = cScene.ViewPointID
            ' Each scene adds to exactly one viewpoint counter: VPSceneCount when used,
            ' VPSceneCountUnused otherwise.
            If ScenesAreSetUsed = True Then
                [cChar] = cProject.CharByID(VPID)
                [cChar].VPSceneCount = [cChar].VPSceneCount + 1
            Else
                [cChar] = cProject.CharByID(VPID)
                [cChar].VPSceneCountUnused = [cChar].VPSceneCountUnused + 1
            End If
            ' The loop starts at index 2, so the first entry of the scene's character list is left
            ' out of SceneCount, and only used scenes add to it. For example, a used scene with
            ' three characters adds 1 to the characters at indexes 2 and 3.
            For j = 2 To cScene.CharCount
                i = cScene.CharIDByIndex(j)

                If ScenesAreSetUsed = True Then
                    [cChar] = cProject.CharByID(i)
                    [cChar].SceneCount = [cChar].SceneCount + 1
                End If
            Next
        Next

        Exit Sub

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

End Module
End Namespace
