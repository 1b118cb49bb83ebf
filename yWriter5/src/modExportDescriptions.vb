' Writes a plain-text list of chapter and scene titles, for the chapters the user picks, to
' Auto_Descriptions.txt in the project folder. The file is started with the project title, and
' then each chapter's title and its numbered scene lines are appended in pick order. Unused
' chapters and scenes are skipped unless the picker's WithUnused option is set.
Imports SJVars.clsShared

Namespace yWriter5
Friend Module modExportDescriptions
    Public Sub ExportDescriptionsByChapter(ByRef cProject As yW5Lib.clsProject)

        Dim ChNo As Integer, ChIDs As Collection, ChapterText As String, SavePath As String
        Dim cChapter As yW5Lib.clsChapter, SceneNo As Integer, cScene As yW5Lib.clsScene

        On Error GoTo Err_Handler

        If cProject.ChapterCount = 0 Then Exit Sub

        ChIDs = New Collection

        Dim frm As frmPickChapters = New frmPickChapters(cProject)
        frm.ShowDialog()
        If frm.Cancelled Then frm.Dispose() : Exit Sub
        ChIDs = frm.PickedIDs

        cSubs.BusyMouse()

        SavePath = cProject.ProjectPath & "Auto_Descriptions.txt"
        cFile.SaveTextFile(SavePath, cProject.Title & vbCrLf & vbCrLf, False)

        For Each Id As Integer In ChIDs
            cChapter = cProject.ChapterByID(Id)
            If frm.WithUnused = True _
                Or cChapter.Unused = False Then
                ' ChNo counts only the chapters that are written, so chapter numbers stay
                ' consecutive. SceneNo keeps the scene's position in its chapter: if scene 2 of
                ' chapter 3 is skipped, the labels run 3.1, 3.3.
                ChNo += 1
                ChapterText = cChapter.Title
                cFile.AppendToTextFile(SavePath, ChapterText & vbCrLf, False)

                For SceneNo = 1 To cChapter.SceneCount
                    cScene = cProject.SceneByChID(cChapter.ID, SceneNo)
                    If frm.WithUnused = True _
                        Or cScene.Unused = False Then
                        ChapterText = " " & ChNo & "." & SceneNo & " " & cScene.Title
                        cText.RemoveCRLFFromEnd(ChapterText)
                        cFile.AppendToTextFile(SavePath, ChapterText & vbCrLf, False)
                    End If
                Next
            End If
        Next

        cSubs.NormalMouse()
        frm.Dispose()

        cLang.TransMsgBox("Your summary was saved to @1@", MsgBoxStyle.OkOnly, , SavePath)

        Exit Sub

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub
End Module
End Namespace
