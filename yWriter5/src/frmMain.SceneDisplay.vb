' Handles the main form's shutdown, note and scene display, update checks, the problem-word menu
' and the recent-projects menu. Shutdown stores layout settings, saves and unlocks any open
' project, writes the settings file and log, and may launch a file that the updater's InstallFile
' event stored in RunOnExit before ending the process. Scene display is driven from the chapter
' list: FillSceneList reads SelectedChapterID, rebuilds ListScenes keyed by scene ID and sets
' mvarSelectedSceneID, and DisplaySelectedScene then loads that scene into the editor and detail
' tabs. Recent files are kept as settings Recent0, Recent1 and so on; AddToRecent rewrites them
' and UpdateRecent turns them into menu items. Most routines log an error and carry on rather than
' stop.
Option Explicit On

Imports SJVars.clsShared
Imports Lorbeto

Imports yW5Lib

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    'Vars for external calls

    Private Sub EndProgram()
        ' Each failing step is logged and Resume Next continues with the following statement, so a
        ' bad setting or a failed save does not keep shutdown from reaching End.
        On Error GoTo EndProgramErr

        CloseExternalWindows()
        Quitting = True


        ' Settings keys are plain strings, so renaming one here separates it from any value stored
        ' under the old name.
        cLog.AddAction("Saving settings")
        cSettings.sSet("Splitter1", SplitContainer1.Width)
        cSettings.sSet("TabSceneHeight", TabControlScene.Height)
        cSettings.sSet("NoteEditorHeight", txtNoteEditor.Height)
        cSettings.sSet("CharDescHeight", txtCharDesc.Height)
        cSettings.sSet("ChapterDescHeight", txtChapterDesc.Height)

        ' Window placement and each list view's column layout are stored under a per-list key such
        ' as MainChap or MainScn.
        cSettings.StoreWindowSettings("Main", Me)
        cSettings.StoreColumnSettings("MainChap", ListChapters)
        cSettings.StoreColumnSettings("MainScn", ListScenes)
        cSettings.StoreColumnSettings("MainProjChar", ListProjectCharacters)
        cSettings.StoreColumnSettings("MainProjItem", ListProjectItems)
        cSettings.StoreColumnSettings("MainProjLoc", ListProjectLocations)
        cSettings.StoreColumnSettings("MainCharUsed", ListCharUsed)
        cSettings.StoreColumnSettings("MainCharAll", ListCharAll)
        cSettings.StoreColumnSettings("MainItemsUsed", ListItemsUsed)
        cSettings.StoreColumnSettings("MainItemsAll", ListItemsAll)
        cSettings.StoreColumnSettings("MainLocUsed", ListLocUsed)
        cSettings.StoreColumnSettings("MainLocAll", ListLocAll)

        ' Hiding the form and pumping messages lets the window disappear before the project save
        ' runs.
        Me.Hide()
        cDelay.DoEvents()

        ' Only a loaded project is saved and unlocked; with none open, LastProjectFile is deleted
        ' instead.
        If cProject.IsEmpty = False Then
            SaveProject(True)
            cProject.UnlockProject(cProject.FileWithPath)
        Else
            cSettings.DeleteSettingByName("LastProjectFile")
        End If

        ' Project handlers are detached before cProject is set to Nothing below.
        RemoveProjectHandlers()

        ' The settings file is written after the project branch, so the LastProjectFile deletion
        ' above is included in it.
        cSettings.SaveSettings(SETTINGS_FILE)
        cProject = Nothing

        ' RunOnExit is filled by Updater_InstallFile; its launch is logged here because the log is
        ' flushed before the file is actually run.
        If RunOnExit <> "" Then
            cLog.AddAction("Running " & RunOnExit)
        End If
        cLog.AddAction("Closed down " & App.Title)
        cLog.WriteActionsToLog()

        If RunOnExit <> "" Then
            ' The short delays on either side of RunFile space the launch from the log write and
            ' from End, which stops the process at once.
            cDelay.Delay(1)
            cFile.RunFile(RunOnExit)
            cDelay.Delay(1)
        End If
        End
' Reached only through On Error; after logging, Resume Next returns to the statement after the one
' that failed.
EndProgramErr:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows the translated reason, then runs the full shutdown; EndProgram ends with End, so
    ''' control does not come back here.
    ''' </summary>
    Private Sub ErrorExit(ByVal Reason As String)
        cLang.TransMsgBox(Reason)
        EndProgram()
    End Sub

    Private Sub FillNoteList()
        ' SuppressUpdate stays True while the list is rebuilt and is cleared before
        ' DisplaySelectedNote runs.
        Try : SuppressUpdate = True
            Dim NewNote As ListViewItem, MyNote As clsNote
            ListNotes.Items.Clear()
            txtNoteEditor.Text = ""
            For Each MyNote In cProject.Notes
                NewNote = ListNotes.Items.Add(MyNote.Title)
                ' Tag and Name both hold the note ID as text; Name lets the item be looked up by
                ' key.
                NewNote.Tag = CStr(MyNote.ID)
                NewNote.Name = CStr(MyNote.ID)
                NewNote.Selected = False
            Next MyNote
            SuppressUpdate = False
            ' With no notes nothing is focused before DisplaySelectedNote runs.
            If ListNotes.Items.Count > 0 Then
                ListNotes.FocusedItem = ListNotes.TopItem
            End If
            DisplaySelectedNote()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' A SetToScID of 0 means keep the scene currently displayed. If the ID is in the rebuilt list
    ''' it is selected, otherwise the first scene is. Example: displayed scene 7 in a chapter
    ''' holding 3, 7, 9 stays on 7; switching to a chapter holding 4 and 5 selects 4.
    ''' </summary>
    Private Sub FillSceneList(Optional ByVal SetToScID As Integer = 0)
        On Error GoTo FillSceneListErr
        Dim NewScene As clsScene, CurrentChapterID As Integer
        Dim i As Integer, ChToShow As clsChapter
        Dim NewItem As ListViewItem
        CurrentChapterID = SelectedChapterID()
        If SetToScID = 0 Then SetToScID = DisplayedSceneID()
        ' With no chapter (an ID of 0 or less), the list and the scene panels are emptied and the hint tooltip is set.
        If CurrentChapterID <= 0 Then
            ListScenes.Items.Clear()
            ClearSceneDetails(True)
            ToolTip1.SetToolTip(ListScenes, "Use the Scene menu to add a scene." & vbCrLf & "If the menu is greyed out, add one or more chapters to your project first.")
            Exit Sub
        Else
            ToolTip1.SetToolTip(ListScenes, "")
        End If

        ListScenes.Items.Clear()
        ChToShow = cProject.ChapterByID(CurrentChapterID)
        ' Scenes are read by 1-based index through SceneCount, so the list follows the chapter's
        ' own order.
        For i = 1 To ChToShow.SceneCount
            Dim ScID As Integer = ChToShow.SceneIDByIndex(i)
            NewScene = cProject.SceneByID(ScID)
            ' The item key is the scene ID as text, which the ContainsKey lookups below and in
            ' SelectScene depend on.
            NewItem = ListScenes.Items.Add(CStr(ScID), "Dummy", "")
            UpdateListItemFromScene(NewItem, ScID)
            NewItem.Selected = False
        Next i
        If ListScenes.Items.Count > 0 Then
            Dim StrSetToScID As String = CStr(SetToScID)
            If (ListScenes.Items.ContainsKey(StrSetToScID)) Then
                NewItem = ListScenes.Items.Item(StrSetToScID)
                ' mvarSelectedSceneID must be set before DisplaySelectedScene, which reads it
                ' rather than the list selection.
                mvarSelectedSceneID = SetToScID
            Else
                NewItem = ListScenes.Items.Item(0)
                ' The fallback takes the scene ID from the first item's Tag.
                mvarSelectedSceneID = CInt(NewItem.Tag)
            End If
            NewItem.Selected = True
            ListScenes.FocusedItem = NewItem
            NewItem.EnsureVisible()
            DisplaySelectedScene()
        Else
            ClearSceneDetails(True)
        End If

        Exit Sub
FillSceneListErr:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows the scene in mvarSelectedSceneID; an ID of 0 or less just clears the panels.
    ''' mvarDisplayedSceneID is updated before loading, so it names this scene even if a later step
    ''' fails.
    ''' </summary>
    Private Sub DisplaySelectedScene()
        Dim NewBody As Boolean
        Dim TabSize As Integer
        Dim ScID As Integer = mvarSelectedSceneID
        If ScID <= 0 Then
            ClearSceneDetails(True)
            Exit Sub
        End If

        Dim ThisScene As clsScene
        ThisScene = cProject.SceneByID(ScID)
        ClearSceneDetails(False)
        mvarDisplayedSceneID = ScID

        Try
            txtBody.SuspendLayout()
            ' The body is reloaded only when the stored RTF length differs from the editor's or
            ' the plain text differs, so redisplaying an unchanged scene leaves the editor as it
            ' is.
            If txtBody.Rtf.Length <> ThisScene.TextRTF.Length Then
                NewBody = True
            End If
            If NewBody = False And txtBody.Text <> ThisScene.ConvertedToPlainText Then
                NewBody = True
            End If
            If NewBody Then
                TabSize = CInt(cSettings.sGet("EditorIndent", 12))
                Try
                    ' Formatting is done in the hidden RTBHidden box and the result copied to
                    ' txtBody in one assignment; text that is not valid RTF is loaded as plain
                    ' text instead.
                    RTBHidden.Rtf = ThisScene.TextRTF
                Catch ex As Exception
                    RTBHidden.Text = ThisScene.TextRTF
                End Try
                ' Selecting everything makes the colour and indents below apply to the whole text.
                RTBHidden.SelectAll()
                Try
                    RTBHidden.SelectionColor = cSettings.sGet("EditorFG5", System.Drawing.SystemColors.WindowText)
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
                Try
                    ' With EditorIndent at its default 12 and a hanging indent of -6, first lines
                    ' start at 12 and following lines at 6, giving a first-line indent; when
                    ' cOSInfo.IsWine is True both are zero.
                    If cOSInfo.IsWine = False Then
                        RTBHidden.SelectionIndent = TabSize
                        RTBHidden.SelectionHangingIndent = -6
                    Else
                        RTBHidden.SelectionIndent = 0
                        RTBHidden.SelectionHangingIndent = 0
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
                End Try
                RTBHidden.Select(0, 0)
                If txtBody.BackColor <> cSettings.sGet("EditorBG5", System.Drawing.SystemColors.Window) Then txtBody.BackColor = cSettings.sGet("EditorBG5", System.Drawing.SystemColors.Window)
                txtBody.Text = ""
                txtBody.Rtf = RTBHidden.Rtf
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        Finally
            ' In Finally, so layout is resumed even when loading the body throws.
            txtBody.ResumeLayout()
        End Try
        TabControlMain.SuspendLayout()
        Try
            txtSceneTitle.Text = ThisScene.Title
            ' Tag holds a copy of the loaded title, a baseline kept apart from what the user types
            ' into Text.
            txtSceneTitle.Tag = ThisScene.Title
            txtDesc.Text = ThisScene.DescText
            txtDesc.Select(0, 0)
            txtSceneNotes.Text = ThisScene.Notes
            txtSceneNotes.Select(0, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' Each group has its own Try so a failure filling the character, item or location lists
        ' does not stop goals and tab icons from loading.
        Try
            cFill.FillCharInScene(cProject, ListCharUsed, ScID, False)
            cFill.FillItemsInScene(cProject, ListItemsUsed, ScID)
            cFill.FillLocationsInScene(cProject, ListLocUsed, ScID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Try
            FillGoals(ScID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        DisplayTabIcons()
        TabControlMain.ResumeLayout()
        ' Main-screen scene editing is enabled only when colEditors has no entry keyed by this
        ' scene's ID.
        If Not colEditors.Contains(CStr(ScID)) Then EnableMainScreenSceneEdits()
    End Sub

    ''' <summary>
    ''' Text and Tag each get the stored value, as with the title. Reaction scenes relabel the three
    ''' boxes Reaction, Dilemma and Decision instead of Goal, Conflict and Outcome.
    ''' </summary>
    Private Sub FillGoals(ByVal ScID As Integer)
        Try
            Dim MyScene As clsScene = cProject.SceneByID(ScID)
            txtGoal.Text = MyScene.Goal
            txtGoal.Tag = MyScene.Goal
            txtOutcome.Text = MyScene.Outcome
            txtOutcome.Tag = MyScene.Outcome
            txtConflict.Text = MyScene.Conflict
            txtConflict.Tag = MyScene.Conflict
            If MyScene.ReactionScene Then
                lblGoal.Text = cLang.GetTranslation("Reaction")
                lblConflict.Text = cLang.GetTranslation("Dilemma")
                lblOutcome.Text = cLang.GetTranslation("Decision")
            Else
                lblGoal.Text = cLang.GetTranslation("Goal")
                lblConflict.Text = cLang.GetTranslation("Conflict")
                lblOutcome.Text = cLang.GetTranslation("Outcome")
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Beta chooses both the links and the update file name; everything is passed to Updater, whose
    ''' results come back through the event handlers below.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal Beta As Boolean)

        Dim VersionLink As String = cWWW.GenVersionLink(ProgName, Beta)
        Dim ChangesLink As String = cWWW.GenDetailsLink(ProgName, Beta)

        Dim UpdateFilename As String
        If Beta Then
            UpdateFilename = "yWriter5BetaUpd.exe"
        Else
            UpdateFilename = "yWriter5Upd.exe"
        End If

        Updater.CheckForUpdate(SuppressForm,
                               VersionLink,
                               ChangesLink,
                               UpdateFilename,
                               DATAPATH,
                               My.Application.Info.Version.ToString,
                               My.Application.Info.ProductName)
    End Sub


    Private Sub Updater_NewVersionAvailable(ByVal VersionString As String) Handles Updater.NewVersionAvailable
        ' Status text is set from the version string the updater reports.
        tssStatus.Text = VersionString & " is available. Click here for details."
    End Sub

    Public Sub Updater_Finished() Handles Updater.Finished
        cLog.LogEvent("Updater has finished.")
    End Sub

    Public Sub Updater_Status(ByVal Message As String) Handles Updater.Status
        tssStatus.Text = Message
    End Sub

    Public Sub Updater_InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String) Handles Updater.InstallFile
        ' Stored only; EndProgram launches this path after saving, when the program closes.
        RunOnExit = System.IO.Path.Combine(SaveToFolder, UpdateFilename)
    End Sub

    ''' <summary>
    ''' SearchLoc is 1-based while Select is 0-based, hence the -1. Example: SearchLoc 10 with
    ''' search text of length 3 selects characters 9 to 11. For regex searches the length is that of
    ''' the matched text, not the pattern.
    ''' </summary>
    Private Sub DisplaySearchResult()
        Try
            If TabControlScene.SelectedIndex <> 0 Then TabControlScene.SelectedIndex = 0
            If UseRegex Then
                txtBody.Select(SearchLoc - 1, Len(SearchRegexFound))
            Else
                txtBody.Select(SearchLoc - 1, Len(SearchString))
            End If
            txtBody.Focus()
            cDelay.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the menu from scratch, so repeated calls do not stack items. The setup item has Tag
    ''' "0"; each word item's Tag is its slot number from BadWord1 to BadWord30, and empty slots get
    ''' no item.
    ''' </summary>
    Private Sub LoadUDW()
        Try

            Dim i As Integer
            Dim UDW As String = ""
            Dim NewMenu As ToolStripMenuItem
            mnuUD.DropDownItems.Clear()

            'Add the setup menu
            NewMenu = New ToolStripMenuItem
            NewMenu.Text = "Edit problem words"
            NewMenu.Tag = "0"
            mnuUD.DropDownItems.Add(NewMenu)
            AddHandler NewMenu.Click, New System.EventHandler(AddressOf mnuUDWSetup_Click)

            'Add the pre-saved undesirable words
            For i = 1 To 30
                UDW = cSettings.sGet("BadWord" & i, "")
                If UDW <> "" Then
                    NewMenu = New ToolStripMenuItem
                    NewMenu.Text = "Search for '" & UDW & "'"
                    NewMenu.Tag = i
                    mnuUD.DropDownItems.Add(NewMenu)
                    AddHandler NewMenu.Click, New System.EventHandler(AddressOf mnuUDW_Click)
                End If
            Next i
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub mnuUDWSetup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim fProblemWords As New frmProblemWords
        fProblemWords.ShowDialog()
        ' The menu is rebuilt after the dialog closes so any word changes appear at once.
        LoadUDW()
    End Sub

    ''' <summary>
    ''' Reads Recent0 to Recent36, keeping the first copy of each non-empty name, then moves
    ''' Filename to the front and writes the list back from Recent0. Example: Recent0=A, Recent1=B,
    ''' Recent2=A, adding B gives A, B, then B, A, stored as Recent0=B and Recent1=A.
    ''' </summary>
    Private Sub AddToRecent(ByVal Filename As String)
        Dim i As Integer
        Dim x As Integer
        Dim FileItem As String = ""
        Dim MenuItem As String = ""
        Try
            Dim fTemp As Collection
            fTemp = New Collection
            i = 0
            Do
                MenuItem = cSettings.sGet("Recent" & i)
                ' Each slot is deleted as it is read, so slots beyond the compacted list keep no
                ' stale names.
                cSettings.DeleteSettingByName("Recent" & i)
                If MenuItem <> "" Then
                    For x = 1 To fTemp.Count
                        FileItem = fTemp.Item(x)
                        If FileItem = MenuItem Then
                            'Ignore duplicate
                            MenuItem = ""
                            Exit For
                        End If
                    Next x
                    If MenuItem <> "" Then fTemp.Add(MenuItem)
                End If
                i = i + 1
            Loop Until i > 36
            If fTemp.Count = 0 Then
                'Add first one
                fTemp.Add(Filename)
            Else
                ' Walking backward keeps positions valid while items are removed.
                For x = fTemp.Count To 1 Step -1
                    FileItem = fTemp.Item(x)
                    If FileItem = Filename Then
                        fTemp.Remove(x)
                    End If
                Next x
                ' The Collection is 1-based; passing 1 as Before inserts Filename ahead of the
                ' current first item.
                fTemp.Add(Filename, , 1)
            End If
            For i = 1 To fTemp.Count
                FileItem = fTemp.Item(i)
                ' i - 1 turns the 1-based Collection position into the 0-based key.
                If FileItem <> "" Then cSettings.sSet("Recent" & i - 1, FileItem)
            Next i
            UpdateRecent()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' A slot gets a menu item only if it is non-empty, ends in yw5 or ywc5 in any case, and the
    ''' file exists; any other slot's setting is deleted. The item's Tag keeps the full path while
    ''' its text shows only the last folder and the file name.
    ''' </summary>
    Private Sub UpdateRecent()
        Dim i As Integer
        Dim MenuItem As String = ""
        Dim NewMenu As ToolStripMenuItem
        Dim NumMenu As Integer
        Dim FileOK As Boolean

        On Error GoTo UpdateRecentErr
        mnuOpenRecent.DropDownItems.Clear()

        For i = 0 To MAXRECENT
            MenuItem = cSettings.sGet("Recent" & i)
            FileOK = True
            If MenuItem = "" Then FileOK = False
            If cFile.ExtOnly(MenuItem).ToLower <> "yw5" And cFile.ExtOnly(MenuItem).ToLower <> "ywc5" Then
                FileOK = False
            End If
            If cFile.FileExists(MenuItem) = False Then FileOK = False
            If FileOK Then 'Add to list of recent projects
                NewMenu = New ToolStripMenuItem
                NewMenu.Tag = MenuItem
                NewMenu.Text = System.IO.Path.Combine(cFile.LastFolder(cFile.PathOnly(MenuItem)), cFile.FileOnly(MenuItem))
                mnuOpenRecent.DropDownItems.Add(NewMenu)
                AddHandler NewMenu.Click, New System.EventHandler(AddressOf mnuRecent_Click)
                NumMenu = NumMenu + 1
            Else
                cSettings.DeleteSettingByName("Recent" & i)
            End If
        Next i
        ' The form is brought to the front only when no editor windows are open.
        If Editing() = False Then Me.BringToFront()
        Exit Sub
UpdateRecentErr:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' True when colEditors holds any entry; an exception yields False.
    ''' </summary>
    Private Function Editing() As Boolean
        Try
            If colEditors.Count > 0 Then
                Editing = True
            Else
                Editing = False
            End If
        Catch ex As Exception
            Editing = False
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function


    ''' <summary>
    ''' Index 0 reads ListCharUsed and any other value reads ListCharAll; 0 is returned when nothing
    ''' is focused.
    ''' </summary>
    Private Function SelectedCharID(ByVal Index As Integer) As Integer
        SelectedCharID = 0
        Try
            Dim lsCharacters As ListView
            If Index = 0 Then
                lsCharacters = ListCharUsed
            Else
                lsCharacters = ListCharAll
            End If
            If lsCharacters.FocusedItem Is Nothing Then Exit Function
            SelectedCharID = lsCharacters.FocusedItem.Tag
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' -1 means no focused chapter; FillSceneList and EditSelectedChapter both treat 0 or less as
    ''' no chapter.
    ''' </summary>
    Private Function SelectedChapterID() As Integer
        SelectedChapterID = -1
        Try
            If ListChapters.FocusedItem Is Nothing Then Exit Function
            SelectedChapterID = CInt(ListChapters.FocusedItem.Tag)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' An unknown ID falls back to the first chapter, so False comes back only for an empty list or
    ''' an exception.
    ''' </summary>
    Private Function SelectChapter(ByVal ChID As Integer) As Boolean
        SelectChapter = False
        If ListChapters.Items.Count = 0 Then Exit Function
        Try
            Dim NewItem As ListViewItem
            If ListChapters.Items.ContainsKey(CStr(ChID)) Then
                NewItem = ListChapters.Items.Item(CStr(ChID))
            Else
                NewItem = ListChapters.Items.Item(0)
            End If
            ListChapters.FocusedItem = NewItem
            NewItem.EnsureVisible()
            NewItem.Selected = True
            SelectChapter = True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Existing selections are cleared first so only one scene ends up selected; an unknown ID
    ''' falls back to the first scene.
    ''' </summary>
    Private Function SelectScene(ByVal ScID As Integer) As Boolean
        'Returns whether or not anything was selected
        SelectScene = False
        If ListScenes.Items.Count = 0 Then Exit Function
        Try
            'Unselect current selection
            Dim NewItem As ListViewItem
            For Each NewItem In ListScenes.SelectedItems
                NewItem.Selected = False
            Next NewItem

            'Find new one
            If ListScenes.Items.ContainsKey(CStr(ScID)) Then
                NewItem = ListScenes.Items.Item(CStr(ScID))
            Else
                NewItem = ListScenes.Items.Item(0)
            End If

            ListScenes.FocusedItem = NewItem
            NewItem.Selected = True
            SelectScene = True
            DisplaySelectedScene()
        Catch ex As Exception
            ' A failure while selecting or displaying clears the scene panels.
            ClearSceneDetails(True)
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Function


    ''' <summary>
    ''' The book list is rebuilt with SuppressUpdate raised, and only when EditChapter returns True.
    ''' </summary>
    Private Sub EditSelectedChapter()
        Dim ChID As Integer
        Try
            ChID = SelectedChapterID()
            If ChID <= 0 Then Exit Sub
            If EditChapter(cProject, ChID, 0) Then
                SuppressUpdate = True
                FillBookList()
                SuppressUpdate = False
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

End Class
End Namespace
