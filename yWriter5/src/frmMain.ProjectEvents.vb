' Keeps the main window's list views and menus in step with the project and carries out its
' project-level menu actions. The cProject_ methods each take an ID, look that chapter, scene,
' character, item, location or note up in cProject, and refresh the ListView row keyed by the ID
' as a string. Scene and chapter rows also hold the ID in Tag, which handlers read back with CInt.
' The click and opening handlers enable menu entries by the current selection, toggle scene flags,
' export and import XML in the project's export folder, manage external RTF editing and send a
' fresh backup to an FTP site. Many methods catch exceptions and pass them to cLog.AddAction with
' the current method instead of rethrowing.
Option Explicit On
Option Strict Off

Imports SJVars.clsShared
Imports System.Environment
Imports yW5Lib
Imports yW5Lib.modSubs
Imports yW5Lib.clsProject
Imports yW5Lib.modVariables
Imports System.IO

Namespace yWriter5
Partial Friend Class frmMain
    Inherits Form

    ''' <summary>
    ''' Inserts a row for a new chapter at the chapter's position in the project, then fills its
    ''' columns from the chapter.
    ''' </summary>
    Private Sub cProject_AddedNewChapter(ByVal ID As Integer)
        Dim sIndex As Integer
        Dim li As ListViewItem
        Try
            ' Looked up in its own Try, so a failed lookup is logged and sIndex keeps its default
            ' of 0.
            sIndex = cProject.Chapters.ChapterIndex(ID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Try
            ' An empty list takes a plain Add; otherwise the index is treated as one-based, so
            ' index 1 inserts at row 0 and index 3 at row 2.
            If ListChapters.Items.Count = 0 Then
                li = ListChapters.Items.Add(CStr(ID), "", "")
            Else
                li = ListChapters.Items.Insert(sIndex - 1, CStr(ID), "", "")
            End If
            UpdateListItemFromChapter(li, ID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        DisplayProgressive(True)
    End Sub
    ''' <summary>
    ''' Rebuilds the full character list and the scene list; the character list reset only starts
    ''' when the character tab is showing.
    ''' </summary>
    Private Sub cProject_UpdatedChar(ByVal ID As Integer)
        Try
            cFill.FillAllCharList(cProject, ListCharAll, False)
            RefreshSceneList()
            If TabControlMain.SelectedTab Is TabProjectChar Then
                StartResetCharListTimer()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the scene's row. If that scene was selected or displayed, selection moves to the
    ''' first remaining row's ID, or to -1 when the list is now empty.
    ''' </summary>
    Private Sub cProject_RemovedScene(ByVal ID As Integer)
        Dim sKey As String

        sKey = CStr(ID)
        If ListScenes.Items.ContainsKey(sKey) Then
            ListScenes.Items.RemoveByKey(sKey)
            If (mvarSelectedSceneID = ID) Or (mvarDisplayedSceneID = ID) Then
                If ListScenes.Items.Count > 0 Then
                    mvarSelectedSceneID = CInt(ListScenes.Items(0).Tag)
                Else
                    mvarSelectedSceneID = -1
                End If
            End If
            ' Runs whenever a row was removed, even if the selection did not change.
            DisplaySelectedScene()
        End If
    End Sub
    ''' <summary>
    ''' Removes the chapter's row and, if any chapters remain, shows the first one's description.
    ''' </summary>
    Private Sub cProject_RemovedChapter(ByVal ID As Integer)
        Dim sKey As String

        sKey = CStr(ID)
        If ListChapters.Items.ContainsKey(sKey) Then
            ListChapters.Items.RemoveByKey(sKey)
            If ListChapters.Items.Count > 0 Then
                DisplayChapterDesc(CInt(ListChapters.Items(0).Tag))
            End If
            DisplayProgressive(True)
        End If
    End Sub
    ''' <summary>
    ''' Adds a row only when the new scene belongs to the chapter currently selected, since the
    ''' scene list shows one chapter at a time.
    ''' </summary>
    Private Sub cProject_AddedNewScene(ByVal ID As Integer)
        Dim sScene As clsScene
        Dim sChapter As clsChapter
        Dim sIndex As Integer
        Dim li As ListViewItem

        ' Any error is logged and Resume Next carries on with the statement after the one that
        ' failed.
        On Error GoTo PROC_ERR

        sScene = cProject.SceneByID(ID)
        If sScene.BelongsToChID = SelectedChapterID() Then
            sChapter = cProject.ChapterByID((sScene.BelongsToChID))

            ' A result of 0 is taken as "not found" and adds no row; otherwise it is one-based, so
            ' 2 inserts at row 1.
            sIndex = sChapter.SceneIndex(ID)
            If sIndex > 0 Then
                li = ListScenes.Items.Insert(sIndex - 1, CStr(ID), "", "")
                UpdateListItemFromScene(li, ID)
            End If
            sChapter = Nothing
            DisplayProgressive(True)
        End If
        sScene = Nothing

        Exit Sub
PROC_ERR:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Refills the full item list; the project item list is refilled only when its tab is selected.
    ''' </summary>
    Private Sub cProject_UpdatedItem(ByVal ID As Integer)
        cFill.FillAllItems(cProject, ListItemsAll)
        If TabControlMain.SelectedTab Is TabProjectItem Then
            FillProjectItemList()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the item handler, for locations.
    ''' </summary>
    Private Sub cProject_UpdatedLocation(ByVal ID As Integer)
        cFill.FillAllLocations(cProject, ListLocAll)
        If TabControlMain.SelectedTab Is TabProjectLoc Then
            FillProjectLocList()
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the chapter's row by key. If it is the selected chapter, its description and scene
    ''' list are reloaded too.
    ''' </summary>
    Private Sub cProject_SavedChapter(ByVal ID As Integer)
        Try
            UpdateListItemFromChapter(ListChapters.Items.Item(CStr(ID)), ID)
            If SelectedChapterID() = ID Then
                DisplayChapterDesc(ID)
                FillSceneList(0)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Pushes the character's title and full name into whichever character lists hold its key, then
    ''' refreshes dependent scene rows and the description pane.
    ''' </summary>
    Private Sub cProject_SavedChar(ByVal ID As Integer)
        Dim CH As clsCharacter
        Dim sKey As String
        Dim li As ListViewItem
        Dim sc As clsScene

        Try
            CH = cProject.CharByID(ID)
            sKey = CStr(ID)
            If ListCharAll.Items.ContainsKey(sKey) Then ListCharAll.Items.Item(sKey).Text = CH.Title
            If ListCharAll.Items.ContainsKey(sKey) Then ListCharAll.Items.Item(sKey).SubItems.Item(1).Text = CH.FullName
            If ListCharUsed.Items.ContainsKey(sKey) Then
                ListCharUsed.Items.Item(sKey).Text = CH.Title
            End If
            If ListCharAll.Items.ContainsKey(sKey) Then
                ListCharAll.Items.Item(sKey).Text = CH.Title
                ListCharAll.Items.Item(sKey).SubItems.Item(1).Text = CH.FullName
            End If
            ' A scene row is refreshed when the character is its viewpoint or appears in its
            ' character list, so displayed names stay current.
            For Each li In ListScenes.Items
                sc = cProject.SceneByID(CInt(li.Tag))
                If sc.ViewPointID = ID Then
                    UpdateListItemFromScene(li, sc.ID)
                ElseIf sc.ContainsCharID(CStr(ID)) Then
                    UpdateListItemFromScene(li, sc.ID)
                End If
            Next
            If TabControlMain.SelectedTab Is TabProjectChar Then StartResetCharListTimer()
            ' The empty-tag check skips the integer conversion when the tag is empty; the
            ' description is reloaded only if it shows this character.
            If CStr(txtCharDesc.Tag) <> "" Then
                If CInt(txtCharDesc.Tag) = ID Then FillCharDescText((ID))
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Only the title is updated. A missing key makes the indexer return Nothing, which fails here
    ''' and is logged.
    ''' </summary>
    Private Sub cProject_SavedNote(ByVal ID As Integer)
        Try
            ListNotes.Items.Item(CStr(ID)).Text = cProject.NoteByID(ID).Title
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the scene row, then the chapter row (given the scene ID), then the progressive
    ''' display, all in one Try.
    ''' </summary>
    Private Sub cProject_SavedScene(ByVal ID As Integer)
        Try

            UpdateSceneList(ID)
            UpdateChapterList(ID)
            DisplayProgressive(True)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Renames the item in the used and all-items lists, refreshes scene rows that reference it,
    ''' and reloads the item views that are showing.
    ''' </summary>
    Private Sub cProject_SavedItem(ByVal ID As Integer)
        Dim CH As clsItem
        Dim sKey As String
        Dim li As ListViewItem
        Dim sc As clsScene

        Try
            CH = cProject.ItemByID(ID)
            sKey = CStr(ID)
            If ListItemsUsed.Items.ContainsKey(sKey) Then
                ListItemsUsed.Items.Item(sKey).Text = CH.Title
            End If
            If ListItemsAll.Items.ContainsKey(sKey) Then
                ListItemsAll.Items.Item(sKey).Text = CH.Title
            End If
            For Each li In ListScenes.Items
                sc = cProject.SceneByID(CInt(li.Tag))
                If sc.ContainsItemID(CStr(ID)) Then UpdateListItemFromScene(li, sc.ID)
            Next
            If TabControlMain.SelectedTab Is TabProjectItem Then
                FillProjectItemList()
            End If
            If CInt(txtItemDesc.Tag) = ID Then
                FillItemDescText((ID))
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Location counterpart of the item handler: renames rows, refreshes scenes that use the
    ''' location and reloads the visible location views.
    ''' </summary>
    Private Sub cProject_SavedLocation(ByVal ID As Integer)
        Dim CH As clsLocation
        Dim sKey As String
        Dim li As ListViewItem
        Dim sc As clsScene

        Try
            CH = cProject.LocationByID(ID)
            sKey = CStr(ID)
            If ListLocAll.Items.ContainsKey(sKey) Then ListLocAll.Items.Item(sKey).Text = CH.Title
            If ListLocUsed.Items.ContainsKey(sKey) Then
                ListLocUsed.Items.Item(sKey).Text = CH.Title
            End If
            If ListLocAll.Items.ContainsKey(sKey) Then
                ListLocAll.Items.Item(sKey).Text = CH.Title
            End If
            For Each li In ListScenes.Items
                sc = cProject.SceneByID(CInt(li.Tag))
                If sc.ContainsLocID(CStr(ID)) Then UpdateListItemFromScene(li, sc.ID)
            Next
            If TabControlMain.SelectedTab Is TabProjectLoc Then
                FillProjectLocList()
            End If
            If CInt(txtLocDesc.Tag) = ID Then
                FillLocDescText((ID))
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a UI font size, prefilled from the saved setting or the current size. Entering -1
    ''' stores and applies the default size. A value from 8 to 16 is stored and applied, so "12"
    ''' gives 12-point fonts. Other numbers such as "20" are ignored, and non-numeric text makes
    ''' CShort throw, which is logged.
    ''' </summary>
    Private Sub SetUserInterfaceFontSizeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUIFontSize.Click
        Dim sVal As String
        sVal = ""
        sVal = InputBox("Enter the font size (8-16, or -1 for default)", , cSettings.sGet("UIFontSize", Font.Size))
        Try
            ' An empty string means the box was cancelled or left blank, so nothing changes.
            If sVal <> "" Then
                If CShort(sVal) = -1 Then
                    cSettings.sSet("UIFontSize", DefaultUIFont.Size)
                    cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), DefaultUIFont.Size)
                ElseIf CShort(sVal) >= 8 And CShort(sVal) <= 16 Then
                    cSettings.sSet("UIFontSize", CShort(sVal))
                    ' Reads the size back from settings so the applied size is exactly what was
                    ' stored.
                    cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub tssVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssVersion.Click
        CheckForUpdate(False, False)
    End Sub

    ''' <summary>
    ''' Releases the storyboard once its window reports that it closed.
    ''' </summary>
    Public Sub StoryBoard_ClosedForm() Handles Storyboard.ClosedForm
        DisposeOfStoryBoard()
    End Sub

    ''' <summary>
    ''' Flips the Unused flag on every selected scene with a positive ID; each scene has its own
    ''' Try, so one failure does not stop the rest.
    ''' </summary>
    Private Sub ctxToggleUsed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxToggleUsed.Click

        Dim li As ListViewItem
        Dim ID As Integer
        Dim sx As clsScene
        For Each li In ListScenes.SelectedItems
            Try
                ID = CInt(li.Tag)
                If ID > 0 Then
                    sx = cProject.SceneByID(ID)
                    sx.Unused = Not sx.Unused
                    ' Raises the scene's save event instead of refreshing the list here.
                    sx.TriggerSaveEvent()
                End If
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Exports all characters to a fixed file name in the export folder, creating the folder first
    ''' so the write has a target.
    ''' </summary>
    Private Sub tsmExportChar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportChar.Click
        Dim fpath As String
        Dim fn As String
        fpath = cProject.ExportFolder
        cFile.MkMissingDir(fpath)
        fn = System.IO.Path.Combine(fpath, "ExportedCharacters.xml")
        cProject.ExportCharacters((fn))
    End Sub
    ''' <summary>
    ''' Same as the character export, for locations.
    ''' </summary>
    Private Sub tsmExportLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportLocations.Click
        Dim fpath As String
        Dim fn As String
        fpath = cProject.ExportFolder
        cFile.MkMissingDir(fpath)
        fn = System.IO.Path.Combine(fpath, "ExportedLocations.xml")
        cProject.ExportLocations((fn))
    End Sub
    ''' <summary>
    ''' Same as the character export, for items.
    ''' </summary>
    Private Sub tsmExportItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportItems.Click
        Dim fpath As String
        Dim fn As String
        fpath = cProject.ExportFolder
        cFile.MkMissingDir(fpath)
        fn = System.IO.Path.Combine(fpath, "ExportedItems.xml")
        cProject.ExportItems((fn))
    End Sub

    ''' <summary>
    ''' Offers XML files from the export folder; an empty name means the dialog was cancelled, so
    ''' nothing is imported.
    ''' </summary>
    Private Sub ImportCharactersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCharactersToolStripMenuItem.Click
        Dim sFilename As String
        sFilename = cFileSel.AskForFilename("Select the Characters file you want to import", cProject.ExportFolder, "*.xml")
        If sFilename = "" Then Exit Sub
        cProject.ImportCharacters((sFilename))
    End Sub
    Private Sub ImportLocationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportLocationsToolStripMenuItem.Click
        Dim sFilename As String
        sFilename = cFileSel.AskForFilename("Select the Locations file you want to import", cProject.ExportFolder, "*.xml")
        If sFilename = "" Then Exit Sub
        cProject.ImportLocations((sFilename))
    End Sub
    Private Sub ImportItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportItemsToolStripMenuItem.Click
        Dim sFilename As String
        sFilename = cFileSel.AskForFilename("Select the Items file you want to import", cProject.ExportFolder, "*.xml")
        If sFilename = "" Then Exit Sub
        cProject.ImportItems((sFilename))
    End Sub
    ''' <summary>
    ''' Before the status menu opens, checks the entry whose Tag equals the selected scene's Status
    ''' and unchecks the rest. With no selected scene (ID of 0 or less), the check marks stay as
    ''' they were.
    ''' </summary>
    Private Sub mnuSetStatus_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetStatus.DropDownOpening
        Dim O As System.Windows.Forms.ToolStripMenuItem
        Dim ID As Integer
        Dim sx As Integer

        Try
            ID = mvarSelectedSceneID
            If ID > 0 Then
                sx = cProject.SceneByID(ID).Status
                For Each O In mnuSetStatus.DropDownItems
                    If sx = CInt(O.Tag) Then
                        O.Checked = True
                    Else
                        O.Checked = False
                    End If
                Next
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' The progress handler is attached only while printing runs and is removed afterwards, so
    ''' repeated prints do not stack handlers on the printer object.
    ''' </summary>
    Private Sub SceneTitlesNotesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintSceneNotes.Click
        Try
            Dim sp As New clsPrintSceneNotes
            AddHandler sp.PrintProgress, AddressOf PrintProgress
            sp.PrintSceneNotes((cProject))
            RemoveHandler sp.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub ListLocUsed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListLocUsed.SelectedIndexChanged
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteNoteToolStripMenuItem.Click
        DeleteSelectedNotes()

    End Sub
    ''' <summary>
    ''' Rebuilds the FTP backup menu once the configuration call returns, so it lists the current
    ''' sites.
    ''' </summary>
    Private Sub ConfigureFTPSitesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureFTPSitesToolStripMenuItem.Click
        cUploader.ShowMainForm()
        FillFTPDropDowns()
    End Sub
    ''' <summary>
    ''' Clears the FTP backup submenu and adds one entry per configured site. The site name goes in
    ''' Tag, which BackupToFTP reads to choose the target.
    ''' </summary>
    Private Sub FillFTPDropDowns()
        Dim mnu As ToolStripMenuItem
        Dim sc As Collection
        Dim fs As FTPUpload.clsSite

        Try
            BackupToFTPToolStripMenuItem.DropDownItems.Clear()
            sc = cUploader.FTPSites
            For Each fs In sc
                mnu = New ToolStripMenuItem
                mnu.Text = fs.Name
                mnu.Tag = fs.Name
                BackupToFTPToolStripMenuItem.DropDownItems.Add(mnu)
                AddHandler mnu.Click, AddressOf BackupToFTP
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Saves a non-blank project first so the backup holds the latest edits, makes a full backup,
    ''' and uploads the resulting file to the site named in the clicked entry's Tag.
    ''' </summary>
    Private Sub BackupToFTP(ByVal sender As Object, ByVal e As EventArgs)
        Dim mnu As ToolStripMenuItem
        Dim sSitename As String
        Dim sFilename As String
        Try
            mnu = CType(sender, ToolStripMenuItem)
            sSitename = CStr(mnu.Tag)
            If cProject.NotBlank Then SaveProject(False)
            cSubs.BusyMouse()
            ' If the backup fails, no upload is attempted and no message is shown.
            If cProject.BackupProject(True) Then
                sFilename = cProject.LastFullBackupFilename
                If cUploader.UploadFile(sSitename, (sFilename), False) Then
                    ' @1@ and @2@ in the message are filled in order from the array, here the file
                    ' name and the site name.
                    cLang.TransMsgBox("@1@ successfully uploaded to FTP site @2@", MsgBoxStyle.OkOnly, "", {sFilename, sSitename})
                Else
                    cLang.TransMsgBox("Upload to @1@ failed.", MsgBoxStyle.Exclamation, "", {sSitename})
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharAll_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListCharAll.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Disables every chapter context entry, then enables New only for a non-empty project and the
    ''' per-chapter actions only when a chapter is selected.
    ''' </summary>
    Private Sub ctxChapters_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxChapters.Opening
        Dim id As Integer
        id = SelectedChapterID()
        ctxChapNew.Enabled = False
        ctxChapEdit.Enabled = False
        ctxChapToggleType.Enabled = False
        ctxChapToggleUsed.Enabled = False
        ctxChapMarkEnd.Enabled = False
        ctxChapMarkMiddle.Enabled = False
        If Not cProject.IsEmpty Then
            ctxChapNew.Enabled = True
        End If
        If id > 0 Then
            ctxChapEdit.Enabled = True
            ctxChapToggleType.Enabled = True
            ctxChapToggleUsed.Enabled = True
            ctxChapMarkEnd.Enabled = True
            ctxChapMarkMiddle.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected scene's RTF file in the system's default program. A scene that is locked
    ''' by a yWriter editor or already open externally is refused with a message.
    ''' </summary>
    Private Sub OpenRTFWithDefaultEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenRTFWithDefaultEditorToolStripMenuItem.Click
        Dim ID As Integer
        Dim sc As clsScene
        Dim sFile As String
        Try
            ID = mvarSelectedSceneID
            sFile = ""
            If ID > 0 Then
                sc = cProject.SceneByID(ID)
                If sc.Locked Then
                    cLang.TransMsgBox("Scene is already open in a yWriter editor.")
                ElseIf sc.EditingExternal Then
                    cLang.TransMsgBox("Scene is already open in an external editor.")
                Else
                    ' Marks the scene as being edited externally before the file is launched. The
                    ' main screen's scene editing is then locked and the row refreshed to show the
                    ' new state.
                    sc.MarkExternalEditing()
                    sFile = System.IO.Path.Combine(RTFPathV5(cProject.ProjectPath), sc.RTFFilename)
                    cFile.RunFile(sFile)
                    LockMainScreenSceneEdits()
                    UpdateSceneList(ID)
                    ' The warning is shown once. Setting ShownExternalWarning afterwards stops it
                    ' from appearing again, and @1@ is filled with vbCrLf to break the lines.
                    If cSettings.sGet("ShownExternalWarning", False) = False Then
                        cLang.TransMsgBox("External Scene Editing is NOT RECOMMENDED.@1@It's easy to lose data - e.g. by clicking 'Finished with external editor' when you haven't.@1@You must right-click the scene and click 'Finished with External Editor' to reload the scene AFTER you close the external RTF editor", MsgBoxStyle.Exclamation, "", {vbCrLf})
                        cSettings.sSet("ShownExternalWarning", True)
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads an externally edited scene only after its file has been closed. It clears the
    ''' external flag, rereads the RTF, recounts words and raises the save event. While the file is
    ''' still open it only asks the user to close it.
    ''' </summary>
    Private Sub FinishedWithExternalEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FinishedWithExternalEditorToolStripMenuItem.Click
        Dim ID As Integer
        Dim sc As clsScene
        Try
            ID = mvarSelectedSceneID
            If ID > 0 Then
                sc = cProject.SceneByID(ID)
                If sc.FileIsClosed Then
                    sc.MarkNotExternalEditing()
                    sc.LoadRTF(cProject.ProjectPath)
                    sc.ForceWordcount()
                    sc.TriggerSaveEvent()
                Else
                    MsgBox("The scene file is still open. Please ensure you close the file in your external editor before you try again.")
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Disables every Scene menu entry, then enables each group by its condition. Adding scenes
    ''' needs a selected chapter, and project-wide actions need at least one scene in the project.
    ''' Renumbering needs rows in the scene list, and per-scene actions need a selected scene that
    ''' is neither locked nor open externally.
    ''' </summary>
    Private Sub mnuScene_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuScene.DropDownOpening
        Dim ch As Integer
        Dim ID As Integer

        cMenuSubs.DisableDropdownItems(mnuScene)
        Try

            ch = SelectedChapterID()
            If ch > 0 Then
                mnuAddScene.Enabled = True
                mnuAddMultiScenes.Enabled = True
            End If
            If cProject.SceneCount > 0 Then
                CopyFirstLineToSceneTitleSelectedScenesToolStripMenuItem.Enabled = True
                tsmSceneReportsToolStripMenuItem.Enabled = True
                mnuPrintScene.Enabled = True
                mnuPrintSceneCards.Enabled = True
                DeleteOrphanScenesToolStripMenuItem.Enabled = True
                PrintsScenesPerTagToolStripMenuItem.Enabled = True
                mnuPrintSceneNotes.Enabled = True
                RemoveFormattingFromAllScenesToolStripMenuItem.Enabled = True
                PrintSceneListToolStripMenuItem.Enabled = True
            End If
            If ListScenes.Items.Count > 0 Then
                RenumberScenesToolStripMenuItem.Enabled = True
            End If
            ID = mvarSelectedSceneID
            If ID > 0 Then
                If Not Locked(ID) And Not cProject.SceneByID(ID).EditingExternal Then
                    mnuRemoveScene.Enabled = True
                    mnuEditScene.Enabled = True
                    mnuSetAllSceneFont.Enabled = True
                    mnuSetStatus.Enabled = True
                    mnuUsedUnused.Enabled = True
                    DeleteDuplicateScenesToolStripMenuItem.Enabled = True
                    ' Combining only makes sense for two or more selected rows.
                    If ListScenes.SelectedItems.Count > 1 Then
                        CombineSelectedScenesToolStripMenuItem.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


End Class
End Namespace
