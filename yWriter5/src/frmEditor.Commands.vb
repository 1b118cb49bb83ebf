' Carries out the scene editor's user commands: combo and text changes, keyboard shortcuts, menu
' items, character, location and item editing, scene splitting, dictionary download and the load
' and save cycle for one scene. Most change handlers return at once while SuppressComboChange is
' set; otherwise they set Dirty so the edit is known to be unsaved. EditScene loads a scene into
' LocalScID, fills the form and starts the word count and backup timers. SaveChanges stops those
' timers, copies the form back into the scene, writes it and restarts them unless EditorDone is
' set. Most handlers reach the current scene through cProject.SceneByID(LocalScID).
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.Control
Imports System.IO
Imports SJVars.clsShared

Namespace yWriter5
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The four field combos share this handler, and each one's Tag holds its index. Only tags 0 to
    ''' 3 mark the scene dirty. A Tag that cannot convert to Integer throws, which is logged and
    ''' marks nothing.
    ''' </summary>
    Private Sub cmbField_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbField0.SelectedIndexChanged, cmbField1.SelectedIndexChanged, cmbField2.SelectedIndexChanged, cmbField3.SelectedIndexChanged
        Dim Index As Integer
        Dim cbSender As System.Windows.Forms.ComboBox
        ' SuppressComboChange lets code that fills the combos change their selection without
        ' counting it as a user edit.
        If SuppressComboChange Then Return
        Try
            cbSender = eventSender
            Index = cbSender.Tag
            If Index >= 0 And Index <= 3 Then
                Dirty = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmbFontChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbFont.SelectedIndexChanged
        Dim NewFont As String

        If SuppressComboChange Then Return

        Try

            NewFont = cmbFont.Text
            cRTF.SetFont(txtMain, NewFont)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cmbFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontSize.SelectedIndexChanged
        Dim NewFontSize As Integer

        If SuppressComboChange Then Return

        Try
            ' The combo text is converted to Integer without a check. Text that is not a number,
            ' such as "", throws before SetFontSize runs, so the size stays as it was and the
            ' error is logged.
            NewFontSize = cmbFontSize.Text
            cRTF.SetFontSize(txtMain, NewFontSize)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub cmbPlot_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If SuppressComboChange Then Return
        Dirty = True
    End Sub

    ''' <summary>
    ''' The selected combo item's ID is the character ID. The scene and the used-character list are
    ''' updated only when that ID differs from the stored viewpoint, but the character panel is
    ''' refreshed in both cases.
    ''' </summary>
    Private Sub cmbViewpoint_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbViewpoint.SelectedIndexChanged
        Dim ChosenCharID As Integer
        Dim ChosenItem As Lorbeto.clsComboItem
        If SuppressComboChange Then Return
        Dirty = True
        ChosenItem = cmbViewpoint.SelectedItem
        ChosenCharID = ChosenItem.ID

        If cProject.SceneByID(LocalScID).ViewPointID <> ChosenCharID Then
            cProject.SceneByID(LocalScID).SetViewpointByID(ChosenCharID)
            cFill.FillCharInScene(cProject, ListCharUsed, LocalScID, False)
            ' Selects the first row of the refilled list, if there is one, so a row is always
            ' highlighted after the list is rebuilt.
            If ListCharUsed.Items.Count > 0 Then ListCharUsed.Items(0).Selected = True
        End If

        DisplayCharacter(ChosenCharID)
    End Sub

    Private Sub cmdAddChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddChar.Click
        ' In both full-screen modes the form is TopMost. That flag is cleared while AddNewChar
        ' runs, so windows opened meanwhile are not kept beneath the editor, and it is set again
        ' afterwards.
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then Me.TopMost = False
        AddNewChar(cProject)
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then Me.TopMost = True
    End Sub

    Private Sub cmdEditChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditChar.Click
        Dim CharID As Integer


        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then Me.TopMost = False
        ' An ID of 0 or less means no viewpoint character, and nothing is edited then.
        ' DisplayCharacter runs only when EditChar returns True. EditChar's third argument is 0
        ' here, 1 from the description box and 2 from the notes box.
        CharID = CurrentVPID()
        If CharID > 0 Then
            If EditChar(cProject, CharID, 0) Then
                DisplayCharacter(CharID)
            End If
        End If
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked Or FullScreenEditorToolStripMenu.Checked Then Me.TopMost = True
    End Sub

    Private Sub cmbScene_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbScene.SelectedIndexChanged
        If SuppressComboChange Then Return
        SwitchScene()
    End Sub

    Private Sub cmbStatus_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStatus.SelectedIndexChanged
        If SuppressComboChange Then Return
        Dirty = True
    End Sub

    Private Sub cmbViewPoint_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbViewpoint.KeyDown
        Dirty = True
    End Sub

    Private Sub frmEditor_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' A right Control key is ignored when UseRightControl is False. Its press then also leaves
        ' LastKeypress unchanged, so it does not hold off the word count timer.
        If UseRightControl = False And (eventArgs.KeyCode = Keys.RControlKey) Then
            Exit Sub
        End If
        ' LastKeypress is what TimerWC_Tick measures its three quiet seconds from.
        LastKeypress = Now
        If eventArgs.Control Then
            If eventArgs.KeyCode = Keys.S Then
                eventArgs.Handled = True
                SaveChanges(True)
            End If
        End If
        If eventArgs.KeyCode = Keys.F7 Then SpellCheck(True)
        ' Each Space or Enter counts as one word typed. Typing "the cat sat" and then Enter adds
        ' 3: two spaces and the Enter.
        If eventArgs.KeyCode = Keys.Space Or eventArgs.KeyCode = Keys.Enter Then WPSWordsTyped = WPSWordsTyped + 1
    End Sub

    Private Sub lblAltNames_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblSelectedCharID.Click
        Dim CharID As Integer

        ' This runs on clicks of lblSelectedCharID. The label text is the shown character's ID,
        ' converted to Integer, and the character opens on tab 0.
        CharID = lblSelectedCharID.Text
        If CharID > 0 Then
            If EditChar(cProject, CharID, 0) Then DisplayCharacter(CharID)
        End If

    End Sub

    Private Sub lblFullName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblFullName.Click
        Dim CharID As Integer

        CharID = lblSelectedCharID.Text
        If CharID > 0 Then
            If EditChar(cProject, CharID, 0) Then DisplayCharacter(CharID)
        End If

    End Sub

    ''' <summary>
    ''' Each EditSelected method relies on SelectedID returning 0 when no row is focused, so nothing
    ''' opens in that case.
    ''' </summary>
    Private Sub EditSelectedCharacter(ByVal aList As System.Windows.Forms.ListView)
        Try
            Dim ID As Integer
            ID = SelectedID(aList)
            If ID > 0 Then
                If EditChar(cProject, ID, 0) Then DisplayCharacter(ID)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub


    Private Sub EditSelectedLocation(ByVal aList As System.Windows.Forms.ListView)
        Try
            Dim ID As Integer
            ID = SelectedID(aList)
            If ID > 0 Then EditLocation(cProject, ID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try


    End Sub

    Private Sub EditSelectedItem(ByVal aList As System.Windows.Forms.ListView)
        Try
            Dim ID As Integer
            ID = SelectedID(aList)
            If ID > 0 Then EditItem(cProject, ID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the Tag of the focused row, not of the selected rows. The result is 0 when no row has
    ''' focus or when the Tag does not convert, which is logged. A focused row tagged 7 returns 7.
    ''' </summary>
    Private Function SelectedID(ByVal aList As System.Windows.Forms.ListView) As Integer
        Dim ID As Integer
        Try

            If aList.FocusedItem Is Nothing Then Exit Function
            ID = aList.FocusedItem.Tag
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Return ID
    End Function


    Public Sub mnuBarCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBarCopy.Click
        CopySelectedToClipboard()
    End Sub

    Public Sub mnuBarPaste_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBarPaste.Click
        PasteClipboardToWindow()
    End Sub

    Public Sub mnuClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClear.Click
        ' StorePos must run before the text is replaced so RestorePos can put the caret back
        ' afterwards. The undo history is cleared so undo cannot bring back the earlier
        ' formatting. Any error here is silently ignored.
        StorePos()
        Try
            txtMain.Rtf = CleanRTF()
            txtMain.ClearUndo()
        Catch ex As Exception

        End Try
        HighlightCharLocItemsIfNeeded()
        RestorePos()

        Me.txtMain.Focus()
    End Sub

    Private Sub cmdHide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Flips Maxed and stores it in the EditorMaxed setting. The method has no Handles clause.
        Maxed = Not Maxed
        cSettings.sSet("EditorMaxed", Maxed)

        Me.txtMain.Focus()

    End Sub

    Public Sub mnuFindNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindNext.Click
        On Error GoTo NextPrevError
        ' With no search string yet, the Find dialog opens instead of searching. An error is
        ' logged and Resume Next carries on with the following statement.
        If CurrentSearchString = "" Then
            ShowFind(True)
        Else
            FindNext(CurrentSearchString, CurrentSensitive)
        End If
        Exit Sub
NextPrevError:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub mnuFindPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindPrev.Click
        FindPrev()
    End Sub


    Public Sub mnuInstallDictionary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInstallDictionary.Click
        Dim DictPath As String
        Dim ZipPath As String
        Dim z As SJZip.clsUnZip

        ' Answering No stops here, before any file is erased or downloaded.
        If cLang.TransMsgBox("This will download the dictionary and unpack it. Are you sure? (Approx 1.5mb)", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        DictPath = Path.Combine(DATAPATH, "Dict")
        Try
            ' Slashes in DictURL are turned into backslashes before cFile.FileOnly takes the file
            ' name. The zip is stored under that name in DATAPATH, and any earlier copy is erased
            ' first.
            ZipPath = Path.Combine(DATAPATH, cFile.FileOnly(Replace(DictURL, "/", "\")))
            cFile.EraseFile(ZipPath)
            ' The window title shows the progress and is set back to the scene title at the end.
            Me.Text = "Downloading dictionary ..."
            If cInternet.DownloadFile(cSettings, DictURL, ZipPath, True) Then
                'we have the zip file.
                If cFile.FileSize(ZipPath) = 0 Then
                    ' A zero-byte file counts as a failed download. The title is restored and the
                    ' empty zip removed here, because Exit Sub skips the title reset at the end of
                    ' the method.
                    MsgBox("Dictionary download failed.")
                    Me.Text = cProject.SceneByID(LocalScID).Title
                    cFile.EraseFile(ZipPath)
                    Exit Sub
                End If

                cFile.MkMissingDir(DictPath)

                ' The inner Try makes an exception while unpacking show the same message as
                ' UnPackAll returning False. Spell checking works again only if cSpell.InitDict
                ' succeeds on the unpacked files.
                z = New SJZip.clsUnZip(ZipPath)
                Try
                    If z.UnPackAll(DictPath) Then
                        If cSpell.InitDict() Then
                            MsgBox("Dictionary installed. Spell check enabled.")
                        Else
                            MsgBox("Dictionary NOT installed.")
                        End If
                    Else
                        MsgBox("Could not unpack the dictionary. Bad download?")
                    End If
                Catch ex As Exception
                    cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                    MsgBox("Could not unpack the dictionary. Bad download?")

                End Try
            Else
                ' When the download fails, the user can open DictURL in a browser and unpack the
                ' file into DictPath by hand.
                If MsgBox("Could not download the dictionary. Do you want to open the download link in your browser?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    cWWW.WebSiteVisit(DictURL)
                    MsgBox("After downloading the 12dicts file, unpack it to " & DictPath)
                End If

            End If

        Catch ex As System.Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        ' This reset runs both after success and after any error caught by the outer Try.
        Me.Text = cProject.SceneByID(LocalScID).Title
    End Sub

    Public Sub mnuNewScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNewScene.Click
        On Error GoTo mnuNewSceneError
        Dim ChID As Integer
        Dim chosenChapter As Lorbeto.clsComboItem


        ' The current scene is saved without a spell check before a new scene is requested. The
        ' handler of CreateNewScene does the actual creation.
        SaveChanges(False)
        chosenChapter = cmbChapter.SelectedItem
        ChID = chosenChapter.ID
        RaiseEvent CreateNewScene(ChID, 0, LocalScID)
        Exit Sub
mnuNewSceneError:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub mnuInsertScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInsertScene.Click
        Dim ChID As Integer
        Dim chosenChapter As Lorbeto.clsComboItem


        SaveChanges(False)
        Try
            chosenChapter = cmbChapter.SelectedItem
            ChID = chosenChapter.ID
            ' Compared with mnuNewScene, LocalScID moves to the second argument and 0 to the
            ' third. Both pass the chapter ID from cmbChapter first.
            RaiseEvent CreateNewScene(ChID, LocalScID, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEdit.Click
        ' Runs when the Edit menu is clicked. Paste is enabled only when the clipboard holds text,
        ' and Copy only when txtMain has a selection.
        If My.Computer.Clipboard.ContainsText = False Then
            Me.mnuBarPaste.Enabled = False
        Else
            Me.mnuBarPaste.Enabled = True
        End If
        If Me.txtMain.SelectionLength = 0 Then
            Me.mnuBarCopy.Enabled = False
        Else
            Me.mnuBarCopy.Enabled = True

        End If
    End Sub

    Private Sub frmEditor_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error GoTo KeyUpError
        ' F3 repeats the last search and Shift+F3 searches backwards. With no search string yet,
        ' both open the Find dialog.
        If eventArgs.KeyCode = Keys.F3 Then
            eventArgs.SuppressKeyPress = True
            If CurrentSearchString = "" Then
                ShowFind(True)
            ElseIf eventArgs.Shift Then
                FindPrev(CurrentSearchString, CurrentSensitive)
            Else
                FindNext(CurrentSearchString, CurrentSensitive)
            End If
        End If

        If eventArgs.KeyCode = Keys.F11 Then
            eventArgs.SuppressKeyPress = True
            ' F11 clicks the full-screen menu item, so that item's own handler decides the window
            ' layout.
            Me.FullScreenEditorToolStripMenu.PerformClick()
        End If

        ' Escape returns any of the three special layouts to the normal window. The checkmarks are
        ' reset even when no special layout was active.
        If eventArgs.KeyCode = Keys.Escape Then
            If Me.FullScreenEditorToolStripMenu.Checked Then
                eventArgs.SuppressKeyPress = True
                NormalEditorWindow()
            ElseIf Me.FullScreenEditorWithMarginsToolStripMenuItem.Checked Then
                eventArgs.SuppressKeyPress = True
                NormalEditorWindow()
            ElseIf Me.TiledEditorWindowsToolStripMenuItem.Checked Then
                eventArgs.SuppressKeyPress = True
                NormalEditorWindow()
            End If
            ResetFullScreenCheckmarks(eWindowStyle.None)
        End If


        Exit Sub
KeyUpError:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub frmEditor_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close by the user is cancelled and routed through AskIfSave and ExitForm. Other close
        ' reasons are let through unchanged. Speech stops in both cases.
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            eventArgs.Cancel = True
            AskIfSave()

            ExitForm()
        End If
        If Talking Then StopTalking()
    End Sub

    Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        AskIfSave()
        ExitForm()
    End Sub

    Public Sub mnuFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFind.Click
        ShowFind(True)
    End Sub

    ''' <summary>
    ''' The search string and case flag from the Find dialog are stored so later F3 and Shift+F3
    ''' presses reuse them.
    ''' </summary>
    Private Sub Find_DoPrevious(ByVal NewSearchString As String, ByVal IsCaseSensitive As Boolean) Handles Find.DoPrevious
        CurrentSearchString = NewSearchString
        CurrentSensitive = IsCaseSensitive
        FindPrev()
    End Sub

    Private Sub CopySelectedToClipboard()
        ' Copies plain text only, without formatting. Nothing happens when the selection is empty.
        If Me.txtMain.SelectedText <> "" Then
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(Me.txtMain.SelectedText)
        End If
    End Sub

    Private Sub PasteClipboardToWindow()
        Try
            ' The clipboard text is tried as RTF first. If it is not valid RTF, the assignment
            ' throws and the text is inserted as plain text. Either way the scene is marked dirty.
            txtMain.SelectedRtf = My.Computer.Clipboard.GetText()
        Catch ex As Exception
            txtMain.SelectedText = My.Computer.Clipboard.GetText()
        End Try
        Dirty = True
    End Sub

    Public Sub mnuPrintScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintScene.Click
        Dim ScID As Integer
        ScID = LocalScID
        ' Printing happens only when a scene is loaded, meaning LocalScID is above 0.
        If ScID > 0 Then cPC.PrintScene(cProject, ScID, False)
    End Sub


    Public Sub mnuReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuReplace.Click
        ShowFind(False)
    End Sub


    Public Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click
        SaveChanges(True)

    End Sub

    Public Sub mnuSaveAndExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAndExit.Click
        SaveChanges(False)
        ExitForm()
    End Sub

    Public Sub mnuSelectFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSelectFont.Click
        Fonts.ShowDialog()
        If Fonts.Saved Then
            cmbFont.Text = Fonts.cmbFont.Text
            cmbFontSize.Text = Fonts.cmbFontSize.Text
        End If

    End Sub

    Public Sub mnuSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSettings.Click
        Dim fes As New frmEditorSettings
        ' The settings dialog is modal, so Dispose runs only after it closes.
        fes.ShowDialog()
        fes.Dispose()

    End Sub

    Public Sub mnuCheckNow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCheckNow.Click
        SpellCheck(True)
    End Sub

    Public Sub mnuSpellingOn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSpellingOn.Click
        ' The AutoSpell setting and the menu checkmark are flipped together, so they always match.
        If mnuSpellingOn.Checked = True Then
            cSettings.sSet("AutoSpell", False)
            mnuSpellingOn.Checked = False
        Else
            cSettings.sSet("AutoSpell", True)
            mnuSpellingOn.Checked = True
        End If
    End Sub

    Public Sub mnuSplitScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSplitScene0.Click, mnuSplitScene1.Click, mnuSplitScene2.Click
        Dim mnuSender As System.Windows.Forms.ToolStripMenuItem
        Dim SplitMarker As String


        Try
            ' Each of the three split items carries its marker string in Tag. Any error, such as a
            ' Tag that is not text, is silently ignored.
            mnuSender = eventSender
            SplitMarker = mnuSender.Tag
            DoSplit(SplitMarker)
        Catch ex As Exception
        End Try

    End Sub

    Public Sub mnuSplitSceneCustom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSplitSceneCustom.Click
        Dim SplitMarker As String

        SplitMarker = InputBox("Enter the characters you want to split this scene on (e.g. '%-%')", "Custom scene splitting")
        ' An empty entry ends the split. InputBox also returns "" when Cancel is pressed.
        If SplitMarker = "" Then Exit Sub

        DoSplit(SplitMarker)

    End Sub

    ''' <summary>
    ''' Cuts txtMain at each SplitMarker from the end backwards. Every piece after a marker becomes
    ''' a new scene in the same chapter. The text before the first marker stays in the current
    ''' scene. Errors are logged and the next statement runs, so one failing step does not stop the
    ''' loop.
    ''' </summary>
    Private Sub DoSplit(ByVal SplitMarker As String)
        On Error GoTo DoSplitError

        Dim ChID As Integer
        Dim ScID As Integer
        Dim cSplitRTF As Lorbeto.clsRTF
        Dim cScene As yW5Lib.clsScene
        Dim Pos As Integer

        If InStr(txtMain.Text, SplitMarker) = 0 Then
            cLang.TransMsgBox("I can't see any @1@ separators in the text. Split cancelled.", MsgBoxStyle.OkOnly, "", SplitMarker)
            Exit Sub
        End If
        If cLang.TransMsgBox("Are you sure you want to split this scene on '@1@' markers?", MsgBoxStyle.YesNo, "", SplitMarker) = MsgBoxResult.No Then Exit Sub

        ' The unsplit text is saved first. Dirty is then set again because the text left in
        ' txtMain is about to shrink.
        SaveChanges(True)
        Dirty = True

        cSplitRTF = New Lorbeto.clsRTF(cLog)


        ChID = cProject.SceneByID(LocalScID).BelongsToChID
        ' ScID here is the scene's 1-based position in cmbScene, not a scene ID. If the third
        ' entry (index 2) is selected, ScID is 3 and each new scene is added at position 4.
        ScID = cmbScene.SelectedIndex + 1


        Do

            ' Because the text is cut from the end, the last piece becomes a scene first.
            Pos = InStrRev(txtMain.Text, SplitMarker)
            If Pos > 0 Then
                ' InStrRev gives a 1-based position, but Select is 0-based, hence Pos - 1. The
                ' length runs to the end of the text. For "A%B" with marker "%", Pos is 2 and
                ' Select(1, 2) takes "%B".
                txtMain.Select(Pos - 1, txtMain.Text.Length - Pos + 1)
                cSplitRTF.SetRTF(txtMain.SelectedRtf)
                txtMain.SelectedText = ""
                ' Deletes the marker from the start of the copied piece, leaving "B" in the
                ' example.
                cSplitRTF.txtMain.Select(0, VB.Len(SplitMarker))
                cSplitRTF.txtMain.SelectedText = ""
                ' At most one CR and then one LF are removed, so the new scene does not begin with
                ' the line break that followed the marker.
                If cSplitRTF.GetPlain.StartsWith(vbCr) Then
                    cSplitRTF.ReplaceAt(0, vbCr, "")
                End If
                If cSplitRTF.GetPlain.StartsWith(vbLf) Then
                    cSplitRTF.ReplaceAt(0, vbLf, "")
                End If

                cScene = New yW5Lib.clsScene
                cScene.TextRTF = cSplitRTF.GetRTF
                cScene.Title = "Scene"
                cScene.DescText = ""
                cScene.Goal = ""
                cScene.Conflict = ""
                cScene.Outcome = ""
                ' A current scene with no viewpoint (ID 0) gives its new scenes character 1 as
                ' viewpoint.
                If cProject.SceneByID(LocalScID).ViewPointID = 0 Then
                    cScene.SetViewpointByID(1)
                Else
                    cScene.SetViewpointByID(cProject.SceneByID(LocalScID).ViewPointID)
                End If
                cScene.ForceWordcount()
                cScene.SaveRTF(cProject.ProjectPath)
                cProject.AddSceneToProjectAndChapter(cScene, ChID, ScID + 1)

            End If

        Loop Until Pos = 0

        ' The remaining text is shorter now, so the current scene's word count is recomputed. The
        ' combos are then refilled to list the new scenes, and the project is saved.
        cProject.SceneByID(LocalScID).ForceWordcount()

        FillAllCombos(cProject.SceneByID(LocalScID))
        cProject.QuickSaveYW5(False)

        txtMain.Select(0, 0)
        Exit Sub
DoSplitError:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub mnuTop20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTop20.Click
        On Error GoTo mnuTop20Error
        Dim c As Collection
        Dim fwc As frmWordCount

        ' The busy cursor covers only the counting. It is reset before the modal word count dialog
        ' opens.
        cSubs.BusyMouse()
        c = New Collection
        BreakAndHash(c, txtMain.Text)
        fwc = New frmWordCount
        fwc.FillForm(c, True)
        c.Clear()
        cSubs.NormalMouse()
        fwc.ShowDialog()
        Exit Sub
mnuTop20Error:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub TimerWC_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerWC.Tick
        ' The timer stops itself on each tick and restarts only while EditorDone is False. The
        ' count refreshes only after more than 3 quiet seconds and when mvarDirty is set. With a
        ' key at 10:00:00, a tick at 10:00:02 skips and a tick at 10:00:04 counts.
        StopWCTimer()
        If Now.Subtract(LastKeypress).TotalSeconds > 3 Then
            If mvarDirty Then ShowSceneWordCount()
        End If
        If EditorDone = False Then StartWCTimer()
    End Sub

    Private Sub txtCharDesc_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCharDesc.DoubleClick
        Dim CharID As Integer

        CharID = lblSelectedCharID.Text
        If CharID > 0 Then
            ' Double-clicking the description opens the character editor on tab 1.
            If EditChar(cProject, CharID, 1) Then DisplayCharacter(CharID)
        End If

    End Sub


    Private Sub txtCharNotes_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCharNotes.DoubleClick
        Dim CharID As Integer

        CharID = lblSelectedCharID.Text
        If CharID > 0 Then
            ' Double-clicking the notes opens the character editor on tab 2.
            If EditChar(cProject, CharID, 2) Then DisplayCharacter(CharID)
        End If

    End Sub


    Private Sub txtConflict_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtConflict.KeyDown
        ' Any key in the Goal or Conflict box marks the scene dirty, even keys that change
        ' nothing.
        Dirty = True
    End Sub

    Private Sub txtGoal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtGoal.KeyDown
        Dirty = True
    End Sub

    Private Sub SaveChanges(ByVal SpellCheckAfterIfOn As Boolean)
        ' A failing step is logged and skipped. The remaining steps still run, but a failed save
        ' leaves the scene dirty and not saved.
        On Error GoTo SaveChangesError
        Dim thisScene As yW5Lib.clsScene, SaveFailed As Boolean

        ' The timers are stopped first so neither fires during the save.
        StopBackupTimer()
        StopWCTimer()
        Dirty = False

        thisScene = cProject.SceneByID(LocalScID)

        EditorLeft = Me.Left
        EditorTop = Me.Top
        ' A backup is made only when txtMain holds more than whitespace.
        If txtMain.Text.Trim <> "" Then
            AutoBackup(False)
        End If
        ' FormToData must run before SaveRTF so the file receives the text currently in the
        ' editor.
        FormToData(thisScene)
        If Not thisScene.SaveRTF(cProject.ProjectPath) Then SaveFailed = True
        If SpellCheckAfterIfOn Then SpellCheck(False) '25/7/06 added to make spellcheck after save work

        ShowSceneWordCount()
        thisScene.Save()
        Saved = Not SaveFailed
        ' Dirty is set again after the save steps have touched the form, so the saved scene
        ' ends as not dirty.
        Dirty = SaveFailed

        ' After ExitForm has set EditorDone, the timers stay stopped and the form is not brought
        ' forward.
        If EditorDone = False Then
            StartBackupTimer()
            StartWCTimer()
            Me.BringToFront()
        End If
        Exit Sub
SaveChangesError:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        SaveFailed = True
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads scene ScID into the form and opens tab DisplayTab. A title or fill error is logged or
    ''' ignored, and loading goes on.
    ''' </summary>
    Public Sub EditScene(ByVal ScID As Integer, Optional ByVal DisplayTab As Integer = 0)
        EditorDone = False
        Saved = False

        StopBackupTimer()
        StopWCTimer()

        LocalScID = ScID
        Try
            Me.Text = cProject.SceneByID(LocalScID).Title
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

        Try
            tssStatus.Text = "Last Autosave: None"
        Catch ex As Exception

        End Try
        Dirty = False

        RefreshSettings()
        FillCombos()
        Try
            ' Errors while filling the form from the scene are ignored, so a partly filled form
            ' still opens.
            DataToForm(LocalScID, True)
        Catch ex As Exception

        End Try
        txtMain.Select(0, 0)
        SpellCheck(False)
        StartWCTimer()
        ' The backup counters and the PreviousBackupContent snapshot are reset to the loaded text.
        ' The backup timer then runs every 5000 ms, which is 5 seconds.
        SequentialBackupTimer = 0
        FirstBackup = True
        PreviousBackupContent = txtMain.Rtf
        TimerBackup.Interval = 5000
        TimerBackup.Start()
        ' Dirty is cleared again because the filling, spell check and timer steps above may have
        ' set it through change handlers.
        Dirty = False

        Try
            ' A DisplayTab outside the range of TabControl2's pages throws, is ignored, and leaves
            ' the current tab selected.
            TabControl2.SelectedTab = TabControl2.TabPages.Item(DisplayTab)
        Catch ex As Exception
        End Try

        ' AddAllHandlers runs last, after the form is filled and Dirty has been cleared.
        AddAllHandlers()

    End Sub


End Class
End Namespace
