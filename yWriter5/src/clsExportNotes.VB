Imports SJVars.clsShared
Imports Lorbeto.clsLang
Imports yW5Lib

Namespace yWriter5
Public Class clsExportNotes


    Public Function Export(ByRef cProject As clsProject) As Boolean

        Dim cNote As clsNote
        Dim sContent As New System.Text.StringBuilder
        Dim sNotesFile As String

        sNotesFile = IO.Path.Combine(cProject.ExportFolder, "auto_project_notes.txt")

        Try
            For Each cNote In cProject.Notes
                sContent.AppendLine(cNote.Title)
                sContent.AppendLine(cNote.DescText)
            Next

            Try
                cFile.SaveTextFile(sNotesFile, sContent.ToString, True)
                cLang.TransMsgBox("Notes saved to @1@", MsgBoxStyle.OkOnly, "", sNotesFile)
                Return True
            Catch ex As Exception
                cLang.TransMsgBox("Unable to save output file", MsgBoxStyle.Exclamation)
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

        Catch ex As Exception

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Function

End Class
End Namespace
