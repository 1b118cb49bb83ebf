' Handles the scene editor's text events: chapter switching, dirty tracking, auto-capitalisation,
' typing sounds, snapshots for undo, find and replace, timed backups and shutdown. Typing in
' txtMain sets Dirty, stores snapshots and resets the word-count timer, while TimerBackup
' periodically writes a zipped RTF copy and pushes form data to the scene. Leaving the scene
' always runs in one order: set EditorDone, save, stop the timers, raise an event, then let
' TimerExit call ExitForm, which raises Finished. SuppressComboChange is shared state that mutes
' combo and title handlers while the chapter list is being rebuilt. Most routines log errors
' through cLog and continue with the next statement.
Imports System.IO
Imports System.Threading

Imports SJVars.clsShared
Imports Lorbeto
Imports yW5Lib

Namespace yWriter5
Partial Friend Class frmEditor
    Inherits Form

#Region "Chapter Combo And Chapter Navigation"

    ''' <summary>
    ''' Moves the editor to another chapter picked in cmbChapter. GoingUp opens the new chapter's
    ''' first scene (index 1), otherwise its last, so a chapter of 4 scenes gives index 4. An empty
    ''' chapter gets a new scene first. The form then hands over to the new scene by raising
    ''' EditDifferentScene with the current tab and search string, and closes itself through
    ''' TimerExit instead of directly.
    ''' </summary>
    Private Sub SwitchChapter(ByVal GoingUp As Boolean)
        ' Quick navigation stuff
        ' Need to work out which chapter
        ' and which scene to load if it changes.
        On Error GoTo CombClickError
        ' Set while FillChapterCombo rebuilds the list, so filling the combo doesn't trigger a
        ' chapter switch.
        If SuppressComboChange = True Then
            Exit Sub
        End If

        Dim newChapterID As Integer
        Dim newSceneID As Integer

        Dim selChapter As clsComboItem
        selChapter = CType(cmbChapter.SelectedItem, clsComboItem)
        newChapterID = CInt(selChapter.ID)

        ' Chapter changed
        If newChapterID = cProject.SceneByID(LocalScID).BelongsToChID Then
            Exit Sub
        End If
        ' EditorDone is set before the save so a backup tick during the switch won't restart the
        ' timers.
        EditorDone = True
        SaveChanges(False)
        StopBackupTimer()
        StopWCTimer()
        If cProject.ChapterByID(newChapterID).SceneCount = 0 Then
            ' Create a scene
            newSceneID = AddSceneToChapter(newChapterID)
        Else
            If GoingUp = True Then
                newSceneID = cProject.ChapterByID(newChapterID).SceneIDByIndex(1)
            Else
                newSceneID = cProject.ChapterByID(newChapterID).SceneIDByIndex(cProject.ChapterByID(newChapterID).SceneCount)
            End If

        End If

        SaveFormSettings()
        ' Once this event is raised, this form instance is finished; ExitForm runs on the next
        ' TimerExit tick.
        RaiseEvent EditDifferentScene(newSceneID, TabControl2.SelectedIndex, CurrentSearchString)
        TimerExit.Start()
        Exit Sub
' Logs the error and resumes at the statement after the failing one, so the switch carries on
' after a fault.
CombClickError:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub
#End Region

    '============================================================================================
    ' CODING MODULES PART ONE - CODE THAT DOES NOT DEAL WITH EDITOR
    '============================================================================================
#Region "Coding Functions And Routines"

    ''' <summary>
    ''' Only prompts when there are unsaved edits. Answering No drops them by clearing both Dirty
    ''' and Saved, without touching the scene data.
    ''' </summary>
    Private Sub AskIfSave()
        ' User is switching away. Make sure they want to ignore changes.
        On Error GoTo ErrHandler
        If Dirty = False Then Exit Sub
        If cLang.TransMsgBox("File has been changed. Save it?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            SaveChanges(False)
        Else
            Dirty = False
            Saved = False
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub
#End Region

#Region "Adding ChapterCombo Items"
    ''' <summary>
    ''' Rebuilds cmbChapter from the project's chapters in their stored order, keeping each chapter
    ''' ID as a string in the combo item for SwitchChapter to read back.
    ''' </summary>
    Private Sub FillChapterCombo()
        ' Used to do this every time a character was selected
        ' Which is stupid.
        On Error GoTo ErrHandler
        SuppressComboChange = True
        cmbChapter.Items.Clear()
        cmbChapter.DisplayMember = "Title"
        For Each chapter As clsChapter In cProject.Chapters
            Dim thisComboItem As New clsComboItem(CStr(chapter.ID), chapter.Title)
            cmbChapter.Items.Add(thisComboItem)
        Next
        ' After an error, Resume Next still reaches this line, so the suppress flag is cleared
        ' either way.
        SuppressComboChange = False

        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

#End Region

    Public Sub mnuWritingTips_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuWritingTips.Click
        cLang.TransMsgBox(NextReminder())
    End Sub

    ''' <summary>
    ''' Writes the current scene to a temp file in the project folder, named by scene ID, and opens
    ''' it with the associated program. Reopening the same scene reuses that file name, which is why
    ''' the message asks the user to close earlier copies.
    ''' </summary>
    Public Sub mnuyBook_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnuyBook.Click
        Dim tempFile As String = Path.Combine(cProject.ProjectPath(), "ybook_temp_" & CStr(LocalScID) & ".ybhtm")
        If cPC.PrintSceneToFile(cProject, tempFile, LocalScID) Then
            cFile.RunFile(tempFile)
        Else
            cLang.TransMsgBox("There was an error writing your scene to disk. Make sure you close any previous copies first.")
        End If
    End Sub

#Region "Backup Timer"

    ''' <summary>
    ''' Stops both timers while the backup and the data copy run, and restarts them only while
    ''' EditorDone is False. So once SwitchChapter or ExitForm has set EditorDone, a late tick
    ''' leaves the timers stopped.
    ''' </summary>
    Private Sub TimerBackup_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TimerBackup.Tick
        On Error GoTo ErrHandler
        StopBackupTimer()
        StopWCTimer()
        If txtMain.Text.Trim() <> "" Then
            AutoBackup(False)
        End If
        ' Copies the form's fields into the scene object only when something changed since the
        ' last save.
        If Dirty Then
            FormToData(cProject.SceneByID(LocalScID))
        End If
        If Not EditorDone Then
            StartBackupTimer()
            StartWCTimer()
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

    ''' <summary>
    ''' Fires once: the timer is stopped before ExitForm so it can't run twice.
    ''' </summary>
    Private Sub TimerExit_Tick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TimerExit.Tick
        TimerExit.Stop()
        ExitForm()
    End Sub

#End Region

#Region "Lockfile Errors And Release"

#End Region

    ''' <summary>
    ''' In full-screen modes the form is topmost; dropping that lets the browser show in front. It
    ''' is not restored here.
    ''' </summary>
    Private Sub txtDesc_LinkClicked(ByVal sender As Object, ByVal e As LinkClickedEventArgs) Handles txtDesc.LinkClicked
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = False
        End If
        cWWW.WebSiteVisit(e.LinkText)
    End Sub

    Private Sub txtDesc_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtDesc.TextChanged
        Dirty = True
    End Sub

#Region "Showing Scene Wordcount"

    ''' <summary>
    ''' Recounts only when the text length differs from the last count, so an edit that keeps the
    ''' length the same leaves the status bar unchanged. The chapter total adds the live count of
    ''' this scene to the stored counts of the chapter's other scenes, skipping those marked Unused.
    ''' Example: this scene at 300 words, others at 500 and 200 (the 200 unused) shows 800.
    ''' </summary>
    Private Sub ShowSceneWordCount()
        On Error GoTo ErrHandler
        Dim chapter As clsChapter
        Dim chapterID As Integer = cProject.SceneByID(LocalScID).BelongsToChID
        If txtMain.Text.Length <> WordCountTextlength Then
            WordCountTextlength = txtMain.Text.Length
            Dim i, sceneID As Integer
            Dim words As Integer = cText.Wordcount(txtMain.Text)
            tssSceneWordCount.Text = "Scene: " & CStr(words) & " words"
            tssToday.Text = "Total today: " & CStr(cProject.LatestWCDiff(False))
            chapter = cProject.ChapterByID(chapterID)
            For i = 1 To chapter.SceneCount
                sceneID = chapter.SceneIDByIndex(i)
                If sceneID <> LocalScID Then
                    If Not cProject.SceneByID(sceneID).Unused Then
                        words += cProject.SceneByID(sceneID).Wordcount
                    End If
                End If
            Next
            tssChaptername.Text = chapter.Title & ": " & CStr(words) & " words"
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

#End Region

#Region "Textbox Controls And Events"

#Region "Background Colour Stuff"

    ''' <summary>
    ''' Applies BGColour to the main text box and then to the margins, so both stay the same colour.
    ''' </summary>
    Private Sub SetBackcolour()
        txtMain.BackColor = BGColour
        SetMarginBackcolor()
    End Sub
#End Region

#Region "Click And Double Click"

    ''' <summary>
    ''' Clicking moves the caret, so the remembered earlier characters no longer sit before it.
    ''' Clearing them stops the capitalisation rules from acting on stale context.
    ''' </summary>
    Private Sub txtMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtMain.Click
        CapPrePreChar = ""
        CapPPChar = ""
    End Sub

#End Region

#Region "KeyPress - Making Stuff Caps"

    ''' <summary>
    ''' KeyPress fires before the typed character is inserted, so the previous characters are
    ''' tracked here instead of being read from the text. A letter is uppercased after ". ", after a
    ''' carriage return, in an empty box or at the start. Separately, typing a space after " i"
    ''' turns that "i" into "I", so " i " becomes " I ".
    ''' </summary>
    Private Sub txtMain_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMain.KeyPress
        If CapitaliseFirst Then
            ' VB's And binds tighter than Or, so the "." and " " pair is tested together and each
            ' Or clause can trigger the upper-casing on its own.
            If CapPrePreChar = "." And CapPreChar = " " Or txtMain.TextLength = 0 Or txtMain.SelectionStart = 0 Or CapPreChar = vbCr Then
                Dim keyString As String = CStr(e.KeyChar)
                keyString = keyString.ToUpper()
                e.KeyChar = CChar(keyString)
            End If
            CapPrePreChar = CapPreChar
            CapPreChar = CStr(e.KeyChar)
        End If
        If CapitaliseI Then
            If CapPPChar = " " And CapPChar = "i" AndAlso CStr(e.KeyChar) = " " Then
                ' Selects the "i" just before the caret and overwrites it. The caret ends after
                ' the new "I", so the pending space is then inserted after it.
                txtMain.Select(txtMain.SelectionStart - 1, 1)
                txtMain.SelectedText = "I"
            End If
            CapPPChar = CapPChar
            CapPChar = CStr(e.KeyChar)
        End If
    End Sub

#End Region

#Region "Textbox TextChanged (Dirty Only)"

    ''' <summary>
    ''' Each edit stores an undo snapshot unless a caller has set SuppressSnapshot, for example
    ''' while restoring one. It also restarts the word-count timer.
    ''' </summary>
    Private Sub txtMain_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtMain.TextChanged
        If Not SuppressSnapshot Then
            StoreSnap(False)
        End If
        ResetWCTimer()
        Dirty = True
    End Sub

#End Region

    ''' <summary>
    ''' Looks up the double-clicked word among items, then locations, then characters, and opens the
    ''' editor for the first match. A match exits early, so in full screen TopMost stays False while
    ''' the dialog is open. It is restored only when nothing matched.
    ''' </summary>
    Private Sub txtMain_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtMain.DoubleClick
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = False
        End If
        Dim character As clsCharacter
        Dim item As clsItem
        Dim loc As clsLocation
        Dim selected As String = txtMain.SelectedText.Trim()
        ' Punctuation is cleaned from the selection before matching, and the result is trimmed
        ' again.
        modSJ.cSpell.CleanPunctuation(selected)
        selected = selected.Trim()

        If mnuMarkKnownItems.Checked AndAlso selected <> "" Then
            For Each item In cProject.Items
                If item.Title = selected Or cProject.AKAContains(item.AKAArray, selected) Then
                    modEditItem.EditItem(cProject, item.ID, 0)
                    Exit Sub
                End If
            Next
        End If

        If mnuMarkKnownLocations.Checked AndAlso selected <> "" Then
            For Each loc In cProject.Locations
                If loc.Title = selected Or cProject.AKAContains(loc.AKAArray, selected) Then
                    modEditLocation.EditLocation(cProject, loc.ID, 0)
                    Exit Sub
                End If
            Next
        End If

        ' Every "'s" is removed only before the character lookup, so "Anna's" can match a
        ' character titled Anna. Items and locations are still compared with the possessive
        ' included.
        selected = selected.Replace("'s", "")

        If mnuMarkKnownChar.Checked AndAlso selected <> "" Then
            For Each character In cProject.Chars
                If character.Title = selected Or character.FullName = selected Or cProject.AKAContains(character.AKAArray, selected) Then
                    modEditChar.EditChar(cProject, character.ID, 0)
                    Exit Sub
                End If
            Next
        End If

        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = True
        End If
    End Sub

#Region "KeyDown - Looking For Quotes And Stuff"

    ''' <summary>
    ''' Handles formatting and find shortcuts, then typing sounds. The right Ctrl key is ignored
    ''' unless UseRightControl is set.
    ''' </summary>
    Private Sub txtMain_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtMain.KeyDown
        If Not UseRightControl And (eventArgs.KeyCode = Keys.RControlKey) Then
            Exit Sub
        End If

        Try
            If eventArgs.Control Then
                If eventArgs.KeyCode = Keys.B Then
                    ' Suppressing the key press keeps the RichTextBox from also handling the
                    ' shortcut or inserting a character for it.
                    eventArgs.SuppressKeyPress = True
                    MarkSelectionBold()
                ElseIf eventArgs.KeyCode = Keys.I Then
                    eventArgs.SuppressKeyPress = True
                    MarkSelectionItalic()
                ElseIf eventArgs.KeyCode = Keys.U Then
                    eventArgs.SuppressKeyPress = True
                    MarkSelectionUnderline()
                ElseIf eventArgs.KeyCode = Keys.F Then
                    eventArgs.SuppressKeyPress = True
                    ShowFind(True)
                ElseIf eventArgs.KeyCode = Keys.H Then
                    eventArgs.SuppressKeyPress = True
                    ShowFind(False)
                ElseIf eventArgs.KeyCode = Keys.P Then
                    eventArgs.SuppressKeyPress = True
                    ClearSelectionFormatting()
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try

        Try
            ' Sounds play only for keys without Ctrl or Alt. A bare Shift press is silent, Return
            ' plays the Shift sound, and navigation, function and special keys are silent.
            If TypewriterSounds AndAlso (Not eventArgs.Control And Not eventArgs.Alt) Then
                If eventArgs.Shift And eventArgs.KeyCode = Keys.ShiftKey Then
                    Exit Try
                End If
                Select Case eventArgs.KeyCode
                    Case Keys.Next, Keys.Prior, Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Insert
                        ' No sound for navigation keys
                    Case Keys.F1 To Keys.F12
                        ' No sound for function keys
                    Case Keys.End, Keys.Home, Keys.NumLock, Keys.Snapshot, Keys.Pause, Keys.Escape, Keys.LWin, Keys.RWin
                        ' No sound for other special keys
                    Case Keys.Return
                        cSounds.PlayWavData(My.Resources.Shift)
                    Case Else
                        cSounds.PlayWavData(My.Resources.Click2)
                End Select
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Handled on key-up: Ctrl+Z and Ctrl+Y go to the form's own snapshot Undo and Redo. Ctrl+W
    ''' searches for the exact text " ,;:.?!". Plain editing keys feed a counter that stores a
    ''' forced snapshot every 20 presses.
    ''' </summary>
    Private Sub txtMain_KeyUp(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtMain.KeyUp
        If Not UseRightControl And (eventArgs.KeyCode = Keys.RControlKey) Then
            Exit Sub
        End If
        If Not UseRightControl And (eventArgs.KeyCode = Keys.RMenu) Then
            Exit Sub
        End If

        If eventArgs.Alt Then
            ' Leave Alt combinations alone
        ElseIf eventArgs.Control Then
            Select Case eventArgs.KeyCode
                Case Keys.Z
                    eventArgs.SuppressKeyPress = True
                    Undo()
                Case Keys.Y
                    eventArgs.SuppressKeyPress = True
                    Redo()
                Case Keys.W
                    eventArgs.SuppressKeyPress = True
                    ' RichTextBox.Find looks for the whole string as one piece and selects it if
                    ' found.
                    txtMain.Find(" ,;:.?!", RichTextBoxFinds.None)
                Case Keys.X
            End Select
        ElseIf Not eventArgs.Control And Not eventArgs.Alt Then
            Select Case eventArgs.KeyCode
                Case Keys.A To Keys.Z, Keys.D0 To Keys.D9
                    KeyPressCounter += 1
                Case Keys.Delete
                    KeyPressCounter += 1
                Case Keys.Back
                    KeyPressCounter += 1
                Case Keys.Space
                    KeyPressCounter += 1
            End Select
            ' Example: 19 letters followed by a space brings the counter to 20, so a snapshot is
            ' stored and counting starts again.
            If KeyPressCounter >= 20 Then
                KeyPressCounter = 0
                StoreSnap(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the description box: drop TopMost in full screen so the browser can come to the
    ''' front.
    ''' </summary>
    Private Sub txtNotes_LinkClicked(ByVal sender As Object, ByVal e As LinkClickedEventArgs) Handles txtNotes.LinkClicked
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then
            TopMost = False
        End If
        cWWW.WebSiteVisit(e.LinkText)
    End Sub

    Private Sub txtNotes_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtNotes.TextChanged
        Dirty = True
    End Sub

    ''' <summary>
    ''' Any key, including arrows, marks the scene as changed.
    ''' </summary>
    Private Sub txtOutcome_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtOutcome.KeyDown
        Dirty = True
    End Sub

    ''' <summary>
    ''' Keeps the scene combo entry's title in step with the title box as the user types. Errors are
    ''' ignored so a typing event never shows a failure.
    ''' </summary>
    Private Sub txtTitle_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtTitle.TextChanged
        Try
            If SuppressComboChange Then
                Exit Sub
            End If
            Dim sceneItem As clsComboItem = CType(cmbScene.SelectedItem, clsComboItem)
            If sceneItem IsNot Nothing Then
                sceneItem.Title = txtTitle.Text
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtTitle_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtTitle.KeyDown
        Dirty = True
    End Sub

#End Region

#End Region

    '=====================================================================================
    ' CODING MODULES PART TWO - CODE THAT DOES DEAL WITH EDITOR
    '=====================================================================================

#Region "Textbox View Title With Wordcount"
#End Region

#Region "RightClick On Textbox To Pop Menu"
#End Region

#Region "Shortcut Key Routines"

#End Region

#Region "Find And Replace - Actual Calls"

    ''' <summary>
    ''' Find dialog's "find" request always searches forward.
    ''' </summary>
    Private Sub Find_DoFind(ByVal SearchString As String, ByVal Sensitive As Boolean) Handles Find.DoFind
        FindNext(SearchString, Sensitive)
    End Sub

    ''' <summary>
    ''' Searches backwards from the caret. InStrRev treats the 0-based caret as a 1-based limit, so
    ''' only text before the current selection is searched and the selected match isn't found again.
    ''' Example: caret at 10 and a match at index 3 gives 4, which selects from 3.
    ''' </summary>
    Private Sub FindPrev(ByVal SearchString As String, ByVal Sensitive As Boolean)
        Dim atEnd As Boolean
        On Error GoTo ErrHandler
        CurrentSearchString = SearchString
        CurrentSensitive = Sensitive
        Dim pos As Integer = txtMain.SelectionStart
        If pos = Len(txtMain.Text) Then
            atEnd = True
        End If
        ' With the caret at 0 or 1 no search is made and pos stays 0.
        If pos > 1 Then
            If Sensitive Then
                pos = InStrRev(txtMain.Text, SearchString, pos, CompareMethod.Binary)
            Else
                ' Case-insensitive search lowers both strings and then compares them binarily.
                pos = InStrRev(LCase(txtMain.Text), LCase(SearchString), pos, CompareMethod.Binary)
            End If
        Else
            pos = 0
        End If
        If pos > 0 Then
            txtMain.Select(pos - 1, Len(SearchString))
            Exit Sub
        End If
        ' Answering Yes below moves the caret to the end, so the repeated call sees atEnd and
        ' stops with "No more matches" instead of prompting again.
        If pos = 0 And atEnd Then
            cLang.TransMsgBox("No more matches")
            Exit Sub
        End If
        If cLang.TransMsgBox("Search string not found. Start at end?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            txtMain.SelectionStart = Len(txtMain.Text)
            FindPrev(SearchString, Sensitive)
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

    ''' <summary>
    ''' Searches forward from just past the current selection and selects the next match, converting
    ''' InStr's 1-based result back to a 0-based index. If nothing is found it offers one wrap to
    ''' the top.
    ''' </summary>
    Private Sub FindNext(ByVal SearchString As String, ByVal Sensitive As Boolean)
        On Error GoTo ErrHandler
        Dim pos As Integer
        ' SelectionStart is 0-based and InStr is 1-based, so with a selection the search skips its
        ' first character and a match that is already selected isn't found again. Example: a match
        ' selected at index 10 makes the search start at 1-based position 12.
        Dim startPos As Integer = txtMain.SelectionStart + Math.Min(txtMain.SelectionLength, 1)
        CurrentSearchString = SearchString
        CurrentSensitive = Sensitive
        pos = startPos
        If Sensitive Then
            pos = InStr(pos + 1, txtMain.Text, SearchString, CompareMethod.Binary)
        Else
            ' Both strings are lowered, so the match positions still line up with the original
            ' text.
            pos = InStr(pos + 1, LCase(txtMain.Text), LCase(SearchString), CompareMethod.Binary)
        End If
        If pos > 0 Then
            txtMain.Select(pos - 1, Len(SearchString))
            Exit Sub
        End If
        ' The wrap puts the caret at the start, so the repeated call has startPos 0 and reports "No
        ' more matches" instead of prompting again. This is what ends the recursion.
        If startPos > 0 Then
            If cLang.TransMsgBox("Search string not found. Start at top?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                txtMain.Select(0, 0)
                Find_DoFind(SearchString, Sensitive)
            End If
        Else
            cLang.TransMsgBox("No more matches")
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

    ''' <summary>
    ''' A first Replace after Find replaces the match that is already selected. Otherwise it
    ''' searches forward and replaces the next match directly, without selecting it first.
    ''' </summary>
    Private Sub Find_DoReplace(ByVal SearchString As String, ByVal ReplaceWith As String, ByVal Sensitive As Boolean) Handles Find.DoReplace
        On Error GoTo ErrHandler
        If Sensitive Then
            ' Case-sensitive mode replaces the selection only on an exact match. Otherwise the
            ' selection is compared lowercased.
            If txtMain.SelectedText = SearchString Then
                txtMain.SelectedText = ReplaceWith
                Exit Sub
            End If
        ElseIf txtMain.SelectedText.ToLower() = SearchString.ToLower() Then
            txtMain.SelectedText = ReplaceWith
            Exit Sub
        End If
        ' The start is worked out the same way as in FindNext, so the text that is already
        ' selected is skipped.
        Dim pos As Integer = txtMain.SelectionStart + Math.Min(txtMain.SelectionLength, 1)
        Dim startPos As Integer = pos
        If Sensitive Then
            pos = InStr(pos + 1, txtMain.Text, SearchString, CompareMethod.Binary)
        Else
            pos = InStr(pos + 1, LCase(txtMain.Text), LCase(SearchString), CompareMethod.Binary)
        End If
        If pos > 0 Then
            ReplaceAt(pos - 1, SearchString, ReplaceWith)
            Exit Sub
        End If
        ' Same wrap as FindNext: the repeated call starts from the caret at the start, so it reports
        ' "No more matches" instead of prompting again.
        If startPos > 0 Then
            If cLang.TransMsgBox("Search string not found. Start at top?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                txtMain.Select(0, 0)
                Find_DoReplace(SearchString, ReplaceWith, Sensitive)
            End If
        Else
            cLang.TransMsgBox("No more matches")
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

    ''' <summary>
    ''' Replaces every match from the top and leaves the caret at the start. A replacement equal to
    ''' the search text (case-insensitively in insensitive mode) exits at once, since the loop would
    ''' otherwise find its own output again.
    ''' </summary>
    Private Sub Find_DoReplaceAll(ByVal SearchString As String, ByVal ReplaceWith As String, ByVal Sensitive As Boolean) Handles Find.DoReplaceAll
        On Error GoTo ErrHandler
        If Sensitive And SearchString = ReplaceWith Then
            Exit Sub
        End If
        If Not Sensitive And cText.StringsEqual(SearchString, ReplaceWith) Then
            Exit Sub
        End If
        Dim textLength, pos As Integer
        If Sensitive Then
            pos = InStr(1, txtMain.Text, SearchString, CompareMethod.Binary)
        Else
            ' CompareMethod.Text gives the case-insensitive match on the original text.
            pos = InStr(1, txtMain.Text, SearchString, CompareMethod.Text)
        End If
        If pos > 0 Then
            Dim lastPos As Integer
            Dim replaceLength As Integer = Len(ReplaceWith)
            Do While pos > 0
                ReplaceAt(pos - 1, SearchString, ReplaceWith)
                textLength = Len(txtMain.Text)
                If pos + replaceLength > textLength Then
                    Exit Do
                End If
                lastPos = pos
                If Sensitive Then
                    ' The next search starts after the inserted text, so it isn't searched again.
                    ' Example: replacing "a" with "aa" at position 5 resumes at 7.
                    pos = InStr(pos + replaceLength, txtMain.Text, SearchString, CompareMethod.Binary)
                Else
                    pos = InStr(pos + replaceLength, txtMain.Text, SearchString, CompareMethod.Text)
                End If
                ' Stops if the search would move backwards or stay put, which ends the loop.
                If pos <= lastPos Then
                    Exit Do
                End If
            Loop
            txtMain.Select(0, 0)
        End If
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

    ''' <summary>
    ''' CursorLoc is 0-based. Selecting the search string's length and overwriting it works for
    ''' insensitive matches too, since they are as long as the search string.
    ''' </summary>
    Private Sub ReplaceAt(ByVal CursorLoc As Integer, ByVal SearchString As String, ByVal ReplaceWith As String)
        Try
            txtMain.Select(CursorLoc, Len(SearchString))
            txtMain.SelectedText = ReplaceWith
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

#End Region

#Region "Closing Down Routines"

    ''' <summary>
    ''' Shutdown order: EditorDone first so any pending backup tick won't restart timers, then stop
    ''' the timers, detach handlers and stop speech. Finished is raised last, with the scene ID.
    ''' </summary>
    Private Sub ExitForm()
        On Error GoTo ErrHandler
        EditorDone = True
        TimerFillFontCombo.Stop()
        StopWCTimer()
        StopBackupTimer()
        RemoveAllHandlers()
        If Talking Then
            StopTalking()
        End If
        RaiseEvent Finished(LocalScID)
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

#End Region

#Region "Timer to close project"

#End Region

#Region "Backup Timer from form"

    ''' <summary>
    ''' Writes the RTF of the main text to today's backup folder and then moves it into
    ''' SequentialSceneBackups.zip. Empty text is skipped, and unless ForceIt is set, so is content
    ''' identical to the last backup.
    ''' </summary>
    Private Sub AutoBackup(ByVal ForceIt As Boolean)
        Dim backedUp As Boolean
        Dim timeStamp, content As String
        Dim zip As SJZip.clsZip
        Dim backupFile As String
        Dim backupFolder As String = ""
        backupFile = ""
        On Error GoTo ErrHandler
        If txtMain.Text.Trim() = "" Then
            Exit Sub
        End If
        content = txtMain.Rtf
        If Not ForceIt Then
            If PreviousBackupContent = content Then
                Exit Sub
            End If
        End If
        Dim sceneTitle As String = txtTitle.Text
        ' The title is used in the file name, so invalid file characters are stripped and it is
        ' cut to MAXUNDO characters.
        If sceneTitle <> "" Then
            sceneTitle = cFile.StripBadFileChar(sceneTitle).Trim()
            If sceneTitle.Length > MAXUNDO Then
                sceneTitle = sceneTitle.Substring(0, MAXUNDO)
            End If
        End If
        zip = New SJZip.clsZip()
        timeStamp = Format(Now, "HH.mm.ss")
        Dim scenePrefix As String = "Sc" & CStr(LocalScID)
        cProject.MakeAutoBackupFolder()
        backupFolder = cProject.TodaysBackupFolder()
        cFile.MkMissingDir(backupFolder)
        ' In sequential mode the counter rises on each changed call, and a file is written every
        ' SequentialFrequency calls (default 5) or on the first backup. With 5, the fifth changed
        ' call writes. The name carries a timestamp, so each write makes a new file.
        If cSettings.sGet("AutoBackupSequential", True) Then
            SequentialBackupTimer += 1
            If SequentialBackupTimer >= cSettings.sGet("SequentialFrequency", 5) Or FirstBackup Then
                SequentialBackupTimer = 0
                backupFile = Path.Combine(backupFolder, scenePrefix & " " & timeStamp & " " & sceneTitle & " " & cFile.FileOnly(cProject.SceneByID(LocalScID).RTFFilename))
                ' If the name with the title can't be written, it retries once without the title.
                If Not cFile.WriteTextFile(backupFile, content, False) Then
                    backupFile = Replace(backupFile, " " & sceneTitle, "")
                    cFile.WriteTextFile(backupFile, content, False)
                End If
                backedUp = True
                FirstBackup = False
            End If
        Else
            ' Without sequential mode there is no timestamp, so each backup of a scene reuses the
            ' same file name.
            backupFile = Path.Combine(backupFolder, scenePrefix & " " & sceneTitle & " " & cFile.FileOnly(cProject.SceneByID(LocalScID).RTFFilename))
            If Not cFile.WriteTextFile(backupFile, content, False) Then
                backupFile = Replace(backupFile, " " & sceneTitle, "")
                cFile.WriteTextFile(backupFile, content, False)
            End If
            backedUp = True
        End If
        If backedUp Then
            tssStatus.Text = "Last Autosave: " & Format(Now, "HH:mm:ss")
            ' The loose file is deleted only once the zip add succeeds; otherwise it stays in the
            ' folder.
            If zip.AddFileToZip(Path.Combine(backupFolder, "SequentialSceneBackups.zip"), backupFile) Then
                cFile.EraseFile(backupFile)
            End If
        End If
        ' Updated even when sequential mode skipped writing, so unchanged text on later ticks
        ' exits early and doesn't advance the counter.
        PreviousBackupContent = content
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())

        Resume Next
    End Sub

#End Region

#Region "Stuff Involving The Purple Theme Box"
#End Region

End Class
End Namespace
