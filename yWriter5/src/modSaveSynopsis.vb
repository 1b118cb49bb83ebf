' Writes a plain-text synopsis of user-chosen chapters to Auto_Synopsis.txt in the project folder.
' Chapters are picked in frmPickChapters, and the form is kept alive so its WithUnused option can
' be read while writing. For each picked ID in turn, the chapter title is written, followed by
' each included scene's description. A centred "* * *" line goes between consecutive scenes that
' are both included.
Option Strict Off
Option Explicit On
Imports yW5Lib
Imports SJVars.clsShared
Namespace yWriter5
Module modSaveSynopsis

    Public Sub SaveSynopsis(ByVal cProject As clsProject)

        Dim cChap As clsChapter
        Dim colIDs As Collection
        Dim Filename As String = "Auto_Synopsis.txt"
        Dim txtOut As IO.StreamWriter

        Filename = cProject.ProjectPath & Filename

        ' With no chapters, the picker is never shown and no file is written.
        If cProject.ChapterCount = 0 Then Exit Sub

        colIDs = New Collection
        Dim ObjFrm As New frmPickChapters(cProject)
        With ObjFrm
            .ShowDialog()
            ' Cancelling disposes the form and writes nothing; otherwise disposal waits until the
            ' end, because WithUnused is read inside the loop.
            If .Cancelled = True Then
                .Dispose()
                Exit Sub
            End If
            colIDs = .PickedIDs
        End With

        txtOut = cFile.OpenOutputStream(Filename)
        txtOut.WriteLine(cProject.Title & " synopsis")
        txtOut.WriteLine("")

        For Each i As Integer In colIDs
            cChap = cProject.ChapterByID(i)

            txtOut.WriteLine("")
            txtOut.WriteLine(cChap.Title)
            txtOut.WriteLine("")

            Dim ThisSceneNo, NextSceneNo As Integer
            Dim cScene, cNextScene As clsScene

            For ThisSceneNo = 1 To cChap.SceneCount
                cScene = cProject.SceneByID(cChap.SceneIDByIndex(ThisSceneNo))
                If ObjFrm.WithUnused = True Or cScene.Unused = False Then
                    ' Numbers use the chapter ID and the scene's position: the third scene of
                    ' chapter ID 7 prints "  7.3". Positions also count excluded scenes, so the
                    ' numbers can skip.
                    txtOut.WriteLine("  " & i & "." & ThisSceneNo & " " & cScene.DescText)
                    If ThisSceneNo < cChap.SceneCount Then
                        NextSceneNo = ThisSceneNo + 1
                        cNextScene = cProject.SceneByID(cChap.SceneIDByIndex(NextSceneNo))
                        ' The separator is written only when the next scene is also included, so
                        ' an excluded following scene gets none.
                        If ObjFrm.WithUnused = True Or cNextScene.Unused = False Then
                            txtOut.WriteLine("")
                            txtOut.WriteLine(Space(40) & "* * *")
                            txtOut.WriteLine("")
                        End If
                    End If
                End If
            Next

        Next
        txtOut.Close()
        ObjFrm.Dispose()
        cLang.TransMsgBox("Synopsis saved to @1@", MsgBoxStyle.OkOnly, "", Filename)

    End Sub

End Module
End Namespace
