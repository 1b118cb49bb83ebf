' clsHelp (cHelp): opens the help file (help/index.htm beside the program, or the file given) in the desktop's viewer.
Namespace Lorbeto

    Public Class clsHelp

        Public Sub ShowHelp(Optional ByVal HelpFile As String = "")
            If HelpFile = "" Then HelpFile = IO.Path.Combine(IO.Path.Combine(App.Path, "help"), "index.htm")
            If Not IO.File.Exists(HelpFile) Then
                MsgBox("The help file could not be found: " & HelpFile, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            SJVars.clsShared.cFile.RunFile(HelpFile)
        End Sub

    End Class

End Namespace
