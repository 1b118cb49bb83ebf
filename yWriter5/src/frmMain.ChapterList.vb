Imports SJVars.clsShared

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations"

    '----------------------------------------------------------------------
    ' PROGRAM MODULE: modUI.vb
    ' PURPOSE OF MODULE: General UI functions: populating lists and nodes,
    ' panel display switching, etc..
    '----------------------------------------------------------------------

    ' My project object (global to this form)

    ' Turn off updating when populating controls

    ' Currently selected scene ID

    ' Drag/drop variables

#End Region

#Region "Context menu events"

    Private Sub ctxRemoveFromScene_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxRemoveFromScene.Click

        Dim lstList As ListView
        Dim intItem As Integer
        Dim intIDToRemove As Integer, intSceneIndex As Integer
        Dim CheckNewViewpoint As Boolean

        Try

            ' Get ID of current scene
            intSceneIndex = DisplayedSceneID()
            ' An ID of 0 means no scene is displayed.
            If intSceneIndex = 0 Then Exit Sub

            ' This is checked before any change, so a locked scene is left entirely untouched.
            If Locked(intSceneIndex) Then
                ' Preserve integrity, don't allow changes while this scene is being edited
                cLang.TransMsgBox("Cannot change scene, it's being edited.")
                Exit Sub
            End If

            ' Determine which list was clicked from and create working pointer to it
            lstList = WhichListClicked(sender)

            ' Cycle through all selected items
            For intItem = lstList.SelectedItems.Count - 1 To 0 Step -1

                ' Get ID of item to remove
                intIDToRemove = Val(lstList.SelectedItems(intItem).Tag)

                ' The loop runs from the last selected item down, so RemoveAt in the character
                ' branch does not shift the indices still to visit. Only that branch removes the
                ' row from the list view.
                If lstList.Equals(ListCharAll) Or lstList.Equals(ListCharUsed) Then
                    ' Character
                    If cProject.SceneByID(intSceneIndex).ViewPointID = intIDToRemove Then CheckNewViewpoint = True
                    ' Remove the character
                    cProject.SceneByID(intSceneIndex).RemoveCharByID(intIDToRemove)
                    ' Remove the selected item by its index value
                    lstList.Items.RemoveAt(intItem)

                ElseIf lstList.Equals(ListItemsAll) Or lstList.Equals(ListItemsUsed) Then
                    ' Item
                    ' Remove the unwanted item
                    cProject.SceneByID(intSceneIndex).RemoveItemByID(intIDToRemove)

                ElseIf lstList.Equals(ListLocAll) Or lstList.Equals(ListLocUsed) Then
                    ' Location
                    ' Remove the unwanted location
                    cProject.SceneByID(intSceneIndex).RemoveLocationByID(intIDToRemove)

                End If

            Next intItem

            ' If VP was set & IDToRemove = currentViewPoint then set VP to first char that is left
            If CheckNewViewpoint Then
                ' The new viewpoint is the first character left in the Characters Present list, or
                ' 0 when none are left. CheckNewViewpoint is only set in the character branch.
                If lstList.Items.Count > 0 Then
                    cProject.SceneByID(intSceneIndex).SetViewpointByID(Val(ListCharUsed.Items(0).Tag))
                Else
                    'No more characters, so reset the viewpoint
                    cProject.SceneByID(intSceneIndex).SetViewpointByID(0)
                End If
            End If

            ' Changes were made, so save
            cProject.SceneByID(intSceneIndex).Save()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ctxSetVP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxSetVP.Click

        Dim intScene As Integer, intCharIndex As Integer

        Try

            ' get ids of current scene & selected char
            intScene = DisplayedSceneID()
            intCharIndex = SelectedCharID(0)

            ' If invalid ID then exit
            If intScene = 0 Or intCharIndex = 0 Then Exit Sub

            ' Set viewpoint
            cProject.SceneByID(intScene).ChangeViewpointByID(intCharIndex)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ctxListsRC_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxListsRC.Opening

        Dim ctxWhichList As ListView

        ' Disable all menu items except those you may want to use
        cMenuSubs.DisableDropdownItems(ctxListsRC)

        ' The items are disabled before this exit, so an empty project still opens the menu with
        ' everything greyed out. This exit is outside the Try.
        If cProject.IsEmpty Then Exit Sub

        Try
            ' Determine which list was clicked from and create working pointer to it
            ctxWhichList = WhichListClicked(sender)

            If ctxWhichList.SelectedItems.Count > 0 Then
                ' User right-clicked on a selected item(s)
                ctxEditListItem.Enabled = True
                ' Remove and Set Viewpoint also need a scene selected in the scene list.
                If ListScenes.SelectedItems.Count > 0 Then
                    ctxRemoveFromScene.Enabled = True
                    ctxSetVP.Enabled = True
                End If
            End If

            ' Hide the set viewpoint menu item by default.. it's shown
            ' only when the Characters Present list has been clicked
            ctxSetVP.Visible = False
            ' If the Characters Present list box is open and the user
            ' has clicked on the context menu over that list box, show
            ' this menu item.
            If ctxWhichList.Equals(ListCharUsed) AndAlso ListScenes.SelectedItems.Count > 0 Then
                ' Visible and Enabled are separate. The item may have been enabled above but stays
                ' hidden unless the Characters Present list was clicked with a scene selected.
                ctxSetVP.Visible = True
                ' If there is only ONE character in the list, do not let the
                ' user select this option (the only choice is "no choice").
                If ctxWhichList.Items.Count = 1 Then
                    ctxSetVP.Enabled = False
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ctxAllRC_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxAllListsRC.Opening

        Dim ctxWhichList As ListView

        ' Disable all menu items except those you may want to use
        cMenuSubs.DisableDropdownItems(ctxAllListsRC)

        If cProject.IsEmpty Then Exit Sub

        Try
            ' Add New stays available with no scene selected. The add-to-all and remove-from-all
            ' items need both a selected scene and selected rows.
            tsmAddNewItem.Enabled = True

            If ListScenes.SelectedItems.Count > 0 Then
                ' Determine which list was clicked from and create working pointer to it
                ctxWhichList = WhichListClicked(sender)

                If ctxWhichList.SelectedItems.Count > 0 Then
                    ctxAddToAllSel.Enabled = True
                    ctxRemoveFromAllSel.Enabled = True
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

#Region "Chapter persistence - events & functions"

    Private Sub ListChapters_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListChapters.DragDrop

        Dim lviTarget As ListViewItem
        Dim intTargetIndex As Integer, intTargetID As Integer
        Dim ptPoint As Point
        Dim intScene As Integer, intOldChapter As Integer
        Dim varChapters() As String
        Dim intAnchorChapter As Integer

        Try
            If e.Effect = DragDropEffects.Move Then
                ' Un-hightlight the target item
                If HighlightedChapter <> Rectangle.Empty Then
                    ListChapters.Invalidate(HighlightedChapter)
                End If

                ' The payload is an array of ID strings. These are scene IDs for a scene drag and
                ' chapter IDs for a chapter drag, whatever the variable name says.
                varChapters = e.Data.GetData(DataFormats.StringFormat)
                If varChapters.Length = 0 Then Exit Sub ' No IDs returned

                ' Get details of the list item where we are dropping
                ptPoint = ListChapters.PointToClient(New Point(e.X, e.Y))
                lviTarget = ListChapters.GetItemAt(ptPoint.X, ptPoint.Y)

                If lviTarget Is Nothing Then
                    e.Effect = DragDropEffects.None
                    Exit Sub ' There is no target
                End If

                ' The ID of the target chapter
                intTargetID = CInt(lviTarget.Tag)

                ' Determine what kind of object is being dragged, and act
                If DraggingScene Then
                    ' Each scene's old chapter is read before BelongsToChID is overwritten. After
                    ' the loop intOldChapter holds only the last scene's old chapter, and that is
                    ' the one refreshed below.
                    For intIndex As Integer = 0 To varChapters.Length - 1
                        ' Assume multiple scenes
                        intScene = CInt(varChapters(intIndex))
                        ' Work out which chapter this scene was moved from (will be the same for all)
                        intOldChapter = cProject.SceneByID(intScene).BelongsToChID
                        ' Remove scene existing from chapter and resort
                        cProject.ChapterByID(intOldChapter).RemoveSceneByID(intScene)
                        ' Add scene to new chapter and resort, and update scene
                        cProject.ChapterByID(intTargetID).AddSceneID(intScene)
                        cProject.SceneByID(intScene).BelongsToChID = intTargetID
                        cProject.SceneByID(intScene).MarkUpdated(Now)
                    Next
                    ' Update progress data of affected chapters
                    If intOldChapter > 0 And intTargetID > 0 Then
                        ' Items is looked up by key, so each chapter row's Name must be its
                        ' chapter ID as text.
                        UpdateListItemFromChapter(ListChapters.Items(CStr(intOldChapter)), intOldChapter)
                        UpdateListItemFromChapter(ListChapters.Items(CStr(intTargetID)), intTargetID)
                        FillSceneList(0)
                        DisplayProgressive(True)
                    End If

                ElseIf DraggingChapter Then
                    If varChapters.Length > 0 Then
                        intAnchorChapter = CInt(varChapters(0))
                        ' Direction is decided from the first dragged chapter alone. The two
                        ' branches differ only in the order the IDs go to ChangeChapterSortOrder:
                        ' last to first going down, first to last going up. Keep them paired if
                        ' that method's placement changes.
                        If cProject.Chapters.ChapterIndex(intAnchorChapter) < cProject.Chapters.ChapterIndex(intTargetID) Then
                            ' if we are dragging downwards
                            For intIndex As Integer = varChapters.Length - 1 To 0 Step -1
                                ' Get the ID of this chapter
                                intTargetIndex = CInt(varChapters(intIndex))
                                ' Resort the chapter
                                cProject.ChangeChapterSortOrder(intTargetIndex, intTargetID)
                            Next
                        Else
                            ' Loop through the selected chapters and move each to this one
                            For intIndex As Integer = 0 To varChapters.Length - 1
                                ' Get the ID of this chapter
                                intTargetIndex = CInt(varChapters(intIndex))
                                ' Resort the chapter
                                cProject.ChangeChapterSortOrder(intTargetIndex, intTargetID)
                            Next
                        End If
                        ' The list is rebuilt from the new order after resorting, so no rows are
                        ' moved by hand.
                        cProject.ResortChapters()
                        FillChapterList()
                    End If
                Else
                    ' Something dodgy has been dropped on the Chapter list
                    cLog.AddAction("Attempt to drag/drop unknown data onto chapter list - failed", Reflection.MethodBase.GetCurrentMethod)
                End If

            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListChapters_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListChapters.DragLeave

        Try
            ' Un-hightlight any highlighted item
            If HighlightedChapter <> Rectangle.Empty Then
                ListChapters.Invalidate(HighlightedChapter)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListChapters_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListChapters.DragOver


        Dim lviTarget As ListViewItem
        Dim intTopIdx As Integer, intBottomIdx As Integer, intTargetIdx As Integer
        Dim clsHighlight As Lorbeto.clsListItemHighlight
        Dim lngTopindex As Integer
        Dim ptPoint As Point

        Try

            ' Only scene and chapter drags may drop here. Location drags are refused.
            If Not DraggingScene And Not DraggingChapter Then
                ' Unknown drag object
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then

                e.Effect = DragDropEffects.Move

                ' Get the list item we are currently hovering over
                ptPoint = ListChapters.PointToClient(New Point(e.X, e.Y))
                lviTarget = ListChapters.GetItemAt(ptPoint.X, ptPoint.Y)

                If lviTarget Is Nothing Then
                    ' No list item at this point, so get out
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                ' Static top, bottom and index values
                intTargetIdx = lviTarget.Index
                intTopIdx = intTargetIdx
                ' Get the top of the visible part of the list
                lngTopindex = ListChapters.TopItem.Index
                ' Calculate the target's bottom index
                intBottomIdx = lngTopindex + ListChapters.ClientSize.Height \ lviTarget.Bounds.Height - 1
                ' intTopIdx is the index later assigned to TopItem. It differs from the target
                ' only when hovering on the first or last visible row.
                If intTargetIdx = lngTopindex Then
                    ' If we are on the first visible item
                    ' ..and if it's not the first item in the list
                    If lngTopindex > 0 Then
                        ' ..add the item one above (so it will scroll into view)
                        intTopIdx = intTargetIdx - 1
                    End If

                ElseIf intTargetIdx = intBottomIdx Then
                    ' If we are on the last visible item (or past it)
                    ' Second condition fixes an issue with "bad" values at startup of drag loop 
                    ' Since total list has not yet been populated (is this actually an issue?!)
                    If intBottomIdx < ListChapters.Items.Count Then
                        ' ..add the item one below (so it will scroll into view)
                        intTopIdx = intTargetIdx + 1
                    End If
                End If

                ' Highlight the target
                clsHighlight = New Lorbeto.clsListItemHighlight
                ' HighlightedChapter is the area that DragLeave and DragDrop invalidate to clear
                ' the highlight.
                clsHighlight.HighlightTarget(e, ListChapters, HighlightedChapter)

                ' Scroll failures are swallowed here so the drag carries on. They are not logged.
                Try
                    ' Programatically scroll the list (so we don't interfere with drag/drop)
                    If intTopIdx <> intTargetIdx Then
                        ' Un-highlight the item before we scroll it, and reciprocate after
                        If HighlightedChapter <> Rectangle.Empty Then
                            ListChapters.Invalidate(HighlightedChapter)
                        End If
                        ' To avoid crashes with updating while scrolling, give the app time to draw 
                        ' the target item before calling the DoEvents
                        Lorbeto.cDelay.Sleep(50)
                        Lorbeto.cDelay.DoEventsForced()
                        ListChapters.TopItem = ListChapters.Items(intTopIdx)
                        ' And some more time for the top item refresh to cascade before drawing
                        ' the target item again
                        Lorbeto.cDelay.Sleep(50)
                        Lorbeto.cDelay.DoEventsForced()
                    End If
                Catch ex As Exception
                    ' Can't autoscroll, but who cares?
                End Try
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListChapters_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListChapters.ItemDrag

        If e.Button = MouseButtons.Left Then
            DragStart(ListChapters, DraggingChapter, DragDropEffects.Move)
        End If

    End Sub

    Private Sub ListChapters_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles ListChapters.ItemMouseHover

    End Sub

    Private Sub ListChapters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListChapters.SelectedIndexChanged

        ' Selection changes made while lists are filled in code do not redisplay the chapter.
        If SuppressUpdate Then Exit Sub
        ' The focused item has changed
        DisplayFocusedChapter()

    End Sub

    Private Sub DisplayFocusedChapter()

        Dim ChapID As Integer

        Try
            ' Get the value of the clicked item
            If ListChapters.FocusedItem Is Nothing Then Exit Sub

            ChapID = CInt(ListChapters.FocusedItem.Tag)
            DisplayChapterDesc(ChapID)

            ' Refresh the scene list if the chapter has changed
            If ListScenes.Items.Count > 0 Then
                ' The first row of the scene list stands for the chapter whose scenes are shown.
                ' If it already belongs to the selected chapter, the list is not rebuilt.
                If SelectedChapterID() = cProject.SceneByID(CInt(ListScenes.Items(0).Tag)).BelongsToChID Then
                    Exit Sub
                End If
            End If
            FillSceneList(0)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

#Region " Notes persistence"

    Private Sub ListNotes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListNotes.SelectedIndexChanged

        If SuppressUpdate = True Then Exit Sub
        DisplaySelectedNote()

    End Sub

#End Region

#Region " Status Strip "

    Private Sub tssStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssStatus.Click

        CheckForUpdate(False, False)

    End Sub

#End Region

#Region "Edactor format tools"

    Private Sub ToggleChapterOtherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ctxChapToggleType.Click, ToggleChapterOtherToolStripMenuItem.Click

        Dim clsThisChapter As yW5Lib.clsChapter
        Dim intChapID As Integer
        Try
            ' SelectedChapterID only gates the action. The loop then reads every selected row's
            ' Tag.
            intChapID = SelectedChapterID()

            ' INvalid ID
            If intChapID = 0 Then Exit Sub

            ' Get the selected items, if there are any in the list, then chanage the chapter type

            For Each selItems As ListViewItem In ListChapters.SelectedItems
                ' Each selected chapter flips on its own, so a mixed selection stays mixed with
                ' the types swapped. It is not set to one type.
                intChapID = CInt(selItems.Tag)
                If intChapID > 0 Then
                    clsThisChapter = cProject.ChapterByID(intChapID)
                    If clsThisChapter.Type = yW5Lib.ChapterTypes.ChapterNormal Then
                        clsThisChapter.Type = yW5Lib.ChapterTypes.ChapterNotes
                    Else
                        clsThisChapter.Type = yW5Lib.ChapterTypes.ChapterNormal
                    End If
                    ' Each chapter is saved as soon as it is flipped.
                    clsThisChapter.Save()
                End If
            Next
            DisplayProgressive(True) 'Fix gh-12 - Change to properties menu needs to update the UI

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub AttachLangMenus()

        Dim tsmLang As ToolStripMenuItem

        Try
            ' AddHandler does not check for an existing handler, so calling this twice makes each
            ' click run mnuLanguage_Click twice. Every drop-down entry must be a
            ' ToolStripMenuItem. Any other entry fails the cast, is logged, and leaves the later
            ' entries unwired.
            For Each tsmLang In mnuChooseLang.DropDownItems
                AddHandler tsmLang.Click, AddressOf Me.mnuLanguage_Click
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub AttachFontMenus()

        Dim tsfFont As ToolStripMenuItem

        Try
            ' The same rules apply as in AttachLangMenus: call this once, and use only
            ' ToolStripMenuItem entries.
            For Each tsfFont In mnuUIFont.DropDownItems
                AddHandler tsfFont.Click, AddressOf Me.mnuFont_Click
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

#Region " UI for Combine Chapters"

    Private Sub CombineSelectedChaptersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombineSelectedChaptersToolStripMenuItem.Click

        Dim intDestinationChapter As Integer
        Dim intSourceChapter As Integer
        Dim clsDestChapter As yW5Lib.clsChapter
        Dim intDestScene As Integer
        Dim intStartIdx As Integer
        Dim IntIdx As Integer
        Dim lviTempItem As ListViewItem

        Try
            ' Fewer than two selected chapters leaves nothing to merge.
            If ListChapters.SelectedItems.Count <= 1 Then
                cLang.TransMsgBox("You must select at least two chapters")
                Exit Sub
            End If

            'Now determine which chapter to combine into
            lviTempItem = ListChapters.SelectedItems(0)
            intDestinationChapter = CInt(lviTempItem.Tag)
            clsDestChapter = cProject.ChapterByID(intDestinationChapter)
            'Now, iterate through the rest of the selected chapters
            ' A copy of the selection, since each chapter removed below leaves SelectedItems too.
            Dim lviSelected As New ArrayList(ListChapters.SelectedItems)

            For intStartIdx = 1 To ListChapters.SelectedItems.Count - 1
                lviTempItem = lviSelected(intStartIdx)
                intSourceChapter = CInt(lviTempItem.Tag)

                ' Scene indexes here are 1-based. Each scene is pointed at the destination and
                ' added to it before its chapter is removed below.
                For IntIdx = 1 To cProject.ChapterByID(intSourceChapter).SceneCount
                    intDestScene = cProject.ChapterByID(intSourceChapter).SceneIDByIndex(IntIdx)
                    'Update the destination chapter ID
                    cProject.SceneByID(intDestScene).BelongsToChID = clsDestChapter.ID
                    clsDestChapter.AddSceneID(intDestScene)
                Next

                'Now, do a little house keeping to update the chapter descriptions
                If cProject.ChapterByID(intSourceChapter).DescText <> "" Then
                    'Append the chapter description to the currect chapter description
                    clsDestChapter.DescText += vbCrLf & vbCrLf & cProject.ChapterByID(intSourceChapter).DescText
                End If

                'Finally, delete the master chapter without deleting the scenes
                cProject.RemoveChapterOnlyByID(intSourceChapter)
            Next
            'Now, save the project
            cProject.QuickSaveYW5(False)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

#Region "UI routines: delete duplicates (not repair)"

    Private Sub DeleteDuplicateScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteDuplicateScenesToolStripMenuItem.Click

        Dim clsChapter As yW5Lib.clsChapter
        Dim lngIdx As Integer
        Dim clsScene As yW5Lib.clsScene
        Dim lngID As Integer

        Try
            'Firstly, remove any scene exact matches
            If cLang.TransMsgBox("This will delete duplicate scenes (where the content is identical), leaving the one with the longer description. Are you sure?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Mark the duplicate with the shorter description for deletion
            For Each clsScene In cProject.Scenes
                ' The text "Delete" in TextRTF is the deletion mark and replaces the scene text in
                ' memory. The pass below removes every scene whose text equals it exactly. Marked
                ' and empty scenes are never used as the scene to compare from.
                If Not clsScene.TextRTF = "Delete" And Not clsScene.TextRTF = "" Then
                    For Each clsScene2 As yW5Lib.clsScene In cProject.Scenes
                        If Not clsScene.ID = clsScene2.ID Then
                            If Trim(clsScene.TextRTF) = Trim(clsScene2.TextRTF) Then
                                ' Of two scenes with the same trimmed text, the one with the
                                ' shorter description is marked. On equal lengths the outer scene
                                ' is marked. For example, descriptions of 12 and 30 characters
                                ' mark the 12-character one, and 20 and 20 mark clsScene, leaving
                                ' clsScene2.
                                If Len(clsScene2.DescText) < Len(clsScene.DescText) Then
                                    clsScene2.TextRTF = "Delete"
                                Else
                                    clsScene.TextRTF = "Delete"
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            For Each clsChapter In cProject.Chapters
                ' Remove the marked scenes from each chapter

                For lngIdx = clsChapter.SceneCount To 1 Step -1 'Counting down, so removals don't shift the scenes still to check
                    ' SceneByChID takes a 1-based position within the chapter.
                    lngID = cProject.SceneByChID(clsChapter.ID, lngIdx).ID
                    clsScene = cProject.SceneByID(lngID)

                    If clsScene.TextRTF = "Delete" Then
                        ' In collaboration mode the scene is also deleted there, by ID and title,
                        ' before it is removed from the project.
                        If cProject.Collab Then
                            yW5Lib.modShared.cCollab.DeleteScene(lngID, clsScene.Title)
                        End If
                        cProject.RemoveSceneByID(lngID)
                        ' clsScene is still held after RemoveSceneByID, so its RTFFilename can
                        ' still name the file to erase from the project's RTF folder.
                        cFile.EraseFile(IO.Path.Combine(yW5Lib.modSubs.RTFPathV5(cProject.ProjectPath), clsScene.RTFFilename))
                    End If
                Next
            Next
            ' The removals are written with a full save.
            cProject.FullSaveYW5()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

#Region " Drag and Drop handlers "

    Private Sub ListLocAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocAll.DragDrop

        Dim lviThisItem As ListViewItem
        Dim intScene As Integer, intIndex As Integer, intLocID As Integer
        Dim varLocationIDs() As String
        Dim clsThisScene As yW5Lib.clsScene

        Try
            If e.Effect = DragDropEffects.Move Then
                ' Move the location to the general list in all currently selected scenes
                varLocationIDs = e.Data.GetData(DataFormats.StringFormat)
                For intIndex = 0 To varLocationIDs.Length - 1
                    intLocID = CInt(varLocationIDs(intIndex))
                    For Each lviThisItem In ListScenes.SelectedItems
                        intScene = CInt(lviThisItem.Tag)
                        clsThisScene = cProject.SceneByID(intScene)
                        ' Remove the location
                        clsThisScene.RemoveLocationByID(intLocID)
                        ' Force save if this scene is the active scene
                        If clsThisScene.ID = mvarSelectedSceneID Then
                            clsThisScene.TriggerSaveEvent()
                        End If
                        ' Rows of the scene list are looked up by key, which is the scene ID as
                        ' text.
                        UpdateListItemFromScene(ListScenes.Items(CStr(intScene)), intScene)
                    Next
                Next
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListLocAll_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocAll.DragOver

        Try
            If DraggingLoc Then
                If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                    ' Moving the location to the whole project list
                    e.Effect = DragDropEffects.Move
                End If
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListLocAll_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListLocAll.ItemDrag

        If e.Button = MouseButtons.Left Then
            ' The drag starts with Copy, which is the effect ListLocUsed_DragOver offers and
            ' ListLocUsed_DragDrop acts on.
            DragStart(ListLocAll, DraggingLoc, DragDropEffects.Copy)
        End If

    End Sub

    Private Sub ListLocUsed_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocUsed.DragDrop

        Dim lviThisItem As ListViewItem
        Dim intScene As Integer, intIndex As Integer
        Dim stLocationIDs() As String

        ' With Resume Next, an error is logged and the next statement runs, so one bad ID or scene
        ' does not stop the others.
        On Error GoTo DragDropError

        If e.Effect = DragDropEffects.Copy Then
            ' Location(s) is being dragged to this scene
            ' Set drag/drop to none to avoid any potential created in the list (I think this is needed)
            e.Effect = DragDropEffects.None
            ' Get the (multiselected) location(s) being dragged
            stLocationIDs = e.Data.GetData(DataFormats.StringFormat)
            For Each lviThisItem In ListScenes.SelectedItems
                intScene = CInt(lviThisItem.Tag)
                ' Add the locations to the scene for all selected scenes
                For intIndex = 0 To stLocationIDs.Length - 1
                    cProject.SceneByID(intScene).AddLocationByID(stLocationIDs(intIndex))
                Next
                cProject.SceneByID(intScene).TriggerSaveEvent()
            Next
        End If

        ' This keeps normal flow out of the error handler below.
        Exit Sub

DragDropError:
        cLog.AddAction(Err(), Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    Private Sub ListLocUsed_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocUsed.DragOver

        Try
            ' The drop is refused when no location drag is in progress or the scene list is empty.
            If DraggingLoc = False Or ListScenes.Items.Count = 0 Then
                ' No locations selected to drag or no scene to drag to
                e.Effect = DragDropEffects.None
            Else
                If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                    ' Scene(s) are being dragged onto the current scene
                    e.Effect = DragDropEffects.Copy
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ListItemsUsed_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListItemsUsed.DragDrop

        Dim lviThisItem As ListViewItem
        Dim intScene As Integer, intIndex As Integer
        Dim stItemIDs() As String

        Try
            ' Unlike the location drop, an exception here ends the whole drop, so later scenes are
            ' not updated.
            If e.Effect = DragDropEffects.Copy Then

                ' Scene Item(s) are being dragged to this scene
                ' Get the (multiselected) item(s) being dragged
                stItemIDs = e.Data.GetData(DataFormats.StringFormat)
                For Each lviThisItem In ListScenes.SelectedItems
                    intScene = CInt(lviThisItem.Tag)
                    ' Add the items to the scene for all selected scenes
                    For intIndex = 0 To stItemIDs.Length - 1
                        cProject.SceneByID(intScene).AddItemByID(stItemIDs(intIndex))
                    Next
                    cProject.SceneByID(intScene).TriggerSaveEvent()
                Next
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


#End Region

End Class
End Namespace
