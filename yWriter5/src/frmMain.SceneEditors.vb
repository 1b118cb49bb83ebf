' Manages the project lists of characters, locations and items, the print and help menus,
' orphan-scene cleanup, the scene detail panes and, above all, the scene editor windows. Open
' editors live in colEditors, keyed by the scene ID as a string, and closed ones are kept hidden
' in colSpareEditors for reuse. EditScene locks a scene and either shows its existing editor,
' recycles a spare one or builds and wires a new one. When an editor raises Finished,
' fEdit_Finished unlocks the scene, quick-saves and moves the editor back to the spare pool, doing
' a full save once no editor is open. The scene text boxes write their contents back to the
' displayed scene when they lose focus, and DisplayTabIcons then marks which tabs hold content.
Imports Lorbeto
Imports TalbeFen
Imports TaldeFen
Imports SJVars
Imports yW5Lib
Imports System.ComponentModel

Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Fill Lists Of Characters, Locations, Items"


    ''' <summary>
    ''' Shows the location's description and keeps its ID in the Tag, so the box's owner can be read
    ''' back later; any exception from the lookup is logged instead of raised.
    ''' </summary>
    Private Sub FillLocDescText(ByVal LocID As Integer)

        Try

            Me.txtLocDesc.Text = cProject.LocationByID(LocID).DescText
            Me.txtLocDesc.Tag = LocID

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    ''' <summary>
    ''' Item counterpart of FillLocDescText: shows the description and keeps the item ID in the Tag,
    ''' logging any exception.
    ''' </summary>
    Private Sub FillItemDescText(ByVal ItemID As Integer)

        Try

            Me.txtItemDesc.Text = cProject.ItemByID(ItemID).DescText
            Me.txtItemDesc.Tag = ItemID


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes only the list whose tab is visible. For characters, the debounce timer is stopped
    ''' first so a pending timed fill does not repeat the fill done here.
    ''' </summary>
    Private Sub FillLocCharItemListIfSelected()

        If TabControlMain.SelectedTab Is TabProjectChar Then
            TimerFillCharlist.Stop()
            FillProjectCharList()
        End If

        If TabControlMain.SelectedTab Is TabProjectLoc Then
            FillProjectLocList()
        End If

        If TabControlMain.SelectedTab Is TabProjectItem Then
            FillProjectItemList()
        End If

    End Sub
#End Region

#Region " Click / Double click / Select Item"

    ''' <summary>
    ''' The list item's Name holds the item ID as text. Unlike the location handler, the project is
    ''' not saved after the item editor returns.
    ''' </summary>
    Private Sub ListProjectItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProjectItems.DoubleClick
        If ListProjectItems.FocusedItem Is Nothing Then Exit Sub
        Dim ItemID As Integer = CType(ListProjectItems.FocusedItem.Name, Integer)
        modEditItem.EditItem(cProject, ItemID, 0)
    End Sub
    ''' <summary>
    ''' Follows the selection by showing the focused item's description.
    ''' </summary>
    Private Sub ListProjectItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProjectItems.SelectedIndexChanged
        If ListProjectItems.FocusedItem Is Nothing Then Exit Sub
        FillItemDescText(CType(ListProjectItems.FocusedItem.Name, Integer))
    End Sub

    ''' <summary>
    ''' Saves the project only when EditLocation returns True.
    ''' </summary>
    Private Sub ListProjectLocations_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProjectLocations.DoubleClick
        If ListProjectLocations.FocusedItem Is Nothing Then Exit Sub
        Dim LocID As Integer = CType(ListProjectLocations.FocusedItem.Name, Integer)
        If EditLocation(cProject, LocID, 0) Then

            SaveProject(False)

        End If
    End Sub
    Private Sub ListProjectLocations_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListProjectLocations.DragDrop

    End Sub
    Private Sub ListProjectLocations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProjectLocations.SelectedIndexChanged
        If ListProjectLocations.FocusedItem Is Nothing Then Exit Sub
        FillLocDescText(CType(ListProjectLocations.FocusedItem.Name, Integer))
    End Sub


#End Region

#Region " Add New Characters, Locations, Items"


    ''' <summary>
    ''' One handler serves both the context-menu entry and the main-menu entry. The project is saved
    ''' only when the add reports success.
    ''' </summary>
    Private Sub AddNewCharToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddNewCharToProject.Click, AddNewCharToolStripMenuItem.Click
        If AddNewChar(cProject) Then SaveProject(False)
    End Sub
    Private Sub AddNewLocToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddNewLocationToProject.Click, AddNewLocToolStripMenuItem.Click
        If AddNewLocation(cProject) Then SaveProject(False)
    End Sub
    Private Sub AddNewItemToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddNewItemToProject.Click, AddNewItemToolStripMenuItem.Click
        If AddNewItem(cProject) Then SaveProject(False)
    End Sub
    ''' <summary>
    ''' WhichListClicked gives the list view the context menu came from, and each All/Used pair
    ''' selects the kind of entry to add. SaveProject runs whichever list matched and whether or not
    ''' an add succeeded.
    ''' </summary>
    Private Sub AddNewToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmAddNewItem.Click, AddNewToolStripMenuItem.Click
        Dim LV As ListView = WhichListClicked(sender)
        If LV.Equals(ListCharAll) Or LV.Equals(ListCharUsed) Then AddNewChar(cProject)
        If LV.Equals(ListItemsAll) Or LV.Equals(ListItemsUsed) Then AddNewItem(cProject)
        If LV.Equals(ListLocAll) Or LV.Equals(ListLocUsed) Then AddNewLocation(cProject)
        SaveProject(False)
    End Sub

#End Region

#Region "Add Items To Project Context menus"

    ''' <summary>
    ''' The add command stays disabled while cProject.IsEmpty is true; the location and item menus
    ''' below follow the same rule.
    ''' </summary>
    Private Sub ctxListProjectChar_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxListProjectChar.Opening
        If cProject.IsEmpty Then AddNewCharToProject.Enabled = False Else AddNewCharToProject.Enabled = True
    End Sub

    Private Sub ctxListProjectLoc_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxListProjectLoc.Opening
        If cProject.IsEmpty Then AddNewLocationToProject.Enabled = False Else AddNewLocationToProject.Enabled = True
    End Sub
    Private Sub ctxListProjectItem_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxListProjectItem.Opening
        If cProject.IsEmpty Then AddNewItemToProject.Enabled = False Else AddNewItemToProject.Enabled = True
    End Sub

#End Region

#Region "Help Menu and Updates"

    ''' <summary>
    ''' On an error, the handler at L0 logs it and Resume Next continues with the statement after
    ''' the failing one, so a failed save still lets the update check run. The periodic update timer
    ''' is switched off before the manual check.
    ''' </summary>
    Private Sub CheckForBETAVersionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckForBETAVersionToolStripMenuItem.Click
        On Error GoTo L0

        If cProject.NotBlank Then SaveProject(False)
        TimerUpdate.Enabled = False
        CheckForUpdate(False, True)

        Exit Sub
L0:
        cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp.Click

    End Sub
#End Region

#Region "Timer"
    ''' <summary>
    ''' Stopping and restarting resets the countdown, so a burst of calls leads to one
    ''' character-list fill after the last call rather than one per call.
    ''' </summary>
    Private Sub StartResetCharListTimer()
        TimerFillCharlist.Stop()
        TimerFillCharlist.Start()
    End Sub
    ''' <summary>
    ''' The timer is stopped on its first tick, so each restart produces exactly one fill.
    ''' </summary>
    Private Sub TimerFillCharlist_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerFillCharlist.Tick
        TimerFillCharlist.Stop()
        FillProjectCharList()
    End Sub
#End Region

#Region "PrintMenu"

    ''' <summary>
    ''' Opens the scene grid as a modal dialog over the current project.
    ''' </summary>
    Private Sub DisplaySceneGridToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSceneGrid.Click
        Dim F As New frmSceneGrid(cProject)
        F.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each print handler subscribes PrintProgress only for the length of the print call and
    ''' unsubscribes afterwards; exceptions are logged.
    ''' </summary>
    Private Sub PrintAllNotesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintAllNotesToolStripMenuItem.Click
        Try
            Dim cPrintNotes As New clsPrintNotes
            AddHandler cPrintNotes.PrintProgress, AddressOf PrintProgress
            cPrintNotes.PrintNoteList(cProject)
            RemoveHandler cPrintNotes.PrintProgress, AddressOf PrintProgress
            cPrintNotes = Nothing
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    Private Sub PrintScenesPerItemToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintScenesPerItemToolStripMenuItem.Click
        Try
            Dim cPrintScenesPerItem As New clsPrintScenesPerItem
            AddHandler cPrintScenesPerItem.PrintProgress, AddressOf PrintProgress
            cPrintScenesPerItem.PrintScenesPerItem(cProject)
            RemoveHandler cPrintScenesPerItem.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    Private Sub PrintScenesPerLocationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintScenesPerLocationToolStripMenuItem.Click
        Try
            Dim cPrintScenesPerLocation As New clsPrintScenesPerLocation
            AddHandler cPrintScenesPerLocation.PrintProgress, AddressOf PrintProgress
            cPrintScenesPerLocation.PrintScenesPerLocation(cProject)
            RemoveHandler cPrintScenesPerLocation.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
    Private Sub PrintScenesPerCharacterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintScenesPerCharacterToolStripMenuItem.Click
        Try
            Dim cPrintScenesPerCharacter As New clsPrintScenesPerCharacter
            AddHandler cPrintScenesPerCharacter.PrintProgress, AddressOf PrintProgress
            cPrintScenesPerCharacter.PrintScenesPerCharacter(cProject)
            RemoveHandler cPrintScenesPerCharacter.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click

    End Sub
#End Region

#Region "Delete Orphan Scenes"
    ''' <summary>
    ''' Scenes are visited from the last index down to 1, so removing a scene cannot shift an index
    ''' that is still to be visited. For example, with three scenes where the second is orphaned,
    ''' index 3 is kept, index 2 is removed and index 1 is still where it was. In collaboration
    ''' mode, each deletion is reported to cCollab before the scene is removed locally.
    ''' </summary>
    Private Sub DeleteOrphanScenesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteOrphanScenesToolStripMenuItem.Click
        If cLang.TransMsgBox("Delete all scenes which don't belong to any chapters?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
        Dim intSceneLoop As Integer
        Dim ChID As Integer

        Dim cScene As clsScene

        For intSceneLoop = cProject.SceneCount To 1 Step -1
            cScene = cProject.Scenes.ByIndex(intSceneLoop)
            ChID = cScene.BelongsToChID
            ' A chapter ID of zero or less means the scene is attached to no chapter. Otherwise, a
            ' chapter lookup whose ID comes back as zero or less is treated as a missing chapter.
            If ChID <= 0 Then
                'Remove Scene
                If cProject.Collab Then cCollab.DeleteScene(cScene.ID, cScene.Title)
                cProject.RemoveSceneByID(cScene.ID)
            ElseIf cProject.ChapterByID(ChID).ID <= 0 Then
                'Remove Scene
                If cProject.Collab Then cCollab.DeleteScene(cScene.ID, cScene.Title)
                cProject.RemoveSceneByID(cScene.ID)
            End If
        Next
    End Sub
#End Region

#Region "Edit Scene"
    ''' <summary>
    ''' Storyboard requests go through the same EditScene path as every other caller.
    ''' </summary>
    Private Sub Storyboard_EditScene(ByVal ScID As Integer, ByVal WhichTab As Integer) Handles Storyboard.EditScene
        EditScene(cProject, ScID, WhichTab)
    End Sub
    ''' <summary>
    ''' Releases the scene lock. Errors are logged rather than raised, so callers such as
    ''' EditScene's failure path carry on.
    ''' </summary>
    Private Sub FinishedEdit(ByVal ScID As Integer)
        Try
            cProject.SceneByID(ScID).Unlock()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub
    ''' <summary>
    ''' Restores every open editor to the normal window state and brings it forward. Each editor has
    ''' its own Try, so one failure does not stop the rest.
    ''' </summary>
    Public Sub ShowAllSceneEditors()
        Dim fEdit As frmEditor

        For Each fEdit In colEditors
            Try
                fEdit.Show()
                fEdit.WindowState = FormWindowState.Normal
                fEdit.BringToFront()
            Catch ex As Exception
                cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns False without touching any lock when the scene is open externally or locked by
    ''' another collaborator. An editor already open for the scene is only shown again, with no new
    ''' lock and no reload. A spare editor, or a new one, is locked, positioned, registered and
    ''' loaded. Returns True once the editor is in front.
    ''' </summary>
    Public Function EditScene(ByRef cProject As clsProject, ByVal ScID As Integer, Optional ByVal WhichTab As Integer = 0) As Boolean
        EditScene = False

        If cProject.SceneByID(ScID).EditingExternal Then
            cLang.TransMsgBox("You can't edit that scene - it's been opened in an external editor")
            Exit Function
        End If

        If cProject.Collab Then
            If cCollab.SceneLocked(ScID) Then
                cLang.TransMsgBox("Unable to load scene ... it's being edited by someone else.")
                Exit Function
            End If
        End If

        Try

            LockMainScreenSceneEdits()

            Dim fEdit As frmEditor
            Dim ScStrKey As String

            ' The key must be a String: a VB Collection given an Integer treats it as a position,
            ' not a key.
            ScStrKey = CStr(ScID)
            If colEditors.Contains(ScStrKey) Then
                fEdit = colEditors(ScStrKey)
                fEdit.Show()
            ElseIf colSpareEditors.Count > 0 Then
                ' Collections are 1-based. The first spare is taken and removed from the pool so
                ' it cannot be handed out twice.
                fEdit = colSpareEditors.Item(1)
                colSpareEditors.Remove(1)
                ' A recycled editor refreshes its settings before the new scene is loaded into it.
                fEdit.ReadEditorSettings()
                cProject.SceneByID(ScID).Lock()
                ' Reposition runs before Add, so the new editor is never compared with itself.
                Reposition(fEdit)
                colEditors.Add(fEdit, ScStrKey)
                fEdit.EditScene(ScID, WhichTab)
                fEdit.Show()
            Else
                ' The lock is taken before the editor is built around ScID.
                cProject.SceneByID(ScID).Lock()
                fEdit = New frmEditor(cProject, ScID)
                ' Handlers are attached once per editor object. Finished editors are hidden into
                ' the spare pool rather than disposed, so they keep these handlers when reused.
                AddHandler fEdit.Finished, AddressOf fEdit_Finished
                AddHandler fEdit.EditDifferentScene, AddressOf fEdit_EditDifferentScene
                AddHandler fEdit.CreateNewScene, AddressOf fEdit_CreateNewScene
                AddHandler fEdit.SettingsChanged, AddressOf fEdit_SettingsChanged
                AddHandler fEdit.TriggerTiledWindows, AddressOf fEdit_TileWindows
                AddHandler fEdit.TriggerUntiledWindows, AddressOf fEdit_UntileWindows
                Reposition(fEdit)
                colEditors.Add(fEdit, ScStrKey)
                ' Shown before the scene is loaded: Mono's RichTextBox drops the colours (the spelling
                ' marks) set before its window exists.
                fEdit.Show()
                fEdit.EditScene(ScID, WhichTab)
            End If
            ' All three paths end here: the main form's current search string is passed on and the
            ' scene's row in the list is refreshed.
            fEdit.CurrentSearchString = SearchString
            fEdit.BringToFront()
            UpdateSceneList(ScID)
            EditScene = True
        Catch ex As Exception
            ' For example, if the frmEditor constructor throws, the scene was locked but never
            ' registered, so FinishedEdit releases it here.
            EditScene = False

            ' Release the scene lock unless an editor for the scene is still held.
            If Not colEditors.Contains(CStr(ScID)) Then FinishedEdit(ScID)
            cLang.TransMsgBox("Couldn't open any more scene windows")
            cLog.AddAction("Couldn't create editor for ScID: " & CStr(ScID))
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' Unlocks the scene and quick-saves, then moves the editor from colEditors into the spare pool
    ''' and hides it. A second Try makes the list refresh and the final save run even if recycling
    ''' failed. A full SaveProject happens only when the last open editor closes.
    ''' </summary>
    Private Sub fEdit_Finished(ByVal ScID As Integer)
        cLog.AddAction("ScID: " & ScID & " editor finished")
        Dim ScStrKey As String = CStr(ScID)

        Try
            FinishedEdit(ScID)
            cProject.QuickSaveYW5()

            If colEditors.Contains(ScStrKey) Then
                Dim fEdit As frmEditor
                fEdit = colEditors.Item(ScStrKey)
                ' The editor is added to the spare pool before its key is removed, so it is held
                ' by one collection or the other at every step.
                colSpareEditors.Add(fEdit)
                colEditors.Remove(ScStrKey)
                fEdit.Hide()
                Lorbeto.cDelay.DoEvents()
            End If

        Catch ex As Exception
            cLog.AddAction("Error closing editor for ScID: " & ScID)
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            UpdateSceneList(ScID)
            If colEditors.Count = 0 Then
                SaveProject(False)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' AddNewScene places the new scene in the chapter. A positive InsertBeforeScID takes
    ''' precedence over InsertAfterScID. The anchor's index is read first; the new scene is then
    ''' taken out and placed at that index (before) or after it, and the chapter is saved. For
    ''' example, an anchor at index 2 puts the new scene at index 2 or right after it. An anchor not
    ''' in the chapter gives 0, leaving the scene where AddNewScene put it.
    ''' </summary>
    Public Sub CreateNewScene(ByRef cProject As clsProject, ByVal BelongsToChID As Integer, Optional ByVal InsertBeforeScID As Integer = 0, Optional ByVal InsertAfterScID As Integer = 0)
        Try
            Dim ScIdx As Integer

            Dim NewScID As Integer = cProject.AddNewScene(BelongsToChID)
            If InsertBeforeScID > 0 Then
                ScIdx = cProject.ChapterByID(BelongsToChID).SceneIndex(InsertBeforeScID)  'returns 0 if not found
                If ScIdx > 0 Then
                    cProject.ChapterByID(BelongsToChID).RemoveSceneByID(NewScID)
                    cProject.ChapterByID(BelongsToChID).InsertSceneID(NewScID, ScIdx)
                    cProject.ChapterByID(BelongsToChID).Save()
                End If
            ElseIf InsertAfterScID > 0 Then
                ScIdx = cProject.ChapterByID(BelongsToChID).SceneIndex(InsertAfterScID)  'returns 0 if not found
                If ScIdx > 0 Then
                    cProject.ChapterByID(BelongsToChID).RemoveSceneByID(NewScID)
                    cProject.ChapterByID(BelongsToChID).AppendSceneIDAfter(NewScID, ScIdx)
                    cProject.ChapterByID(BelongsToChID).Save()
                End If
            End If
            ' The quick save happens before the editor opens, and a full save follows once it has
            ' opened.
            cProject.QuickSaveYW5()
            EditScene(cProject, NewScID, 0)
            SaveProject(False)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the requested scene through the shared EditScene path, using the main form's search
    ''' string.
    ''' </summary>
    Private Sub fEdit_EditDifferentScene(ByVal NewScID As Integer, ByVal WhichTab As Integer, ByVal SearchString As String)
        EditScene(cProject, NewScID, WhichTab)
    End Sub

    Private Sub fEdit_CreateNewScene(ByVal BelongsToChID As Integer, Optional ByVal InsertBeforeScID As Integer = 0, Optional ByVal InsertAfterScID As Integer = 0)
        CreateNewScene(cProject, BelongsToChID, InsertBeforeScID, InsertAfterScID)
    End Sub
    ''' <summary>
    ''' Passes a settings change on to every other open editor; the editor whose ID equals ScID,
    ''' which raised the change, is skipped.
    ''' </summary>
    Private Sub fEdit_SettingsChanged(ByVal ScID As Integer)

        Dim fEdit As frmEditor

        For Each fEdit In colEditors
            If fEdit.ID <> ScID Then fEdit.RefreshSettings()
        Next
    End Sub

    ''' <summary>
    ''' Places the editor at the position of the first open editor that is in the normal window
    ''' state, so editors stack at one spot. If there is none, the position is left unchanged.
    ''' </summary>
    Private Sub Reposition(ByRef fEdit As frmEditor)
        Try
            For intEditorLoop As Integer = 1 To colEditors.Count
                Dim TestEditor As frmEditor = colEditors.Item(intEditorLoop)
                If TestEditor.WindowState = FormWindowState.Normal Then
                    fEdit.Left = TestEditor.Left
                    fEdit.Top = TestEditor.Top

                    Exit Sub
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
#End Region

#Region " Update Backup Button"
    ''' <summary>
    ''' Only dates are compared; the time of day is ignored. A last full backup 7 or more days ago
    ''' shows the button in red. One 4 to 6 days ago shows it without changing its colour. A more
    ''' recent one hides it.
    ''' </summary>
    Private Sub UpdateBackupButton()
        If cProject.LastFullBackup.Date <= (Now.Date.AddDays(-7)) Then
            tssBackupButton.Visible = True
            tssBackupButton.ForeColor = Drawing.Color.Red
        ElseIf cProject.LastFullBackup.Date <= (Now.Date.AddDays(-4)) Then
            tssBackupButton.Visible = True
        Else
            tssBackupButton.Visible = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Raises a sample error through cShowError, so the error display can be exercised from the
    ''' menu.
    ''' </summary>
    Private Sub TriggerErrorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TriggerErrorToolStripMenuItem.Click
        cShowError.ShowErr("Test Error", Reflection.MethodBase.GetCurrentMethod)
    End Sub

#Region "Edit Text Panes"

    ''' <summary>
    ''' Links in the description open through cWWW; the notes pane does the same.
    ''' </summary>
    Private Sub txtDesc_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtDesc.LinkClicked
        cWWW.WebSiteVisit(e.LinkText)
    End Sub
    ''' <summary>
    ''' Writes back only while a scene is displayed (ID above zero), and only when the text differs
    ''' from the scene's stored description. The tab icons are then refreshed.
    ''' </summary>
    Private Sub txtDesc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.LostFocus
        If Me.DisplayedSceneID > 0 Then
            Dim ScID As Integer = Me.DisplayedSceneID
            Dim cScene As clsScene = cProject.SceneByID(ScID)
            If Not (cScene.DescText = Me.txtDesc.Text) Then
                cScene.DescText = Me.txtDesc.Text
                DisplayTabIcons()
            End If
        End If
    End Sub

    Private Sub txtDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged

    End Sub
    Private Sub txtSceneNotes_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtSceneNotes.LinkClicked
        cWWW.WebSiteVisit(e.LinkText)
    End Sub
    Private Sub txtSceneNotes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSceneNotes.LostFocus
        If Me.DisplayedSceneID > 0 Then
            Dim ScID As Integer = Me.DisplayedSceneID
            Dim cScene As clsScene = cProject.SceneByID(ScID)
            If Not (cScene.Notes = Me.txtSceneNotes.Text) Then
                cScene.Notes = Me.txtSceneNotes.Text
                DisplayTabIcons()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Goal, conflict and outcome are compared with their Tag, which holds the last value written,
    ''' not with the scene property. For example, with Tag "Win", leaving "Win" writes nothing;
    ''' typing "Lose" writes it and sets Tag to "Lose".
    ''' </summary>
    Private Sub txtGoal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGoal.LostFocus
        If Me.DisplayedSceneID > 0 Then
            Dim ScID As Integer = Me.DisplayedSceneID
            Dim cScene As clsScene = cProject.SceneByID(ScID)
            If Not (CType(txtGoal.Tag, String) = Me.txtGoal.Text) Then
                cScene.Goal = Me.txtGoal.Text
                txtGoal.Tag = Me.txtGoal.Text
                DisplayTabIcons()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tags are reset along with the text, so blank boxes are not taken as changes when they next
    ''' lose focus.
    ''' </summary>
    Private Sub ClearGoalFields()

        txtGoal.Text = ""
        txtGoal.Tag = ""
        txtOutcome.Text = ""
        txtOutcome.Tag = ""
        txtConflict.Text = ""
        txtConflict.Tag = ""
        DisplayTabIcons()
    End Sub
    Private Sub txtConflict_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConflict.LostFocus
        If Me.DisplayedSceneID > 0 Then
            Dim ScID As Integer = Me.DisplayedSceneID
            Dim cScene As clsScene = cProject.SceneByID(ScID)
            If Not (CType(txtConflict.Tag, String) = Me.txtConflict.Text) Then
                cScene.Conflict = Me.txtConflict.Text
                txtConflict.Tag = Me.txtConflict.Text
                DisplayTabIcons()
            End If
        End If
    End Sub
    Private Sub txtOutcome_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutcome.LostFocus
        If Me.DisplayedSceneID > 0 Then
            Dim ScID As Integer = Me.DisplayedSceneID
            Dim cScene As clsScene = cProject.SceneByID(ScID)
            If Not (CType(txtOutcome.Tag, String) = Me.txtOutcome.Text) Then
                cScene.Outcome = Me.txtOutcome.Text
                txtOutcome.Tag = Me.txtOutcome.Text
                DisplayTabIcons()
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty ImageKey removes the tab's icon. The description is tested untrimmed, so whitespace
    ''' alone still shows its icon, whereas notes and goals are trimmed. The goals tab counts as
    ''' empty only when all three trimmed texts are blank. The list tabs follow their used-list
    ''' counts.
    ''' </summary>
    Private Sub DisplayTabIcons()

        Try


            If txtDesc.Text = "" Then tabSceneDescription.ImageKey = "" Else tabSceneDescription.ImageKey = "desc"
            If txtSceneNotes.Text.Trim = "" Then tabSceneNotes.ImageKey = "" Else tabSceneNotes.ImageKey = "yw_Note_16_ico.ico"
            If txtGoal.Text.Trim & txtOutcome.Text.Trim & txtConflict.Text.Trim = "" Then tabSceneGoals.ImageKey = "" Else tabSceneGoals.ImageKey = "goal"
            If ListItemsUsed.Items.Count > 0 Then tabSceneItems.ImageKey = "item" Else tabSceneItems.ImageKey = ""
            If ListLocUsed.Items.Count > 0 Then tabSceneLocations.ImageKey = "location" Else tabSceneLocations.ImageKey = ""
            If ListCharUsed.Items.Count > 0 Then tabSceneCharacters.ImageKey = "character" Else tabSceneCharacters.ImageKey = ""

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try

    End Sub

    Private Sub txtSceneNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSceneNotes.TextChanged

    End Sub

    ''' <summary>
    ''' The Tag of each row holds its scene ID. With no focused row, the first row is used; an empty
    ''' list gives ID 0 and locks the main-screen scene edits. While SuppressUpdate is set, the ID
    ''' is still recorded but the display is not refreshed.
    ''' </summary>
    Private Sub ListScenes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListScenes.SelectedIndexChanged
        Try
            Dim LV As ListView = CType(sender, ListView)

            If LV.FocusedItem Is Nothing Then
                If LV.Items.Count > 0 Then
                    mvarSelectedSceneID = CType(LV.Items(0).Tag, Integer)
                Else
                    mvarSelectedSceneID = 0
                    LockMainScreenSceneEdits()
                End If
            Else
                mvarSelectedSceneID = CType(LV.FocusedItem.Tag, Integer)
            End If

            If Not SuppressUpdate Then
                DisplaySelectedScene()
            Else
                cLog.AddAction("Scene list update suppressed")
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)
        End Try


    End Sub


#End Region

#Region "FIND"

    ''' <summary>
    ''' DoFind receives the direction: 1 searches forward and -1 backward.
    ''' </summary>
    Private Sub FindNext()
        DoFind(1)
    End Sub

    Private Sub FindPrevious()
        DoFind(-1)
    End Sub

#End Region


End Class
End Namespace
