' Exports chosen chapters of a project to RTF in one of three ways: as one file, as one file per
' export preset, or as one file per chapter. ExportToRTF shows the chapter picker, records whether
' unused items are wanted, and picks the output names. DoExport builds the document in an
' in-memory RichTextBox, adding chapter headings through AddChapterBreak and filtering scenes
' through PassesExportFilters. After the document is assembled, break markers become page breaks
' and TEX and HTM spans are cut before the RTF is written. ExportToRTF sets the SaveUnused field
' and DoExport reads it, so DoExport depends on ExportToRTF having run first.
Imports SJVars
Imports yW5Lib

Namespace yWriter5
Public Class clsExportToRTF

    ''' <summary>
    ''' RTF fragment holding a page break. It is inserted between chapters and wherever a
    ''' &lt;RTFBRK&gt; or [pb] marker appears.
    ''' </summary>
    Private Const RTFPageBreak As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang3081\uc1 \pard \page \widowctrl \par }"
    Private DefaultFontName As String
    Private DefaultFontSize As Single

    ''' <summary>
    ''' Reads the editor font from settings once, falling back to Arial at 10 points. Every summary
    ''' and separator in the export uses this name and size, and chapter titles use this name.
    ''' </summary>
    Public Sub New()
        DefaultFontName = clsShared.cSettings.sGet("EditorFontName", "Arial")
        DefaultFontSize = clsShared.cSettings.sGet("EditorFontSize", 10.0F)
    End Sub

    ''' <summary>
    ''' Whether unused chapters and scenes are exported. It is copied from the picker dialog's
    ''' choice before DoExport is called.
    ''' </summary>
    Private SaveUnused As Boolean

    ''' <summary>
    ''' Shows the chapter picker and exits at once if it is cancelled. With ByChapter, each picked
    ''' chapter goes to its own file; otherwise the all-presets option writes one file per preset,
    ''' and any other choice asks for a single output file. On error, the failure is logged and
    ''' Resume Next continues with the statement after the one that failed.
    ''' </summary>
    Public Sub ExportToRTF(ByVal cProject As clsProject, ByVal ByChapter As Boolean, ByVal SaveSummaries As Boolean)

        On Error GoTo errout

        Dim Filename As String = ""
        Dim cChapters As New Collection

        Dim fPickChapters As New frmPickChapters(cProject)
        fPickChapters.EnableAllPresets()
        fPickChapters.ShowDialog()
        If fPickChapters.Cancelled Then fPickChapters.Dispose() : Exit Sub
        cChapters = fPickChapters.PickedIDs
        SaveUnused = fPickChapters.WithUnused
        If ByChapter Then
            ' Filename stays empty here because DoExport names each file after its chapter.
            DoExport(Filename, ByChapter, cProject, cChapters, False, SaveSummaries)
            clsShared.cFile.RunFile(cProject.ExportFolder)
        Else
            If fPickChapters.optAllPresets.Checked Then
                For Each cExp As clsExport In cProject.cExports
                    Filename = cExp.Filename
                    If Filename = "" Then
                        ' A preset with no file name takes the name derived from the project file
                        ' path, so two such presets write to the same file.
                        Filename = IO.Path.Combine(cProject.ExportFolder, clsShared.cFile.FileOnly(clsShared.cFile.FileWithoutExt(cProject.FileWithPath)) & ".rtf")
                    Else
                        Filename = IO.Path.Combine(cProject.ExportFolder, Filename & ".rtf")
                    End If

                    ' Each preset brings its own chapter list, which replaces the one picked in
                    ' the dialog.
                    cChapters = cProject.SelectedChapterIDs(cExp.ChIDsSemiColonSeparated, fPickChapters.WithUnused)
                    DoExport(Filename, False, cProject, cChapters, False, SaveSummaries)
                Next
                clsShared.cFile.RunFile(cProject.ExportFolder)
            Else

                Filename = clsShared.cFileSel.GetOutputFilename("Specify an .rtf file to export to", _
                                                        cProject.ExportFolder, "Exported Project.rtf", _
                                                        "*.rtf", Not clsShared.cSettings.sGet("OverwriteExport", False))
                ' An empty name ends the export without writing anything.
                If Filename = "" Then fPickChapters.Dispose() : Exit Sub
                DoExport(Filename, ByChapter, cProject, cChapters, False, SaveSummaries)
                clsShared.cFile.RunFile(clsShared.cFile.PathOnly(Filename))
            End If
        End If
        fPickChapters.Dispose()

        Exit Sub
errout:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds the RTF for the chapters in colIDs inside fRT, inserting each piece at the caret,
    ''' which moves past each inserted piece. In per-chapter mode a file is written after each
    ''' chapter; otherwise one file named Filename is written at the end. When summaries are
    ''' requested, they come before each scene's text.
    ''' </summary>
    Private Sub DoExport(ByVal Filename As String, ByVal ByChapter As Boolean, _
                ByRef cProject As clsProject, ByRef colIDs As Collection, _
                ByVal AskForOutputFile As Boolean, _
                ByVal SaveSummaries As Boolean)

        ' Added to save chapter summaries
        Dim ChapterDone As Boolean
        Dim cChapter As clsChapter
        Dim ChapCount As Integer
        Dim checkRTFColors As New RichTextBox
        Dim rtfSummary As New RichTextBox
        Dim fRT As RichTextBox
        Dim nextScene As clsScene
        Dim workRTB As New RichTextBox
        fRT = New RichTextBox
        fRT.Text = ""
        Dim CurFont As New Font(DefaultFontName, DefaultFontSize, FontStyle.Regular)
        fRT.Font = CurFont
        ' ChapCount decides page breaks, because AddChapterBreak breaks the page only from the
        ' second exported chapter on. Example: exported chapters 1, 2 and 3 get breaks before 2
        ' and 3.
        ChapCount = 0

        For Each L In colIDs
            cChapter = cProject.Chapters.ChapterByID(L)
            ChapterDone = False
            ' And binds tighter than Or, so a chapter goes in when it is used and normal, or
            ' whenever SaveUnused is on, whatever its type.
            If Not cChapter.Unused And cChapter.Type = ChapterTypes.ChapterNormal Or SaveUnused Then
                ' Add chapter separator
                ChapCount += 1
                ' Puts the caret at the end so the new chapter follows what is already there.
                If fRT.TextLength > 0 Then fRT.Select(fRT.TextLength, 0)
                Dim i As Integer
                For i = 1 To cChapter.SceneCount
                    Dim SceneID As Integer
                    Dim tScene As clsScene
                    SceneID = cChapter.SceneIDByIndex(i)
                    tScene = cProject.SceneByID(SceneID)
                    If SaveUnused Or tScene.Unused = False Then
                        If PassesExportFilters(tScene, ByChapter) Then
                            If SaveSummaries Then
                                ' The heading is added once per chapter, on the first scene that
                                ' produces output. A chapter whose scenes are all filtered out
                                ' gets no heading.
                                If ChapterDone = False Then
                                    AddChapterBreak(ChapCount, fRT, cChapter, rtfSummary, DefaultFontName)
                                    ChapterDone = True
                                End If

                                ' Save scene titles/descriptions
                                rtfSummary.Text = tScene.Title
                                rtfSummary.SelectAll()
                                rtfSummary.SelectionFont = New Font(DefaultFontName, DefaultFontSize, FontStyle.Bold)
                                ' Each summary piece is styled in the scratch box rtfSummary, then
                                ' inserted into fRT as RTF so its font comes with it.
                                fRT.SelectedRtf = rtfSummary.Rtf

                                rtfSummary.Text = vbCrLf & "Desc: " & tScene.DescText.TrimEnd(vbCr) & vbCrLf & vbCrLf
                                rtfSummary.SelectAll()
                                rtfSummary.SelectionFont = New Font(DefaultFontName, DefaultFontSize, FontStyle.Italic)
                                fRT.SelectedRtf = rtfSummary.Rtf

                                ' Notes are written only when they hold more than white space; the
                                ' empty If branch does nothing.
                                If tScene.Notes.Trim = "" Then
                                Else
                                    rtfSummary.Text = vbCrLf & "Notes: " & tScene.Notes.TrimEnd(vbCr) & vbCrLf & vbCrLf
                                    rtfSummary.SelectAll()
                                    rtfSummary.SelectionFont = New Font(DefaultFontName, DefaultFontSize, FontStyle.Italic)
                                    fRT.SelectedRtf = rtfSummary.Rtf
                                End If
                            End If
                            Dim TextRTF As String
                            ' RTFWithParsedVars receives a temporary font at the default name and
                            ' size, and Using disposes of it once the text has been produced.
                            Using SceneFont As New System.Drawing.Font(DefaultFontName, DefaultFontSize)
                                TextRTF = RTFWithParsedVars(cProject, tScene.TextRTF, SceneFont)
                            End Using

                            ReformatRTFPara(TextRTF)
                            ' The processed RTF is loaded into a scratch box only to read its
                            ' plain text. When summaries are off, a scene whose text is blank adds
                            ' nothing, not even its chapter heading.
                            checkRTFColors.Rtf = TextRTF
                            If checkRTFColors.Text.Trim.Length > 0 Then
                                ' Save scene text
                                If ChapterDone = False Then
                                    AddChapterBreak(ChapCount, fRT, cChapter, rtfSummary, DefaultFontName)
                                    ChapterDone = True
                                End If
                                ' Text holding both < and > is inserted as plain text, which drops
                                ' its RTF formatting. Without <RTFBRK>, tags are stripped after
                                ' line-break tags are converted. With it, only the chapter
                                ' paragraph tags are removed, so the <RTFBRK> markers survive for
                                ' ReplaceBreaks.
                                If checkRTFColors.Text.Contains("<") And checkRTFColors.Text.Contains(">") Then
                                    If InStr(checkRTFColors.Text, "<RTFBRK>", CompareMethod.Text) = 0 Then
                                        Dim scText As String
                                        scText = checkRTFColors.Text
                                        clsShared.cHtml.ConvertBR(scText)
                                        clsShared.cHtml.StripHTML(scText)
                                        fRT.SelectedText = scText
                                    Else
                                        Dim scText As String
                                        scText = checkRTFColors.Text
                                        clsShared.cHtml.ConvertBR(scText)
                                        scText = Replace(scText, "<p class='chapter'>", "")
                                        scText = Replace(scText, "</p>", "")
                                        fRT.SelectedText = scText
                                    End If
                                Else
                                    fRT.SelectedRtf = TextRTF
                                End If
                                ' A centred bold *** separator follows a scene only if the next
                                ' scene in the chapter is used, passes the filters and does not
                                ' append to this one. The last scene never gets one.
                                If i < cChapter.SceneCount Then
                                    nextScene = cProject.SceneByChID(cChapter.ID, i + 1)
                                    If Not nextScene.Unused And PassesExportFilters(nextScene, ByChapter) AndAlso Not nextScene.AppendToPrevious Then
                                        rtfSummary.Text = "***" & vbCrLf
                                        rtfSummary.SelectAll()
                                        rtfSummary.SelectionFont = New Font(DefaultFontName, DefaultFontSize, FontStyle.Bold)
                                        rtfSummary.SelectionAlignment = HorizontalAlignment.Center
                                        fRT.SelectedRtf = rtfSummary.Rtf
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' In per-chapter mode this chapter is post-processed and written, then the box and the
            ' chapter count are cleared. A chapter whose text is blank writes no file.
            If ByChapter Then
                ' These are the same clean-up steps the single-file export uses, applied here to
                ' this chapter alone.
                ReplaceBreaks(fRT)
                ClearTex(fRT)
                ClearHTM(fRT)
                ClearBlankLines(fRT)
                If fRT.Text.Trim = "" Then
                Else
                    ' Chapters whose titles are the same after invalid characters are stripped map
                    ' to the same path.
                    Filename = IO.Path.Combine(cProject.ExportFolder, clsShared.cFile.StripBadFileChar(cChapter.Title)) & ".rtf"
                    clsShared.cFile.WriteTextFile(Filename, fRT.Rtf, False)
                End If
                fRT.Clear()
                ' Reset so that the next chapter's file starts without a page break.
                ChapCount = 0
            End If
        Next

        ' In single-file mode the whole document is cleaned once and written to Filename, even if
        ' it holds no text.
        If Not ByChapter Then
            ReplaceBreaks(fRT)
            ClearTex(fRT)
            ClearHTM(fRT)
            ClearBlankLines(fRT)
            clsShared.cFile.WriteTextFile(Filename, fRT.Rtf, False)
        End If

    End Sub
    ''' <summary>
    ''' Appends a chapter heading at the caret: a page break from the second chapter on, a line
    ''' break, then the title centred and bold at 16 points. Titles starting with @ get only the
    ''' break and no title.
    ''' </summary>
    Private Sub AddChapterBreak(ByVal ChapterCount As Integer, ByRef fRT As RichTextBox,
                                        ByVal Chapter As clsChapter,
                                        ByRef fRTFTitle As RichTextBox,
                                        DefaultFontName As String)
        If ChapterCount > 1 Then
            fRT.SelectedRtf = RTFPageBreak

        End If
        fRT.SelectedText = vbCrLf
        If Chapter.Title.StartsWith("@") Then
            fRT.SelectedRtf = ""
        Else
            fRTFTitle.Text = Chapter.Title
            fRTFTitle.SelectAll()
            fRTFTitle.SelectionFont = New Font(DefaultFontName, 16, FontStyle.Bold)
            fRTFTitle.SelectionAlignment = HorizontalAlignment.Center
            fRT.Select(fRT.TextLength, 0)
            fRT.SelectedRtf = fRTFTitle.Rtf
            fRT.SelectedText = vbCrLf
        End If
    End Sub
    ''' <summary>
    ''' A scene without specific export conditions always passes; otherwise its RTF or
    ''' RTF-by-chapter flag must match the mode. All other cases return the False set at the top.
    ''' </summary>
    Private Function PassesExportFilters(ByVal Scene As clsScene, ByVal ByChapter As Boolean) As Boolean
        PassesExportFilters = False
        If Not Scene.ExportCondSpecific Then
            Return True
        Else
            If (ByChapter And Scene.ExportWhenRTFChapters) Then Return True
            If (Not ByChapter And Scene.ExportWhenRTF) Then Return True
        End If

    End Function
    ''' <summary>
    ''' Replaces each &lt;RTFBRK&gt; and each [pb] marker with the page-break RTF, repeating until
    ''' the text holds none. Each pass finds the first remaining marker.
    ''' </summary>
    Private Sub ReplaceBreaks(ByRef fRT As System.Windows.Forms.RichTextBox)
        Dim StartLoc As Integer
        Dim BreakString As String

        BreakString = "<RTFBRK>"
        Do While fRT.Text.Contains(BreakString)
            StartLoc = fRT.Find(BreakString)
            fRT.Select(StartLoc, Len(BreakString))
            fRT.SelectedRtf = RTFPageBreak
        Loop

        BreakString = "[pb]"
        Do While fRT.Text.Contains(BreakString)
            StartLoc = fRT.Find(BreakString)
            fRT.Select(StartLoc, Len(BreakString))
            fRT.SelectedRtf = RTFPageBreak
        Loop
    End Sub
    ''' <summary>
    ''' Works on the RTF source rather than the text. Each CRLF, \par, CRLF sequence collapses to a
    ''' single CRLF, which removes paragraph marks that stand alone on a line.
    ''' </summary>
    Private Sub ClearBlankLines(ByRef fRT As System.Windows.Forms.RichTextBox)
        Dim t As String
        t = fRT.Rtf
        t = Replace(t, vbCrLf & "\par" & vbCrLf, vbCrLf)
        fRT.Rtf = t
    End Sub

    ''' <summary>
    ''' Deletes each span from &lt;TEX to /TEX&gt; inclusive. Example: a start at 10 and an end
    ''' marker at 30 select 30 - 10 + 6 = 26 characters, where 6 is the end marker's length. If the
    ''' first end marker is not after the first start, the method stops and leaves the rest.
    ''' </summary>
    Private Sub ClearTex(ByRef fRT As System.Windows.Forms.RichTextBox)
        Dim StartLoc As Integer
        Dim EndLoc As Integer
        Dim BreakString As String
        Dim EndString As String

        BreakString = "<TEX "
        EndString = " /TEX>"
        Do While fRT.Text.Contains(BreakString)
            StartLoc = fRT.Find(BreakString)
            EndLoc = fRT.Find(EndString)
            If EndLoc <= StartLoc Then Exit Sub
            fRT.Select(StartLoc, EndLoc - StartLoc + Len(EndString))
            fRT.SelectedText = ""
        Loop

    End Sub

    ' Remove HTM
    Private Sub ClearHTM(ByRef fRT As System.Windows.Forms.RichTextBox)
        Dim StartLoc As Integer
        Dim EndLoc As Integer
        Dim BreakString As String
        Dim EndString As String

        BreakString = "<HTM "
        EndString = " /HTM>"
        ' Works like ClearTex on <HTM spans. Markers are searched from the start on each pass, so
        ' each removal exposes the next span.
        Do While fRT.Text.Contains(BreakString)
            StartLoc = fRT.Find(BreakString)
            EndLoc = fRT.Find(EndString)
            If EndLoc <= StartLoc Then Exit Sub
            fRT.Select(StartLoc, EndLoc - StartLoc + Len(EndString))
            fRT.SelectedText = ""
        Loop

    End Sub

End Class
End Namespace
