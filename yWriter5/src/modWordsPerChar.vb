' Reports how many words fall in each character's viewpoint scenes. UpdateWordsPerChar zeroes
' every character's WordCount. It then adds the Wordcount of each used scene in used normal
' chapters to the character named by that scene's ViewPointID. ShowWordsPerChar calls it and lists
' each character with that count and its share of the project Wordcount.
Imports SJVars

Namespace yWriter5
Module modWordsPerChar
#If Not DoNotDeleteWhenTestBuilding Then
    Public Sub ShowWordsPerChar(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo hell
        Dim Percent As String
        Dim wc As Integer
        Dim strReport As String = ""

        ' Returning early also keeps the percentage below from dividing by zero.
        If cProject.Wordcount = 0 Then
            clsShared.cLang.TransMsgBox("There aren't any words in this project")
            Exit Sub
        End If

        UpdateWordsPerChar(cProject)
        wc = cProject.Wordcount
        For Each ccharInstance As yW5Lib.clsCharacter In cProject.Chars
            If ccharInstance.WordCount = 0 Then
                Percent = "(0.00%)"
            Else
                ' The percent format multiplies by 100: 250 words out of 1000 gives "(25.00%)".
                Percent = Format(ccharInstance.WordCount / wc, "(0.00%)")
            End If
            strReport &= ccharInstance.Title & ": " & CStr(ccharInstance.WordCount) & " " & Percent & vbCrLf
        Next

        ' The report is empty only when the project has no characters.
        If strReport = "" Then
            clsShared.cLang.TransMsgBox("No characters")
            Exit Sub
        End If

        clsShared.cLang.TransMsgBox("@1@(Does not include unused scenes or scenes within unused chapters)", MsgBoxStyle.ApplicationModal, "", strReport & vbCrLf)

        Exit Sub
hell:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End If
    ''' <summary>
    ''' Counts are rebuilt from zero on each call, so repeated calls never accumulate.
    ''' </summary>
    Public Sub UpdateWordsPerChar(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo hell

        clsShared.cSubs.BusyMouse()

        For Each cCharacter As yW5Lib.clsCharacter In cProject.Chars
            cCharacter.WordCount = 0
        Next

        For Each cChapter As yW5Lib.clsChapter In cProject.Chapters
            ' Chapters of any other type are skipped, along with unused chapters.
            If (Not cChapter.Unused) And (cChapter.Type = yW5Lib.ChapterTypes.ChapterNormal) Then 'Chapter is used and a chapter
                For intScene As Integer = 1 To cChapter.SceneCount
                    Dim cScene As yW5Lib.clsScene = cProject.SceneByID(cChapter.SceneIDByIndex(intScene))
                    If Not cScene.Unused Then 'Scene is used
                        Dim cCharacter As yW5Lib.clsCharacter = cProject.CharByID(cScene.ViewPointID)
                        cCharacter.WordCount += cScene.Wordcount
                    End If
                Next
            End If
        Next

        ' Restores the cursor set to busy at the start.
        clsShared.cSubs.NormalMouse()

        Exit Sub
hell:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
End Module
End Namespace
