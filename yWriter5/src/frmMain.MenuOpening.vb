' Holds the main form's menu logic. Each DropDownOpening handler first disables every item in its
' drop-down through cMenuSubs.DisableDropdownItems, then re-enables only the items whose
' conditions hold. Those conditions come from cProject (IsEmpty, Saving, Loading and the chapter,
' scene, character, location and item counts) and from the current list selections. Other handlers
' do the following: toggle settings stored through cSettings, run print reports that send
' PrintProgress to the form while they run, rebuild the language template from a series of forms,
' and export the selected scenes into a trimmed copy of the project file. The goal, notes and
' description save buttons write the text boxes back to the scene given by DisplayedSceneID,
' unless colEditors already holds that scene.
Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.FileIO
Imports SpellChecker.Dictionary
Imports Spie = SpellChecker.IspellReader
Imports Wrdlst = SpellChecker.WordList

Imports SJVars.clsShared
Imports yW5Lib
Imports yWriter5.modVariables

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the print menu each time it opens: every item is disabled, then items are turned
    ''' back on one check at a time.
    ''' </summary>
    Private Sub mnuPrint_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuPrint.DropDownOpening

        ' Starting from all disabled means an item is usable only when a check below passes, so
        ' state left from an earlier opening or an earlier project does not carry over.
        cMenuSubs.DisableDropdownItems(mnuPrint)

        ' The one-day worksheet is enabled before the project check because its print call takes
        ' no project, so it stays available even with no project object.
        OneDayWritingWorksheetToolStripMenuItem.Enabled = True

        ' With no project object, only the worksheet item remains enabled.
        If cProject Is Nothing Then
            Exit Sub
        End If

        Try
            ' The daily target report needs a positive word target and both dates set, where
            ' Date.MinValue is treated as unset; a target of 0 skips the whole block and leaves
            ' the old tooltip in place.
            If cProject.WordTarget > 0 Then
                If cProject.WordTargetEndDate <> Date.MinValue AndAlso cProject.WordTargetStartDate <> Date.MinValue Then
                    mnuDailyWritingTargetToolStripMenuItem.Enabled = True
                    mnuDailyWritingTargetToolStripMenuItem.ToolTipText = ""
                Else
                    ' When either date check fails, the item stays disabled and its tooltip
                    ' tells the user where to set it up.
                    mnuDailyWritingTargetToolStripMenuItem.ToolTipText = _
                        "Please click Tools - Daily Word Target to set up this item."
                End If
            End If

            ' Synopsis and report width need at least one chapter, and the work schedule also
            ' needs a scene; for example, 3 chapters and 0 scenes enables the first two but not
            ' the schedule.
            If cProject.ChapterCount > 0 Then
                SynopsisToolStripMenuItem.Enabled = True
                SetReportWidthToolStripMenuItem.Enabled = True

                If cProject.SceneCount > 0 Then
                    mnuPrintWorkSched.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' An exception is logged with the method name, and the menu keeps whatever items were
            ' enabled before the failure.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Flips the check mark by hand and stores the resulting state under
    ''' LoadPreviousProjectOnStartup, so the menu check and the saved setting stay equal.
    ''' </summary>
    Private Sub LoadPreviousProjectOnStartupToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                                    ByVal e As System.EventArgs) _
        Handles LoadPreviousProjectOnStartupToolStripMenuItem.Click
        If LoadPreviousProjectOnStartupToolStripMenuItem.Checked Then
            LoadPreviousProjectOnStartupToolStripMenuItem.Checked = False
        Else
            LoadPreviousProjectOnStartupToolStripMenuItem.Checked = True
        End If

        cSettings.sSet("LoadPreviousProjectOnStartup", LoadPreviousProjectOnStartupToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Same toggle pattern as above, but the value is stored under the key AlwaysFullBackup, which
    ''' does not match the menu item's name; searches for the setting must use that key.
    ''' </summary>
    Private Sub DailyBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles DailyBackupToolStripMenuItem.Click
        If DailyBackupToolStripMenuItem.Checked Then
            DailyBackupToolStripMenuItem.Checked = False
        Else
            DailyBackupToolStripMenuItem.Checked = True
        End If

        cSettings.sSet("AlwaysFullBackup", DailyBackupToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Hides the detached scene list and drops the form's reference to it, so later Is Nothing
    ''' checks treat it as closed; when none is open the call does nothing.
    ''' </summary>
    Private Sub CloseSceneListIfOpen()
        If ExternalSceneList Is Nothing Then
            Exit Sub
        End If

        ExternalSceneList.Hide()
        ExternalSceneList = Nothing
    End Sub

    Private Sub ExportSelectedChaptersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnuExportSelectedChapters.Click

    End Sub

    ''' <summary>
    ''' Enables chapter commands from the chapter selection, the chapter list contents and whether a
    ''' project is open.
    ''' </summary>
    Private Sub mnuChapters_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuChapters.DropDownOpening

        cMenuSubs.DisableDropdownItems(mnuChapters)

        ' Books and parts is hidden on every opening; the Enabled assignment further down has no
        ' visible effect while Visible is False.
        SetupBooksAndPartsToolStripMenuItem.Visible = False

        Dim curChapterID As Integer

        curChapterID = SelectedChapterID

        ' A positive chapter ID enables every single-chapter command, including export, import,
        ' edit, removal and the marking commands.
        If curChapterID > 0 Then
            tsmExportSingleChapter.Enabled = True
            ExportChapterToolStripMenuItem.Enabled = True
            ImportChapterToolStripMenuItem.Enabled = True
            mnuEditChapter.Enabled = True
            ToggleChapterOtherToolStripMenuItem.Enabled = True
            mnuMarkChaptersUnused.Enabled = True
            mnuMarkEndBeginning.Enabled = True
            mnuMarkEndMiddle.Enabled = True
            mnuRemoveChapter.Enabled = True
            mnuPrintChapterNotes.Enabled = True
            mnuPrintSelectedChapters.Enabled = True
        End If

        ' Combining needs at least two selected chapters; one selection is not enough.
        If ListChapters.SelectedItems.Count > 1 Then
            CombineSelectedChaptersToolStripMenuItem.Enabled = True
        End If

        ' Reports and renumbering depend on the list holding any chapters, selected or not.
        If ListChapters.Items.Count > 0 Then
            tsmChapterReportsToolStripMenuItem.Enabled = True
            mnuRenumber.Enabled = True
        End If

        ' Creating chapters depends only on an open project, so a project with no chapters can
        ' still add its first one.
        If Not cProject.IsEmpty Then
            mnuChapterNew.Enabled = True
            mnuChapterMultiNew.Enabled = True
            SetupBooksAndPartsToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub mnuScene_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScene.Click

    End Sub

    ''' <summary>
    ''' Search is all or nothing: an empty chapter list disables the whole drop-down, and any
    ''' chapter enables all of it. This runs on DropDownOpened, after the drop-down is shown, unlike
    ''' the other menus.
    ''' </summary>
    Private Sub mnuSearch_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuSearch.DropDownOpened
        If ListChapters.Items.Count = 0 Then
            cMenuSubs.DisableDropdownItems(mnuSearch)
        Else
            cMenuSubs.EnableDropdownItems(mnuSearch)
        End If
    End Sub

    Private Sub mnuChapters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuChapters.Click

    End Sub

    Private Sub mnuChar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuChar.Click

    End Sub

    ''' <summary>
    ''' Character commands are nested under an open project, then gated by scene, chapter and
    ''' character counts and by the selected scene.
    ''' </summary>
    Private Sub mnuChar_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuChar.DropDownOpening

        cMenuSubs.DisableDropdownItems(mnuChar)

        If Not cProject.IsEmpty Then
            mnuEditChar.Enabled = True
            AddNewCharToolStripMenuItem.Enabled = True

            If cProject.SceneCount > 0 Then
                mnuWordsPerCharacter.Enabled = True
                mnuScenesPerCharacter.Enabled = True
                PrintScenesPerCharacterToolStripMenuItem.Enabled = True
            End If

            If cProject.ChapterCount > 0 Then
                mnuPrintChapterNotes.Enabled = True
            End If

            ' Character reports, printing and auto-add to scenes need at least one character to
            ' work on.
            If cProject.CharCount > 0 Then
                tsmCharReportsToolStripMenuItem.Enabled = True
                mnuPrintChar.Enabled = True
                AutomaticallyAddCharactersToScenesToolStripMenuItem.Enabled = True
                PrintCharactersPerTagToolStripMenuItem.Enabled = True
            End If


            ' Adding a character to a scene needs a selected scene, marked by a positive
            ' mvarSelectedSceneID.
            If mvarSelectedSceneID > 0 Then
                mnuAddCharToScene.Enabled = True
            End If
        End If
    End Sub

    Private Sub mnuLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuLocations.Click

    End Sub

    ''' <summary>
    ''' Uses the same pattern as the character menu: adding is allowed in any open project, reports
    ''' need a location, and adding to a scene needs a selected scene.
    ''' </summary>
    Private Sub mnuLocations_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuLocations.DropDownOpening

        cMenuSubs.DisableDropdownItems(mnuLocations)

        If Not cProject.IsEmpty Then
            AddNewLocToolStripMenuItem.Enabled = True
            mnuAddLocation.Enabled = True

            If cProject.LocationCount > 0 Then
                tsmLocReportsToolStripMenuItem.Enabled = True
                mnuPrintLocationList.Enabled = True
                PrintScenesPerLocationToolStripMenuItem.Enabled = True
                AutomaticallyAddLocationsToScenesToolStripMenuItem.Enabled = True
                PrintLocationsPerTagToolStripMenuItem.Enabled = True
            End If

            If mvarSelectedSceneID > 0 Then
                mnuAddLocToCurrentScene.Enabled = True
            End If
        End If
    End Sub

    Private Sub mnuItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuItems.Click

    End Sub

    ''' <summary>
    ''' Uses the same pattern for items: adding is allowed in any open project, reports and auto-add
    ''' need an item, and adding to the current scene needs a selected scene.
    ''' </summary>
    Private Sub mnuItems_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuItems.DropDownOpening

        cMenuSubs.DisableDropdownItems(mnuItems)

        If Not cProject.IsEmpty Then
            mnuAddItem.Enabled = True
            AddNewItemToolStripMenuItem.Enabled = True


            If cProject.ItemCount > 0 Then
                tsmItemReportsToolStripMenuItem.Enabled = True
                mnuPrintItemList.Enabled = True
                PrintScenesPerItemToolStripMenuItem.Enabled = True
                AutomaticallyAddItemsToScenesToolStripMenuItem.Enabled = True
                PrintItemsPerTagToolStripMenuItem.Enabled = True
            End If

            If mvarSelectedSceneID > 0 Then
                mnuAddItemToCurrentScene.Enabled = True
            End If
        End If
    End Sub

    Private Sub mnuProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuProject.Click

    End Sub

    ''' <summary>
    ''' Project commands stay fully disabled while a save or load is under way, so none of them can
    ''' start during that operation.
    ''' </summary>
    Private Sub mnuProject_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuProject.DropDownOpening
        cMenuSubs.DisableDropdownItems(mnuProject)

        If cProject.Saving Then Exit Sub
        If cProject.Loading Then Exit Sub

        ' These commands need no loaded project and are enabled whenever no save or load is
        ' running.
        mnuNewProj.Enabled = True
        mnuProjectGen.Enabled = True
        mnuLoadProj.Enabled = True
        mnuOpenRecent.Enabled = True
        mnuConfirmExit.Enabled = True
        LoadPreviousProjectOnStartupToolStripMenuItem.Enabled = True
        ImportFileToolStripMenuItem.Enabled = True

        ' File and export commands that act on project data need a non-empty project.
        If Not cProject.IsEmpty Then
            ToEbookToolStripMenuItem.Enabled = True
            OpenProjectFolderToolStripMenuItem.Enabled = True
            ImportDataToolStripMenuItem.Enabled = True
            mnuSaveAs.Enabled = True
            mnuExportProj.Enabled = True
            mnuSaveProj.Enabled = True
            mnuCloseProject.Enabled = True
            tsbExportToLaTeX.Enabled = True
            mnuSettings.Enabled = True
            mnuExportData.Enabled = True
            mnuPrintProject.Enabled = True
            ApplyOutlineToolStripMenuItem.Enabled = True

            ' Exporting selections also needs at least one selected chapter or scene in the
            ' matching list.
            If ListChapters.SelectedItems.Count > 0 Then
                mnuExportSelectedChapters.Enabled = True
            End If

            If ListScenes.SelectedItems.Count > 0 Then
                ExportSelectedScenesToolStripMenuItem.Enabled = True
            End If

        End If
    End Sub

    Private Sub mnuTools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuTools.Click

    End Sub

    ''' <summary>
    ''' Tools menu: general tools are always enabled, and project tools depend on content.
    ''' </summary>
    Private Sub mnuTools_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        mnuTools.DropDownOpening

        cMenuSubs.DisableDropdownItems(mnuTools)

        ' The scene grid is shown only when cSubs.InIDE is True; outside that case it is hidden
        ' even if it is enabled further down.
        mnuSceneGrid.Visible = False

        If cSubs.InIDE Then
            mnuSceneGrid.Visible = True
        End If

        mnuDebugMenu.Enabled = True
        mnuUIFont.Enabled = True
        mnuUIFontSize.Enabled = True
        mnuCheckVersion.Enabled = True
        CheckForBETAVersionToolStripMenuItem.Enabled = True
        GlobalVariablesToolStripMenuItem.Enabled = True
        ' The storyboard tooltip is set on every opening and cleared only when the storyboard
        ' becomes usable, so the hint shows whenever its needs are not met.
        mnuStoryboard.ToolTipText = "Your project must contain at least one scene and one character"

        ' An empty project leaves only the general tools enabled.
        If cProject.IsEmpty Then
            mnuCreateDebug.Enabled = False
            Exit Sub
        End If

        tsmDailyLog.Enabled = True
        mnuBackupMenu.Enabled = True
        mnuCreateDebug.Enabled = True

        ' When EnableCollab is False, collaboration and its separator are hidden; otherwise the
        ' item is enabled only for a project marked Collab.
        If EnableCollab = False Then
            CollaborationToolStripMenuItem.Visible = False
            sepCollab.Visible = False
        Else
            If cProject.Collab Then
                CollaborationToolStripMenuItem.Enabled = True
            End If
        End If


        ProjectVariablesToolStripMenuItem.Enabled = True

        ' Word count, chart, scene list, grid and word usage need at least one scene. The
        ' storyboard also needs a character, which matches the tooltip set above.
        If cProject.SceneCount > 0 Then
            ForceWordcountToolStripMenuItem.Enabled = True
            mnuChart.Enabled = True
            mnuSceneList.Enabled = True
            mnuSceneGrid.Enabled = True
            mnuWordUsageCount.Enabled = True

            If cProject.CharCount > 0 Then
                mnuStoryboard.Enabled = True
                mnuStoryboard.ToolTipText = ""
            End If
        End If

        ' The word target needs at least one chapter.
        If cProject.ChapterCount > 0 Then
            mnuWordTarget.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Refills the three all-records lists from cProject. An exception in one fill is logged and
    ''' skips the fills after it.
    ''' </summary>
    Private Sub FillCharItemLocLists()
        Try
            cFill.FillAllCharList(cProject, ListCharAll, False)
            cFill.FillAllItems(cProject, ListItemsAll)
            cFill.FillAllLocations(cProject, ListLocAll)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub MainMenu1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MainMenu1.ItemClicked

    End Sub

    ''' <summary>
    ''' The progress handler is attached only for this call. An exception skips RemoveHandler, but
    ''' rc is a new local instance on every click, so handlers do not build up.
    ''' </summary>
    Private Sub mnuPrintChapterNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        mnuPrintChapterNotes.Click
        ' Print chapter notes
        Dim rc As clsPrintChapterNotes

        Try
            rc = New clsPrintChapterNotes
            ' Do the actual printing
            AddHandler rc.PrintProgress, AddressOf PrintProgress
            rc.PrintChapterNotes(cProject)
            RemoveHandler rc.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub ListCharUsed_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        ListCharUsed.SelectedIndexChanged

    End Sub

    Private Sub TabControlScene_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TabControlScene.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Reachable only when the print menu enabled it, which requires a positive word target and
    ''' both dates set.
    ''' </summary>
    Private Sub DailyWritingTargetToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                          ByVal e As System.EventArgs) _
        Handles mnuDailyWritingTargetToolStripMenuItem.Click

        ' Print daily writing target
        Dim rc As clsPrintDailyWritingTarget

        Try
            rc = New clsPrintDailyWritingTarget

            AddHandler rc.PrintProgress, AddressOf PrintProgress

            rc.PrintDailyWritingTarget(cProject)

            RemoveHandler rc.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other reports, the worksheet print takes no project argument.
    ''' </summary>
    Private Sub OneDayWritingWorksheetToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                              ByVal e As System.EventArgs) _
        Handles OneDayWritingWorksheetToolStripMenuItem.Click
        ' Print one day work sheet
        Dim rc As clsPrintOneDayWorksheet

        Try
            rc = New clsPrintOneDayWorksheet

            AddHandler rc.PrintProgress, AddressOf PrintProgress

            rc.PrintOneDayWorksheet()

            RemoveHandler rc.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Writes the template, then passes the Languages folder to cFile.RunFile so the user sees the
    ''' result.
    ''' </summary>
    Private Sub CreateTemplatetxtFileToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                             ByVal e As System.EventArgs) _
        Handles CreateTemplatetxtFileToolStripMenuItem.Click
        CreateLanguageTemplateFile()

        cFile.RunFile(cLang.LanguagesFolder)
    End Sub

    ''' <summary>
    ''' The template is rebuilt before ForceConformLanguageFiles runs, so conforming works against
    ''' the forms' current text.
    ''' </summary>
    Private Sub RewriteAllLanguageFilesToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                               ByVal e As System.EventArgs) _
        Handles RewriteAllLanguageFilesToolStripMenuItem.Click
        CreateLanguageTemplateFile()

        ' Call the routine to force the forms into the language files
        cLang.ForceConformLanguageFiles()

        cFile.RunFile(cLang.LanguagesFolder)
    End Sub

    ''' <summary>
    ''' Builds the language template file from the main form and a fixed list of other forms, all
    ''' written to Template.txt.
    ''' </summary>
    Private Sub CreateLanguageTemplateFile()
        ' Re-write the template file from the forms
        Dim sFilename As String
        Try
            ' The template goes in the data folder's Languages folder, which the menu opens.
            sFilename = Path.Combine(cLang.LanguagesFolder, "Template.txt")

            ' Only the main form passes True; every later form passes False into the same file, so
            ' this call must stay first.
            cLang.FormToTemplateFile(Me, sFilename, True)
            ' Each form is built here only to be passed to FormToTemplateFile. The arguments such
            ' as "1", 0 and eRecord.eCharacter just satisfy the constructors.
            cLang.FormToTemplateFile(New frmBackupViewer(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmChart(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmEditChapter(cProject, "1"), sFilename, False)
            cLang.FormToTemplateFile(New frmEditCharacter(), sFilename, False)
            cLang.FormToTemplateFile(New frmEditItem(), sFilename, False)
            cLang.FormToTemplateFile(New frmEditLocation(), sFilename, False)
            cLang.FormToTemplateFile(New frmEditor(cProject, 0), sFilename, False)
            cLang.FormToTemplateFile(New frmEditorSettings(), sFilename, False)
            cLang.FormToTemplateFile(New frmFillList(), sFilename, False)
            cLang.FormToTemplateFile(New frmGlobalReplace(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmHighlightColours(), sFilename, False)
            cLang.FormToTemplateFile(New frmImportWIP(), sFilename, False)
            cLang.FormToTemplateFile(New frmList(cProject, eRecord.eCharacter), sFilename, False)
            cLang.FormToTemplateFile(New frmStoryBoard(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmPickChapters(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmPickFont("", ""), sFilename, False)
            cLang.FormToTemplateFile(New frmProblemWords(), sFilename, False)
            cLang.FormToTemplateFile(New frmProjectWizard(), sFilename, False)
            cLang.FormToTemplateFile(New frmProjectSettings(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmSceneList(cProject), sFilename, False)
            cLang.FormToTemplateFile(New frmWordCount(), sFilename, False)
            cLang.FormToTemplateFile(New frmWordTarget(cProject), sFilename, False)

            ' Adds the shared library's forms last, using the form's settings, log and date
            ' helpers.
            cLang.SpacejockFormsToTemplate(cSettings, cLog, cDateSubs, sFilename)

        Catch ex As Exception
            ' A failure on any form is logged and stops the remaining forms, so the template may
            ' be left partly written.
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Exports the selected scenes by loading the saved project from disk into tempP, pointing
    ''' tempP at a new file, removing all chapters, the unselected scenes and any unreferenced
    ''' characters, locations and items, then saving the trimmed copy.
    ''' </summary>
    Private Sub ExportSelectedScenesToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                            ByVal e As System.EventArgs) _
        Handles ExportSelectedScenesToolStripMenuItem.Click
        ' Export the selected scenes to a new file in the export folder
        ' of the project.

        Dim tName() As String
        Dim tempP As clsProject, tempS As clsScene, lvItm As ListViewItem, i As Integer, ctrScene As Integer
        Dim colScenes As Collection, colCharacters As Collection, tCharID As String
        Dim colLocations As Collection, colItems As Collection, selScenes() As String, exportedScenesFilename As String
        Dim msg As String, newDir As String
        Dim ctrChar As Integer, ctrLoc As Integer, ctrItem As Integer
        Dim tItemID As String, tLocID As String

        ' Stops when EditorWindowsOpenWarning returns True, so open editor windows block the
        ' export.
        If EditorWindowsOpenWarning() Then
            Exit Sub
        End If

        ' Make sure the project is saved
        SaveProject(False)

        ' The save just above matters because tempP is loaded from cProject.FileWithPath on disk,
        ' so unsaved changes would be missing from the export.
        tempP = New clsProject

        ' Create the export folder (if required)
        newDir = cProject.ExportFolder
        ' Creates the project's export folder when it does not exist.
        cFile.MkMissingDir(newDir)

        ' Create the file name
        Randomize(Now.ToOADate)
        ' The first number not already used in the export folder is taken, and Format pads it to
        ' at least three digits, for example "ExportedScenes_042.ywc5".
        Dim fileNum As Integer = 0
        ' The loop tries a name before testing it, so numbering starts at 0; if _000 and _001
        ' exist, _002 is used.
        Do
            exportedScenesFilename = Path.Combine(newDir, "ExportedScenes_" & Format(fileNum, "000") & ".ywc5")
            fileNum += 1
        Loop While File.Exists(exportedScenesFilename)

        ' Add the scenes to a collection
        colScenes = New Collection

        ' All four collections are keyed by ID, so Contains can test membership and duplicate keys
        ' are never added.
        colCharacters = New Collection
        colLocations = New Collection
        colItems = New Collection

        tCharID = ""
        For Each lvItm In ListScenes.SelectedItems
            ' Each selected row's Tag is both the value and the key, so colScenes.Contains(.ID)
            ' below finds the scenes to keep.
            colScenes.Add(lvItm.Tag, lvItm.Tag)
        Next

        ' Load a copy of the file into tempP
        If tempP.Load(cProject.FileWithPath, True) Then
            ' Set the filename
            tempP.FileWithPath = exportedScenesFilename

            ' Save a copy of the project under the new filename
            tempP.QuickSaveYWCompacted5()

            ' Delete the chapters
            For i = tempP.ChapterCount To 1 Step -1
                ' Chapters are removed from the last index down, so each removal leaves the lower
                ' indexes still to be visited unchanged; scenes are filtered separately below.
                tempP.RemoveChapterOnlyByID(tempP.Chapters.ByIndex(i).ID)
            Next

            ' Delete the scenes that weren't selected
            ctrScene = tempP.SceneCount

            ' Counting down keeps indexes stable: with 5 scenes, removing scene 3 leaves scenes 1
            ' and 2 at their places.
            For i = ctrScene To 1 Step -1
                'Note: Goes downwards
                With tempP.Scenes.SceneByIndex(i)
                    If Not colScenes.Contains(.ID) Then
                        ' Scene is not required so remove it
                        tempP.RemoveSceneByID(.ID)
                    End If
                End With
            Next

            'Now collect the characters, locations and items used - Can use collection to stop double ups
            For Each tempS In tempP.Scenes
                'Characters
                For ctrChar = 1 To tempS.CharCount
                    ' Only the kept scenes are scanned, so the collections end up holding exactly
                    ' the IDs those scenes use. The Contains check avoids the exception
                    ' Collection.Add throws on a repeated key.
                    tCharID = tempS.CharIDByIndex(ctrChar)
                    If Not colCharacters.Contains(tCharID) Then
                        colCharacters.Add(tCharID, tCharID)
                    End If
                Next

                'Locations
                For ctrLoc = 1 To tempS.LocationCount
                    tLocID = tempS.LocationIDByIndex(ctrLoc)
                    If Not colLocations.Contains(tLocID) Then
                        colLocations.Add(tLocID, tLocID)
                    End If
                Next

                'Items
                For ctrItem = 1 To tempS.ItemCount
                    tItemID = tempS.ItemIDByIndex(ctrItem)
                    If Not colItems.Contains(tItemID) Then
                        colItems.Add(tItemID, tItemID)
                    End If
                Next
            Next

            'Now delete the unwanted characters, locations and items

            'Characters
            'Note: Goes downwards
            For i = tempP.CharCount To 1 Step -1
                ' Removes each character that no kept scene uses, counting down for the same index
                ' reason as the scenes.
                With tempP.Chars.CharByIndex(i)
                    If Not colCharacters.Contains(.ID) Then
                        ' Character is not required so remove it
                        tempP.RemoveCharByID(.ID)
                    End If
                End With
            Next

            'Locations
            'Note: Goes downwards
            For i = tempP.LocationCount To 1 Step -1
                ' Removes each location that no kept scene uses, counting down for the same
                ' reason.
                With tempP.Locations.LocationByIndex(i)
                    If Not colLocations.Contains(.ID) Then
                        ' Location is not required so remove it
                        tempP.RemoveLocationByID(.ID)
                    End If
                End With
            Next

            'Items
            'Note: Goes downwards
            For i = tempP.ItemCount To 1 Step -1
                ' Removes each item that no kept scene uses, counting down for the same reason.
                With tempP.Items.ItemByIndex(i)
                    If Not colItems.Contains(.ID) Then
                        ' Item is not required so remove it
                        tempP.RemoveItemByID(.ID)
                    End If
                End With
            Next

            ' Word logs are cleared before the final save, so the export file carries none of
            ' them.
            tempP.ClearWordLogs()

            ' Save the new project
            tempP.QuickSaveYWCompacted5()

            ' Both settings are set to the open project's path, not to the export file.
            cSettings.sSet("LastProjectFile", cProject.FileWithPath)
            cSettings.sSet("LastProjectLoaded", cProject.FileWithPath)

            ' Tell the user where the exported scenes are
            msg = "Your exported scenes are contained in this file: @1@" & _
                  "You can now import this file into another project."
            ' The @1@ marker in the message is filled with the export file name and a line break.
            cLang.TransMsgBox(msg, MsgBoxStyle.OkOnly, "", exportedScenesFilename & vbCrLf)
        End If

        tempP = Nothing
    End Sub


    ''' <summary>
    ''' Each row's Tag holds its scene ID; UpdateListItemFromScene refreshes that row from the
    ''' scene's current data.
    ''' </summary>
    Private Sub RefreshSceneList()
        Dim i As Integer, lvItm As ListViewItem

        For Each lvItm In ListScenes.Items
            i = lvItm.Tag
            UpdateListItemFromScene(lvItm, i)
        Next lvItm

    End Sub

    ''' <summary>
    ''' Writes the goal, conflict and outcome boxes to the displayed scene and saves it, but only
    ''' when no editor window in colEditors has the same scene ID.
    ''' </summary>
    Private Sub cmdSaveGoals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cmdSaveGoals.Click
        ' Save the scene goals
        Dim i As Integer, tempS As clsScene

        If DisplayedSceneID > 0 Then
            i = DisplayedSceneID
            ' The scene is skipped when an editor is open, so the main screen and that window do
            ' not both write it.
            If colEditors.Contains(i) Then
                ' We are already editing this scene
                cLang.TransMsgBox("This scene is already being edited. Cannot save changes.")
            Else
                tempS = cProject.SceneByID(i)
                ' A scene ID with no matching scene is ignored.
                If tempS IsNot Nothing Then

                    With tempS
                        .Goal = txtGoal.Text
                        .Conflict = txtConflict.Text
                        .Outcome = txtOutcome.Text

                        .Save()
                    End With
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guards as the goals save: a displayed scene, no open editor for it, and an
    ''' existing scene. Only Notes is written.
    ''' </summary>
    Private Sub cmdSaveSceneNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cmdSaveSceneNotes.Click
        Dim i As Integer, tempS As clsScene

        If DisplayedSceneID > 0 Then
            i = DisplayedSceneID
            If colEditors.Contains(i) Then
                ' We are already editing this scene
                cLang.TransMsgBox("This scene is already being edited. Cannot save changes.")
            Else
                tempS = cProject.SceneByID(i)
                If tempS IsNot Nothing Then
                    tempS.Notes = txtSceneNotes.Text
                    tempS.Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guards again, and only DescText is written.
    ''' </summary>
    Private Sub cmdSaveSceneDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        cmdSaveSceneDesc.Click
        Dim i As Integer, tempS As clsScene

        If DisplayedSceneID > 0 Then
            i = DisplayedSceneID
            If colEditors.Contains(i) Then
                ' We are already editing this scene
                cLang.TransMsgBox("This scene is already being edited. Cannot save changes.")
            Else
                tempS = cProject.SceneByID(i)
                If tempS IsNot Nothing Then

                    tempS.DescText = txtDesc.Text
                    tempS.Save()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when the scene list is empty, even if mvarDisplayedSceneID still holds an old ID,
    ''' so the save buttons then do nothing.
    ''' </summary>
    Private Function DisplayedSceneID() As Integer
        If ListScenes.Items.Count = 0 Then
            Return 0
        End If

        Return mvarDisplayedSceneID
    End Function

    Private Sub tabSceneNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabSceneNotes.Click

    End Sub

    ''' <summary>
    ''' Makes all six scene text boxes read-only and disables the three save buttons;
    ''' EnableMainScreenSceneEdits below is its exact reverse, so a new field must be added to both.
    ''' </summary>
    Private Sub LockMainScreenSceneEdits()
        txtGoal.ReadOnly = True
        txtConflict.ReadOnly = True
        txtOutcome.ReadOnly = True
        txtSceneNotes.ReadOnly = True
        txtDesc.ReadOnly = True
        txtSceneTitle.ReadOnly = True

        cmdSaveGoals.Enabled = False
        cmdSaveSceneDesc.Enabled = False
        cmdSaveSceneNotes.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses LockMainScreenSceneEdits field for field, so the two methods must list the same
    ''' controls.
    ''' </summary>
    Private Sub EnableMainScreenSceneEdits()
        txtGoal.ReadOnly = False
        txtConflict.ReadOnly = False
        txtOutcome.ReadOnly = False
        txtSceneNotes.ReadOnly = False
        txtDesc.ReadOnly = False
        txtSceneTitle.ReadOnly = False

        cmdSaveGoals.Enabled = True
        cmdSaveSceneDesc.Enabled = True
        cmdSaveSceneNotes.Enabled = True
    End Sub

    Private Sub mnuLocalise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocalise.Click

    End Sub

End Class
End Namespace
