' Builds a text outline of every chapter and its scenes and saves it as auto_outline.txt in the
' project folder. Each chapter becomes a "[chapter] Title." line. Each scene becomes a "[scene]
' Title." line followed by its description and a blank line. These are the same markers and title
' period that GenerateProject splits on, so the file can be read back in.
Imports SJVars.clsShared

Namespace yWriter5
Friend Module modExportOutline

    Public Sub ExportOutline(ByRef cProject As yW5Lib.clsProject)

        Dim Sb As System.Text.StringBuilder, OutlineFile As String
        Dim cChapter As yW5Lib.clsChapter, cScene As yW5Lib.clsScene
        Dim SceneNo As Integer

        Sb = New System.Text.StringBuilder
        OutlineFile = System.IO.Path.Combine(cProject.ProjectPath, "auto_outline.txt")

        Try
            For Each cChapter In cProject.Chapters
                Sb.AppendLine("[chapter] " & cChapter.Title & ".")
                For SceneNo = 1 To cChapter.SceneCount
                    ' Each scene has its own Try, so a scene that fails is logged and left out
                    ' without losing the rest of the outline.
                    Try
                        cScene = cProject.SceneByChID(cChapter.ID, SceneNo)
                        Sb.AppendLine("[scene] " & cScene.Title & ".")
                        Sb.AppendLine(cScene.DescText)

                        Sb.AppendLine("")
                    Catch ex As Exception
                        cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    End Try
                Next
            Next

            Try
                cFile.SaveTextFile(OutlineFile, Sb.ToString, True)
                cLang.TransMsgBox("Outline saved to @1@", MsgBoxStyle.OkOnly, , OutlineFile)
            Catch ex As Exception
                cLang.TransMsgBox("Unable to save output file", MsgBoxStyle.Exclamation)
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
End Module
End Namespace
