' Handles the main window's menu commands for printing reports, creating, loading and saving
' projects, removing and renumbering chapters, scene fonts and status, and a few timers and editor
' events. Each print handler builds a printer object, attaches the shared PrintProgress handler
' while it prints and detaches it afterwards. Loading and saving both work on the shared cProject
' object. LoadProject closes the current project first, then rebuilds the collaboration object,
' restarts collaboration polling when needed and decides whether a backup is due. Many handlers
' catch exceptions and record them in the shared log instead of letting them reach the user.
Imports System.IO
Imports Lorbeto
Imports SJVars
Imports SJVars.clsShared
Imports yW5Lib
Imports TalbeFen

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept between clicks so the storyboard menu can reuse one window; it is Nothing until the
    ''' storyboard is first opened.
    ''' </summary>
    Private WithEvents Storyboard As frmStoryBoard


#Region "Printing menu Events"

    Sub mnuPrintLocationList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintLocationList.Click
        Try
            Dim PrintLocationList As New clsPrintLocationList
            ' PrintProgress receives the printer's progress events only between this AddHandler
            ' and the RemoveHandler after the print call; the other print handlers follow the same
            ' attach, print, detach pattern.
            AddHandler PrintLocationList.PrintProgress, AddressOf PrintProgress
            PrintLocationList.PrintLocationList(cProject)
            RemoveHandler PrintLocationList.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Sub mnuPrintScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintScene.Click
        Try
            Dim PrintScene As New clsPrintScene
            Dim item As ListViewItem
            Dim id As Integer

            AddHandler PrintScene.PrintProgress, AddressOf PrintProgress
            ' Each selected row's Tag holds a scene ID, and all selected IDs are queued so that
            ' one PrintScenes call prints them together.
            For Each item In ListScenes.SelectedItems
                id = CInt(item.Tag)
                PrintScene.AddID(id)
            Next
            ' Nothing is printed when no scenes are selected.
            If ListScenes.SelectedItems.Count > 0 Then
                PrintScene.PrintScenes(cProject, False)
            End If
            RemoveHandler PrintScene.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Sub mnuPrintSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintSummary.Click
        Try
            Dim PrintSummary As New clsPrintSummary
            AddHandler PrintSummary.PrintProgress, AddressOf PrintProgress
            PrintSummary.PrintSummary(cProject)
            RemoveHandler PrintSummary.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all five status menu items. The clicked item arrives as eventSender, and
    ''' its Tag supplies the status number passed to PrintWorkSchedule.
    ''' </summary>
    Sub mnuPrintOnStatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintOnStatus0.Click, mnuPrintOnStatus1.Click, mnuPrintOnStatus2.Click, mnuPrintOnStatus3.Click, mnuPrintOnStatus4.Click
        Try
            Dim mnuitem As ToolStripMenuItem
            Dim CurrentStatus As Integer
            ' The implicit conversion from Object relies on the sender being a ToolStripMenuItem;
            ' any other sender type throws, and the exception is logged.
            mnuitem = eventSender
            CurrentStatus = mnuitem.Tag
            Dim PrintWorkSchedule As New clsPrintWorkSchedule
            AddHandler PrintWorkSchedule.PrintProgress, AddressOf PrintProgress
            PrintWorkSchedule.PrintWorkSchedule(cProject, CurrentStatus)
            RemoveHandler PrintWorkSchedule.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Sub mnuPrintSynopsis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintSynopsis.Click
        ' No progress handler is attached for the synopsis printer, so PrintProgress gets no
        ' events while it prints.
        Dim PrintSynopsis As New clsPrintBriefSynopsis
        PrintSynopsis.PrintSynopsis(cProject)
        PrintSynopsis = Nothing
    End Sub

    Sub mnuProjectGen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProjectGen.Click
        'generate a project automatically
        Try
            ' Pending actions are written to the log both before the wizard starts and after it
            ' ends, bracketing the wizard's own log events.
            SJVars.clsShared.cLog.WriteActionsToLog()
            ' SaveAndContinue asks the user to confirm and saves the current project first; a
            ' False result leaves everything as it was.
            If SaveAndContinue("Are you sure you want to create a new project? (If you proceed, your current project will be saved first.)") Then
                SJVars.clsShared.cLog.LogEvent("Running New Project Wizard", False)
                Dim cForm As New frmProjectWizard
                cForm.ShowDialog()
                If Not cForm.Cancelled Then
                    SJVars.clsShared.cLog.LogEvent("Project wizard completed", False)
                    ' The old project is closed only after the wizard finishes without cancelling,
                    ' so cancelling keeps the current project open. If closing fails, no new
                    ' project is created.
                    If CloseProject() Then
                        SJVars.clsShared.cLog.LogEvent("Project closed", False)
                        Dim strFile As String
                        ' The file name is built from the project title plus .yw5, inside the
                        ' folder chosen in the wizard. For example, folder C:\Books with title
                        ' Novel gives C:\Books\Novel.yw5, provided CleanString leaves the title
                        ' unchanged.
                        strFile = cForm.txtProjTitle.Text
                        SJVars.clsShared.cFile.CleanString(strFile)
                        strFile = Path.Combine(cForm.txtProjectpath.Text, strFile & ".yw5")
                        SJVars.clsShared.cLog.LogEvent("Attempting to create project " & strFile, False)
                        ' The existence test uses the folder joined with a *.yw5 pattern, so it
                        ' looks for any project file in that folder rather than only the exact
                        ' target name.
                        If (SJVars.clsShared.cFile.FileExists(Path.Combine(SJVars.clsShared.cFile.PathOnly(strFile), "*.yw5"))) Then
                            SJVars.clsShared.cLog.LogEvent("User tried to re-use an existing project folder. New Project Wizard cancelled.", False)
                            SJVars.clsShared.cLang.TransMsgBox("You can't create a project in that folder - there's already one there. Please try again.")
                        Else
                            cProject.AuthorName = cForm.txtAuthor.Text
                            cProject.Title = cForm.txtProjTitle.Text
                            cProject.FileWithPath = strFile
                            If cProject.FullSaveYW5() Then
                                ' A collaboration object for the new file is created only after
                                ' the full save succeeds.
                                cCollab = New clsCollab(cProject.FileWithPath)
                                SJVars.clsShared.cLog.LogEvent("Saved new project " & strFile, False)
                                SJVars.clsShared.cLang.TransMsgBox("Hint: start by adding one or more chapters, then add one or more scenes.")
                            Else
                                SJVars.clsShared.cLog.LogEvent("Error trying to save new project " & strFile, False)
                            End If
                        End If
                    End If
                Else
                    SJVars.clsShared.cLog.LogEvent("Project wizard cancelled", False)
                End If
            End If
            SJVars.clsShared.cLog.WriteActionsToLog()
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Each recent-file menu item's Tag holds the project path. It is passed to LoadProject with
    ''' the splash enabled, but only after the current project has been saved.
    ''' </summary>
    Sub mnuRecent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        'User has selected recently used file from top-level menu
        Try
            Dim mnuitem As ToolStripMenuItem
            Dim menu_titles As String

            If SaveAndContinue("Are you sure you want to load a different project? (If you proceed, your current project will be saved first.)") Then
                mnuitem = eventSender
                menu_titles = mnuitem.Tag
                LoadProject(menu_titles, True)
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Sub mnuSaveSynopsis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveSynopsis.Click
        SaveSynopsis(cProject)
    End Sub

    Sub mnuPrintSelectedChapters_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintSelectedChapters.Click
        'print selected chapters
        Try
            Dim PrintChapter As New clsPrintChapter
            Dim item As ListViewItem, id As Integer
            Dim SceneTextOnly As Boolean

            AddHandler PrintChapter.PrintProgress, AddressOf PrintProgress
            ' Earlier IDs are cleared before the selected chapters' Tag IDs are queued.
            PrintChapter.ClearIDs()
            For Each item In ListChapters.SelectedItems
                id = CInt(item.Tag)
                PrintChapter.AddID(id)
            Next
            If ListChapters.SelectedItems.Count > 0 Then
                ' The scene-text-only question is asked only when at least one chapter is
                ' selected.
                SceneTextOnly = AskIfSceneTextOnly()
                PrintChapter.PrintChapters(cProject, SceneTextOnly, "", -1)
            End If
            RemoveHandler PrintChapter.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Sub mnuPrintProject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintProject.Click
        Try
            cDelay.RegularDoEvents()
            Dim PrintProject As New clsPrintProject
            AddHandler PrintProject.PrintProgress, AddressOf PrintProgress
            PrintProject.PrintProject(cProject)
            RemoveHandler PrintProject.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Sub mnuPrintSceneCards_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintSceneCards.Click
        Try
            Dim cForm As New clsPrintSceneIndexCards
            AddHandler cForm.PrintProgress, AddressOf PrintProgress
            cForm.PrintIndexCards(cProject, False)
            RemoveHandler cForm.PrintProgress, AddressOf PrintProgress
            ' The status strip's progress text is cleared once the index cards finish; the other
            ' print handlers here do not clear it.
            tssPrintProgress.Text = ""
            cForm = Nothing
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region

#Region "Manage structure"

    Sub mnuRemoveChapter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRemoveChapter.Click
        RemoveSelectedChapters()
    End Sub

    ''' <summary>
    ''' Deletes every selected chapter along with all of its scenes. It notifies collaboration and
    ''' logs each removal as it goes, then saves the project once at the end.
    ''' </summary>
    Private Sub RemoveSelectedChapters()
        'delete chapter and its scenes
        Try
            Dim intChapterId As Integer, intSc As Integer, intID As Integer, item As ListViewItem
            Dim SC As yW5Lib.clsScene, CH As yW5Lib.clsChapter
            ' SelectedChapterID is used only to detect an empty selection, where it returns 0. The
            ' loop below reads the chapter IDs from each selected row's Tag.
            intChapterId = SelectedChapterID()
            If intChapterId = 0 Then Exit Sub
            ' Answering No leaves the project untouched.
            If cLang.TransMsgBox("This will remove the selected chapter(s) and their scenes from your project. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            For Each item In ListChapters.SelectedItems
                intChapterId = item.Tag
                ' Scenes are visited from the last index down to 1, so removing a scene does not
                ' shift the indexes of the scenes still to be visited.
                For intSc = cProject.ChapterByID(intChapterId).SceneCount To 1 Step -1
                    intID = cProject.ChapterByID(intChapterId).SceneIDByIndex(intSc)
                    If intID > 0 Then
                        ' The scene object is fetched before removal so its title is still
                        ' available for the collaboration delete.
                        SC = cProject.SceneByID(intID)
                        cProject.ChapterByID(intChapterId).RemoveSceneByID(intID)
                        If cProject.Collab Then
                            cCollab.DeleteScene(intID, SC.Title)
                        End If
                        ' The log line reads the scene by ID after the scene has left the chapter
                        ' but before it leaves the project, so the lookup still finds it.
                        cLog.AddAction("Removed scene " & cProject.SceneByID(intID).RTFFilename, "", "")
                        cProject.RemoveSceneByID(intID)
                    End If
                Next
                ' The chapter is fetched for its title before RemoveChapterANDScenesByID drops it.
                CH = cProject.ChapterByID(intChapterId)
                If cProject.Collab Then
                    cCollab.DeleteChapter(intChapterId, CH.Title)
                End If
                cLog.AddAction("Removed chapter " & cProject.ChapterByID(intChapterId).Title, "", "")
                cProject.RemoveChapterANDScenesByID(intChapterId)
            Next

            ' A single quick save after all the deletions writes the change to disk.
            cProject.QuickSaveYW5(False)
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Only chapters whose title contains the translated word for Chapter, or the English word
    ''' chapter in any case, are renamed. They receive consecutive numbers in project order, while
    ''' the other chapters keep their titles and do not use up a number. For example, with the
    ''' translation Chapter, the titles Chapter 7, Prologue and chapter two become Chapter 1,
    ''' Prologue and Chapter 2.
    ''' </summary>
    Sub mnuRenumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRenumber.Click
        'renumber the chapters
        On Error GoTo ErrHand
        Dim count As Integer, Ch As clsChapter
        Dim Obj As String
        count = 1
        Obj = cLang.GetTranslation("Chapter")
        For Each Ch In cProject.Chapters
            If InStr(1, Ch.Title.ToLower, Obj.ToLower, CompareMethod.Text) <> 0 Or InStr(1, Ch.Title.ToLower, "chapter", CompareMethod.Text) <> 0 Then
                Ch.Title = Obj & " " & Format(count)
                Ch.Save()
                count += 1
            End If
        Next
        cProject.QuickSaveYW5(False)
        Exit Sub
ErrHand:
        ' Resume Next continues with the statement after the one that failed, so a failure on one
        ' chapter does not stop the loop.
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

#End Region

    Sub mnuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAs.Click
    End Sub

#Region "Saving Project"

    Sub mnuSaveProj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveProj.Click
        'save project and its scenes and chapters
        SaveProject(True)
    End Sub

    ''' <summary>
    ''' Saves a compacted .ywc5 copy into the project's export folder by pointing FileWithPath at
    ''' the export path for the length of the save. For example, C:\Books\Novel.yw5 with export
    ''' folder C:\Books\Export becomes C:\Books\Export\Novel.ywc5.
    ''' </summary>
    Sub mnuSaveToSingleFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveToSingleFile.Click
        Try
            Dim oldFile As String
            oldFile = cProject.FileWithPath
            ' With no project file name there is no base name for the export, so nothing is saved.
            If oldFile = "" Then Exit Sub
            cProject.FileWithPath = Path.Combine(cProject.ExportFolder, cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath) & ".ywc5"))
            Try
                cFile.MkMissingDir(cProject.ExportFolder)
                If cProject.FullSaveYWCompacted5() Then
                    cLang.TransMsgBox("File saved to @1@", MsgBoxStyle.OkOnly, "", cProject.FileWithPath)
                End If
            Finally
                ' The Finally block restores the real project path even if the export throws, so
                ' later saves still go to the .yw5 file.
                cProject.FileWithPath = oldFile
            End Try
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region

    Sub mnuScenesPerCharacter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScenesPerCharacter.Click
        ShowScenesPerChar(cProject)
    End Sub

#Region "Fonts"

    Sub mnuSetAllSceneFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetAllSceneFont.Click
        Try
            Dim strFont As String, sngSize As Single
            ' The command is abandoned when EditorWindowsOpenWarning returns True.
            If EditorWindowsOpenWarning() Then Exit Sub
            Fonts.ShowDialog()
            ' The font is applied only if the dialog reports Saved. The size text is converted
            ' implicitly to Single, so a non-numeric size throws and the exception is logged.
            If Fonts.Saved Then
                strFont = Fonts.cmbFont.Text
                sngSize = Fonts.cmbFontSize.Text
                SetFontAcrossAllScenes(strFont, sngSize)
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region

    Sub mnuWordsPerCharacter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWordsPerCharacter.Click
        ShowWordsPerChar(cProject)
    End Sub

#Region "Project"

    Sub mnuSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSettings.Click
        ' Collaboration polling is paused while the settings dialog is open. It is restarted when
        ' the dialog closes only if the project still uses collaboration.
        TimerCollab.Stop()
        Try
            Dim cForm As New frmProjectSettings(cProject)
            If cForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                SaveProject(False)
                UpdateWindowTitle()
            End If
            If cProject.Collab Then
                TimerCollab.Start()
            End If
            Me.BringToFront()
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region


    Sub mnuSetupAutobackup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSetupAutobackup.Click
        ' The dialog is disposed explicitly because a form shown with ShowDialog is not disposed
        ' when it closes.
        Dim editorSettings As New frmEditorSettings
        editorSettings.ShowDialog()
        editorSettings.Dispose()
    End Sub

    ''' <summary>
    ''' Each status menu item's Tag is the status number, which is applied to every selected scene
    ''' that is not locked.
    ''' </summary>
    Sub mnuStatus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            Dim CurrentStatus As Integer, item As ListViewItem, mnuitem As ToolStripMenuItem, id As Integer, Lkd As Boolean
            mnuitem = eventSender
            CurrentStatus = mnuitem.Tag
            For Each item In ListScenes.SelectedItems
                id = CInt(item.Tag)
                ' Locked scenes are skipped and only flagged, so the rest of the selection is
                ' still updated and one message covers all the skipped scenes.
                If Locked(id) Then
                    Lkd = True
                Else
                    cProject.SceneByID(id).Status = CurrentStatus
                    ' Column 3 of the scene list shows the status. It is updated in place with the
                    ' translated status name instead of reloading the whole list.
                    item.SubItems(3).Text = cLang.GetTranslation(StatusNames(CurrentStatus))
                End If
            Next
            If Lkd Then
                cLang.TransMsgBox("One or more scenes could not be updated, since they're being edited")
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#Region "Storyboard"

    Sub mnuStoryboard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStoryboard.Click
        'show the storyboard
        Try
            ' The storyboard window is created once and then reused on later clicks.
            If Storyboard Is Nothing Then
                Storyboard = New frmStoryBoard(cProject)
            End If
            Storyboard.Show()
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            ' If showing the kept window fails, for example because it was closed and disposed, a
            ' fresh window is created and shown. A second failure is only logged.
            Try
                Storyboard = New frmStoryBoard(cProject)
                Storyboard.Show()
            Catch ex2 As Exception
                SJVars.clsShared.cLog.AddAction(ex2, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Try
    End Sub

#End Region

    Sub mnuUDW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            Dim BadWordIndex As Integer, mnuitem As ToolStripMenuItem
            mnuitem = eventSender
            BadWordIndex = mnuitem.Tag
            ' The menu Tag is the problem-word index. For example, tag 2 reads the settings
            ' "BadWord2" and "BadWordReplacement2". The search is case-sensitive and starts from
            ' the first scene.
            SearchString = cSettings.sGet("BadWord" & BadWordIndex, "")
            ProblemWordReplacement = cSettings.sGet("BadWordReplacement" & BadWordIndex, "")
            CaseSensitive = True
            ResetFind()
            FindNext()
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


#Region "Word Usage Count"

    Sub mnuWordTarget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWordTarget.Click
        Dim cForm As New frmWordTarget(cProject)
        cForm.ShowDialog()
    End Sub

    Sub mnuWordUsageCount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWordUsageCount.Click
        ShowWordUsageCount(cProject)
    End Sub


#End Region

    Sub mnuWritingArticles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuWritingArticles.Click
        ' App.Title is appended as the query string of the page address.
        cWWW.VisitSpacejockComAu("Articles.html?" & App.Title)
    End Sub
    Sub mnuYWWebPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuYWWebPage.Click
        cWWW.VisitSpacejockCom("yWriter5.html?" & App.Title)
    End Sub

    ''' <summary>
    ''' Ticks that arrive while quitting or editing return early and leave the timer running, so the
    ''' check is tried again on a later tick. The first tick that gets past those checks disables
    ''' the timer, so the update check is attempted at most once per enabled period.
    ''' </summary>
    Private Sub TimerUpdate_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerUpdate.Tick
        On Error GoTo ErrHand
        If Quitting Then Exit Sub
        If Editing Then Exit Sub
        TimerUpdate.Enabled = False
        ' When automatic checks are turned off, the timer stays disabled and no check runs.
        If Updater.NoAutoCheck Then Exit Sub
        If Updater.DoCheckNow Then
            CheckForUpdate(True, False)
        End If
        Exit Sub
ErrHand:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub ListChapters_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListChapters.KeyUp
        Try
            ' Delete removes the selected chapters and suppresses the key press. Any other key
            ' refreshes the scene list through FillSceneList(0).
            If eventArgs.KeyCode = Keys.Delete Then
                eventArgs.SuppressKeyPress = True
                RemoveSelectedChapters()
                Exit Sub
            End If
            FillSceneList(0)
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub txtBody_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBody.DoubleClick
        EditSelectedScene()
    End Sub

    Private Sub txtChapterDesc_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChapterDesc.DoubleClick
        EditSelectedChapter()
    End Sub

    Private Sub txtDesc_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDesc.DoubleClick
        EditSelectedScene()
    End Sub


    Private Sub txtNoteEditor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtNoteEditor.LinkClicked
        cWWW.WebSiteVisit(e.LinkText)
    End Sub

    Private Sub txtNoteEditor_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNoteEditor.TextChanged
        ' An edit to either the note text or the note title enables the note's save button.
        cmdSaveProjectNote.Enabled = True
    End Sub

    Private Sub txtNoteTitle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNoteTitle.TextChanged
        cmdSaveProjectNote.Enabled = True
    End Sub

#Region "Save project"

    ''' <summary>
    ''' Returns True only when the save succeeds. ForceRTFSave chooses between a full save behind a
    ''' splash and a quick save. The last viewed scene ID is stored first so it is saved with the
    ''' project, and only a successful save updates the recent list, the backup button and the
    ''' status bar.
    ''' </summary>
    Private Function SaveProject(ByVal ForceRTFSave As Boolean) As Boolean
        Dim ok As Boolean
        Try
            cProject.LastViewedScID = DisplayedSceneID()
            If ForceRTFSave Then
                CreateProjectSplash()
                Try
                    ok = cProject.FullSaveYW5()
                Finally
                    ' The splash is hidden even when the full save throws.
                    HideProjectSplash()
                End Try
            Else
                ok = cProject.QuickSaveYW5(False)
            End If
            If ok Then
                AddToRecent(cProject.FileWithPath)
                UpdateRecent()
                UpdateBackupButton()
                tssStatus.Text = cProject.FileWithPath
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' If an exception occurs, ok stays False and callers see a failed save.
        Return ok
    End Function

#End Region


    Private Sub LoadProject(ByVal Filename As String, ByVal WithSplash As Boolean)
        On Error GoTo ErrHand
        ' Collaboration polling is stopped before the project is closed. If CloseProject refuses,
        ' nothing is loaded and no splash is shown.
        TimerCollab.Stop()
        If CloseProject() Then
            If WithSplash Then
                CreateProjectSplash()
            End If
            ' The splash is hidden whether or not the load succeeds.
            If cProject.Load(Filename, False) Then

                ' A new collaboration object is built for the loaded file and given the project's
                ' collaboration flag and folder, before polling restarts and pending changes are
                ' checked.
                cCollab = New clsCollab(cProject.FileWithPath)
                cCollab.CollabProject = cProject.Collab
                cCollab.CollabFolder = cProject.CollabFolder
                If cProject.Collab Then
                    TimerCollab.Start()
                    CheckPending()
                Else
                    TimerCollab.Stop()
                End If

                AddToRecent(Filename)
                tssStatus.Text = Filename
                CloseExternalWindows()
                TabControlMain.SelectedTab = TabChapterScenes
                ListChapters.FocusedItem = Nothing
                DisplayProject()
                ' The last viewed scene is reopened only when an ID was stored and that ID still
                ' exists in the project.
                If cProject.LastViewedScID <> 0 Then
                    If cProject.Scenes.IDUsed(cProject.LastViewedScID) Then
                        DisplaySpecificScene(cProject.LastViewedScID)
                    End If
                End If

                ' With AlwaysFullBackup on, which is the default, a backup runs once the last full
                ' backup's date is at least one day before today, whatever the time of day. For
                ' example, a backup on the 3rd triggers again on the 4th. With it off, the backup
                ' button turns red after 7 days, is shown after 4 days and is hidden before that.
                If cSettings.sGet("AlwaysFullBackup", True) Then
                    DailyBackupToolStripMenuItem.Checked = True
                    If cProject.LastFullBackup.Date <= Now.Date.AddDays(-1) Then
                        If cProject.BackupProject(True) Then
                            cLog.AddAction("Created daily project and RTF backup")
                        End If
                        ' The alternate-folder backup runs whenever the daily backup is due,
                        ' whether or not the main backup reported success.
                        cProject.BackupProjectToAltfolder(True)
                    End If
                Else
                    DailyBackupToolStripMenuItem.Checked = False
                    If cProject.LastFullBackup.Date <= Now.Date.AddDays(-7) Then
                        tssBackupButton.Visible = True
                        tssBackupButton.ForeColor = Color.Red
                    Else
                        If cProject.LastFullBackup.Date <= Now.Date.AddDays(-4) Then
                            tssBackupButton.Visible = True
                        Else
                            tssBackupButton.Visible = False
                        End If
                    End If
                End If
            End If
            HideProjectSplash()
        End If
        Exit Sub
ErrHand:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        ' Resume Next continues with the statement after the one that failed, so an error partway
        ' through the load can still reach the later steps, including HideProjectSplash.
        Resume Next
    End Sub

End Class
End Namespace
