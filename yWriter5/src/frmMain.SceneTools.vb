' Menu and tool handlers on the main form that act on the project held in cProject: restoring a
' complete autobackup zip into a new folder, stripping scene formatting, renumbering and merging
' scenes, exporting chapters to a tagged RTF file and importing them back, copying scenes to the
' clipboard, tiling editor windows, and starting the other exporters and help. Most handlers read
' the selection from ListChapters or ListScenes and look scenes up by ID through cProject. They
' refuse to change a scene whose Locked flag is set, which the messages tie to an open editor
' window. Export and import of chapters work as a pair: import finds scenes only through the
' [ScID:n] tags that export writes, so those tags must survive proofreading. Most failures are
' written to the shared log instead of being raised to the user.
Imports System.IO
Imports Lorbeto

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private c As Boolean

    ''' <summary>
    ''' Finds zip files recursively under the project's autobackups folder and keeps only complete
    ''' backups. The user picks one, and it is unpacked into a folder the user chooses that does not
    ''' already hold a project.
    ''' </summary>
    Private Sub RestoreAutobackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreAutobackupToolStripMenuItem.Click
        Dim cAllFiles As Collection
        Dim cCompleteFiles As Collection
        Dim fAB As frmRestoreAutobackup
        Dim sFile As String
        Dim sFolder As String
        Dim bGoodFolder As Boolean
        Dim sSelected As String
        Dim ABZip As SJZip.clsUnZip

        cAllFiles = New Collection
        SJVars.clsShared.cFile.FillFilesRecursed(cProject.AutobackupsFolder, "*.zip", cAllFiles)
        cCompleteFiles = New Collection

        For Each sFile In cAllFiles
            ' Two name forms count as complete: names starting with "Full Backup of", or names
            ' whose part before the extension ends in "_complete". For example "ch3_complete.zip"
            ' is kept and "scene12.zip" is dropped.
            If SJVars.clsShared.cFile.FileOnly(sFile).StartsWith("Full Backup of") Then
                cCompleteFiles.Add(Path.Combine(cProject.AutobackupsFolder, sFile))
            Else
                If SJVars.clsShared.cFile.FileWithoutExt(sFile).EndsWith("_complete") Then
                    cCompleteFiles.Add(Path.Combine(cProject.AutobackupsFolder, sFile))
                End If
            End If
        Next

        ' With no complete backups the user is pointed at the per-scene autobackups instead, and
        ' no dialog opens.
        If cCompleteFiles.Count = 0 Then
            MsgBox("There are no complete autobackups for this project. You should check Tools - Backups - View Autobackups to see whether any individual scenes have been saved out.")
            Exit Sub
        End If

        fAB = New frmRestoreAutobackup

        For Each sFile In cCompleteFiles
            fAB.listAB.Items.Add(sFile)
        Next

        ' The first backup is preselected so that pressing OK straight away restores it; the
        ' Nothing check below still guards against an empty selection.
        fAB.listAB.SelectedIndex = 0

        fAB.ShowDialog()

        If fAB.Cancelled Then
            Exit Sub
        End If

        sSelected = CType(fAB.listAB.SelectedItem, String)

        If sSelected Is Nothing Then
            Exit Sub
        End If

        ' Repeats until the user either picks a folder that passes the project check or cancels,
        ' which returns an empty path and abandons the restore.
        Do
            bGoodFolder = True
            sFolder = SJVars.clsShared.cFileSel.GetPath(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Create a folder to hold this project", True)

            If sFolder = "" Then
                Exit Sub
            End If

            If SJVars.clsShared.cFile.FileExists(Path.Combine(sFolder, "*.yw5")) Then
                bGoodFolder = False
                MsgBox("You must pick an empty folder - or at the very least, one which does not already contain a yWriter project")
            End If
        Loop While bGoodFolder = False

        ' Each branch below restores the normal cursor before its message box, so the busy cursor
        ' is not left showing while the message waits.
        SJVars.clsShared.cSubs.BusyMouse()

        ABZip = New SJZip.clsUnZip(sSelected)

        If ABZip.UnPackAll(sFolder) Then
            SJVars.clsShared.cSubs.NormalMouse()
            MsgBox("Your project has been extracted to " & sFolder)
            SJVars.clsShared.cFile.RunFile(SJVars.clsShared.cFile.PathOnly(sFolder), SJVars.clsShared.cFile.PathOnly(sFolder))
        Else
            SJVars.clsShared.cSubs.NormalMouse()
            MsgBox("There was an error extracting the project. You might like to try extracting the file manually.")
            SJVars.clsShared.cFile.RunFile(SJVars.clsShared.cFile.PathOnly(sSelected), SJVars.clsShared.cFile.PathOnly(sSelected))

        End If

    End Sub

    ''' <summary>
    ''' Stops silently when EditorWindowsOpenWarning returns True. Otherwise nothing is changed
    ''' until the user answers Yes to the warning.
    ''' </summary>
    Private Sub RemoveFormattingFromAllScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFormattingFromAllScenesToolStripMenuItem.Click
        Dim iReply As Integer

        If EditorWindowsOpenWarning() Then
            Exit Sub
        End If

        iReply = MsgBox("WARNING!" & vbNewLine & _
                "This will remove font style, size, bold, italics, underline and everything other type of formatting from every scene in your project, just leaving the text in your chosen font. Are you sure?", _
                MsgBoxStyle.YesNo Or MsgBoxStyle.Question)

        If iReply <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ResetFormattingAcrossAllScenes()

    End Sub

    ''' <summary>
    ''' Rebuilds every scene's RTF from its plain text in a hidden RichTextBox set to the editor
    ''' font from settings (Arial at size 10 when unset), then saves each scene. The On Error
    ''' handler logs the error and resumes at the next statement. A failure therefore does not stop
    ''' the loop, and the box and font are still disposed at the end.
    ''' </summary>
    Private Sub ResetFormattingAcrossAllScenes()

        Dim rtfConverter As System.Windows.Forms.RichTextBox
        Dim sFont As String

        On Error GoTo L0

        sFont = SJVars.clsShared.cSettings.sGet("EditorFontName", "Arial")
        Dim lSize As Single = SJVars.clsShared.cSettings.sGet("EditorFontSize", 10)

        rtfConverter = New System.Windows.Forms.RichTextBox
        Dim oFont As New Font(sFont, lSize)
        SJVars.clsShared.cSubs.BusyMouse()

        For Each oScene As yW5Lib.clsScene In cProject.Scenes
            ' Clearing and then setting Font before Text makes the new text take only that font,
            ' so the Rtf read back carries no earlier formatting.
            rtfConverter.Clear()
            rtfConverter.Font = oFont
            rtfConverter.Text = oScene.ConvertedToPlainText
            oScene.TextRTF = rtfConverter.Rtf
            oScene.Save()
        Next

        rtfConverter.Dispose()
        oFont.Dispose()
        SJVars.clsShared.cSubs.NormalMouse()

        Exit Sub

L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' The progress handler is attached only while the scene list prints and is detached
    ''' afterwards. Any exception from printing is logged.
    ''' </summary>
    Private Sub PrintSceneListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSceneListToolStripMenuItem.Click
        Try
            Dim cPSL As clsPrintSceneList
            cPSL = New clsPrintSceneList
            AddHandler cPSL.PrintProgress, AddressOf PrintProgress
            cPSL.PrintSceneList(cProject)
            RemoveHandler cPSL.PrintProgress, AddressOf PrintProgress
        Catch e1 As Exception
            SJVars.clsShared.cLog.AddAction(e1, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub OpenProjectFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProjectFolderToolStripMenuItem.Click
        SJVars.clsShared.cFile.RunFile(cProject.ProjectPath)
    End Sub

    ''' <summary>
    ''' The form is filled from the project before it is shown modally.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDailyLog.Click
        Dim fWL As frmWordLog

        fWL = New frmWordLog
        fWL.DataToForm(cProject)
        fWL.ShowDialog()

    End Sub

    Private Sub NewNoteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewNoteToolStripMenuItem.Click
        SetupNoteForNew()
    End Sub

    Private Sub mnuNull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNull.Click

    End Sub

    Private Sub UseF3ToFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseF3ToFindNext.Click

    End Sub

    Private Sub _mnuUDW_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnuUDW_0.Click

    End Sub

    Private Sub YWriterWikiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles YWriterWikiToolStripMenuItem.Click
        SJVars.clsShared.cWWW.WebSiteVisit("http://sites.google.com/site/examplewiki/")
    End Sub

    ''' <summary>
    ''' After the modal books and parts dialog closes, the book list is refilled to pick up edits.
    ''' SuppressUpdate is raised around the refill so other code can tell those selection changes
    ''' apart from the user's.
    ''' </summary>
    Private Sub SetupBooksAndPartsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetupBooksAndPartsToolStripMenuItem.Click
        Using fEB As New frmEditBooksParts(cProject)
            fEB.ShowDialog()
        End Using
        SuppressUpdate = True
        FillBookList()
        SuppressUpdate = False
    End Sub

    Private Sub cmbBooks_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbBooks.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Lays out every editor window in colEditors as a grid over the primary screen's working area.
    ''' Columns are the square root of the count converted to Integer, and rows are the count
    ''' divided by columns, converted, plus one if the grid would be too small. For 5 editors Sqrt
    ''' gives 2.236, so 2 columns. 5/2 = 2.5 converts to 2, and since 2*2 &lt; 5 there are 3 rows,
    ''' each cell being half the width and a third of the height. For 3 editors this gives 2 columns
    ''' and 2 rows.
    ''' </summary>
    Private Sub fEdit_TileWindows()
        Dim fEditor As frmEditor
        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        Dim lWidth As Integer
        Dim lHeight As Integer

        Dim lCount As Integer
        Dim lColumns As Integer
        Dim lRows As Integer
        Dim lColumnWidth As Integer
        Dim lRowHeight As Integer

        Dim lCurrentColumn As Integer
        Dim lCurrentRow As Integer

        lNewLeft = 0
        lNewTop = 0


        lCount = colEditors.Count

        lColumns = 0
        lRows = 0

        lCurrentColumn = 0
        lCurrentRow = 0

        lWidth = Screen.PrimaryScreen.WorkingArea.Width
        lHeight = Screen.PrimaryScreen.WorkingArea.Height


        ' A single editor takes the whole working area.
        If lCount = 1 Then
            lColumns = 1
            lColumnWidth = lWidth
            lRowHeight = lHeight
        Else
            lColumns = Math.Sqrt(lCount)

            ' Raises a zero column count to one.
            If lColumns = 0 Then
                lColumns += 1
            End If

            lRows = lCount / lColumns
            If lColumns * lRows < (lCount) Then
                lRows += 1
            End If

            lColumnWidth = lWidth / lColumns
            lRowHeight = lHeight / lRows
        End If

        lCurrentColumn = 1

        ' lCurrentRow counts the position across a row, and lCurrentColumn counts the row. After
        ' lColumns windows the position wraps back to 1 and the next row starts. With 5 editors
        ' and 2 columns the windows land at cells (1,1), (2,1), (1,2), (2,2) and (1,3), as
        ' position by row.
        For Each fEditor In colEditors

            lCurrentRow += 1

            If lCurrentRow > lColumns Then
                lCurrentRow = 1
                lCurrentColumn += 1
            End If

            lNewLeft = lColumnWidth * (lCurrentRow - 1)

            lNewTop = lRowHeight * (lCurrentColumn - 1)

            fEditor.TileWindow(lNewLeft, lNewTop, lColumnWidth, lRowHeight)

        Next

    End Sub

    ''' <summary>
    ''' Hands each editor window back to its own untiled layout through UntileWindow.
    ''' </summary>
    Private Sub fEdit_UntileWindows()
        Dim fEditor As frmEditor

        For Each fEditor In colEditors
            fEditor.UntileWindow()
        Next

    End Sub

    Private Sub tsmItemReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmItemReportsToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' In the selected chapter, retitles each unlocked scene whose title begins with "Scene " to
    ''' "Scene n", where n is its 1-based position in the chapter, and refreshes that scene's list
    ''' row. Other scenes keep their titles but still count toward positions. For example "Scene 7",
    ''' "Arrival", "Scene 2" becomes "Scene 1", "Arrival", "Scene 3". Locked scenes are skipped, and
    ''' one message is shown at the end if any were met.
    ''' </summary>
    Private Sub RenumberScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenumberScenesToolStripMenuItem.Click
        Dim bLocked As Boolean

        Dim oChapter As yW5Lib.clsChapter
        Dim oScene As yW5Lib.clsScene
        Dim iSceneID As Integer
        Dim iChapterID As Integer
        Dim iSceneCount As Integer

        iChapterID = SelectedChapterID()

        ' SelectedChapterID gives zero or less when no chapter is selected.
        If iChapterID <= 0 Then
            SJVars.clsShared.cLang.TransMsgBox("Select a chapter first")
            Exit Sub
        End If

        oChapter = cProject.ChapterByID(iChapterID)

        Try
            For iSceneCount = 1 To oChapter.SceneCount

                iSceneID = oChapter.SceneIDByIndex(iSceneCount)
                oScene = cProject.SceneByID(iSceneID)

                If Not oScene.Locked Then
                    If oScene.Title.StartsWith("Scene ") Then
                        oScene.Title = "Scene " & iSceneCount

                        ' The list row is found by the scene ID as its key. A failure here is
                        ' logged without stopping the renumbering of the remaining scenes.
                        Try
                            UpdateListItemFromScene(ListScenes.Items.Item(CStr(iSceneID)), iSceneID)
                        Catch e1 As Exception
                            SJVars.clsShared.cLog.AddAction(e1, Reflection.MethodBase.GetCurrentMethod)
                        End Try
                    End If
                Else
                    bLocked = True
                End If
            Next

        Catch e3 As Exception
            SJVars.clsShared.cLog.AddAction(e3, Reflection.MethodBase.GetCurrentMethod)
        End Try

        If bLocked Then
            MsgBox("One or more scenes could not be renumbered because they were open in the editor window")
        End If

    End Sub

    ''' <summary>
    ''' Merges the selected scenes into the first one in SelectedItems order. Each later scene's
    ''' characters, locations and items are added by ID. Notes and description are appended on a new
    ''' line, and title, goal, conflict and outcome are appended after a space, so titles "Arrival"
    ''' and "Storm" become "Arrival Storm". Only the target is saved, and the source scenes are left
    ''' in place for the user to delete.
    ''' </summary>
    Private Sub CombineSelectedScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombineSelectedScenesToolStripMenuItem.Click
        Dim cScenes As Collection
        Dim iTarID As Integer
        Dim oRTF As clsRTF
        Dim oSrcScene As yW5Lib.clsScene
        Dim oTarScene As yW5Lib.clsScene
        Dim iSrc As Integer
        Dim iElement As Integer
        Dim iEleCount As Integer
        Dim oLVI As ListViewItem


        If MsgBox("This will combine the selected scenes, using the viewpoint from the first one and appending the title, descripion and content from the rest." & vbNewLine & _
                "Are you sure?", vbYesNo) = vbNo Then
            Exit Sub
        End If

        cScenes = New Collection

        For Each oLVI In ListScenes.SelectedItems
            cScenes.Add(oLVI.Tag)
            ' The lock check runs while IDs are collected, so a locked scene anywhere in the
            ' selection stops the merge before any scene is changed.
            If cProject.SceneByID(oLVI.Tag).Locked Then
                MsgBox("Merge cancelled. One or more of the selected scenes is locked. Please close all editor windows before trying again.")
                Exit Sub
            End If
        Next


        oRTF = New clsRTF(SJVars.clsShared.cLog)

        ' If nothing is selected, the method ends here after the user has confirmed.
        If cScenes.Count = 0 Then
            Exit Sub
        End If
        iSrc = cScenes(1)
        oTarScene = cProject.SceneByID(iSrc)

        For iElement = 2 To cScenes.Count

            iSrc = cScenes(iElement)

            oSrcScene = cProject.SceneByID(iSrc)

            For iEleCount = 1 To oSrcScene.CharCount
                oTarScene.AddCharByID(oSrcScene.CharID(iEleCount))
            Next

            For iEleCount = 1 To oSrcScene.LocationCount
                oTarScene.AddLocationByID(oSrcScene.LocationID(iEleCount))
            Next

            For iEleCount = 1 To oSrcScene.ItemCount
                oTarScene.AddItemByID(oSrcScene.ItemID(iEleCount))
            Next

            oTarScene.Notes &= vbNewLine & oSrcScene.Notes
            oTarScene.Title &= " " & oSrcScene.Title
            oTarScene.DescText &= vbNewLine & oSrcScene.DescText

            ' The shared clsRTF is reloaded with the target's current text on each pass, so each
            ' source's text is added after everything merged so far.
            oRTF.SetRTF(oTarScene.TextRTF)
            oRTF.AppendPlainText(vbNewLine)
            oRTF.AppendRTF(oSrcScene.TextRTF)
            oTarScene.TextRTF = oRTF.GetRTF

            oTarScene.Goal &= " " & oSrcScene.Goal
            oTarScene.Conflict &= " " & oSrcScene.Conflict
            oTarScene.Outcome &= " " & oSrcScene.Outcome

        Next

        ' Saves the changed target scene and then quick-saves the project file.
        oTarScene.TriggerSaveEvent()

        cProject.QuickSaveYW5(False)

        MsgBox("Scenes merged. After confirming the changes are okay you need to remove the excess scenes.")

    End Sub

    ''' <summary>
    ''' Shows the German HTML manual from the help folder under the application path. Any error
    ''' opening it is silently ignored.
    ''' </summary>
    Private Sub ManualGermanHTMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualGermanHTMLToolStripMenuItem.Click
        Try
            Dim sBookLoc As String
            sBookLoc = Path.Combine(App.Path, "help")
            sBookLoc = Path.Combine(sBookLoc, "index_ger.htm")
            SJVars.clsShared.cHelp.ShowHelp(sBookLoc)
        Catch e1 As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the selected chapters to one RTF file in a tagged form: "[ChID:id]", then for each
    ''' scene a "[ScID:id]" line, the scene's RTF and a "[/ScID]" line, and finally "[/ChID]". The
    ''' import handler below relies on these scene tags.
    ''' </summary>
    Private Sub ExportChapterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportChapterToolStripMenuItem.Click
        Dim oRTB As New RichTextBox
        Dim oChapter As yW5Lib.clsChapter
        Dim oScene As yW5Lib.clsScene
        Dim iChapterID As Integer
        Dim iSceneCount As Integer
        Dim oRTF As clsRTF
        Dim sFilename As String
        Dim oLVI As ListViewItem

        If ListChapters.SelectedItems.Count = 0 Then
            MsgBox("Select one or more chapters first")
            Exit Sub
        End If


        For Each oLVI In ListChapters.SelectedItems
            ' A fresh clsRTF per chapter holds only that chapter. Its RTF is then inserted into
            ' the shared RichTextBox oRTB, which gathers all chapters.
            oRTF = New clsRTF(SJVars.clsShared.cLog)
            iChapterID = oLVI.Tag
            oChapter = cProject.ChapterByID(iChapterID)

            oRTF.SetRTF("[ChID:" & oChapter.ID & "]")
            oRTF.AppendPlainText(vbNewLine)

            For iSceneCount = 1 To oChapter.SceneCount

                oScene = cProject.SceneByID(oChapter.SceneIDByIndex(iSceneCount))

                oRTF.AppendPlainText("[ScID:" & oScene.ID & "]" & vbNewLine)
                oRTF.AppendRTF(oScene.TextRTF & vbNewLine)
                oRTF.AppendPlainText("[/ScID]" & vbNewLine)

            Next

            oRTF.AppendPlainText("[/ChID]" & vbNewLine)

            oRTB.SelectedRtf = oRTF.GetRTF

            ' Moves the caret past the existing content so the next chapter's SelectedRtf lands
            ' after it instead of replacing it.
            oRTB.Select(0, 0)
            oRTB.SelectionStart = oRTB.Rtf.Length

        Next

        ' The last argument is the negation of the OverwriteExport setting, which defaults to
        ' False.
        sFilename = SJVars.clsShared.cFileSel.GetOutputFilename("Specify your export file", cProject.ExportFolder, "Exported Chapters.rtf", "*.rtf", Not SJVars.clsShared.cSettings.sGet("OverwriteExport", False))

        ' An empty filename means the user cancelled, and nothing is written. After writing, the
        ' folder of the file is opened.
        If sFilename <> "" Then
            SJVars.clsShared.cFile.WriteAsciiForced(sFilename, oRTB.Rtf)
            SJVars.clsShared.cFile.RunFile(SJVars.clsShared.cFile.PathOnly(sFilename))
        End If
    End Sub

    ''' <summary>
    ''' Reads an exported chapter file as ASCII and, for each [ScID:n] tag, replaces scene n's RTF
    ''' with the text between that tag and the next "[/ScID]", then saves the scene. An unknown ID
    ''' is reported and skipped. A non-numeric ID stops the import, but scenes already replaced keep
    ''' their new text.
    ''' </summary>
    Private Sub ImportChapterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportChapterToolStripMenuItem.Click
        Dim sImportFile As String

        If MsgBox("When importing proofed chapters, it's essential they were exported from the same project. Continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If


        sImportFile = SJVars.clsShared.cFileSel.AskForFilename("Select your chapter export file", cProject.ExportFolder, "*.rtf")

        If sImportFile <> "" Then
            Dim sImportRTF As String = ""
            SJVars.clsShared.cFile.ReadTextFile(sImportFile, sImportRTF, System.Text.Encoding.ASCII)

            Dim oRTF As clsRTF

            oRTF = New clsRTF(SJVars.clsShared.cLog)
            oRTF.SetRTF(sImportRTF)

            Dim iStart As Integer
            Dim iEnd As Integer
            Dim oScene As yW5Lib.clsScene
            Dim sCode As String
            Dim sParts() As String
            Dim sText As String
            Dim sSceneID As String

            Dim iSceneID As Integer


            iStart = oRTF.txtMain.Find("[ScID:")

            ' RichTextBox.Find returns -1 when the text is absent, so a file without scene tags is
            ' rejected before any scene is touched.
            If iStart <= 0 Then
                SJVars.clsShared.cLog.AddAction("Error in RTF file - no scene ids present. You can only import chapters created with 'Export Chapter', and they must be from the same project.", "", "")
                MsgBox("Error in RTF file - no scene ids present. You can only import chapters created with 'Export Chapter', and they must be from the same project.")
                Exit Sub
            End If

            Do While iStart > 0
                iEnd = oRTF.txtMain.Find("]", iStart, RichTextBoxFinds.None)

                oRTF.txtMain.Select(iStart, iEnd - iStart + 1)
                sCode = oRTF.txtMain.SelectedText

                ' For "[ScID:42]" the split gives "[ScID" and "42]", and removing the bracket
                ' leaves "42".
                sParts = Split(sCode, ":")

                If sParts.Length >= 2 Then
                    sSceneID = sParts(1)
                    sSceneID = Replace(sSceneID, ":", "")
                    sSceneID = Replace(sSceneID, "]", "")

                    If IsNumeric(sSceneID) Then

                        iSceneID = Val(sSceneID)

                        ' A scene counts as present only when SceneByID returns an object with an
                        ' ID above zero.
                        If cProject.SceneByID(iSceneID).ID > 0 Then

                            oScene = cProject.SceneByID(iSceneID)

                            ' The scene text runs from after the line break that follows the
                            ' tag's closing bracket up to, but not including, "[/ScID]". It is
                            ' taken as RTF so formatting made during proofreading is kept.
                            iStart = iEnd
                            iEnd = oRTF.txtMain.Find("[/ScID]", iStart, RichTextBoxFinds.None)

                            ' For example, with the tag's bracket at 10 and "[/ScID]" at 60, the
                            ' selection covers positions 12 to 59.
                            oRTF.txtMain.Select(iStart + 2, iEnd - iStart - 2)
                            sText = oRTF.txtMain.SelectedRtf

                            oScene.TextRTF = sText
                            oScene.TriggerSaveEvent()
                        Else
                            MsgBox("Unknown Scene ID in the import file - this can happen if you deleted a scene from your project, OR if the scene tags in the exported file were altered.")
                            SJVars.clsShared.cLog.AddAction("Error in RTF file - scene ID unknown", "", "")
                        End If
                    Else
                        MsgBox("Import cancelled - Scene ID was not a number in the import file")
                        SJVars.clsShared.cLog.AddAction("Error in RTF file - scene ID was not a number", "", "")
                        Exit Sub
                    End If

                End If

                ' The next search starts from the "[/ScID]" just used, or from the bracket of a
                ' skipped tag, so each tag is visited once. Find returns -1 when none remain,
                ' which ends the loop.
                iStart = oRTF.txtMain.Find("[ScID:", iEnd, RichTextBoxFinds.None)

            Loop
        End If

    End Sub
    Private Sub WhyIsThisSoftwareFreeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SJVars.clsShared.cWWW.VisitLorbetoComAu("WhyFree.html")
    End Sub
    ''' <summary>
    ''' Builds the caption from the project's title and author, or from the application title alone
    ''' for an empty project, then appends the registration state. It does nothing while no project
    ''' is loaded.
    ''' </summary>
    Private Sub UpdateWindowTitle()
        If cProject Is Nothing Then
            Exit Sub
        End If

        If cProject.IsEmpty Then
            Me.Text = App.Title & " (c) Lorbeto Software"
        Else
            Me.Text = cProject.Title & " by " & cProject.AuthorName & " - " & App.Title
        End If

        If Registered Then
            Me.Text = Me.Text & " (Registered Version)"
        Else
            Me.Text = Me.Text & " (Unregistered Version)"
        End If

    End Sub

    Private Sub tssWordcount_Click(sender As System.Object, e As System.EventArgs) Handles tssWordcount.Click

    End Sub

    Private Sub txtChapterDesc_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtChapterDesc.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the ebook export with progress reported to EbookProgress. It then hides the progress
    ''' bar, shows "Export Done" and pumps events so the status strip repaints at once.
    ''' </summary>
    Private Sub ToEbookToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ToEbookToolStripMenuItem.Click
        Dim cEx2EPub As clsExportToEbook

        cEx2EPub = New clsExportToEbook
        AddHandler cEx2EPub.Progress, AddressOf EbookProgress
        cEx2EPub.ExportToEbook(cProject, True, True, False)
        cEx2EPub = Nothing

        tssProgress.Visible = False
        tssPrintProgress.Text = "Export Done"
        cDelay.DoEvents()
    End Sub

    Private Sub DuplicateWordsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DuplicateWordsToolStripMenuItem.Click
        ' Restarts the search from the first scene. The pattern matches a word repeated after
        ' one space, e.g. "the the". Being case sensitive, "The the" is not matched.
        ResetFind()
        SearchString = "@Regex \b(\w+) \1\b"
        CaseSensitive = True

        Call FindNext()
    End Sub

    ''' <summary>
    ''' Passes the current project straight to the LaTeX exporter.
    ''' </summary>
    Private Sub tsbExportToLaTeX_Click(sender As System.Object, e As System.EventArgs) Handles tsbExportToLaTeX.Click
        Dim cLaTeX As clsExportToLaTeX

        cLaTeX = New clsExportToLaTeX
        cLaTeX.Export(cProject, True)

    End Sub

    ''' <summary>
    ''' The message lists Ctrl+Shift+X, E, S and B with their actions.
    ''' </summary>
    Private Sub KeyboardShortcutsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles KeyboardShortcutsToolStripMenuItem.Click
        MsgBox("Ctrl+Shift+X - Export to LaTeX" & vbNewLine & _
               "Ctrl+Shift+E - Edit current scene" & vbNewLine & _
               "Ctrl+Shift+S - Save project" & vbNewLine & _
               "Ctrl+Shift+B - Backup entire project")
    End Sub

    ''' <summary>
    ''' The export folder is opened only when Export returns True.
    ''' </summary>
    Private Sub ProjectNotesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ProjectNotesToolStripMenuItem.Click
        Dim cEN As clsExportNotes

        cEN = New clsExportNotes

        If cEN.Export(cProject) Then
            SJVars.clsShared.cFile.RunFile(cProject.ExportFolder)
        End If

    End Sub

    Private Sub LaTeXHelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LaTeXHelpToolStripMenuItem.Click
        ' Describes the <TEX> markers: the whole scene when it starts with '<TEX>', or blocks
        ' between <TEX and /TEX>.
        MsgBox("See Project Settings to customise LaTeX header." & vbNewLine & _
                "If the very first word in the scene is '<TEX>' (uppercase) then " & _
                "all text in the scene is exported as-is. " & _
                "In other words, you need to mark up the rest of the scene using LaTeX code." & vbNewLine & vbNewLine & _
                "You can also insert blocks of LaTeX code into ordinary scenes by enclosing each section " & _
                "between <TEX and /TEX> tags")

        MsgBox("Note that scenes starting with <html> are ignored by the LaTeX exporter.")
    End Sub

    Private Sub EbookHelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EbookHelpToolStripMenuItem.Click
        MsgBox("If the very first word in the scene is '<html>' (lowercase) then all text in the scene is exported as-is. In other words, you need to mark up the rest of the scene using valid HTML code.")
        MsgBox("Note that scenes starting with <TEX> and sections enclosed by <TEX and /TEX> are ignored by the ebook html exporter.")
    End Sub

    Private Sub LikeYWriterOnFacebookToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LikeYWriterOnFacebookToolStripMenuItem.Click
        SJVars.clsShared.cWWW.WebSiteVisit("http://www.facebook.com/exampleauthor")
    End Sub

    ''' <summary>
    ''' Copies the selected scenes to the clipboard as one text block: a &lt;FILENAME&gt; line
    ''' naming the project file, followed by the project's packaged form of those scenes. The
    ''' clipboard is cleared first, so stopping on a locked scene leaves it empty.
    ''' </summary>
    Private Sub ctxScenesToClipboard_Click(sender As System.Object, e As System.EventArgs) Handles ctxScenesToClipboard.Click
        Dim oLVI As ListViewItem
        Dim cScenes As Collection
        Dim oScene As yW5Lib.clsScene
        Dim iSceneID As Integer
        Dim sOut As String = ""

        cScenes = New Collection
        Clipboard.Clear()

        Try
            For Each oLVI In ListScenes.SelectedItems
                iSceneID = oLVI.Tag
                oScene = cProject.SceneByID(iSceneID)

                If oScene.Locked Then
                    MsgBox("Please close the editor window for this scene first.")
                    Exit Sub
                End If

                cScenes.Add(oScene.ID)
            Next

        Catch e1 As Exception
            SJVars.clsShared.cLog.AddAction(e1, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            sOut = "<FILENAME>" & cProject.FileWithPath & "</FILENAME>" & vbNewLine
            sOut &= cProject.PackageScenes(cScenes)
            Clipboard.SetText(sOut)
        Catch e2 As Exception
            SJVars.clsShared.cLog.AddAction(e2, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the chapters-and-scenes tab selected while no project, or an empty one, is loaded.
    ''' Switching back raises this event again, which then returns at the first check.
    ''' </summary>
    Private Sub TabControlMain_TabIndexChanged(sender As Object, e As System.EventArgs) Handles TabControlMain.SelectedIndexChanged

        If TabControlMain.SelectedTab.Equals(TabChapterScenes) Then
            Exit Sub
        End If

        If cProject Is Nothing Then
            TabControlMain.SelectedTab = TabChapterScenes
            Exit Sub
        End If

        If cProject.IsEmpty Then
            TabControlMain.SelectedTab = TabChapterScenes
        End If

    End Sub
End Class
End Namespace
