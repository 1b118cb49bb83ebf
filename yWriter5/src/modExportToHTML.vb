' Converts a project's chapters from scene RTF into HTML files. clsExportToEbook picks chapters
' through a picker form, through each export preset, or by taking all chapters, and resolves an
' output path for each export. It then passes the path to DoExport, which writes one combined file
' or one file per chapter, using embedded CSS and raising Progress for each selected chapter.
' clsExportToHTML is a standalone page export that writes the picked chapters into a centred
' table. Both classes convert a scene the same way: parse variables into the RTF, protect inline
' HTML, convert the RTF to HTML, strip TEX blocks and trailing line breaks, then restore the
' protected HTML.
Imports yW5Lib
Imports Lorbeto
Imports SJVars.clsShared
Imports System.Text

Namespace yWriter5
Public Class clsExportToEbook

    ''' <summary>
    ''' Converter shared by every DoExport call on this instance, constructed with the application
    ''' log.
    ''' </summary>
    Private RTFToText As New clsRTF(cLog)
    ''' <summary>
    ''' Used in pairs around each conversion: PreserveHtml runs on the RTF before it is turned into
    ''' HTML, and RestoreHtml runs on the HTML afterwards.
    ''' </summary>
    Private cPreserve As New clsPreserveHTM

    ''' <summary>
    ''' Count is the chapter's 1-based position among all project chapters, and Total is the
    ''' project's chapter count. If only the third of ten chapters is selected, the event reports 3
    ''' of 10.
    ''' </summary>
    Public Event Progress(ByVal ProgressString As String, ByVal Count As Long, ByVal Total As Long)

    Public Sub ExportToEbook(ByVal cProject As clsProject, ByVal AskForOutputFile As Boolean, ByVal AskWhichChapters As Boolean, ToSingleFiles As Boolean)

        'If a project is open ..
        If cProject.ChapterCount = 0 Then
            Exit Sub
        End If

        'Find out which chapters to export
        'Deklarationen
        Dim ExportFilename As String = ""
        Dim ChapterIDsToExport As New Collection
        Dim AllPresets As Boolean
        ' Picker path: either one pick, or one export per preset when the all-presets option is
        ' checked.
        If AskWhichChapters = True Then
            Dim frmPickChapters As New frmPickChapters(cProject)
            frmPickChapters.HidePrinterSelect()
            frmPickChapters.HideTagFilter()
            frmPickChapters.HideVPFilter()
            frmPickChapters.EnableAllPresets()
            frmPickChapters.ShowDialog()

            ' Cancelling disposes the form and returns without writing anything.
            If frmPickChapters.Cancelled = True Then frmPickChapters.Dispose() : Exit Sub
            AllPresets = frmPickChapters.optAllPresets.Checked
            ' Each preset's name becomes "<name>.html" in the export folder, so a preset called
            ' Draft writes ExportFolder\Draft.html. An empty preset name falls back to the project
            ' file's base name.
            If AllPresets Then
                Dim exp As yW5Lib.clsExport
                'output for all presets
                For Each exp In cProject.cExports
                    ExportFilename = exp.Filename
                    If ExportFilename = "" Then
                        ExportFilename = IO.Path.Combine(cProject.ExportFolder(), cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".html")
                    Else
                        ExportFilename = IO.Path.Combine(cProject.ExportFolder(), ExportFilename & ".html")
                    End If
                    ' The preset's semicolon-separated chapter IDs are resolved here, and the
                    ' picker's WithUnused choice decides whether unused chapters are included.
                    ChapterIDsToExport = cProject.SelectedChapterIDs(exp.ChIDsSemiColonSeparated, frmPickChapters.WithUnused)
                    DoExport(ExportFilename, ToSingleFiles, cProject, ChapterIDsToExport, AskForOutputFile)
                Next

                ' After the loop, this opens the folder of the last preset's file. If there are no
                ' presets, ExportFilename stays empty and nothing is opened.
                If Not ExportFilename.Length = 0 Then
                    'open folder
                    cFile.RunFile(cFile.PathOnly(ExportFilename))
                End If
            Else

                'one file - one specific or all
                ExportFilename = frmPickChapters.PickedFilename
                ' Same naming rule as the presets: the picked name plus .html, or the project base
                ' name when nothing was picked.
                If ExportFilename = "" Then
                    ExportFilename = IO.Path.Combine(cProject.ExportFolder(), cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".html")
                Else
                    ExportFilename = IO.Path.Combine(cProject.ExportFolder(), ExportFilename & ".html")
                End If
                If Not ExportFilename.Length = 0 Then
                    ChapterIDsToExport = frmPickChapters.PickedIDs
                    DoExport(ExportFilename, ToSingleFiles, cProject, ChapterIDsToExport, AskForOutputFile)
                    'open folder
                    cFile.RunFile(cFile.PathOnly(ExportFilename))
                    ' Single files are written per chapter, never under ExportFilename.
                    If Not ToSingleFiles Then cFile.RunFile(ExportFilename)
                End If

            End If
            frmPickChapters.Dispose()
        Else

            ' Without the picker, every chapter is exported under the project's base name in the
            ' export folder.
            ChapterIDsToExport = cProject.AllChapterIDs()
            ExportFilename = IO.Path.Combine(cProject.ExportFolder(), cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".html")
            If AskForOutputFile Then

                ' The default location here is ProjectPath\Export rather than ExportFolder. The
                ' last argument passes the inverse of the OverwriteExport setting. The check below
                ' treats an empty result as nothing to export.
                ExportFilename = cFileSel.GetOutputFilename("Enter a filename", IO.Path.Combine(cProject.ProjectPath(), "Export"),
                                                       cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) + ".html", "*.HTML", Not cSettings.sGet("OverwriteExport", False))
            End If
            If Not ExportFilename.Length = 0 Then
                DoExport(ExportFilename, ToSingleFiles, cProject, ChapterIDsToExport, AskForOutputFile)
                cFile.RunFile(cFile.PathOnly(ExportFilename))
                cFile.RunFile(ExportFilename)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the HTML head once from resources. In combined mode it writes one head, every
    ''' selected chapter and one footer to Filename. In single-file mode it gives each chapter its
    ''' own head titled with the chapter, writes that chapter to its own file, and clears the buffer
    ''' before the next chapter. An empty Filename does nothing.
    ''' </summary>
    Private Sub DoExport(ByVal Filename As String, ByVal ToSingleFiles As Boolean, ByRef cProject As clsProject, ByRef colIDs As Collection, ByVal AskForOutputFile As Boolean)

        'Deklarationen
        Dim isStarted As Boolean

        'Set up Rich Text Box
        Dim rtbWork As New System.Windows.Forms.RichTextBox

        'Declare variables
        Dim cScene As clsScene
        ' True once the current scene has been accepted for export; the divider logic below
        ' depends on it.
        Dim scenePass As Boolean
        Dim Filenamep As String
        Dim ChapterHeadingText As String
        Dim PassesLastScene As Boolean
        Dim PageBreakMarker As String

        ' Replaces each "[pb]" marker in scene text.
        PageBreakMarker = "<h2 class='pagebreak'> &nbsp; </h2>"
        Dim SceneDividerMarker As String
        ' Wraps the project's own divider text in a centred paragraph.
        SceneDividerMarker = "<p class='centered'><span class='centered'>" & cProject.HtmlSceneDivider & "</span></p>"

        'Holt Font-Info aus Settings
        Dim EdFontName As String = cSettings.sGet("EditorFontName", "Arial")
        ' The editor font is handed to the variable parser for every scene.
        Dim EdFontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)

        ChapterHeadingText = "" 'noch keine Ueberschrift schreiben
        If Filename <> "" Then

            'erst am Ende wieder normalMouse
            cSubs.BusyMouse()

            Dim prev As String

            Dim cb As String = ""

            Dim sb As New StringBuilder

            ' Placeholder token that is swapped for the real title each time the head is emitted.
            Dim title As String = "@@#$TITLE$#@@"

            'Create Ebook Head with chapter title and css.
            Dim header As String
            header = My.Resources.HtmlHead & vbCrLf

            ' Only the literal "utf-8" in the head resource is replaced, and only when the project
            ' sets an encoding.
            If Not cProject.HtmlEncoding = "" Then header = Replace(header, "utf-8", cProject.HtmlEncoding)

            header &= "<TITLE>" & title & "</TITLE>" & vbCrLf

            'add embedded css
            header &= My.Resources.CSSEbook & vbCrLf
            header &= "</HEAD>" & vbCrLf
            header &= "<BODY>" & vbCrLf

            ' Footer closes the body and html elements at the end of each written file.
            cb = "</BODY>" & vbCrLf
            cb = cb & "</HTML>" & vbCrLf

            If Not ToSingleFiles Then
                ' Combined mode titles the single document "Project Title by Author".
                sb.AppendLine(Replace(header, title, cHtml.TextToHtmlConst(cProject.Title) & " by " & cHtml.TextToHtmlConst(cProject.AuthorName)))
            Else
                ' Separate chapter files use plain line breaks between scenes instead of the
                ' centred divider.
                SceneDividerMarker = "<br /><br />"
            End If

            Dim ChapterCount As Integer = cProject.ChapterCount
            Dim ChCurrentCount As Integer = 0
            ' Chapters are visited in project order; colIDs is only tested for membership, so its
            ' own order does not affect the output.
            For Each ch As clsChapter In cProject.Chapters


                ChCurrentCount += 1
                If colIDs.Contains(ch.ID) Then
                    ' Reset per chapter so the heading is written at most once, just before the
                    ' chapter's first non-empty scene. A chapter with no exported text gets no
                    ' heading.
                    isStarted = False

                    RaiseEvent Progress(ch.Title, ChCurrentCount, ChapterCount)

                    Dim lastScene As clsScene

                    Dim strBody As String

                    Dim PageNo As Integer

                    scenePass = False

                    PassesLastScene = False

                    ' Selected chapters that are unused or not of the normal type are skipped
                    ' entirely, so in single-file mode no file is written for them.
                    If Not ch.Unused And ch.Type = ChapterTypes.ChapterNormal Then

                        If ToSingleFiles Then
                            sb.AppendLine(Replace(header, title, cHtml.TextToHtmlConst(ch.Title) & " by " & cHtml.TextToHtmlConst(cProject.AuthorName)))
                        End If

                        ' A chapter titled "Chapter One" becomes ChapterOne.html in Filename's
                        ' folder, after bad filename characters are stripped.
                        Filenamep = IO.Path.Combine(cFile.PathOnly(Filename), cFile.StripBadFileChar(Replace(ch.Title, " ", "")) & ".html")

                        ' Titles starting with "@" get an empty heading paragraph instead of
                        ' visible text.
                        If ch.Title.StartsWith("@") Then
                            ChapterHeadingText = "<p class='chapter'>&nbsp;</p>"
                        Else
                            ChapterHeadingText = "<p class='chapter'>" & cHtml.TextToHtmlConst(ch.Title) & "</p>"
                        End If

                        For PageNo = 1 To ch.SceneCount

                            ' PageNo is the 1-based scene index within the chapter.
                            cScene = cProject.SceneByChID(ch.ID, PageNo)
                            If Not cScene.Unused Then


                                If scenePass Then
                                    PassesLastScene = True
                                End If

                                ' If variable parsing or the RTF assignment throws, the raw RTF
                                ' string is loaded as plain text. Conversion then continues from
                                ' the box's RTF of that text.
                                Try
                                    Using sceneFont As New Font(EdFontName, EdFontSize)
                                        rtbWork.Rtf = modSubs.RTFWithParsedVars(cProject, cScene.TextRTF, sceneFont)
                                    End Using
                                Catch ex As Exception
                                    rtbWork.Text = cScene.TextRTF
                                End Try
                                ' prev keeps the RTF for conversion; the plain Text is used only
                                ' for the tex check and the empty check.
                                prev = rtbWork.Rtf

                                'If parsed scene begins with tex - it is a file-scene - skip it
                                If rtbWork.Text.ToLower().StartsWith("<tex>") Then
                                    ' A scene whose plain text begins with "<tex>", in any case,
                                    ' is skipped and counts as not exported.
                                    scenePass = False

                                ElseIf Not PassesExportFilters(cScene) Then
                                    scenePass = False
                                Else 'export filter ok
                                    scenePass = True

                                    ' Empty scenes produce no body, no heading and no divider.
                                    If rtbWork.TextLength > 0 Then
                                        ' HTML is protected before conversion so that markup typed
                                        ' into the scene survives RtfToHTML. TEX blocks and
                                        ' trailing line breaks are removed before the protected
                                        ' markup is put back.
                                        cPreserve.PreserveHtml(prev)
                                        strBody = RTFToText.RtfToHTML(prev, True)
                                        cHtml.StripBetweenTags(strBody, "&lt;TEX ", " /TEX&gt;")
                                        'Replaces standard crlf with space
                                        cText.RemoveCRLFFromEnd(strBody)
                                        cPreserve.RestoreHtml(strBody)


                                        ' Page-break markers are expanded only after restore, so
                                        ' the inserted markup is not escaped.
                                        strBody = Replace(strBody, "[pb]", PageBreakMarker)


                                        Try
                                            strBody = strBody.Trim()

                                        Catch ex As Exception
                                            strBody = ""
                                        End Try
                                    Else
                                        strBody = ""
                                    End If

                                    If Not strBody = "" Then
                                        'Chapter Heading
                                        If Not isStarted Then
                                            sb.AppendLine(ChapterHeadingText)

                                            isStarted = True
                                        End If

                                        sb.AppendLine(strBody)

                                        If scenePass Then
                                            'not last scene 
                                            If PageNo < ch.SceneCount Then
                                                ' A divider follows a scene only when the next scene
                                                ' is used, passes the filters and is not appended to
                                                ' the previous one. With scenes 1, 2 and 3 where
                                                ' scene 2 appends, scenes 1 and 2 run together and
                                                ' the divider falls between scenes 2 and 3. Only the
                                                ' next scene's flags are checked, not its text.
                                                lastScene = cProject.SceneByChID(ch.ID, PageNo + 1)
                                                If Not lastScene.Unused And PassesExportFilters(lastScene) Then
                                                    If lastScene.AppendToPrevious Then
                                                    Else
                                                        'Trenner einfügen
                                                        sb.AppendLine("")
                                                        sb.AppendLine(SceneDividerMarker)
                                                        sb.AppendLine("")
                                                    End If
                                                End If

                                            End If
                                        End If

                                    End If

                                End If

                            End If

                        Next
                        ' Single-file mode closes, writes and empties the buffer per chapter, so
                        ' the next chapter starts fresh.
                        If ToSingleFiles Then
                            sb.AppendLine(cb)
                            cFile.WriteAsciiForced(Filenamep, sb.ToString)
                            sb.Length = 0

                        End If

                    End If

                End If
            Next


            ' Combined mode writes everything once, after all chapters.
            If ToSingleFiles = False Then
                sb.AppendLine(cb)
                cFile.WriteAsciiForced(Filename, sb.ToString)
            End If

            cSubs.NormalMouse()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the scene has no specific export conditions, or when it has them and HTML
    ''' export is enabled. A scene with conditions but without the HTML flag falls through to the
    ''' initial False.
    ''' </summary>
    Private Function PassesExportFilters(ByVal Scene As clsScene) As Boolean

        PassesExportFilters = False

        If Not Scene.ExportCondSpecific Then
            Return True
        Else

            If Scene.ExportWhenHTML Then
                Return True
            End If

        End If

    End Function

End Class

''' <summary>
''' Single-page export of the picked chapters inside a fixed-width centred table; it raises no
''' progress events.
''' </summary>
Public Class clsExportToHTML
    Private cPreserve As New clsPreserveHTM

    Public Sub ExportToHTML(ByVal cProject As clsProject)

        Dim prefont As String
        prefont = cSettings.sGet("EditorFontName", "Arial")
        Dim preSize As Single
        preSize = cSettings.sGet("EditorFontSize", 10.0F)
        ' The font settings are read before the empty-project check, which returns without showing
        ' the picker.
        If cProject.ChapterCount = 0 Then Exit Sub

        Dim sDividerStr As String
        Dim cChapter As clsChapter
        Dim ProjectIDs As Collection
        Dim Filename As String
        Dim ChapterID As Integer
        Dim i As Integer
        Dim cScene As clsScene
        Dim frmPickChapters As frmPickChapters
        Dim RTFToHTML As Lorbeto.clsRTF
        Dim sOut As System.Text.StringBuilder
        Dim Scene As clsScene
        Dim NonFilterCondSceneDivider As String
        Dim cTextOut As String
        Dim SceneHTML As String
        Dim TempText As String
        Dim sChapterDivStr As String
        Try
            ProjectIDs = New Collection
            RTFToHTML = New Lorbeto.clsRTF(cLog)

            'Get the choosen chapters
            frmPickChapters = New frmPickChapters(cProject)
            ' The picker is always shown; cancelling disposes it and leaves before the log is
            ' written.
            frmPickChapters.ShowDialog()
            If frmPickChapters.Cancelled = True Then
                frmPickChapters.Dispose()
                Exit Sub
            End If
            ' Chapters are written in the order the picker returns them, not in project order.
            ProjectIDs = frmPickChapters.PickedIDs

            'Markers
            NonFilterCondSceneDivider = "<br /><br /><br /><center>* * *</center><br /><br />"
            ' The font element opened here is closed after all chapters.
            sChapterDivStr = "<font name='arial' size=+1>"
            ' Spacer paragraph, repeated nine times before each chapter title and four times after
            ' it.
            sDividerStr = "<p align='justify'><i>&nbsp;</i></p>"

            TempText = ""
            sOut = New System.Text.StringBuilder

            ' The default name is "Exported Project.html" in the export folder, and .ybhtm names
            ' are accepted too.
            Filename = cFileSel.GetOutputFilename("Enter a filename", cProject.ExportFolder(),
                                                      "Exported Project.html", "*.HTML;*.HTM;*.YBHTM", Not cSettings.sGet("OverwriteExport", False))

            If Not Filename = "" Then
                'Lets go!
                cSubs.BusyMouse()
                sOut.AppendLine("<html><head></head><body>")
                sOut.AppendLine("<table align=center border=0 width=790>")
                sOut.AppendLine("<tr><td>")
                sOut.AppendLine(sChapterDivStr)
                For Each ChapterID In ProjectIDs
                    cChapter = cProject.Chapters.ChapterByID(ChapterID)

                    'Add page break marker
                    If InStr(1, Filename, ".ybhtm", CompareMethod.Text) > 0 Then
                        ' For .ybhtm targets, each chapter starts with a literal "[pb]" marker,
                        ' which is not expanded here.
                        sOut.AppendLine("[pb]")
                    End If

                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine("<center><b>" & cHtml.TextToHtmlConst(cChapter.Title) & "</b></center>")
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)
                    sOut.AppendLine(sDividerStr)

                    For i = 1 To cChapter.SceneCount
                        ' A scene is included when unused scenes were requested or the scene is
                        ' used.
                        If (frmPickChapters.WithUnused = True) Or (cProject.SceneByChID(cChapter.ID, i).Unused = False) Then
                            cScene = cProject.SceneByChID(cChapter.ID, i)
                            Try
                                ' Same condition as PassesExportFilters in the ebook export: no
                                ' specific conditions, or HTML export enabled.
                                If (cScene.ExportCondSpecific = False) Or (cScene.ExportWhenHTML = True) Then
                                    Using sceneFont As New Font(prefont, preSize)
                                        TempText = RTFWithParsedVars(cProject, cScene.TextRTF, sceneFont)
                                    End Using

                                    ' Preserve html, also preserves rtf tags
                                    cPreserve.PreserveHtml(TempText)

                                    ' Errors recorded by the converter are logged under the
                                    ' scene's title.
                                    cTextOut = RTFToHTML.RtfToHTML(TempText, True)

                                    'Log any RTFToHTML errors
                                    If RTFToHTML.cErrors.Count > 0 Then
                                        cLog.AddAction("The following errors occurred while exporting scene titled " & cScene.Title)
                                        For Each SceneHTML In RTFToHTML.cErrors
                                            cLog.AddAction(SceneHTML)
                                        Next
                                    End If

                                    'Remove any Tags
                                    cHtml.StripBetweenTags(cTextOut, "&lt;TEX ", " /TEX&gt;")

                                    'Replace hard line breaks at line end with space
                                    cText.RemoveCRLFFromEnd(cTextOut)

                                    ' Trim failures are ignored and the untrimmed text is kept.
                                    Try
                                        cTextOut = cTextOut.Trim
                                    Catch ex As Exception
                                    End Try

                                    ' html un-protect reserved items 
                                    cPreserve.RestoreHtml(cTextOut)

                                    sOut.AppendLine(cTextOut)
                                    sOut.AppendLine("")

                                    If (i < cChapter.SceneCount) Then
                                        ' The next scene is found by ID through the chapter's
                                        ' index. A divider follows when that scene would itself be
                                        ' included and passes the filter; unlike the ebook export,
                                        ' AppendToPrevious is not considered.
                                        Scene = cProject.SceneByID(cChapter.SceneIDByIndex(i + 1))
                                        'Insert scene divider
                                        If (Scene.Unused = False) Or (frmPickChapters.WithUnused = True) Then
                                            If (Scene.ExportCondSpecific = False) Or (Scene.ExportWhenHTML = True) Then
                                                sOut.AppendLine(NonFilterCondSceneDivider)
                                                sOut.AppendLine("")
                                            End If
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                ' A failure in one scene is logged, and the loop moves on to the
                                ' next scene.
                                cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                            End Try
                        End If
                    Next i
                Next
                sOut.AppendLine("</font>")
                sOut.AppendLine("</td></tr></table>")
                sOut.AppendLine("</body></html>")
                ' The whole page is written in one call, and the mouse is restored before the file
                ' is opened.
                cFile.WriteTextFile(Filename, sOut.ToString)
                cSubs.NormalMouse()
                cFile.RunFile(Filename)
            End If
            frmPickChapters.Dispose()
        Catch ex As Exception
            ' Any other failure is reported as a minor error, ending the export.
            cLog.ShowMinorError(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' Runs after success or a caught error; the cancel and empty-project exits return before
        ' reaching it.
        cLog.WriteActionsToLog()
    End Sub

End Class
End Namespace
