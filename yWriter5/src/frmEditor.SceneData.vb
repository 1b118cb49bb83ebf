' Partial form code for the scene editor. DataToForm loads one scene into the form's controls and
' FormToData writes the controls back into a scene object. Undo and redo use the form's own stack
' of RTF snapshots: colUndo is a 1-based collection and iUndo is the position in it. Spell
' checking and highlighting of character, location and item names are done on the hidden box
' TBHidden and then copied back into txtMain. While text is replaced from code, the shared flags
' SuppressSnapshot, AlreadySpellChecking and SuppressComboChange are raised and are cleared
' afterwards.
Imports SJVars
Imports Lorbeto
Imports yW5Lib
Imports TalbeFen

Namespace yWriter5
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

#Region "facilitators"

    ''' <summary>
    ''' Moves iReminder through 1 to 4 and returns the matching tip, wrapping after 4. For example,
    ''' if iReminder is 4 it becomes 5, wraps to 1, and the first tip is returned. If iReminder
    ''' starts at 0, the first call gives tip 1.
    ''' </summary>
    Private Function NextReminder() As String

        Dim reminder As String = ""
        iReminder += 1
        If iReminder > 4 Then
            iReminder = 1
        End If
        Select Case iReminder

            Case 1 : reminder = "Sometimes it's quicker to rewrite a short scene from scratch than to keep editing it."
            Case 2 : reminder = "Use all five senses: taste, touch, smell, hearing and sight."
            Case 3 : reminder = "Break long scenes into smaller pieces to make rewriting easier. You can join them up again later."
            Case 4 : reminder = "Take a 5-10 minute break every hour. Walk, exercise, make a drink."

        End Select
        Return reminder
    End Function

    ''' <summary>
    ''' Opens the colour dialog preset to the current background. On OK it applies the colour, saves
    ''' it under "EditorBG5", re-runs SpellCheck(False) and raises SettingsChanged for LocalScID. On
    ''' Cancel nothing changes.
    ''' </summary>
    Public Sub ChooseBGColour()
        Try
            ColorDialog1.Color = BGColour
            ColorDialog1.FullOpen = True
            ColorDialog1.SolidColorOnly = True
            Dim result As DialogResult = ColorDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                BGColour = Me.ColorDialog1.Color
                SetBackcolour()
                clsShared.cSettings.sSet("EditorBG5", BGColour)
                SpellCheck(False)
                RaiseEvent SettingsChanged(LocalScID)
            End If
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as ChooseBGColour, but for the text colour, which is saved under "EditorFG5" and
    ''' passed to SetForeColour.
    ''' </summary>
    Private Sub ChooseFGColour()
        Try
            ColorDialog1.Color = FGColour
            ColorDialog1.FullOpen = True
            ColorDialog1.SolidColorOnly = True
            Dim result As DialogResult = ColorDialog1.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                FGColour = Me.ColorDialog1.Color
                SetForeColour(FGColour)
                clsShared.cSettings.sSet("EditorFG5", FGColour)
                SpellCheck(False)
                RaiseEvent SettingsChanged(LocalScID)
            End If
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Re-entry is blocked by AlreadySpellChecking. Without Force, and with the Spelling menu
    ''' unchecked, only the name highlighting runs. Otherwise the text is checked in TBHidden and
    ''' copied back into txtMain in one step.
    ''' </summary>
    Private Sub SpellCheck(ByVal Force As Boolean)
        If AlreadySpellChecking = True Then Exit Sub
        Try
            SuppressSnapshot = True
            If Force = False Then
                If Me.mnuSpellingOn.Checked = False Then
                    HighlightCharLocItemsIfNeeded()
                    Exit Sub
                End If
            End If
            AlreadySpellChecking = True
            ' The marking happens on the hidden box with its colour reset to FGColour, so
            ' misspellings from an earlier pass do not stay coloured.
            TBHidden.Rtf = Me.txtMain.Rtf
            ResetFontColour(TBHidden)
            cSpell.SpellCheckRichText(TBHidden, FGColour, Spellingcolour)
            Me.txtMain.SuspendLayout()
            CopyTextBoxToMain(TBHidden)
            HighlightCharLocItemsIfNeeded()
            Me.txtMain.ResumeLayout()
            clsShared.cLog.AddAction("Spell check complete")
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        Finally
            ' Runs even after a logged exception, so a failed check cannot block every later check
            ' or snapshot.
            SuppressSnapshot = False
            AlreadySpellChecking = False
        End Try
    End Sub

    ''' <summary>
    ''' Clears the RichTextBox's own undo, so only colUndo holds history. If the user has undone
    ''' steps (iUndo &lt; Count), the redo tail is dropped. For example, with 3 snapshots and iUndo
    ''' 1, entries 3 and 2 are removed. Only one oldest entry is removed per call, so the stack
    ''' settles at MAXUNDO + 1 entries at most.
    ''' </summary>
    Private Sub StoreSnap(ByVal Force As Boolean)
        Me.txtMain.ClearUndo()
        If iUndo < colUndo.Count Then
            Do Until colUndo.Count <= iUndo
                colUndo.Remove(colUndo.Count)
            Loop
        End If
        If colUndo.Count > MAXUNDO Then
            colUndo.Remove(1)
        End If
        ' When not forced, a snapshot is taken only if the RTF length differs from the last one by
        ' more than 25. For example, last 1000 and now 1020 gives no snapshot, while 1030 adds
        ' one.
        If Force = True Or colUndo.Count = 0 Then
            colUndo.Add(Me.txtMain.Rtf)
        Else
            If Math.Abs(Me.txtMain.Rtf.Length - CStr(colUndo(colUndo.Count)).Length) > 25 Then
                colUndo.Add(Me.txtMain.Rtf)
            End If
        End If
        ' Set even when nothing was added, so any redo tail stays cut off.
        iUndo = colUndo.Count
    End Sub

    ''' <summary>
    ''' Shows snapshot iUndo and then steps back. With 3 snapshots and iUndo 3, snapshot 3 is shown
    ''' and iUndo becomes 2. At 0 nothing happens. StorePos and RestorePos keep the caret where it
    ''' was, and On Error Resume Next skips any failing step.
    ''' </summary>
    Private Sub Undo()

        On Error Resume Next
        SuppressSnapshot = True
        StorePos()
        If iUndo >= 1 Then
            Me.txtMain.Rtf = colUndo(iUndo)
            Me.txtMain.ClearUndo()
            iUndo -= 1
        End If
        RestorePos()
        SuppressSnapshot = False
    End Sub

    ''' <summary>
    ''' Shows the snapshot after iUndo and steps forward. With iUndo 1 and 3 snapshots, snapshot 2
    ''' is shown and iUndo becomes 2. At the end of the stack nothing happens.
    ''' </summary>
    Private Sub Redo()

        On Error Resume Next
        SuppressSnapshot = True
        StorePos()
        If iUndo < colUndo.Count Then
            Me.txtMain.Rtf = colUndo(iUndo + 1)
            Me.txtMain.ClearUndo()
            iUndo += 1
        End If
        RestorePos()
        SuppressSnapshot = False
    End Sub

    ''' <summary>
    ''' Empties both the snapshot stack and the box's own undo. DataToForm calls this when loading
    ''' text, so undo cannot reach a different scene.
    ''' </summary>
    Private Sub ClearUndo()
        colUndo.Clear()
        iUndo = 0
        Me.txtMain.ClearUndo()
    End Sub

    Private Sub HighlightCharacters(ByRef RTF As RichTextBox, ByVal MarkingColour As System.Drawing.Color)
        'Accepts a RichTextBox as a parameter
        'Colours characters' names when they occur
        Dim chr As clsCharacter
        Try
            ' A character whose title is 2 characters or shorter is skipped entirely, including
            ' its full name and aliases. An exception ends the loop, so later characters stay
            ' unmarked.
            For Each chr In cProject.Chars
                If Len(chr.Title) > 2 Then
                    MarkString(RTF, chr.Title, MarkingColour)
                    MarkString(RTF, chr.FullName, MarkingColour)
                    Dim akaStr As String
                    For Each akaStr In chr.AKAArray
                        MarkString(RTF, akaStr.Trim, MarkingColour)
                    Next
                End If
            Next chr
        Catch e As Exception 'Not easy to recover from
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Colours every case-sensitive occurrence, so "Tom" does not mark "tom". The search restarts
    ''' one character after each hit, so overlapping hits are found too. Find returns -1 when
    ''' nothing is left, which ends the loop. An empty box or a blank string returns at once. The
    ''' selection is left on the last match.
    ''' </summary>
    Private Sub MarkString(ByRef RTFBox As RichTextBox, ByVal strString As String, ByVal MarkingColour As System.Drawing.Color)
        If RTFBox.TextLength = 0 Then Exit Sub
        Dim intCursorposition As Integer = 0
        strString = strString.Trim
        If strString = "" Then Exit Sub
        Try
            Do
                intCursorposition = RTFBox.Find(strString, intCursorposition, RichTextBoxFinds.MatchCase)
                If intCursorposition >= 0 Then
                    RTFBox.Select(intCursorposition, strString.Length)
                    RTFBox.SelectionColor = MarkingColour
                    intCursorposition += 1
                End If
            Loop Until intCursorposition < 0
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub HighlightLocations(ByRef RTF As RichTextBox, ByVal MarkingColour As System.Drawing.Color)
        'Accepts a RichTextBox as a parameter
        'Colours Locations' names when they occur
        Dim loc As clsLocation
        Try
            ' Unlike characters, aliases are checked even when the title is too short. Here an
            ' alias must be longer than 1 character, measured before trimming.
            For Each loc In cProject.Locations
                If loc.Title.Length > 2 Then MarkString(RTF, loc.Title, MarkingColour)
                Dim akaStr As String
                For Each akaStr In loc.AKAArray
                    If akaStr.Length > 1 Then MarkString(RTF, akaStr.Trim, MarkingColour)
                Next
            Next
        Catch e As Exception 'not easy to recover from
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub HighlightItems(ByRef RTF As RichTextBox, ByVal MarkingColour As System.Drawing.Color)
        'Accepts a RichTextBox as a parameter
        'Colours Items' names when they occur
        Dim itm As clsItem
        Try
            ' Every alias is passed on. MarkString drops any that trim to blank.
            For Each itm In cProject.Items
                If Len(itm.Title) > 2 Then MarkString(RTF, itm.Title, MarkingColour)
                Dim akaStr As String
                For Each akaStr In itm.AKAArray
                    MarkString(RTF, akaStr.Trim, MarkingColour)
                Next
            Next
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Url is a template in which "@@@" is replaced by the selected word. For example,
    ''' "lookup?w=@@@" with " house " selected becomes "lookup?w=house". An empty selection, or one
    ''' containing a space, only shows a message.
    ''' </summary>
    Private Sub WordLookup(ByVal Url As String)
        Dim strWord As String
        Try
            strWord = Trim(Me.txtMain.SelectedText)
            If strWord = "" Then
                clsShared.cLang.TransMsgBox("Please select a word")
                Exit Sub
            End If
            If InStr(strWord, " ") > 0 Then
                clsShared.cLang.TransMsgBox("Please select a single word")
                Exit Sub
            End If
            ' The word goes through cSpell.CleanPunctuation and is trimmed again before it is put
            ' into the template.
            cSpell.CleanPunctuation(strWord)
            strWord = Trim(strWord)
            clsShared.cFile.RunFile(Replace(Url, "@@@", strWord))
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the controls from scene ScID. TextToo chooses whether the editor text is reloaded too;
    ''' when it is False, txtMain and its undo stack are left as they are. An unknown ID shows a
    ''' minor error and returns. Sections sit in separate Try blocks, so one failure does not stop
    ''' the rest.
    ''' </summary>
    Private Sub DataToForm(ByVal ScID As Integer, ByVal TextToo As Boolean)
        Dim Scn As clsScene
        Dim Chap As clsChapter
        Scn = cProject.ScenebyID(ScID)
        If Scn Is Nothing Then
            clsShared.cLog.ShowMinorError("Scene ID " & ScID & " not part of this project", System.Reflection.MethodInfo.GetCurrentMethod)
            Exit Sub
        End If
        Chap = cProject.ChapterByID(Scn.BelongsToChID)
        Me.lblUnusedIndicator.Text = ""
        If Scn.Unused = True Then
            SetUnusedColours()
            Me.lblUnusedIndicator.Text = "UNUSED SCENE"
        Else
            ResetUnusedColours()
        End If
        Try
            Me.tssChaptername.Text = Chap.Title
            ' A used scene inside an unused or notes-type chapter still gets the unused colours,
            ' overriding the scene's own state.
            If Chap.Unused = True Or Chap.Type = ChapterTypes.ChapterNotes Then
                Me.tssChaptername.Text = Me.tssChaptername.Text & " **UNUSED/INFO** "
                Me.lblUnusedIndicator.Text = "Scene within UNUSED/INFO Chapter"
                SetUnusedColours()
            End If
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            ' An index of 1 means the first scene in its chapter. It has no previous scene to
            ' append to, so the option is disabled and cleared.
            If cProject.ChapterByID(Scn.BelongsToChID).SceneIndex(ScID) = 1 Then
                Me.chkAppendToPrev.Enabled = False
                Me.chkAppendToPrev.Checked = False
            Else
                Me.chkAppendToPrev.Enabled = True
                Me.chkAppendToPrev.Checked = Scn.AppendToPrevious
            End If
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

        Me.tssFilename.Text = Scn.RTFFilename
        WordCountTextlength = -1 'Force reprocess
        Try
            Me.txtTitle.Text = Scn.Title
            Me.txtDesc.Text = Scn.DescText
            Me.txtConflict.Text = Scn.Conflict
            Me.txtGoal.Text = Scn.Goal
            Me.txtOutcome.Text = Scn.Outcome
            Me.txtNotes.Text = Scn.Notes
            If Trim(Me.txtNotes.Text) = "" Then
                Me.TabNotes.ImageKey = ""
            Else
                Me.TabNotes.ImageKey = "yw_Note_16_ico.ico"
            End If
            ' The goals tab shows its icon when any of goal, outcome or conflict is non-blank.
            If (txtGoal.Text.Trim & txtOutcome.Text.Trim & txtConflict.Text.Trim) = "" Then
                tabGoals.ImageKey = ""
            Else
                tabGoals.ImageKey = "goal"
            End If
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

        FillAllCombos(Scn)

        ' Raised while the font combos are filled from code, and cleared near the end of this
        ' method.
        SuppressComboChange = True
        Try
            Me.cmbFont.Text = clsShared.cSettings.sGet("EditorFontName", "Arial")
            Me.cmbFontSize.Text = clsShared.cSettings.sGet("EditorFontSize", 10.0F)
            ' An empty stored size falls back to 10.
            If Me.cmbFontSize.Text = "" Then Me.cmbFontSize.Text = 10.0F
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            Me.optConditions.Checked = Scn.ExportCondSpecific
            If Me.optConditions.Checked = False Then Me.optAlways.Checked = True
            Me.chkWhenHTML.Checked = Scn.ExportWhenHTML
            Me.chkWhenText.Checked = Scn.ExportWhenText
            Me.chkWhenRTF.Checked = Scn.ExportWhenRTF
            Me.chkWhenRTFChapters.Checked = Scn.ExportWhenRTFChapters
            Me.chkWhenLatex.Checked = Scn.ExportWhenLaTeX
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        If TextToo Then
            SuppressSnapshot = True
            Me.txtMain.Text = ""
            SetIndent(txtMain)
            Try
                txtMain.Font = New System.Drawing.Font(clsShared.cSettings.sGet("EditorFontName", "Arial"), clsShared.cSettings.sGet("EditorFontSize", 10.0F))
            Catch e As Exception
                clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
            ' Text that is not valid RTF is loaded as plain text instead.
            Try
                Me.txtMain.Rtf = Scn.TextRTF
            Catch
                Me.txtMain.Text = Scn.TextRTF
            End Try
            ' The snapshot stack is emptied before cleaning, so no snapshot of the earlier scene
            ' survives. If CleanRTF fails, the text is taken from TBHidden.
            ClearUndo()
            Try
                txtMain.Rtf = CleanRTF()
            Catch
                txtMain.Text = TBHidden.Text
            End Try
            ' Also clears the box's own undo, so the cleaning step cannot be undone.
            Me.txtMain.ClearUndo()
            SuppressSnapshot = False
            Try
                ' The combos are switched to the font at the caret of the loaded text, replacing
                ' the values from settings.
                Me.cmbFont.Text = Me.txtMain.SelectionFont.Name
                Me.cmbFontSize.Text = Me.txtMain.SelectionFont.Size
            Catch e As Exception
                clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
            SetForeColour(FGColour)
        End If
        If Scn.ReactionScene = True Then
            optReaction.Checked = True
        Else
            optAction.Checked = True
        End If
        SetGoalsLabels()
        If Scn.SubPlot = True Then
            Me.optSubplot.Checked = True
        Else
            Me.optPlot.Checked = True
        End If
        Try
            Dim i As Integer
            ' Scene field values are 1-based and combo indices are 0-based. For example, Field(2)
            ' = 3 selects index 2 in cmbFieldVal(1). Values past the list, and 0, end up at index
            ' 0.
            For i = 1 To 4
                If Scn.Field(i) - 1 < cmbFieldVal(i - 1).Items.Count Then
                    cmbFieldVal(i - 1).SelectedIndex = Scn.Field(i) - 1
                Else
                    cmbFieldVal(i - 1).SelectedIndex = -1
                End If
                If cmbFieldVal(i - 1).SelectedIndex = -1 Then cmbFieldVal(i - 1).SelectedIndex = 0
            Next
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Me.txtTags.Text = Scn.Tags
        Me.txtDay.Text = Scn.Day_Renamed
        ' Hour and minute values are used directly as combo indices.
        Me.cmbHour.SelectedIndex = Scn.Hour_Renamed
        Me.cmbMinute.SelectedIndex = Scn.Minute_Renamed
        Try
            If Scn.SpecificDateMode Then
                ShowSpecificDateFrame()
                Me.lblSpecificDate.Text = Scn.SpecificDateTime.Date
                Me.lblSpecificTime.Text = Format(Scn.SpecificDateTime, "HH:mm")
            Else
                ' Day, hour and minute all 0 means no time was set, so the stored date-mode
                ' setting decides which frame is shown.
                If Scn.Day_Renamed = 0 And Scn.Hour_Renamed = 0 And Scn.Minute_Renamed = 0 Then
                    ReadDateModeSetting()
                Else
                    ShowDHMFrame()
                End If
            End If
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Try
            ' Negative durations are shown as 0.
            Me.txtLastsDays.Text = IIf(Scn.LastsDays > 0, Scn.LastsDays, 0)
            Me.cmbLastsHours.SelectedIndex = IIf(Scn.LastsHours > 0, Scn.LastsHours, 0)
            Me.cmbLastsMinutes.SelectedIndex = IIf(Scn.LastsMinutes > 0, Scn.LastsMinutes, 0)
        Catch e As Exception
            clsShared.cLog.AddAction(e, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        ShowSceneWordCount()
        DisplayTabIcons()
        ReadFontBarSetting()
        ReadAllowTabsSetting()
        Me.txtImageFile.Text = Scn.ImageFile
        If Trim(Me.txtImageFile.Text) = "" Then
            Me.tabImage.ImageKey = ""
        Else
            Me.tabImage.ImageKey = "yw_Art_16.ico"
        End If
        ProjectImageFolder = cProject.ImagesFolder
        DisplayImage(cProject, Me.txtImageFile.Text, Picture1, Image2, tabImage)
        Try
            Me.txtMain.Focus()
        Catch
        End Try
        SuppressComboChange = False
        ' Pending messages are pumped before Dirty is reset, so the form is left marked unchanged
        ' after loading.
        cDelay.DoEvents()
        Dirty = False
    End Sub

    ''' <summary>
    ''' Writes the controls back into cScene, with the word-count and backup timers stopped until
    ''' the end. On Error GoTo ErrH with Resume Next logs each failing statement and carries on, so
    ''' one bad control does not stop the rest from being saved.
    ''' </summary>
    Private Sub FormToData(ByRef cScene As clsScene)
        On Error GoTo ErrH
        StopWCTimer()
        StopBackupTimer()
        Dim VID As Integer
        ' If no viewpoint is selected, VID stays 0 and is still used below.
        If Me.cmbViewpoint.SelectedIndex >= 0 Then
            Dim VPitm As clsComboItem = Me.cmbViewpoint.SelectedItem
            VID = VPitm.ID
        Else
            clsShared.cLog.AddAction("Viewpoint not set", System.Reflection.MethodInfo.GetCurrentMethod)
        End If
        ' When the character is already in the scene, the viewpoint is changed only if it differs.
        ' Otherwise SetViewpointByID is used.
        If cScene.ContainsCharID(VID) Then
            If cScene.ViewPointID <> VID Then cScene.ChangeViewpointByID(VID)
        Else
            cScene.SetViewpointByID(VID)
        End If
        cScene.Title = Me.txtTitle.Text
        cScene.DescText = Me.txtDesc.Text
        cScene.Goal = Me.txtGoal.Text
        cScene.Conflict = Me.txtConflict.Text
        cScene.Outcome = Me.txtOutcome.Text
        cScene.Notes = Me.txtNotes.Text
        cScene.ExportCondSpecific = Me.optConditions.Checked
        cScene.ExportWhenHTML = Me.chkWhenHTML.Checked
        cScene.ExportWhenText = Me.chkWhenText.Checked
        cScene.ExportWhenRTF = Me.chkWhenRTF.Checked
        cScene.ExportWhenRTFChapters = Me.chkWhenRTFChapters.Checked
        cScene.ExportWhenLaTeX = Me.chkWhenLatex.Checked
        cScene.AppendToPrevious = Me.chkAppendToPrev.Checked
        If Trim(Me.txtNotes.Text) = "" Then
            Me.TabNotes.ImageKey = ""
        Else
            Me.TabNotes.ImageKey = "yw_Note_16_ico.ico"
        End If
        ' A visible day/hour/minute frame means relative timing. In the other mode the specific
        ' date is stored only if the date label parses. An unparsable time becomes "00:00", so the
        ' result is midnight of that date. If the date does not parse, SpecificDateMode keeps its
        ' old value.
        If fraDHM.Visible = True Then
            cScene.SpecificDateMode = False
        Else
            If IsDate(Me.lblSpecificDate.Text) = True Then
                If IsDate(Me.lblSpecificTime.Text) = False Then Me.lblSpecificTime.Text = "00:00"
                cScene.SpecificDateMode = True
                Dim Tm As Date = TimeValue(Me.lblSpecificTime.Text)
                ' Only hours and minutes are taken from the time, so seconds are always 0.
                cScene.SpecificDateTime = DateValue(Me.lblSpecificDate.Text) _
                    .Add(New TimeSpan(Tm.Hour, Tm.Minute, 0))
            End If
        End If
        cScene.TextRTF = CleanRTF()
        Dim i As Integer
        For i = 1 To 4
            ' The inverse of the DataToForm mapping: index 2 is stored as 3, and no selection (-1)
            ' is stored as 0.
            cScene.Field(i) = Me.cmbFieldVal(i - 1).SelectedIndex + 1
        Next
        cScene.Status = Me.cmbStatus.SelectedIndex + 1
        If Me.optAction.Checked = True Then
            cScene.ReactionScene = False
        Else
            cScene.ReactionScene = True
        End If
        If Me.optPlot.Checked = True Then
            cScene.SubPlot = False
        Else
            cScene.SubPlot = True
        End If
        cScene.Tags = Me.txtTags.Text
        ' Val reads the leading number, so non-numeric text gives 0. Hour and minute are read from
        ' the combos' text here, whereas DataToForm sets them by index.
        cScene.Day_Renamed = Val(Me.txtDay.Text)
        cScene.Hour_Renamed = Val(Me.cmbHour.Text)
        cScene.Minute_Renamed = Val(Me.cmbMinute.Text)
        cScene.LastsDays = Val(Me.txtLastsDays.Text)
        cScene.LastsHours = Val(Me.cmbLastsHours.Text)
        cScene.LastsMinutes = Val(Me.cmbLastsMinutes.Text)
        cScene.ImageFile = Me.txtImageFile.Text
        StartWCTimer()
        StartBackupTimer()
        Exit Sub
ErrH:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Xor flips only the bold bit and keeps the other style bits. When the selection mixes fonts,
    ''' SelectionFont is Nothing, and the exception is logged.
    ''' </summary>
    Private Sub MarkSelectionBold()
        Try
            Me.txtMain.SelectionFont = New System.Drawing.Font(Me.txtMain.SelectionFont, Me.txtMain.SelectionFont.Style Xor Drawing.FontStyle.Bold)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle as MarkSelectionBold, for italic.
    ''' </summary>
    Private Sub MarkSelectionItalic()
        Try
            Me.txtMain.SelectionFont = New System.Drawing.Font(Me.txtMain.SelectionFont, Me.txtMain.SelectionFont.Style Xor Drawing.FontStyle.Italic)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle as MarkSelectionBold, for underline.
    ''' </summary>
    Private Sub MarkSelectionUnderline()
        Try
            Me.txtMain.SelectionFont = New System.Drawing.Font(Me.txtMain.SelectionFont, Me.txtMain.SelectionFont.Style Xor Drawing.FontStyle.Underline)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle as MarkSelectionBold, for strikeout.
    ''' </summary>
    Private Sub MarkSelectionStrikethrough()
        Try
            Me.txtMain.SelectionFont = New System.Drawing.Font(Me.txtMain.SelectionFont, Me.txtMain.SelectionFont.Style Xor Drawing.FontStyle.Strikeout)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Sub
#End Region

End Class
End Namespace
