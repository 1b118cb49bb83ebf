Imports SJVars.clsShared

Namespace yWriter5
Friend Module modExportToNano
    Public Sub ExportNano(ByVal cProject As yW5Lib.clsProject)

        'Makes a copy of the novel with the scenes being output in sequential order
        'Scenes are nano-obfuscated (a-z become n, A-Z become N)
        Dim OutputFile As String, cChapter As yW5Lib.clsChapter, AllTxt As String
        Dim Result As MsgBoxResult, UnusedText As Boolean, SceneNo As Integer
        Dim CharIndex As Integer, SW As System.IO.StreamWriter

        On Error GoTo Err_Handler

        OutputFile = System.IO.Path.Combine(cProject.ProjectPath, "Exported Nano Text.txt")

        Result = cLang.TransMsgBox("Include unused chapters and scenes?", MsgBoxStyle.YesNo)
        If Result = MsgBoxResult.Yes Then UnusedText = True Else UnusedText = False

        SW = cFile.OpenOutputStream(OutputFile)

        'Go through each chapter
        For Each cChapter In cProject.AllChapters
            If UnusedText = True _
                Or cChapter.Unused = False Then
                ' Text is gathered per chapter and written with one WriteLine. Scenes already end
                ' in a line break, so chapters end up separated by a blank line.
                AllTxt = ""
                'Go through each scene
                For SceneNo = 1 To cChapter.SceneCount

                    'The chapters scenes are in order of appearance in the chapter
                    'so this is the scene position in the chapter, not the project
                    'so we get the scene ID and use that
                    Dim SceneID As Integer = cChapter.SceneIDByIndex(SceneNo)

                    If UnusedText = True _
                        Or cProject.SceneByID(SceneID).Unused = False Then

                        AllTxt &= cProject.SceneByID(SceneID).ConvertedToPlainText & vbCrLf
                    End If
                Next

                ' Replaces every ASCII letter except n itself, which is index 13, with n or N. For
                ' example, "Hello World" becomes "Nnnnn Nnnnn". Digits, punctuation and accented
                ' letters are left unchanged.
                For CharIndex = 0 To 25
                    If CharIndex <> 13 Then
                        AllTxt = Replace(AllTxt, Chr(97 + CharIndex), "n")
                        AllTxt = Replace(AllTxt, Chr(65 + CharIndex), "N")
                    End If
                Next

                ' Underscores also become spaces.
                AllTxt = Replace(AllTxt, "_", " ")

                'Write out the file
                SW.WriteLine(AllTxt)
            End If
        Next

        SW.Close()

        cSubs.NormalMouse()
        ' This opens the project folder, not the exported file.
        cFile.RunFile(cProject.ProjectPath)
        cLang.TransMsgBox("Your Nano-obfuscated file has been saved to " & OutputFile)

        Exit Sub
Err_Handler:

        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Err_Exit
Err_Exit:
        On Error Resume Next
        If SW IsNot Nothing Then SW.Close()
        cSubs.NormalMouse()

    End Sub
End Module
End Namespace
