' Writes each qualifying chapter of a project to one plain-text file, after asking for the file
' name and whether to include summaries and unused chapters and scenes. The file opens with
' instructions for a word processor, and the text carries [PB], <center> and asterisk markers for
' those steps to act on. When done, the project path is passed to RunFile.
Imports SJVars
Imports yW5Lib

Namespace yWriter5
Public Class clsExportToText

    ''' <summary>
    ''' On error, the failure is logged and Resume Next carries on with the next statement. A
    ''' cancelled file choice, or a stream that cannot be opened, ends the export without writing
    ''' anything.
    ''' </summary>
    Public Sub ExportToText(ByVal cProject As clsProject)

        On Error GoTo errout

        Dim cChapter As clsChapter
        Dim cChapters As New Collection
        Dim IncludeSummary As Boolean
        Dim IncludeUnused As Boolean


        Dim Filename As String = clsShared.cFileSel.GetOutputFilename("Specify a .TXT file to export to", _
                                                                      cProject.ProjectPath, "Exported Project.txt", _
                                                                      "*.txt", Not clsShared.cSettings.sGet("OverwriteExport", False))

        If Filename = "" Then Exit Sub

        If clsShared.cLang.TransMsgBox("Save summaries to file as well?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            IncludeSummary = True
        Else
            IncludeSummary = False
        End If

        If clsShared.cLang.TransMsgBox("Include unused chapters and scenes?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            IncludeUnused = True
        Else
            IncludeUnused = False
        End If

        Dim oStream As IO.StreamWriter = clsShared.cFile.OpenOutputStream(Filename)
        If oStream Is Nothing Then Exit Sub

        oStream.WriteLine("   Formatting instructions (delete these lines)")
        oStream.WriteLine("--------------------------------------------------")
        oStream.WriteLine("Replace [PB] with ^m")
        oStream.WriteLine("Replace <center> with center formatting")
        oStream.WriteLine("Autoformat to convert *bold* and _italic_ text (e.g. chapter headings)")
        oStream.WriteLine("--------------------------------------------------")
        oStream.WriteLine("")
        oStream.WriteLine("")
        oStream.WriteLine("")

        For Each cChapter In cProject.Chapters
            ' And binds tighter than Or, so used normal chapters are written, and with
            ' IncludeUnused every chapter is written.
            If Not cChapter.Unused And cChapter.Type = ChapterTypes.ChapterNormal Or IncludeUnused Then
                oStream.WriteLine("")
                oStream.WriteLine("")
                ' Each chapter opens with a [PB] marker, followed by its title, centred and
                ' wrapped in asterisks so autoformat will bold it.
                oStream.WriteLine("[PB]")
                oStream.WriteLine("")
                oStream.WriteLine("")
                oStream.WriteLine("")
                oStream.WriteLine("")
                oStream.WriteLine("")
                oStream.WriteLine("")
                oStream.WriteLine("<center>*" & cChapter.Title & "*")
                oStream.WriteLine("")
                oStream.WriteLine("")
                oStream.WriteLine("")
                For i As Integer = 1 To cChapter.SceneCount
                    Dim TextScene As clsScene
                    TextScene = cProject.SceneByID(cChapter.SceneIDByIndex(i))
                    ' Scenes with specific export conditions are skipped unless they are flagged
                    ' for text export. This check comes before the unused check.
                    If TextScene.ExportCondSpecific And Not TextScene.ExportWhenText Then Continue For
                    If IncludeUnused Or TextScene.Unused = False Then
                        If IncludeSummary Then
                            oStream.WriteLine(TextScene.Title)
                            oStream.WriteLine("")
                            oStream.WriteLine(TextScene.DescText)
                            oStream.WriteLine("")
                            oStream.WriteLine("")
                        End If
                        oStream.WriteLine(TextScene.ConvertedToPlainText)
                        oStream.WriteLine("")
                        ' The * * * separator depends only on the next scene being used; its
                        ' export conditions are not checked. The last scene gets no separator.
                        If i < cChapter.SceneCount Then
                            Dim NextScene As clsScene
                            NextScene = cProject.SceneByChID(cChapter.ID, i + 1)
                            If Not NextScene.Unused Then
                                oStream.WriteLine("<center>* * *")
                                oStream.WriteLine("")
                            End If
                        End If
                    End If
                Next
            End If
        Next

        oStream.Close()

        ' Passes the project path to RunFile, even when the file was saved elsewhere.
        clsShared.cFile.RunFile(cProject.ProjectPath)

        Exit Sub
errout:
        clsShared.cLog.AddAction(Err.Number & " " & Err.Description & " in CombineFiles", "", "")
        Resume Next
    End Sub
End Class
End Namespace
