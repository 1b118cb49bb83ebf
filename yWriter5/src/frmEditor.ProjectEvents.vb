' Handlers in this part of the scene editor form keep its controls in step with the open project
' and act on the user's clicks and drags. Menu and button handlers edit the main text box, save,
' and step through scenes and chapters, with the SuppressComboChange flag held while combo indexes
' change under code. Drags between the character lists go through DragStart, which sets a shared
' flag that the DragOver handler reads. AddAllHandlers subscribes to the project's add, remove and
' save events, whose handlers refill or retitle the combos and lists. RemoveAllHandlers drops the
' same subscriptions, and the scene-saved handler calls it once no scene is loaded.
Namespace yWriter5
Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    Private Sub ListCharUsed_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles ListCharUsed.ItemDrag
        ' Only a left-button drag starts a drag and drop; other buttons leave the list alone.
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If
        Try
            ' Characters dragged out of the scene's own list are offered as a Move, while
            ' ListCharAll_ItemDrag offers the same data as a Copy.
            DragStart(ListCharUsed, DraggingChar, DragDropEffects.Move)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharPresent_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListCharUsed.SelectedIndexChanged
        ' The flag is true while code changes selections, so the character panel is not reloaded
        ' for those changes.
        If SuppressComboChange Then Exit Sub
        Dim intID As Integer = SelectedID(ListCharUsed)
        DisplayCharacter(intID)
    End Sub

    Private Sub ctxListsRC_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxListsRC.Opening
        Dim objMenu As ContextMenuStrip
        Dim objList As ListView
        Try
            objMenu = DirectCast(sender, ContextMenuStrip)
            ' The same menu serves more than one list, so SourceControl tells which list was
            ' right-clicked.
            objList = DirectCast(objMenu.SourceControl, ListView)
            If objList.Equals(ListCharUsed) Then
                ' The Tag records the source list for the edit item: 0 for the scene's character
                ' list and 1 for any other list.
                tsmEditListItem.Tag = 0
            Else
                tsmEditListItem.Tag = 1
            End If
            ' Edit is disabled on an empty list, because there is no item it could act on.
            If objList.Items.Count = 0 Then
                tsmEditListItem.Enabled = False
            Else
                tsmEditListItem.Enabled = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ctxBGColour_Click(sender As System.Object, e As System.EventArgs) Handles ctxBGColour.Click, SetBackgroundColourToolStripMenuItem.Click
        ChooseBGColour()
    End Sub

    Private Sub ctxFGColour_Click(sender As System.Object, e As System.EventArgs) Handles ctxFGColour.Click, SetFontColourToolStripMenuItem.Click
        ChooseFGColour()
    End Sub

    Private Sub ctxThesLookup_Click(sender As System.Object, e As System.EventArgs) Handles ctxThesLookup.Click
        ' Whatever sGet returns is written straight back, so the URL used here ends up stored
        ' under this key after the first lookup.
        Dim strURL As String = cSettings.sGet("ThesaurusURL", "http://thesaurus.reference.com/search?q=@@@")
        cSettings.sSet("ThesaurusURL", strURL)
        WordLookup(strURL)
    End Sub

    Private Sub ctxDictLookup_Click(sender As System.Object, e As System.EventArgs) Handles ctxDictLookup.Click
        Dim strURL As String = cSettings.sGet("DictionaryURL", "http://dictionary.reference.com/search?q=@@@")
        cSettings.sSet("DictionaryURL", strURL)
        WordLookup(strURL)
    End Sub

    Private Sub ctxAddToDict_Click(sender As System.Object, e As System.EventArgs) Handles ctxAddToDict.Click
        Dim strWord As String
        Try
            strWord = txtMain.SelectedText
            ' Punctuation is stripped and then the word is trimmed, so a selection such as a word
            ' with a trailing comma and space is reduced before it is added.
            cSpell.CleanPunctuation(strWord)
            strWord = Trim$(strWord)
            cSpell.AddWordToCustomDict(strWord)
            ' The spell check runs again so the newly added word stops showing as misspelt.
            SpellCheck(True)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ctxCutAsDesc_Click(sender As System.Object, e As System.EventArgs) Handles ctxCutAsDesc.Click
        Try
            ' An empty selection does nothing, so the description is never overwritten with empty
            ' text.
            If txtMain.SelectionLength > 0 Then
                Dim strSelText As String = txtMain.SelectedText
                txtDesc.Text = strSelText
                txtMain.SelectedText = ""
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ctxCutAsTitle_Click(sender As System.Object, e As System.EventArgs) Handles ctxCutAsTitle.Click
        Try
            If txtMain.SelectionLength > 0 Then
                Dim strSelText As String = txtMain.SelectedText
                ' A title is one line, so line breaks become spaces and runs of spaces are
                ' collapsed; a selection of "Night\r\nfalls" becomes "Night falls".
                strSelText = cText.CRLFToSpaces(strSelText)
                strSelText = cText.RemoveDblSpaces(strSelText)
                txtTitle.Text = strSelText
                txtMain.SelectedText = ""
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ctxPaste_Click(sender As System.Object, e As System.EventArgs) Handles ctxPaste.Click
        PasteClipboardToWindow()
    End Sub

    Private Sub ctxCopy_Click(sender As System.Object, e As System.EventArgs) Handles ctxCopy.Click
        CopySelectedToClipboard()
    End Sub

    Private Sub ctxCut_Click(sender As System.Object, e As System.EventArgs) Handles ctxCut.Click
        Try
            ' The clipboard is cleared before the new text is set, and Dirty is set by hand
            ' because the text was removed by code.
            If txtMain.SelectedText <> "" Then
                My.Computer.Clipboard.Clear()
                My.Computer.Clipboard.SetText(txtMain.SelectedText)
                txtMain.SelectedText = ""
                Dirty = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        Try
            SaveChanges(True)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cmdSaveAndExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveAndExit.Click
        Try
            ' The timers are stopped and the controls disabled before anything is saved, so
            ' nothing else acts on the form while it saves and closes.
            StopWCTimer()
            StopBackupTimer()
            DisableControls()
            SaveFormSettings()
            SaveChanges(False)
            ExitForm()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdPrev_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrev.Click
        If EditorDone Then Exit Sub
        Try
            ' Inside a chapter this only steps back one scene, and SwitchScene is called directly
            ' because the flag makes the index change itself do nothing.
            If cmbScene.SelectedIndex > 0 Then
                SuppressComboChange = True
                cmbScene.SelectedIndex -= 1
                SwitchScene()
                SuppressComboChange = False
            Else
                SuppressComboChange = True
                ' At the first scene the editor moves to the previous chapter and wraps to the
                ' last one from the first; with five chapters, index 0 becomes index 4.
                If cmbChapter.SelectedIndex > 0 Then
                    cmbChapter.SelectedIndex -= 1
                Else
                    cmbChapter.SelectedIndex = cmbChapter.Items.Count - 1
                End If
                ' The flag is cleared before SwitchChapter, unlike the scene branch, so whatever
                ' SwitchChapter changes is not suppressed.
                SuppressComboChange = False
                SwitchChapter(False)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdNext_Click(sender As System.Object, e As System.EventArgs) Handles cmdNext.Click
        If EditorDone Then Exit Sub
        Try
            ' This mirrors cmdPrev: the next scene in the chapter, or else the next chapter,
            ' wrapping from the last chapter back to index 0.
            If cmbScene.SelectedIndex < cmbScene.Items.Count - 1 Then
                SuppressComboChange = True
                cmbScene.SelectedIndex += 1
                SwitchScene()
                SuppressComboChange = False
            Else
                SuppressComboChange = True
                ' Layout of both combos is suspended while the chapter changes and is resumed only
                ' after SwitchChapter has refilled them.
                cmbChapter.SuspendLayout()
                cmbScene.SuspendLayout()
                If cmbChapter.SelectedIndex < cmbChapter.Items.Count - 1 Then
                    cmbChapter.SelectedIndex += 1
                Else
                    cmbChapter.SelectedIndex = 0
                End If
                SuppressComboChange = False
                SwitchChapter(True)
                cmbChapter.ResumeLayout()
                cmbScene.ResumeLayout()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the RTF to store for the scene: font name and size are forced to the editor settings,
    ''' and the rest of the cleanup runs on the hidden box so the text the user sees is not touched.
    ''' </summary>
    Private Function CleanRTF() As String
        Dim strRTF As String
        Dim strFontName As String
        Dim intFontSize As Integer

        strRTF = ""
        Try
            strFontName = cSettings.sGet("EditorFontName", "Arial")
            ' The size setting is converted with CInt, so a stored fractional size is rounded to a
            ' whole number; 10.5 becomes 10 under banker's rounding.
            intFontSize = CInt(cSettings.sGet("EditorFontSize", 10.0F))
            Dim blnDirty As Boolean
            strRTF = txtMain.Rtf
            If cRTF.ReplaceRTFFontName(strRTF, strFontName) Then
                blnDirty = True
            End If
            If cRTF.ReplaceRTFFontSize(strRTF, intFontSize) Then
                blnDirty = True
            End If

            TBHidden.Rtf = strRTF
            DropTrailingEmptyParagraphs(TBHidden)
            ResetFontColour(TBHidden)
            SetIndent(TBHidden)
            strRTF = TBHidden.Rtf
        Catch ex As Exception
            ' On any failure the raw RTF of the main box is returned, so a save still gets the
            ' scene text without the cleanup.
            strRTF = txtMain.Rtf
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return strRTF
    End Function

    ''' <summary>
    ''' Empty paragraphs at the end are dropped: Mono's box adds one at each RTF round trip.
    ''' </summary>
    Private Sub DropTrailingEmptyParagraphs(RTFBox As RichTextBox)
        ' The selection runs from the end of the text with trailing line feeds trimmed to the end
        ' of the box; for "abc\n\n" it starts at 3 and removes the two line feeds, and text with
        ' no trailing line feed loses nothing.
        RTFBox.Select(RTFBox.Text.TrimEnd(CChar(vbLf)).Length, RTFBox.TextLength)
        RTFBox.SelectedText = ""
    End Sub

    Private Sub SetFont(ByRef RTFBox As RichTextBox, Fontname As String, FontSize As Single)
        Dim intSelStart As Integer
        ' The caret position is saved before the whole text is selected and is put back even if
        ' the font change fails, because the restore sits after the Try block.
        intSelStart = RTFBox.SelectionStart
        Try
            RTFBox.Select(0, RTFBox.Text.Length)
            RTFBox.Font = New Font(Fontname, FontSize)
            RTFBox.Select(0, 0)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        RTFBox.SelectionStart = intSelStart
    End Sub

    Private Function CurrentVPID() As Integer
        Dim objVP As Lorbeto.clsComboItem
        Dim intID As Integer
        Try
            ' With no viewpoint selected the result is -1; if the cast or conversion throws, the
            ' error is swallowed and the default 0 is returned.
            If cmbViewpoint.SelectedIndex >= 0 Then
                objVP = DirectCast(cmbViewpoint.SelectedItem, Lorbeto.clsComboItem)
                intID = CInt(objVP.ID)
            Else
                intID = -1
            End If
        Catch ex As Exception
        End Try

        Return intID
    End Function


    Private Sub ListCharAll_DoubleClick(sender As Object, e As System.EventArgs) Handles ListCharAll.DoubleClick
        EditSelectedCharacter(ListCharAll)
    End Sub

    Private Sub ListCharAll_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListCharAll.DragDrop
        ' Dropping onto the list of all characters takes the dragged characters out of the scene.
        RemoveFromScene(e, True, False, False)
    End Sub

    Private Sub ListCharAll_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles ListCharAll.DragOver
        ' Only a drag that DragStart began, carrying string data, is shown as a Move; any other
        ' drag is refused.
        If Not DraggingChar Then
            e.Effect = DragDropEffects.None
        Else
            If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub

    Private Sub ListCharAll_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles ListCharAll.ItemDrag
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Try
            DragStart(ListCharAll, DraggingChar, DragDropEffects.Copy)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharAll_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles ListCharAll.MouseClick
    End Sub

    Private Sub ListCharAll_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListCharAll.SelectedIndexChanged
        If SuppressComboChange Then Exit Sub
        Try
            Dim intID As Integer = SelectedID(ListCharAll)
            DisplayCharacter(intID)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Item Tags are packed into a string array as the drag data, and the caller's flag is passed
    ''' ByRef and set before DoDragDrop so DragOver handlers can read it during the drag.
    ''' </summary>
    Private Sub DragStart(ByRef SourceList As ListView, ByRef DraggingWhat As Boolean, Effect As DragDropEffects)
        Dim strData() As String
        Dim intCounter As Integer
        Dim objThisItem As ListViewItem
        Try
            ' With no selected items this gives an empty array, and the drag still starts.
            ReDim strData(SourceList.SelectedItems.Count - 1)
            intCounter = 0
            For Each objThisItem In SourceList.SelectedItems
                strData(intCounter) = CStr(objThisItem.Tag)
                intCounter += 1
            Next
            DraggingWhat = True
            ' DoDragDrop returns only when the drag ends, so this handler stays on the call stack
            ' until then.
            DoDragDrop(New DataObject(DataFormats.StringFormat, strData), Effect)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cProject_AddedNewChapter(ID As Integer)
        Dim intCurrentChID As Integer
        Dim objCurItem As Lorbeto.clsComboItem
        Try
            ' The selected chapter ID is read before the refill, so that chapter can be selected
            ' again afterwards.
            If cmbChapter.SelectedIndex >= 0 Then
                objCurItem = DirectCast(cmbChapter.Items(cmbChapter.SelectedIndex), Lorbeto.clsComboItem)
                intCurrentChID = CInt(objCurItem.ID)
            End If
            FillChapterCombo()
            SuppressComboChange = True
            ' With no previous selection the ID stays 0 and nothing is reselected.
            If intCurrentChID > 0 Then
                cCombo.FindIDinCombo(intCurrentChID, cmbChapter)
            End If
            SuppressComboChange = False
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both added and removed characters: the full list and the viewpoint combo are
    ''' rebuilt, not patched.
    ''' </summary>
    Private Sub cProject_UpdatedChar(intID As Integer)
        Try

            HighlightCharLocItemsIfNeeded()

            cFill.FillAllCharList(cProject, ListCharAll, False)
            FillVPCombo(True)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cProject_UpdatedLocation(intID As Integer)
        Try
            cFill.FillAllLocations(cProject, ListLocAll)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cProject_UpdatedItem(intID As Integer)
        Try
            cFill.FillAllItems(cProject, ListItemsAll)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cProject_AddedNewScene(ID As Integer)
        cLog.AddAction("Project: New scene added")
        Try
            ' The scene combo is refilled only when the new scene is in the same chapter as the
            ' scene being edited, and that scene is then selected again without triggering a
            ' switch.
            If cProject.SceneByID(ID).BelongsToChID = cProject.SceneByID(LocalScID).BelongsToChID Then
                FillSceneCombo()
                SuppressComboChange = True
                cCombo.FindIDinCombo(LocalScID, cmbScene)
                SuppressComboChange = False
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub CopyTextBoxToMain(ByRef RTF As RichTextBox)
        Dim blnDirty As Boolean
        ' Dirty is captured before and restored afterwards, so loading text this way leaves the
        ' flag as it was, whatever the assignment to Rtf sets off.
        blnDirty = Dirty
        Try
            txtMain.SuspendLayout()
            StorePos()

            DropTrailingEmptyParagraphs(RTF)
            txtMain.Rtf = RTF.Rtf
            ' The undo history is cleared, so undo cannot go back past the text that was just
            ' loaded.
            txtMain.ClearUndo()
            RestorePos()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' ResumeLayout and the Dirty restore sit outside the Try, so both still run if the copy
        ' fails.
        txtMain.ResumeLayout()
        Dirty = blnDirty
    End Sub

    Private Sub cProject_SavedScene(ID As Integer)
        ' A scene ID of 0 means no scene is loaded, so the form stops listening to project events.
        If LocalScID = 0 Then
            RemoveAllHandlers()
            Exit Sub
        End If
        Try
            Dim objSelItem As Lorbeto.clsComboItem

            'More than one chapter can have the same scene ID
            For Each objSelItem In cmbScene.Items
                ' The loop has no Exit For, because several combo entries can share one scene ID
                ' and all of them must be retitled.
                If objSelItem.ID = ID Then
                    objSelItem.Title = cProject.SceneByID(ID).Title
                End If
            Next

            If ID = LocalScID Then
                Dim objChItem As Lorbeto.clsComboItem
                objChItem = DirectCast(cmbChapter.SelectedItem, Lorbeto.clsComboItem)
                If objChItem Is Nothing Then Exit Sub
                ' If the saved scene now belongs to a different chapter from the one selected, the
                ' chapter combo is rebuilt.
                If cProject.SceneByID(ID).BelongsToChID <> objChItem.ID Then
                    FillChapterCombo()
                End If

                Dim objFill As New clsFillList
                ' Only for the scene being edited are the characters, locations and items used in
                ' it reloaded from the project.
                objFill.FillCharInScene(cProject, ListCharUsed, ID)

                objFill.FillLocationsInScene(cProject, ListLocUsed, ID)
                objFill.FillItemsInScene(cProject, listItemsUsed, ID)

            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub cProject_SavedChapter(ID As Integer)
        Dim objSelItem As Lorbeto.clsComboItem
        Try
            For Each objSelItem In cmbChapter.Items
                ' Chapter IDs are taken to appear once in the combo, so the loop stops at the
                ' first match.
                If objSelItem.ID = ID Then
                    objSelItem.Title = cProject.ChapterByID(ID).Title
                    Exit For
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)

        End Try
    End Sub

    Private Sub cProject_SavedChar(ID As Integer)
        Try
            ' With known character names marked in the text, a renamed character can change which
            ' words are marked, so the spell check is run again.
            If mnuMarkKnownChar.Checked Then
                SpellCheck(False)
            End If
            FillVPCombo(True)

            Dim objChar As yW5Lib.clsCharacter
            objChar = cProject.CharByID(ID)
            ' The all-characters list is keyed by the ID as a string and the entry is taken to
            ' exist; the scene list is checked with ContainsKey first, since the character may not
            ' be in this scene.
            ListCharAll.Items(CStr(ID)).Text = objChar.Title
            ' The second column of the full list shows the character's full name, which the scene
            ' list has no column for.
            ListCharAll.Items(CStr(ID)).SubItems(1).Text = objChar.FullName

            If ListCharUsed.Items.ContainsKey(CStr(ID)) Then
                ListCharUsed.Items(CStr(ID)).Text = objChar.Title
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cProject_SavedLocation(ID As Integer)
        Try
            Dim objLoc As yW5Lib.clsLocation
            objLoc = cProject.LocationByID(ID)
            ' The same keyed update as for characters: the entry in the full list is required,
            ' while the entry in the scene list is optional.
            ListLocAll.Items(CStr(ID)).Text = objLoc.Title

            If ListLocUsed.Items.ContainsKey(CStr(ID)) Then
                ListLocUsed.Items(CStr(ID)).Text = objLoc.Title
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cProject_SavedItem(ID As Integer)
        Try
            Dim objItem As yW5Lib.clsItem
            objItem = cProject.ItemByID(ID)
            ' Items follow the same pattern: the full list always holds the ID, and the scene list
            ' is updated only when the item is used in the scene.
            ListItemsAll.Items(CStr(ID)).Text = objItem.Title

            If listItemsUsed.Items.ContainsKey(CStr(ID)) Then
                listItemsUsed.Items(CStr(ID)).Text = objItem.Title
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub RemoveAllHandlers()
        Try
            ' The check for Nothing lets this run before a project is loaded or after it has been
            ' released.
            If cProject IsNot Nothing Then
                RemoveHandler cProject.AddedNewChar, AddressOf cProject_UpdatedChar
                RemoveHandler cProject.AddedNewScene, AddressOf cProject_AddedNewScene
                RemoveHandler cProject.AddedNewChapter, AddressOf cProject_AddedNewChapter
                RemoveHandler cProject.AddedNewItem, AddressOf cProject_UpdatedItem
                RemoveHandler cProject.AddedNewLocation, AddressOf cProject_UpdatedLocation
                RemoveHandler cProject.RemovedChar, AddressOf cProject_UpdatedChar
                RemoveHandler cProject.RemovedItem, AddressOf cProject_UpdatedItem
                RemoveHandler cProject.RemovedLocation, AddressOf cProject_UpdatedLocation
                RemoveHandler cProject.SavedScene, AddressOf cProject_SavedScene
                RemoveHandler cProject.SavedChapter, AddressOf cProject_SavedChapter
                RemoveHandler cProject.SavedChar, AddressOf cProject_SavedChar
                RemoveHandler cProject.SavedItem, AddressOf cProject_SavedItem
                RemoveHandler cProject.SavedLocation, AddressOf cProject_SavedLocation
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AddAllHandlers()
        Try
            ' These thirteen subscriptions match the ones RemoveAllHandlers removes; AddHandler
            ' adds a new subscription on each call, so a second call without a removal would make
            ' every handler run twice.
            AddHandler cProject.AddedNewChar, AddressOf cProject_UpdatedChar
            AddHandler cProject.AddedNewScene, AddressOf cProject_AddedNewScene
            AddHandler cProject.AddedNewChapter, AddressOf cProject_AddedNewChapter
            AddHandler cProject.AddedNewItem, AddressOf cProject_UpdatedItem
            AddHandler cProject.AddedNewLocation, AddressOf cProject_UpdatedLocation
            AddHandler cProject.RemovedChar, AddressOf cProject_UpdatedChar
            AddHandler cProject.RemovedItem, AddressOf cProject_UpdatedItem
            AddHandler cProject.RemovedLocation, AddressOf cProject_UpdatedLocation
            AddHandler cProject.SavedChar, AddressOf cProject_SavedChar
            AddHandler cProject.SavedItem, AddressOf cProject_SavedItem
            AddHandler cProject.SavedLocation, AddressOf cProject_SavedLocation
            AddHandler cProject.SavedScene, AddressOf cProject_SavedScene
            AddHandler cProject.SavedChapter, AddressOf cProject_SavedChapter
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmdSelectImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectImage.Click
        Dim strFileName As String
        Try
            strFileName = modSubs.SelectAndCopyImage(cProject)
            ' An empty name means no image was chosen, so the current image and text are kept.
            If strFileName <> "" Then
                txtImageFile.Text = strFileName
                modSubs.DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, tabImage)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        'Tag the image tab if an image has been set
        If txtImageFile.Text.Trim = "" Then
            tabImage.ImageKey = ""
        Else
            tabImage.ImageKey = "yw_Art_16.ico"
        End If
    End Sub


End Class
End Namespace
