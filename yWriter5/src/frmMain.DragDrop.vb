' Runs the main form's drag and drop between the scene list and the character, item and location
' lists, and also handles the context menus, clearing of the scene detail pane, a font rewrite
' across all scenes, and the wiring of project events. Each ItemDrag handler calls DragStart,
' which clears every dragging flag, sets the one passed by reference, packs the Tag ids of the
' selected rows into a string array and starts DoDragDrop. DragOver handlers read that flag and
' the StringFormat data to pick the effect: Copy over the "Used" lists, Move over the "All" lists.
' DragDrop handlers read the array back and add or remove each id on every scene selected in
' ListScenes. Errors are logged through cLog and then caught, or skipped with Resume Next.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Security.AccessControl
Imports System.Xml.XPath
Imports ZalveRix
Imports SJSpeech
Imports SJVars.clsShared
Imports SJZip.clsShared
Imports yW5Lib.clsNativeMethods
Imports yW5Lib.clsProject
Imports yWriter5.clsFillList
Imports yWriter5.frmMain.ChangeListType
Imports Lorbeto
Imports TalbeFen
Imports FTPUpload
Imports yW2Lib
Imports yW5Lib

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub ListItemsUsed_DragOver(sender As Object, e As DragEventArgs) Handles ListItemsUsed.DragOver
        Try
            ' Only an item drag may drop here, and only when scenes exist. Any other drag gets
            ' None, which shows the no-drop cursor. Because Or does not short-circuit, both tests
            ' always run.
            If Not DraggingItems Or ListScenes.Items.Count = 0 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            ' Copy matches the effect that ListItemsAll_ItemDrag offers, so a drag from the full
            ' item list is accepted here.
            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                e.Effect = DragDropEffects.Copy
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub ListCharUsed_DragDrop(sender As Object, e As DragEventArgs) _
        Handles ListCharUsed.DragDrop
        On Error GoTo Err_Renamed
        ' A Copy effect here only comes from ListCharUsed_DragOver, which accepts only while
        ' DraggingChar is set.
        If e.Effect = DragDropEffects.Copy Then
            ' The effect is cleared before the ids are applied, so the drop reports no effect back
            ' to the DoDragDrop call in DragStart.
            e.Effect = DragDropEffects.None
            ' This is the String() that DragStart wrapped in a DataObject. Each entry is a
            ' character id taken from a list item's Tag.
            Dim SourceArray As String() = CType(e.Data.GetData(DataFormats.StringFormat), String())
            Dim x As Integer
            Dim objListItem As ListViewItem
            Dim cScene As clsScene
            ' Every dragged character is added to every selected scene. For example, 2 selected
            ' scenes and 3 dragged ids give 6 AddCharByID calls but only 2 TriggerSaveEvent calls.
            For Each objListItem In ListScenes.SelectedItems
                ' add the character to any selected scenes
                cScene = cProject.SceneByID(CInt(objListItem.Tag))
                For x = 0 To (SourceArray.Length - 1)
                    cScene.AddCharByID(CInt(SourceArray(x)))
                Next
                ' Saving once per scene, after all the ids are added, avoids one save per
                ' character.
                cScene.TriggerSaveEvent()
            Next
        End If
        Exit Sub
Err_Renamed:
        ' Resume Next carries on at the statement after the one that failed, so one bad id or
        ' scene is logged and the loop goes on.
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    Private Sub ListCharUsed_DragOver(sender As Object, e As DragEventArgs) _
        Handles ListCharUsed.DragOver
        Try
            ' Both character lists set DraggingChar in their ItemDrag handlers, so this flag alone
            ' cannot tell a drag from ListCharAll apart from one out of this list itself.
            If Not DraggingChar Or ListScenes.Items.Count = 0 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                e.Effect = DragDropEffects.Copy
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub ListChar_DoubleClick(eventSender As Object, _
        eventArgs As EventArgs) Handles ListCharUsed.DoubleClick, ListCharAll.DoubleClick
        Try
            Dim x As ListView = CType(eventSender, ListView)
            ' FocusedItem can be Nothing even after a double click, so it is checked before its
            ' Tag is read.
            If x.FocusedItem Is Nothing Then Exit Sub 'avoids the occasional phantom blank list view item 
            Dim SceneID As Integer = DisplayedSceneID()
            ' Val returns 0 for a Tag that is not numeric, so a bad tag passes character id 0 to
            ' EditChar rather than throwing.
            Dim CharID As Integer = CInt((Val(x.FocusedItem.Tag)))
            EditChar(cProject, CharID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub ListItemsUsed_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListItemsUsed.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' No effect is passed, so DragStart offers Move, which matches the Move that
            ' ListItemsAll_DragOver sets for removal.
            DragStart(ListItemsUsed, DraggingItems)
        End If
    End Sub
    Private Sub ListItemsAll_DragDrop(sender As Object, e As DragEventArgs) Handles ListItemsAll.DragDrop
        On Error GoTo Err_Renamed
        ' Move here comes from ListItemsAll_DragOver, which needs DraggingItems, so this is an
        ' item dragged out of ListItemsUsed.
        If e.Effect = DragDropEffects.Move Then
            Dim SourceArray As String() = CType(e.Data.GetData(DataFormats.StringFormat), String())
            Dim x As Integer
            Dim objListItem As ListViewItem
            Dim cScene As clsScene
            ' remove the item from any selected scenes
            For Each objListItem In ListScenes.SelectedItems
                cScene = cProject.SceneByID(CInt(objListItem.Tag))
                For x = 0 To (SourceArray.Length - 1)
                    cScene.RemoveItemByID(CInt(SourceArray(x)))
                Next x
            Next
            ' The used-items list is refilled once, after all removals, and for the displayed
            ' scene only.
            cFill.FillItemsInScene(cProject, ListItemsUsed, DisplayedSceneID())
        End If
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    Private Sub ListItemsAll_DragOver(sender As Object, e As DragEventArgs) _
        Handles ListItemsAll.DragOver
        Try
            If Not DraggingItems Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                e.Effect = DragDropEffects.Move
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub ListItemsAll_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListItemsAll.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The drag offers Copy so that ListItemsUsed_DragOver, which sets Copy, can accept it.
            DragStart(ListItemsAll, DraggingItems, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub ListScenes_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListScenes.ItemDrag
        Dim ItemID As Integer
        Dim objListItem As ListViewItem

        ' dragging is done with the scenes
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' no dragging when any selected scene is locked or being edited externally
            For Each objListItem In ListScenes.SelectedItems
                ' Scene list items carry their scene id in Tag.
                ItemID = CInt(objListItem.Tag)
                ' Returning before DragStart means no dragging flag is set and no drag begins. Or
                ' evaluates both sides, so SceneByID is called even for a locked scene.
                If Locked(ItemID) Or cProject.SceneByID(ItemID).EditingExternal Then Exit Sub
            Next

            ' DragStart copies all the selected scenes and chapters ids to a 
            ' string and is set to dragdrop.effect.move
            DragStart(ListScenes, DraggingScene)
        End If
    End Sub

    Private Sub ListScenes_DragOver(sender As Object, e As DragEventArgs) Handles ListScenes.DragOver
        ' A drag from any non-scene list is refused here. The scene flag itself is not tested, so
        ' any string drag, including a scene reorder, passes on.
        If DraggingChapter Or DraggingChar Or DraggingItems Or DraggingLoc Or DraggingNote Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        Try
            ' A string array from DragStart is treated as a move of scenes. The row under the
            ' cursor is highlighted through HighlightedScene, which DragLeave later uses to erase
            ' the highlight.
            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                Dim cListHighlighter As New clsListItemHighlight
                e.Effect = DragDropEffects.Move
                cListHighlighter.HighlightTarget(e, ListScenes, HighlightedScene)
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop, False) Then
                ' files are being dragged to suggest a scene order to import
                Dim x As New clsListItemHighlight
                ' A file drag offers Copy, because the files are imported, not moved.
                e.Effect = DragDropEffects.Copy
                x.HighlightTarget(e, ListScenes, HighlightedScene)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try

    End Sub
    Private Sub ListScenes_DragLeave(sender As Object, e As EventArgs) Handles ListScenes.DragLeave
        Try
            ' Invalidating the stored rectangle makes the list repaint that row and remove the
            ' drop highlight. An empty rectangle means nothing was highlighted.
            If HighlightedScene <> Rectangle.Empty Then
                ListScenes.Invalidate(HighlightedScene)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ' the DragStart routine is for any list with controls with tags to copy
    ' a string of the selected tags to an array and then drag the array with
    ' the indicated DragDrop Effect.
    ' all lists must have multiselect= true to work
    Private Sub DragStart(ByRef SourceList As ListView, _
        ByRef DraggingWhat As Boolean, _
        Optional ByVal Effect As DragDropEffects = DragDropEffects.Move)
        ' DraggingWhat is true when the DoDragDrop starts and DragDrop event 
        ' handles deselection

        ' used to determine drop as scene, char, or item
        On Error GoTo Err_Renamed

        ' All flags are reset before this one is set. In the reverse order the reset would clear
        ' the flag just raised, and two flags could end up true at once.
        ResetDraggingWhat()

        ' DraggingWhat is ByRef, so the form field passed in, such as DraggingChar, is what
        ' becomes True here. DragOver handlers later test that field.
        DraggingWhat = True
        Dim SelItem As ListViewItem
        Dim e As Integer
        ' The array is sized to the selection count. With no selection the upper bound is -1,
        ' which gives an empty array, so the drop loops do nothing.
        Dim strDragObjects(SourceList.SelectedItems.Count - 1) As String
        For Each SelItem In SourceList.SelectedItems
            ' The variable e is only a running index into the array here.
            strDragObjects(e) = CStr(SelItem.Tag)
            e = e + 1
        Next

        ' Allows other controls to drop onto any of the lists supplying stringformat
        ' copies SourceArray to a string and drops into StringFormat
        ' DragOver needs to check the data format and set the effect to DragDrop.Copy
        Me.DoDragDrop(New DataObject(DataFormats.StringFormat, strDragObjects), Effect)
        ' DoDragDrop does not return until the drag ends, so the drop handler has already run by
        ' the time this line is reached.
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ListLocUsed_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListLocUsed.ItemDrag
        ' dragging is done with the scenes not the items inside

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' DragStart copies all the selected scenes and items ids to a string and
            ' is set to dragdrop.effect.move
            DragStart(ListLocUsed, DraggingLoc)
        End If
    End Sub

    Private Sub ListCharAll_DragDrop(sender As Object, e As DragEventArgs) Handles ListCharAll.DragDrop
        On Error GoTo Err_Renamed
        ' Move here comes from ListCharAll_DragOver, which needs DraggingChar, so a character is
        ' being taken off the selected scenes.
        If e.Effect = DragDropEffects.Move Then
            Dim SourceArray As String() = CType(e.Data.GetData(DataFormats.StringFormat), String())
            Dim CharID As Integer
            Dim x As Integer
            Dim objListItem As ListViewItem
            Dim ScID As Integer 'id of scene
            Dim cScene As clsScene

            ' remove the char from any selected scenes and save them
            For x = 0 To (SourceArray.Length - 1)
                ' The outer loop runs over characters and the inner one over scenes. With 2
                ' characters and 3 selected scenes, each scene row is refreshed and saved twice, 6
                ' times in all.
                CharID = CInt(SourceArray(x))
                For Each objListItem In ListScenes.SelectedItems
                    ScID = CInt(objListItem.Tag)
                    cScene = cProject.SceneByID(ScID)
                    ' remove the character
                    cScene.RemoveCharByID(CharID)
                    ' Scene rows are keyed by their id string, so the row is looked up by key to
                    ' show the changed cast.
                    UpdateListItemFromScene(ListScenes.Items(CStr(ScID)), ScID)
                    cScene.TriggerSaveEvent()
                Next
            Next
        End If
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    Private Sub ListCharAll_DragOver(sender As Object, e As DragEventArgs) Handles ListCharAll.DragOver
        Try
            ' Only a character drag may drop here. Move pairs with the Move offered by
            ' ListCharUsed_ItemDrag.
            If Not DraggingChar Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                e.Effect = DragDropEffects.Move
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharAll_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListCharAll.ItemDrag
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Copy is offered so the drop on ListCharUsed, which sets Copy, is accepted.
                DragStart(ListCharAll, DraggingChar, DragDropEffects.Copy)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharUsed_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListCharUsed.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                ' The default Move effect lets a drop on ListCharAll remove the characters from
                ' the selected scenes.
                DragStart(ListCharUsed, DraggingChar)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    Private Sub UpdateChapterList(ScID As Integer)
        On Error GoTo Err_Renamed

        ' The chapter row to refresh is the one that owns the scene, found through BelongsToChID.
        Dim ChapID As Integer = cProject.SceneByID(ScID).BelongsToChID
        Dim objListItem As ListViewItem = ListChapters.Items(CStr(ChapID))
        ' Items with a string key returns Nothing when no row has that key, such as when the
        ' chapter is not listed. The guard skips the refresh in that case.
        If objListItem IsNot Nothing Then
            UpdateListItemFromChapter(objListItem, ChapID)
        End If
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub UpdateSceneList(ScID As Integer)
        On Error GoTo Err_Renamed
        ' The key check avoids indexing a scene that is not shown in the list, for example a scene
        ' in a chapter that is not displayed.
        If ListScenes.Items.ContainsKey(CStr(ScID)) Then
            With ListScenes
                Dim objListItem As ListViewItem = .Items(CStr(ScID))
                ' BeginUpdate and EndUpdate hold back repainting while the row is rewritten.
                .BeginUpdate()
                UpdateListItemFromScene(objListItem, ScID)
                ' If the changed scene is the focused one, the detail pane is redisplayed so it
                ' does not show stale data.
                If objListItem.Focused Then DisplaySelectedScene()
                .EndUpdate()
            End With
        End If

        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub mnuViewLog_Click(sender As Object, e As EventArgs) Handles mnuViewLog.Click
        On Error GoTo Err_Renamed
        ' The recorded actions are written out first, so the file that opens includes the current
        ' session.
        cLog.WriteActionsToLog()
        cFile.RunFile(cLog.CurrentLogFilename)
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ctxScenes_Opening(sender As Object, e As CancelEventArgs) _
        Handles ctxScenes.Opening
        If cOSInfo.IsWine Then Console.WriteLine("Opening ctxScenes")

        Try
            ' All menu entries are disabled first. The steps below enable only the ones the
            ' current state allows, so an empty project leaves every entry disabled.
            cMenuSubs.DisableDropdownItems(ctxScenes)
        Catch ex As Exception
            If cOSInfo.IsWine Then Console.WriteLine(ex.Message)
        End Try


        If cProject.IsEmpty Then Exit Sub

        Dim menuitem As ToolStripMenuItem
        Try
            ' The status entries are unchecked one at a time. A separator or other non-menu item
            ' fails the cast and is skipped, so the remaining items are still cleared.
            For Each x In Me.ctxSetStatus.DropDownItems
                Try
                    menuitem = CType(x, ToolStripMenuItem)
                    menuitem.Checked = False
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try

        Dim ChapID As Integer
        Dim ScID As Integer
        Dim Status As Integer

        Dim menu As ToolStripMenuItem

        Try
            ChapID = SelectedChapterID()
            ScID = mvarSelectedSceneID
            If cProject.SceneCount > 0 Then
                Me.mnuSetAllSceneFont.Enabled = True
                Me.mnuSceneList.Enabled = True
            End If

            ' Adding or pasting scenes needs a target chapter, so these are enabled only when a
            ' chapter is selected.
            If ChapID > 0 Then
                Me.ctxAddNewScene.Enabled = True
                Me.ctxPasteScenesFromClipboard.Enabled = True
            End If

            If ScID > 0 Then
                Me.OpenContainingFolderToolStripMenuItem.Enabled = True
                Me.ctxScenesToClipboard.Enabled = True
                Me.tsbCreateScenesAndChaptersFromScene.Enabled = True
                Me.DuplicateThisSceneToolStripMenuItem.Enabled = True

                If cProject.SceneByID(ScID).ContainsYW2Code Then
                    mnuConvYW2Scn.Visible = True
                    mnuConvYW2Scn.Enabled = True
                Else
                    mnuConvYW2Scn.Visible = False
                End If

                Status = cProject.SceneByID(ScID).Status
                SetDateToolStripMenuItem.Enabled = True
                Try 'this could throw an error due to a corrupt yw5
                    ' Status entries are looked up by a Name equal to the status number. An
                    ' unknown status returns Nothing, and the NullReferenceException is swallowed,
                    ' leaving nothing checked.
                    menu = CType(ctxSetStatus.DropDownItems(CStr(Status)), ToolStripMenuItem)
                    menu.Checked = True
                Catch ex As Exception

                End Try

                ' A locked scene, or one open in an outside editor, gets only the "finished with
                ' external editor" action. The editing actions stay disabled.
                If Locked(ScID) Or cProject.SceneByID(ScID).EditingExternal Then
                    Me.FinishedWithExternalEditorToolStripMenuItem.Enabled = True
                Else
                    Me.OpenRTFWithDefaultEditorToolStripMenuItem.Enabled = True
                    Me.ctxToggleUsed.Enabled = True
                    Me.ctxSetStatus.Enabled = True
                    Me.ctxRemoveSelected.Enabled = True
                    Me.ctxEditSelected.Enabled = True
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ClearSceneDetails(ClearBodyToo As Boolean)
        'a new scene has been selected and need to removed all pictures descriptoion nodes body etc
        'should never touch the treeview
        Try
            ' Scene edits are locked first, and the displayed id is set to 0, so clearing the text
            ' boxes below is not taken as an edit to the old scene.
            LockMainScreenSceneEdits()
            mvarDisplayedSceneID = 0

            ListItemsUsed.Items.Clear()
            'ListLocated is no longer used in the editor
            ListLocUsed.Items.Clear()
            ListCharUsed.Items.Clear()

            'clear textboxes and richtextbox and load new text

            TabControlMain.SuspendLayout()

            ' Callers that will load a new body right away can pass False to keep txtBody as it
            ' is.
            If ClearBodyToo Then
                txtBody.Text = ""
            End If
            txtDesc.Text = ""
            txtSceneNotes.Text = ""
            txtSceneTitle.Text = ""
            txtSceneTitle.Tag = ""
            ClearGoalFields()
            TableLayoutGoals.Tag = 0

            txtCharDesc.Text = ""
            txtCharDesc.Tag = ""

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod)
        Finally
            ' Layout is resumed in Finally, so an error while clearing cannot leave the tab
            ' control suspended.
            TabControlMain.ResumeLayout()
        End Try
    End Sub

#Region "Note Menu"

    Private Sub PrintSelectedNotesToolStripMenuItem_Click(sender As Object,
                                                          e As EventArgs) _
        Handles PrintSelectedNotesToolStripMenuItem.Click

        On Error GoTo Err_Renamed
        Dim item As ListViewItem
        Dim cPN As clsPrintNotes
        Dim NotesCol As Collection

        ' With nothing selected the user is told so, and no print job is created.
        If ListNotes.SelectedItems.Count = 0 Then
            cLang.TransMsgBox("Select one or more notes to print")
            Exit Sub
        End If

        NotesCol = New Collection
        For Each item In ListNotes.SelectedItems
            ' Each selected note row carries its note id in Tag. The ids are gathered into a
            ' Collection in selection order for clsPrintNotes.
            NotesCol.Add(CInt(item.Tag))
        Next

        cPN = New clsPrintNotes
        cPN.PrintNotes(cProject, NotesCol)
        cPN = Nothing
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ctxNotes_Opening(sender As Object,
                                 e As CancelEventArgs) Handles ctxNotes.Opening
        ' The menu uses the same disable-then-enable pattern as ctxScenes_Opening. New Note is
        ' enabled whenever a project is open.
        cMenuSubs.DisableDropdownItems(ctxNotes)

        If cProject.IsEmpty Then Exit Sub

        If ListNotes.SelectedItems.Count > 0 Then
            Me.PrintSelectedNotesToolStripMenuItem.Enabled = True
            Me.DeleteNoteToolStripMenuItem.Enabled = True
        End If
        If cProject.NoteCount > 0 Then
            Me.PrintAllNotesToolStripMenuItem.Enabled = True
        End If
        Me.NewNoteToolStripMenuItem.Enabled = True
    End Sub

#End Region

#Region "Big and slow operations"


    Private Sub SetFontAcrossAllScenes(Fontname As String, FontSize As Single)
        Dim modified As Boolean
        On Error GoTo Err_Renamed
        Dim cScene As clsScene
        Dim rtf As New clsRTF(cLog)
        Dim strBody As String = ""

        ' With On Error Resume Next, a failure on one scene does not skip the later NormalMouse
        ' call.
        cSubs.BusyMouse()

        ' get body of scene, check if contains font name
        For Each cScene In cProject.Scenes
            strBody = cScene.TextRTF
            modified = False
            ' only resave textrtf if a modification was made
            If strBody.Length > 0 Then
                ' The two replacements are separate Ifs, so the size is replaced even after the
                ' name change reports True.
                If rtf.ReplaceRTFFontName(strBody, Fontname) Then modified = True
                If rtf.ReplaceRTFFontSize(strBody, FontSize) Then modified = True

                ' Only scenes that at least one replacement reported as changed are written back
                ' to TextRTF and saved to disk, so unchanged scenes are not rewritten.
                If modified Then
                    cScene.TextRTF = strBody
                    cScene.SaveRTF(cProject.ProjectPath)
                    cScene.Save()
                End If
            End If
        Next

        cSubs.NormalMouse()

        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

#End Region

    Private Sub RemoveProjectHandlers()
        On Error GoTo Err_Renamed

        ' Each RemoveHandler must name the same event and method pair as in AddProjectHandlers, or
        ' that handler stays attached. The added and removed events for characters, items and
        ' locations share one Updated handler each.
        RemoveHandler cProject.AddedNewScene, _
            AddressOf cProject_AddedNewScene
        RemoveHandler cProject.AddedNewChar, _
            AddressOf cProject_UpdatedChar
        RemoveHandler cProject.AddedNewItem, _
            AddressOf cProject_UpdatedItem
        RemoveHandler cProject.AddedNewLocation, _
            AddressOf cProject_UpdatedLocation
        RemoveHandler cProject.AddedNewChapter, _
            AddressOf cProject_AddedNewChapter

        RemoveHandler cProject.RemovedChar, _
            AddressOf cProject_UpdatedChar
        RemoveHandler cProject.RemovedItem, _
            AddressOf cProject_UpdatedItem
        RemoveHandler cProject.RemovedLocation, _
            AddressOf cProject_UpdatedLocation
        RemoveHandler cProject.RemovedScene, _
            AddressOf cProject_RemovedScene
        RemoveHandler cProject.RemovedChapter, _
            AddressOf cProject_RemovedChapter

        'update note list when notes are saved 
        RemoveHandler cProject.SavedNote, _
            AddressOf cProject_SavedNote
        'update scene list when scenes are saved 
        RemoveHandler cProject.SavedScene, _
            AddressOf cProject_SavedScene
        RemoveHandler cProject.SavedChar, _
            AddressOf cProject_SavedChar
        RemoveHandler cProject.SavedItem, _
            AddressOf cProject_SavedItem
        RemoveHandler cProject.SavedLocation, _
            AddressOf cProject_SavedLocation
        'update chapter list when chapters are saved 
        RemoveHandler cProject.SavedChapter, _
            AddressOf cProject_SavedChapter
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub AddProjectHandlers()
        ' get a new project whether opened or new
        On Error GoTo Err_Renamed

        ' These run against the current cProject. If this is called again without
        ' RemoveProjectHandlers first, every handler is attached twice and runs once per
        ' attachment.
        AddHandler cProject.AddedNewScene, _
            AddressOf cProject_AddedNewScene
        AddHandler cProject.AddedNewChar, _
            AddressOf cProject_UpdatedChar
        AddHandler cProject.AddedNewItem, _
            AddressOf cProject_UpdatedItem
        AddHandler cProject.AddedNewLocation, _
            AddressOf cProject_UpdatedLocation
        AddHandler cProject.AddedNewChapter, _
            AddressOf cProject_AddedNewChapter

        AddHandler cProject.RemovedScene, _
            AddressOf cProject_RemovedScene
        AddHandler cProject.RemovedChapter, _
            AddressOf cProject_RemovedChapter
        AddHandler cProject.RemovedChar, _
            AddressOf cProject_UpdatedChar
        AddHandler cProject.RemovedItem, _
            AddressOf cProject_UpdatedItem
        AddHandler cProject.RemovedLocation, _
            AddressOf cProject_UpdatedLocation

        'update note list when notes are saved 
        AddHandler cProject.SavedNote, _
            AddressOf cProject_SavedNote
        'update scene list when scenes are saved 
        AddHandler cProject.SavedScene, _
            AddressOf cProject_SavedScene
        AddHandler cProject.SavedChar, _
            AddressOf cProject_SavedChar
        AddHandler cProject.SavedItem, _
            AddressOf cProject_SavedItem
        AddHandler cProject.SavedLocation, _
            AddressOf cProject_SavedLocation
        'update chapter list when chapters are saved 
        AddHandler cProject.SavedChapter, _
            AddressOf cProject_SavedChapter
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cProject_NotesRearranged()
        'does nothing since frmnotes is dealing with this
    End Sub
End Class
End Namespace
