' Runs the editor form's scene lists, context menu, toolbar and settings toggles. Scene
' characters, locations and items move by drag and drop between a scene list and an all-objects
' list. The DragOver handlers grant Copy or Move, and AddToUsedList or RemoveFromScene then acts
' on that effect. Each highlight toggle saves its setting and then recolours the text through an
' off-screen RichTextBox copy. Copy, cut and paste carry RTF markup as plain clipboard text and
' take an undo snapshot before each change. RefreshSettings reloads every persisted option into
' the menu checks and fields before reapplying colours, spelling marks and indent.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Web
Imports System.Reflection
Imports SJVars.clsShared
Imports yW5Lib
Imports Lorbeto

Namespace yWriter5
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form


#Region "Drag and drop between lists"

    ''' <summary>
    ''' Refuses the drop unless the drag began on a location list. Otherwise it offers Move, which
    ''' RemoveFromScene requires before it changes the scene.
    ''' </summary>
    Private Sub ListLocAll_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocAll.DragOver
        ' Allow drop of locations only
        If Not DraggingLocation Then
            e.Effect = DragDropEffects.None
            Return
        End If
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' Starts a left-button drag from the full location list with Copy as the offered effect. That
    ''' matches what the scene list's DragOver grants for an add.
    ''' </summary>
    Private Sub ListLocAll_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListLocAll.ItemDrag
        If e.Button = MouseButtons.Left Then
            Try
                DragStart(ListLocAll, DraggingLocation, DragDropEffects.Copy)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

    Private Sub listItemsUsed_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listItemsUsed.DoubleClick
        EditSelectedItem(listItemsUsed)
    End Sub

    ''' <summary>
    ''' A drop on the scene's item list adds the dragged item IDs to the scene. Only the IsItem flag
    ''' is set.
    ''' </summary>
    Private Sub listItemsUsed_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles listItemsUsed.DragDrop
        AddToUsedList(listItemsUsed, e, False, False, True)
    End Sub

    ''' <summary>
    ''' Adds each dragged ID to the current scene, then saves the scene once. It acts only when
    ''' DragOver granted Copy, so Move drops from the scene's own list are ignored. The flags are
    ''' tested in the order IsChar, IsLoc, IsItem, and the first True one wins. Example: data
    ''' {"3","7"} with IsItem gives AddItemByID(3), AddItemByID(7), then one Save.
    ''' </summary>
    Private Sub AddToUsedList(ByRef aList As ListView, ByVal e As System.Windows.Forms.DragEventArgs, ByVal IsChar As Boolean, ByVal IsLoc As Boolean, ByVal IsItem As Boolean)

        '	Used to add objects to the scene characters and locations lists
        '	when dropped from all chars/locs
        '	If they have not already been added

        Dim X As Integer
        Dim Y As Integer
        Dim SourceItems() As String
        Dim thisScene As clsScene

        Try
            If e.Effect = DragDropEffects.Copy Then
                ' The effect is cleared before processing, so the drop reports no effect once it
                ' has been handled.
                e.Effect = DragDropEffects.None

                ' Retrieve the data from the list.
                SourceItems = CType(e.Data.GetData(DataFormats.StringFormat), String())

                ' LocalScID selects the scene this editor shows. Every add in the loop goes to
                ' that one scene object.
                thisScene = cProject.SceneByID(LocalScID)

                For Y = 0 To SourceItems.Length - 1
                    ' Each entry must be a numeric ID string. A non-numeric entry throws here, and
                    ' the exception is logged, so entries after it are skipped and Save is not
                    ' reached.
                    X = CInt(SourceItems(Y))

                    If IsChar Then
                        thisScene.AddCharByID(X)
                        ' The viewpoint combo is refreshed after every character add, because the
                        ' scene's character set has changed.
                        FindVPInCombo()
                    ElseIf IsLoc Then
                        thisScene.AddLocationByID(X)
                    ElseIf IsItem Then
                        thisScene.AddItemByID(X)
                    End If

                Next

                thisScene.Save()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of AddToUsedList for drops on an all-objects list. It runs only when DragOver granted
    ''' Move, removes each dragged ID from the current scene and saves once. Its flag order differs:
    ''' IsChar, then IsItem, then IsLoc.
    ''' </summary>
    Private Sub RemoveFromScene(ByVal e As System.Windows.Forms.DragEventArgs, ByVal IsChar As Boolean, ByVal IsLoc As Boolean, ByVal IsItem As Boolean)
        Dim X As Integer
        Dim Y As Integer
        Dim SourceItems() As String
        Dim thisScene As clsScene

        ' To remove any objects from the scene dropped on the 'other' list
        Try
            If e.Effect = DragDropEffects.Move Then

                ' Retrieve the data from the list.
                SourceItems = CType(e.Data.GetData(DataFormats.StringFormat), String())

                thisScene = cProject.SceneByID(LocalScID)

                For Y = 0 To SourceItems.Length - 1
                    X = CInt(SourceItems(Y))

                    If IsChar Then
                        thisScene.RemoveCharByID(X)
                        FindVPInCombo()
                    ElseIf IsItem Then
                        thisScene.RemoveItemByID(X)
                    ElseIf IsLoc Then
                        thisScene.RemoveLocationByID(X)
                    End If
                Next Y

                thisScene.Save()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try


    End Sub

    ''' <summary>
    ''' The scene's item list accepts only item drags carrying string data. It grants Copy, which is
    ''' the effect AddToUsedList checks for.
    ''' </summary>
    Private Sub listItemsUsed_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles listItemsUsed.DragOver
        ' Allow drop of items only
        If Not DraggingItem Then
            e.Effect = DragDropEffects.None
            Return
        End If
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Dragging out of the scene's item list offers Move. The full item list's DragOver grants
    ''' Move, so that drop goes to RemoveFromScene.
    ''' </summary>
    Private Sub listItemsUsed_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles listItemsUsed.ItemDrag
        If e.Button = MouseButtons.Left Then
            Try
                DragStart(listItemsUsed, DraggingItem, DragDropEffects.Move)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

    Private Sub ListItemsAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListItemsAll.DoubleClick
        EditSelectedItem(ListItemsAll)
    End Sub

    Private Sub ListItemsAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListItemsAll.DragDrop
        RemoveFromScene(e, False, False, True)
    End Sub

    ''' <summary>
    ''' The full item list accepts item drags and grants Move. Dropping a scene item here removes it
    ''' from the scene.
    ''' </summary>
    Private Sub ListItemsAll_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListItemsAll.DragOver
        ' Allow drop of items only
        If Not DraggingItem Then
            e.Effect = DragDropEffects.None
            Return
        End If
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub ListItemsAll_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListItemsAll.ItemDrag
        If e.Button = MouseButtons.Left Then
            Try
                DragStart(ListItemsAll, DraggingItem, DragDropEffects.Copy)
            Catch ex As Exception
                cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

#End Region

    ''' <summary>
    ''' In either full-screen mode the form is taken off TopMost before the link opens, so the
    ''' opened window can appear above the editor.
    ''' </summary>
    Private Sub txtMain_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtMain.LinkClicked
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or _
            FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = False
        End If
        cWWW.WebSiteVisit(e.LinkText)
    End Sub

    Private Sub StatusRatingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusRatingsToolStripMenuItem.Click
        cLang.TransMsgBox("You can rate four aspects of this scene from 1 (low) to 10 (high). You can also set the scene's status. (Rename these variables on the Project Settings form.)")
    End Sub

    ''' <summary>
    ''' SuppressSnapshot is raised only for the duration of the strikethrough call. There is no Try,
    ''' so an exception in MarkSelectionStrikethrough leaves the flag True.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tssStrikeThru.Click
        Me.SuppressSnapshot = True
        Me.MarkSelectionStrikethrough()
        Me.SuppressSnapshot = False
    End Sub

#Region "ctxRC"

    ''' <summary>
    ''' Flips the check by hand and persists it. Turning highlighting off recolours unchecked
    ''' categories with the foreground colour, and turning it on paints checked categories. Either
    ''' way SettingsChanged carries this scene's ID to listeners.
    ''' </summary>
    Private Sub mnuMarkKnownLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarkKnownLocations.Click
        If mnuMarkKnownLocations.Checked Then
            mnuMarkKnownLocations.Checked = False
            cSettings.sSet("HighlightLocations", False)
            ResetCharLocItemsAsNeeded()
        Else
            mnuMarkKnownLocations.Checked = True
            cSettings.sSet("HighlightLocations", True)
            HighlightCharLocItemsIfNeeded()
        End If
        RaiseEvent SettingsChanged(Me.LocalScID)
    End Sub

    Private Sub mnuMarkKnownItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarkKnownItems.Click
        If mnuMarkKnownItems.Checked Then
            mnuMarkKnownItems.Checked = False
            cSettings.sSet("HighlightItems", False)
            ResetCharLocItemsAsNeeded()
        Else
            mnuMarkKnownItems.Checked = True
            cSettings.sSet("HighlightItems", True)
            HighlightCharLocItemsIfNeeded()
        End If
        RaiseEvent SettingsChanged(Me.LocalScID)
    End Sub

    Public Sub mnuChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMarkKnownChar.Click
        If mnuMarkKnownChar.Checked Then
            mnuMarkKnownChar.Checked = False
            cSettings.sSet("HighlightChar", False)
            ResetCharLocItemsAsNeeded()
        Else
            mnuMarkKnownChar.Checked = True
            cSettings.sSet("HighlightChar", True)
            HighlightCharLocItemsIfNeeded()
        End If
        RaiseEvent SettingsChanged(Me.LocalScID)
    End Sub

    ''' <summary>
    ''' Recolours a copy of the main text and then hands it to CopyTextBoxToMain, so the visible box
    ''' is replaced once rather than repainted per match. Each category is painted only if its menu
    ''' item is checked, in the order characters, locations, items, so later colours win where names
    ''' overlap.
    ''' </summary>
    Private Sub HighlightCharLocItemsIfNeeded()
        'Add smart tags to any character or location names in main text box
        Dim tempRTB As New RichTextBox

        'Copy the contents to a new control for processing
        Try
            ' The RTF is copied before SuspendLayout, so the copy holds the full formatted text
            ' before any highlighting runs.
            tempRTB.Rtf = txtMain.Rtf
            tempRTB.SuspendLayout()
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        'Highlight characters
        Try
            If mnuMarkKnownChar.Checked Then
                HighlightCharacters(tempRTB, CharColour)
            End If

            'Locations
            If mnuMarkKnownLocations.Checked Then
                HighlightLocations(tempRTB, LocationsColour)
            End If

            'Items
            If mnuMarkKnownItems.Checked Then
                HighlightItems(tempRTB, ItemsColour)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        ' Clearing the selection to position 0 stops the copy from carrying a highlighted
        ' selection range into the main box. The temporary control is disposed outside the Try, so
        ' that happens even when copying back fails.
        Try
            tempRTB.Select(0, 0)
            tempRTB.ResumeLayout()
            CopyTextBoxToMain(tempRTB)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        tempRTB.Dispose()

    End Sub

    ''' <summary>
    ''' Undoes highlighting for categories whose menu item is now unchecked by painting their names
    ''' in the editor foreground colour. Categories still checked keep their colours. Like the
    ''' highlight pass, it works on an off-screen copy and copies the result back.
    ''' </summary>
    Private Sub ResetCharLocItemsAsNeeded()
        Dim tempRTB As New RichTextBox
        Dim colBlack As Color

        ' FGColour is the editor foreground colour loaded in RefreshSettings from EditorFG5.
        colBlack = FGColour

        'Copy the contents to a new control for processing
        Try
            tempRTB.Rtf = txtMain.Rtf
            tempRTB.SuspendLayout()
        Catch ex As Exception

        End Try

        'Highlight characters
        Try
            If Not mnuMarkKnownChar.Checked Then
                HighlightCharacters(tempRTB, colBlack)
            End If

            'Locations
            If Not mnuMarkKnownLocations.Checked Then
                HighlightLocations(tempRTB, colBlack)
            End If

            'Items
            If Not mnuMarkKnownItems.Checked Then
                HighlightItems(tempRTB, colBlack)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

        Try
            tempRTB.Select(0, 0)
            tempRTB.ResumeLayout()
            CopyTextBoxToMain(tempRTB)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        tempRTB.Dispose()

    End Sub

    ''' <summary>
    ''' HideReplace is passed to both ResetControls parameters. If the call throws, a fresh find
    ''' form is built with the shared log instead, and that new form is not reset here.
    ''' </summary>
    Private Sub ResetFind(ByVal HideReplace As Boolean)
        Try
            Find.ResetControls(HideReplace, HideReplace)
        Catch ex As Exception
            Find = New frmFind(cLog)
        End Try
    End Sub

    ''' <summary>
    ''' With no remembered search string it opens the find form. Otherwise it repeats the last
    ''' search backwards with the stored case-sensitivity flag. Exceptions are discarded.
    ''' </summary>
    Private Sub FindPrev()

        'if this is called before the find form has been loaded do so first

        Try
            If CurrentSearchString = "" Then 'find
                ShowFind(True)
            Else
                FindPrev(CurrentSearchString, CurrentSensitive)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Restores TopMost after the context menu closes, but only in a full-screen mode, pairing with
    ''' ctxRC_Opening.
    ''' </summary>
    Private Sub ctxRC_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ctxRC.Closed
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or _
            FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' The full-screen editor is TopMost, so it is lowered while the context menu is open, and only
    ''' in full-screen mode.
    ''' </summary>
    Private Sub ctxRC_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxRC.Opening
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or _
            FullScreenEditorToolStripMenu.Checked Then
            Me.TopMost = False
        End If

    End Sub

    ''' <summary>
    ''' Fixed, untranslated shortcut list, unlike the status help above, which goes through
    ''' cLang.TransMsgBox.
    ''' </summary>
    Private Sub KeyboardShortcutsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyboardShortcutsToolStripMenuItem.Click
        MsgBox("Ctrl-a - Select all, Ctrl-c - Copy, Ctrl-x - Cut, Ctrl-v - Paste" & vbCrLf & _
       "Ctrl-z - Undo (To last undo point, not last change)" & vbCrLf & _
       "Ctrl-s - Save, Ctrl-w - Close window" & vbCrLf & _
       "Ctrl-e - Center justify, Ctrl-r - Right justify, Ctrl-l - Left justify" & vbCrLf & _
       "Ctrl-f - Find, Ctrl-h - Find & replace, F3 - Find Next" & vbCrLf & _
       "Ctrl-b - Bold, Ctrl-i - Italics, Ctrl-u - Underline" & vbCrLf & _
       "Ctrl-1 - Single Spaced, Ctrl-2 - Double Spaced, Ctrl-5 - 1.5 Spaced" & vbCrLf & _
       "F11 - toggle full screen editor")
    End Sub

    ''' <summary>
    ''' Shows progress text from the cPC PrintProgress event in the status strip.
    ''' </summary>
    Private Sub PrintProgress(ByVal ProgressString As String) Handles cPC.PrintProgress
        tssPrintStatus.Text = ProgressString
    End Sub

#End Region

    Private Sub cmbFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFont.Click

    End Sub

    Private Sub cmbFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontSize.Click

    End Sub

    ''' <summary>
    ''' Both branches persist the new state before calling ResetClickableHyperlinks. That call reads
    ''' the setting back, so the order matters for DetectUrls to take the new value.
    ''' </summary>
    Private Sub ClickableHyperlinksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClickableHyperlinksToolStripMenuItem.Click
        If ClickableHyperlinksToolStripMenuItem.Checked Then
            ClickableHyperlinksToolStripMenuItem.Checked = False
            cSettings.sSet("ClickableHyperlinks", False)
            ResetClickableHyperlinks()
        Else
            ClickableHyperlinksToolStripMenuItem.Checked = True
            cSettings.sSet("ClickableHyperlinks", True)
            ResetClickableHyperlinks()
        End If
        RaiseEvent SettingsChanged(Me.LocalScID)
    End Sub

    Private Sub ResetClickableHyperlinks()
        Try
            ' The default True matches RefreshSettings, so a missing setting means links are
            ' detected.
            txtMain.DetectUrls = cSettings.sGet("ClickableHyperlinks", True)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub InsertLinkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertLinkToolStripMenuItem.Click
        Try
            Dim spath As String
            Dim sf As String

            ' The browse folder defaults to My Documents and afterwards remembers the folder of
            ' the last chosen file.
            spath = cSettings.sGet("FileBrowsePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)

            sf = cFileSel.AskForFilename("Select a file", spath, "*.*")

            ' An empty return means the user cancelled, so nothing is inserted or remembered.
            If sf <> "" Then 'no cancel

                'remember this path for later
                cSettings.sSet("FileBrowsePath", cFile.PathOnly(sf))

                ' change to unix style slashes
                sf = Replace(sf, "\", "/")
                ' add the file: prefix
                sf = "File:///" & sf
                ' url encode any spaces
                sf = HttpUtility.UrlPathEncode(sf)
                ' insert as hyperlink at cursor
                txtMain.SelectedText = sf
                ' The text is inserted as plain text, replacing any current selection.
                txtMain.Refresh()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Restores the three highlight colours in memory and redraws through SpellCheck(False).
    ''' Nothing is persisted here; SaveColours writes the colour settings.
    ''' </summary>
    Private Sub DefaultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultsToolStripMenuItem.Click
        CharColour = DefaultCharColour
        LocationsColour = DefaultLocationsColour
        ItemsColour = DefaultItemsColour
        SpellCheck(False)
    End Sub

    ''' <summary>
    ''' Resets only the spelling colour; the highlight colours are left alone.
    ''' </summary>
    Private Sub tsmDefaultSpellColour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDefaultSpellColour.Click
        Spellingcolour = DefaultSpellingcolour
        SpellCheck(False)
    End Sub

    ''' <summary>
    ''' Persists all four custom colours under the keys RefreshSettings reads. It then raises
    ''' SettingsChanged so other listeners can pick up the change.
    ''' </summary>
    Private Sub SaveColours()
        Try
            cSettings.sSet("EditorCharColour", CharColour)
            cSettings.sSet("EditorLocationsColour", LocationsColour)
            cSettings.sSet("EditorItemsColour", ItemsColour)
            cSettings.sSet("EditorSpellingColour", Spellingcolour)
            RaiseEvent SettingsChanged(Me.LocalScID)
        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    'Property to get private variable from outside
    Public ReadOnly Property ID() As Integer
        Get
            Return LocalScID
        End Get
    End Property

    Public Sub RefreshSettings()

        ' Runs outside the Try, so an exception here escapes this method instead of being logged.
        FillHighlightMenu()

        Try
            CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked = cSettings.sGet("CapitaliseFirst", True)
            CapitaliseFirst = CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked

            AlwaysCapitaliseIToolStripMenuItem.Checked = cSettings.sGet("CapitaliseI", True)
            CapitaliseI = AlwaysCapitaliseIToolStripMenuItem.Checked

            mnuSpellingOn.Checked = cSettings.sGet("AutoSpell", False)

            'Highlight known characters, locations and items in the editor?
            mnuMarkKnownChar.Checked = cSettings.sGet("HighlightChar", False)
            mnuMarkKnownLocations.Checked = cSettings.sGet("HighlightLocations", False)
            mnuMarkKnownItems.Checked = cSettings.sGet("HighlightItems", False)


            ClickableHyperlinksToolStripMenuItem.Checked = cSettings.sGet("ClickableHyperlinks", True)

            BGColour = cSettings.sGet("EditorBG5", System.Drawing.SystemColors.Window)
            FGColour = cSettings.sGet("EditorFG5", System.Drawing.SystemColors.WindowText)

            'Custom colours
            Spellingcolour = cSettings.sGet("EditorSpellingColour", DefaultSpellingcolour)
            CharColour = cSettings.sGet("EditorCharColour", DefaultCharColour)
            LocationsColour = cSettings.sGet("EditorLocationsColour", DefaultLocationsColour)
            ItemsColour = cSettings.sGet("EditorItemsColour", DefaultItemsColour)

            ' The stored indent is converted with CInt, so a non-numeric value throws and skips
            ' the rest of the Try block.
            CurrentIndent = CInt(cSettings.sGet("EditorIndent", 12))

            TypewriterSounds = cSettings.sGet("TypewriterSounds", False)
            TypewriterSoundsToolStripMenuItem.Checked = TypewriterSounds


            SetControlKeyUsage()

            SetForeColour(FGColour)
            SetBackcolour()
            SpellCheck(False)
            SetIndent(txtMain)

        Catch ex As Exception
            cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' The new state is the opposite of the current check. It is persisted, and the check is then
    ''' set to match, so the menu, field and setting agree.
    ''' </summary>
    Private Sub TypewriterSoundsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypewriterSoundsToolStripMenuItem.Click
        If TypewriterSoundsToolStripMenuItem.Checked Then
            TypewriterSounds = False
        Else
            TypewriterSounds = True
        End If
        cSettings.sSet("TypewriterSounds", TypewriterSounds)
        TypewriterSoundsToolStripMenuItem.Checked = TypewriterSounds
    End Sub

    Private Sub optReaction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReaction.CheckedChanged
        SetGoalsLabels()
    End Sub

    Private Sub optAction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAction.CheckedChanged
        SetGoalsLabels()
    End Sub

    ''' <summary>
    ''' Clears the full-screen checks first, then toggles tiling. The owner is asked to tile or
    ''' untile through events, and the check is flipped after the event is raised.
    ''' </summary>
    Private Sub TiledEditorWindowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiledEditorWindowsToolStripMenuItem.Click
        ResetFullScreenCheckmarks(eWindowStyle.Tiled)

        If TiledEditorWindowsToolStripMenuItem.Checked Then
            RaiseEvent TriggerUntiledWindows()
            TiledEditorWindowsToolStripMenuItem.Checked = False
        Else
            RaiseEvent TriggerTiledWindows()
            TiledEditorWindowsToolStripMenuItem.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecks every window-style menu item except the one for the given style. This keeps at most
    ''' one style checked, and the given style's own check is left as it was.
    ''' </summary>
    Private Sub ResetFullScreenCheckmarks(ByVal eStyle As eWindowStyle)

        If eStyle <> eWindowStyle.Maximised Then
            FullScreenEditorToolStripMenu.Checked = False
        End If

        If eStyle <> eWindowStyle.MaximisedWithMargins Then
            FullScreenEditorWithMarginsToolStripMenuItem.Checked = False
        End If

        If eStyle <> eWindowStyle.Tiled Then
            TiledEditorWindowsToolStripMenuItem.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Switches to tiled style first and then applies the given bounds. Because the bounds are
    ''' assigned last in this method, the caller's rectangle is what the window ends with.
    ''' </summary>
    Public Sub TileWindow(ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer)
        TiledEditorWindowsToolStripMenuItem.Checked = True
        FullScreenEditor(eWindowStyle.Tiled)

        'Set the location and size and title (tiled editors)
        Me.Width = Width
        Me.Height = Height
        Me.Left = X
        Me.Top = Y
    End Sub

    ''' <summary>
    ''' Restores the editor's saved bounds from the "Editor" window settings after leaving tiled
    ''' mode.
    ''' </summary>
    Public Sub UntileWindow()
        NormalEditorWindow()
        'Set the location and size and title (tiled editors)
        cSettings.ReadWindowSettings("Editor", Me, True)
    End Sub

#Region "New chapters, scenes and dates"
    ''' <summary>
    ''' Marks the title and description boxes and the indicator label. ResetUnusedColours restores
    ''' only the two boxes and leaves the label's colour as it is.
    ''' </summary>
    Private Sub SetUnusedColours()
        txtTitle.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        txtDesc.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        lblUnusedIndicator.ForeColor = Color.Red
    End Sub

    Private Sub ResetUnusedColours()
        txtTitle.BackColor = System.Drawing.SystemColors.Window
        txtDesc.BackColor = System.Drawing.SystemColors.Window
    End Sub
#End Region


#Region "Select and create from selection"

    ''' <summary>
    ''' A selection that trims to empty does nothing. After confirmation a character titled with the
    ''' trimmed text is added and the project is quick-saved at once.
    ''' </summary>
    Private Sub AddSelectionAsNewCharacterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSelectionAsNewCharacterToolStripMenuItem.Click
        Dim newChar As clsCharacter
        Dim s As String
        s = txtMain.SelectedText
        If s.Trim = "" Then Return
        If MsgBox("This will create a new character called '" & s.Trim & "'. Are you sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            newChar = New clsCharacter
            newChar.Title = s.Trim
            cProject.AddChar(newChar)
            cProject.QuickSaveYW5(False)
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the character case, for items: the trimmed selection becomes the title, and the
    ''' project is saved after the add.
    ''' </summary>
    Private Sub CreateItemFromSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateItemFromSelectionToolStripMenuItem.Click
        Dim newItem As clsItem
        Dim s As String
        s = txtMain.SelectedText

        If s.Trim = "" Then Return

        If MsgBox("This will create a new item called '" & s.Trim & "'. Are you sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            newItem = New clsItem
            newItem.Title = s.Trim
            cProject.AddItem(newItem)
            cProject.QuickSaveYW5(False)
        End If
    End Sub

    ''' <summary>
    ''' Same flow for locations: confirm, add with the trimmed title, then quick-save the project.
    ''' </summary>
    Private Sub CreateLocationFromSelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateLocationFromSelectionToolStripMenuItem.Click
        Dim newLoc As clsLocation
        Dim s As String
        s = txtMain.SelectedText
        If s.Trim = "" Then Return
        If MsgBox("This will create a new location called '" & s.Trim & "'. Are you sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            newLoc = New clsLocation
            newLoc.Title = s.Trim
            cProject.AddLocation(newLoc)
            cProject.QuickSaveYW5(False)

        End If
    End Sub

#End Region


    Private Sub tssSceneWordCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssSceneWordCount.Click

    End Sub


    Private Sub UndoCtrlZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoCtrlZToolStripMenuItem.Click
        Undo()
    End Sub

    Private Sub RedoCtrlYToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoCtrlYToolStripMenuItem.Click
        Redo()
    End Sub

    ''' <summary>
    ''' Copies the selection's RTF markup as plain clipboard text. tsbPaste_Click later recognises
    ''' it by the "\rtf" marker and restores the formatting.
    ''' </summary>
    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click

        Dim selectionRTF As String

        ' Get selected text
        selectionRTF = txtMain.SelectedRtf
        ' Take a snapshot for undo
        StoreSnap(True)
        ' Copy the selected text to the clipboard
        Clipboard.Clear()
        Clipboard.SetText(selectionRTF)

    End Sub

    ''' <summary>
    ''' The undo snapshot is taken before the selection is removed, so undo can restore the cut
    ''' text.
    ''' </summary>
    Private Sub tsbCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCut.Click
        Dim selectionRTF As String

        ' Get selected text
        selectionRTF = txtMain.SelectedRtf

        ' Take a snapshot for undo
        StoreSnap(True)
        Try
            ' Put selected text on the clipboard, then remove it
            Clipboard.Clear()
            Clipboard.SetText(selectionRTF)
            txtMain.SelectedText = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only text clipboard data is handled. Any text containing "\rtf" goes in as RTF, and the rest
    ''' is inserted as plain text. If the RTF cannot be inserted, the exception is discarded and
    ''' nothing is pasted.
    ''' </summary>
    Private Sub tsbPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click

        Dim pasteText As String

        ' Paste text from clipboard into text placed at the current selected text location
        If Clipboard.ContainsText() Then
            ' Get text from clipboard
            pasteText = Clipboard.GetText()

            ' Take a snapshot for undo
            StoreSnap(True)
            Try
                If pasteText.Contains("\rtf") Then
                    txtMain.SelectedRtf = pasteText
                Else
                    txtMain.SelectedText = pasteText
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ' Align text: left, right, center
    Private Sub tsbLeftAlign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLeftAlign.Click
        ' SelectionAlignment applies to the paragraphs touched by the selection, or to the
        ' cursor's paragraph when nothing is selected.
        Try
            txtMain.SelectionAlignment = HorizontalAlignment.Left
        Catch ex As Exception

        End Try

    End Sub

    Private Sub tsbAlignRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAlignRight.Click
        Try
            txtMain.SelectionAlignment = HorizontalAlignment.Right
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsbAlignCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAlignCentre.Click
        Try
            txtMain.SelectionAlignment = HorizontalAlignment.Center
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
