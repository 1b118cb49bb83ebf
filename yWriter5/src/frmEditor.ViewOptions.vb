' Handles the editor form's view and option commands: colour pickers for spell-check, character,
' location and item colours, font combos, paragraph indent, full-screen layouts with optional
' margin panels, read-aloud speech, scene date and time pickers, text highlighting, the find
' window and location drag and drop. Several option handlers share one pattern: invert the menu
' item's current check into a setting with cSettings.sSet, reapply it through a Read or Set
' method, then raise SettingsChanged with LocalScID. Full-screen modes reparent txtMain (and
' txtDesc when WithDescription is True) onto the form itself, and NormalEditorWindow puts them
' back into their tab and table containers. Speech state is shared through the Talking flag and
' the SpeechEngine instance, which StartTalking creates on first use and the stop and completion
' handlers reset.
Imports System.Text.RegularExpressions
Imports yWriter5.DataConversions
Imports VB = Microsoft.VisualBasic
Imports SJVars
Imports SJVars.clsShared
Imports SJZip
Imports SJVars.modSJ
Namespace yWriter5
Partial Friend Class frmEditor

    Inherits System.Windows.Forms.Form


#Region "Colours"

    ''' <summary>
    ''' Colours the whole text by selecting from 0 to Text.Length and setting SelectionColor, calls
    ''' SetBackcolour, then collapses the selection; the caret always ends at position 0. Errors are
    ''' logged and not rethrown.
    ''' </summary>
    Private Sub SetForeColour(ByVal Colour As Color)
        Try

            'First select all text and set to black
            txtMain.Select(0, txtMain.Text.Length)
            txtMain.SelectionColor = Colour
            SetBackcolour()
            'Then return cursor to start of text (or wherever it was before)
            txtMain.Select(0, 0)

        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub SetSpellCheckColourToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSpellCheckColourToolStripMenuItem.Click
        Try

            ' The dialog is seeded with the current colour and ShowDialog's result is not checked.
            ' A cancelled ColorDialog keeps the seeded Color, so reading it back gives the old
            ' value and SaveColours still runs.
            ColorDialog1.Color = Spellingcolour
            ColorDialog1.FullOpen = True
            ColorDialog1.SolidColorOnly = True
            ColorDialog1.ShowDialog()

            Spellingcolour = ColorDialog1.Color

            SaveColours()


        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' SpellCheck(False) sits outside the Try, so it runs even when the dialog or SaveColours
        ' throws.
        SpellCheck(False)

    End Sub


    ''' <summary>
    ''' Same seed, show, read back and SaveColours sequence as the spell-check colour, applied to
    ''' CharColour and followed by the same SpellCheck(False) call outside the Try.
    ''' </summary>
    Private Sub SetCharacterHighlightToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetCharacterHighlightToolStripMenuItem.Click

        Try

            ColorDialog1.Color = CharColour
            ColorDialog1.FullOpen = True
            ColorDialog1.SolidColorOnly = True
            ColorDialog1.ShowDialog()

            CharColour = ColorDialog1.Color

            SaveColours()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        SpellCheck(False)

    End Sub

    ''' <summary>
    ''' Same sequence again for LocationsColour.
    ''' </summary>
    Private Sub SetLocationsColourToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLocationsColourToolStripMenuItem.Click
        Try

            ColorDialog1.Color = LocationsColour
            ColorDialog1.FullOpen = True
            ColorDialog1.SolidColorOnly = True
            ColorDialog1.ShowDialog()

            LocationsColour = ColorDialog1.Color

            SaveColours()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        SpellCheck(False)
    End Sub

    ''' <summary>
    ''' Same sequence again for ItemsColour.
    ''' </summary>
    Private Sub SetItemsColourToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetItemsColourToolStripMenuItem.Click
        Try

            ColorDialog1.Color = ItemsColour
            ColorDialog1.FullOpen = True
            ColorDialog1.SolidColorOnly = True
            ColorDialog1.ShowDialog()

            ItemsColour = ColorDialog1.Color

            SaveColours()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        SpellCheck(False)
    End Sub

#End Region

#Region "Load and dispose"

    ''' <summary>
    ''' Rebuilds the size list on every call as the even sizes 8 to 48 (8, 10, ... 48, giving 21
    ''' entries). The font-name list is filled only while it is empty, so repeated calls do not add
    ''' duplicate names. SuppressComboChange is held True for the whole fill.
    ''' </summary>
    Private Sub FillFontCombo()
        SuppressComboChange = True
        Dim i As Integer

        Try

            cmbFontSize.Items.Clear()
            For i = 8 To 48 Step 2
                cmbFontSize.Items.Add(i)
            Next i

            If cmbFont.Items.Count = 0 Then
                cFonts.FillCombo(cmbFont.Items)
            End If

        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' Cleared outside the Try so a failure while filling never leaves SuppressComboChange set.
        SuppressComboChange = False
    End Sub

    Private Sub OpenDictionaryFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDictionaryFolderToolStripMenuItem.Click
        Try
            Dim sPath As String
            ' The dictionary folder is Dict under DATAPATH; MkMissingDir runs before RunFile so
            ' opening it does not fail on a fresh install.
            sPath = System.IO.Path.Combine(DATAPATH, "Dict")
            cFile.MkMissingDir(sPath)
            cFile.RunFile(sPath)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

#End Region

    Private Sub SetParagraphIndentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetParagraphIndentToolStripMenuItem.Click
        Dim sNew As String
        Try
            ' InputBox returns an empty string on Cancel or a cleared box, and that skips the
            ' whole update.
            sNew = InputBox("Enter the indent (0-50)", , CurrentIndent)
            If sNew <> "" Then
                CurrentIndent = sNew
                cSettings.sSet("EditorIndent", CurrentIndent)
                ' The indent is applied to TBHidden, which holds a copy of txtMain's RTF, and the
                ' result is copied back with CopyTextBoxToMain instead of reformatting txtMain in
                ' place.
                TBHidden.Rtf = txtMain.Rtf
                SetIndent(TBHidden)
                CopyTextBoxToMain(TBHidden)
                RaiseEvent SettingsChanged(LocalScID)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' If SpeechAvailable is False, the read-aloud button stays visible but disabled with an
    ''' explanatory tooltip and the setup button is hidden; if the check itself throws, both buttons
    ''' are hidden instead.
    ''' </summary>
    Private Sub frmEditor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            If SpeechAvailable() = False Then
                tsbReadAloud.Enabled = False
                tsbReadAloud.ToolTipText = "Install the dotnet 3.0 runtime to enable speech"
                tsbSetupSpeech.Visible = False
            End If
        Catch e As Exception
            tsbReadAloud.Visible = False
            tsbSetupSpeech.Visible = False
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub UseRightctrlForDBCSEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseRightctrlForDBCSEntryToolStripMenuItem.Click
        ' Checked is read as it stands when the click arrives and its opposite is stored;
        ' SetControlKeyUsage then re-derives both the checkmark and UseRightControl from the
        ' stored value.
        If UseRightctrlForDBCSEntryToolStripMenuItem.Checked = True Then
            cSettings.sSet("UseRightctrlForDBCSEntry", False)
        Else
            cSettings.sSet("UseRightctrlForDBCSEntry", True)
        End If
        SetControlKeyUsage()
        RaiseEvent SettingsChanged(LocalScID)
    End Sub

    ''' <summary>
    ''' UseRightControl is always the opposite of the stored UseRightctrlForDBCSEntry value: stored
    ''' True gives a checked item and UseRightControl False; a missing setting defaults to False,
    ''' giving an unchecked item and UseRightControl True.
    ''' </summary>
    Private Sub SetControlKeyUsage()
        If cSettings.sGet("UseRightctrlForDBCSEntry", False) = True Then
            UseRightctrlForDBCSEntryToolStripMenuItem.Checked = True
            UseRightControl = False
        Else
            UseRightctrlForDBCSEntryToolStripMenuItem.Checked = False
            UseRightControl = True
        End If
    End Sub

    ''' <summary>
    ''' ResetFullScreenCheckmarks runs before Checked is tested, and the test then decides between
    ''' returning to the normal window and entering the plain maximised style.
    ''' </summary>
    Private Sub MaximiseMinimiseTextEditorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FullScreenEditorToolStripMenu.Click
        ResetFullScreenCheckmarks(eWindowStyle.Maximised)
        If FullScreenEditorToolStripMenu.Checked = True Then
            NormalEditorWindow()
            FullScreenEditorToolStripMenu.Checked = False
        Else
            FullScreenEditor(eWindowStyle.Maximised)
            FullScreenEditorToolStripMenu.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the margin panels, shows the menu, Panel2, chapter/scene table and status strip,
    ''' restores a sizable border and Normal state, and returns the text boxes to their containers.
    ''' Layout is suspended around the reparenting so it is recalculated once at ResumeLayout.
    ''' ResumeLayout and the cDelay.DoEvents call sit outside the Try so they run even after an
    ''' error.
    ''' </summary>
    Private Sub NormalEditorWindow()
        Me.SuspendLayout()
        Try
            ResetFullScreenCheckmarks(eWindowStyle.None)
            HideFullScreenMargins()
            MainMenu1.Visible = True
            Panel2.Visible = True
            TableChapterSceneSelect.Visible = True
            StatusStrip1.Visible = True
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            Me.WindowState = FormWindowState.Normal

            txtMain.Parent = TabContent
            txtMain.Dock = DockStyle.Fill
            txtMain.BringToFront()
            txtDesc.Parent = TableLayoutMainDetails
            ' Dock is set to None before Fill so a change is registered even when txtDesc already
            ' had Fill from its earlier position.
            txtDesc.Dock = DockStyle.None
            txtDesc.Dock = DockStyle.Fill
            ' The thesaurus and dictionary lookups disabled by FullScreenEditor are enabled again
            ' only here.
            ctxThesLookup.Enabled = True
            ctxDictLookup.Enabled = True
            Me.TopMost = False

        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        Me.ResumeLayout()
        Lorbeto.cDelay.DoEvents()
    End Sub


    ''' <summary>
    ''' Hides the menu, chapter/scene table, Panel2 and status strip, removes the border and docks
    ''' txtMain directly on the form; txtDesc moves too, docked at the bottom, only when
    ''' WithDescription is True. Suspend and resume bracket the changes as in NormalEditorWindow.
    ''' </summary>
    Private Sub FullScreenEditor(ByVal eStyle As eWindowStyle)
        Me.SuspendLayout()
        Try
            MainMenu1.Visible = False
            TableChapterSceneSelect.Visible = False
            Panel2.Visible = False
            StatusStrip1.Visible = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            If WithDescription = True Then
                txtDesc.Parent = Me
                txtDesc.Dock = DockStyle.Bottom
                txtDesc.BringToFront()
            End If
            txtMain.Parent = Me
            txtMain.Dock = DockStyle.Fill

            ' Only MaximisedWithMargins shows the margin panels and Maximised hides them; Tiled
            ' just sets the Normal state and leaves margin visibility and TopMost as they were.
            Select Case eStyle
                Case eWindowStyle.MaximisedWithMargins
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

                    MALeft.Parent = Me
                    MALeft.Dock = DockStyle.Left
                    ' Side margins are a quarter of the form width and top/bottom margins a
                    ' fifteenth of its height, measured after maximising; a 1600 by 900 form gives
                    ' 400-pixel sides and 60-pixel top and bottom. The Double quotient is narrowed
                    ' to Integer on assignment with banker's rounding.
                    MALeft.Width = Me.Width / 4
                    MALeft.BringToFront()
                    MALeft.ContextMenuStrip = ctxRC
                    MARight.Parent = Me
                    MARight.Dock = DockStyle.Right
                    MARight.Width = Me.Width / 4
                    MARight.BringToFront()
                    MARight.ContextMenuStrip = ctxRC

                    MATop.Parent = Me
                    MATop.Dock = DockStyle.Top
                    MATop.Height = Me.Height / 15
                    MATop.BringToFront()
                    MATop.ContextMenuStrip = ctxRC

                    MABottom.Parent = Me
                    MABottom.Dock = DockStyle.Bottom
                    MABottom.Height = Me.Height / 15
                    MABottom.BringToFront()
                    MABottom.ContextMenuStrip = ctxRC

                    ' The margin panels take txtMain's current BackColor so they match the text
                    ' area.
                    SetMarginBackcolor()

                    MALeft.Visible = True
                    MARight.Visible = True
                    MATop.Visible = True
                    MABottom.Visible = True

                    Me.TopMost = True

                Case eWindowStyle.Maximised
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    HideFullScreenMargins()
                    Me.TopMost = True
                Case eWindowStyle.Tiled
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End Select


            ' Lookups stay disabled in every full-screen style until NormalEditorWindow re-enables
            ' them.
            ctxThesLookup.Enabled = False
            ctxDictLookup.Enabled = False

            ' Bringing the Fill-docked txtMain to the front makes it dock last, so it takes only
            ' the space left after the margins and txtDesc are docked.
            txtMain.BringToFront()

        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Me.ResumeLayout()
        Lorbeto.cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Same invert-store-reapply pattern: the opposite of the current check is saved as HideFontBar
    ''' and ReadFontBarSetting applies it.
    ''' </summary>
    Private Sub HideFontBarToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideFontBarToolStripMenuItem1.Click
        If HideFontBarToolStripMenuItem1.Checked = True Then
            cSettings.sSet("HideFontBar", False)
        Else
            cSettings.sSet("HideFontBar", True)
        End If
        ReadFontBarSetting()
        RaiseEvent SettingsChanged(LocalScID)

    End Sub

    ''' <summary>
    ''' Mirrors the plain full-screen toggle, but the toggle tests and sets this item's checkmark
    ''' and enters the style with margins.
    ''' </summary>
    Private Sub FullScreenEditorWithMarginsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FullScreenEditorWithMarginsToolStripMenuItem.Click
        ResetFullScreenCheckmarks(eWindowStyle.MaximisedWithMargins)
        If FullScreenEditorWithMarginsToolStripMenuItem.Checked = True Then
            NormalEditorWindow()
            FullScreenEditorWithMarginsToolStripMenuItem.Checked = False
        Else
            FullScreenEditor(eWindowStyle.MaximisedWithMargins)
            FullScreenEditorWithMarginsToolStripMenuItem.Checked = True
        End If
    End Sub

    Private Sub HideFullScreenMargins()
        MATop.Visible = False
        MABottom.Visible = False
        MALeft.Visible = False
        MARight.Visible = False
    End Sub

    Private Sub SetMarginBackcolor()
        MALeft.BackColor = txtMain.BackColor
        MARight.BackColor = txtMain.BackColor
        MATop.BackColor = txtMain.BackColor
        MABottom.BackColor = txtMain.BackColor
    End Sub

    Private Sub txtCharDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCharDesc.TextChanged

    End Sub

#Region "Help"

    Private Sub ManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualToolStripMenuItem.Click
        Try
            cHelp.ShowHelp()
        Catch e1 As Exception
            cLog.AddAction(e1, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub


#End Region

#Region "Speak"


    ''' <summary>
    ''' Talking decides whether the single button starts or stops speech.
    ''' </summary>
    Private Sub tsbReadAloud_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbReadAloud.Click
        Try
            If Talking = True Then
                StopTalking()
            Else
                StartTalking()
            End If
        Catch e2 As Exception
            cLog.AddAction(e2, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Speaks the selection when there is one, otherwise everything from the caret to the end. Mid
    ''' is 1-based, so SelectionStart 0 gives Mid(text, 1), the whole text, and a caret at 10 starts
    ''' at the eleventh character. A second start while Talking is True does nothing.
    ''' </summary>
    Private Sub StartTalking()
        If SpeechAvailable() = False Then
            Exit Sub
        End If
        If Talking = True Then
            Exit Sub
        End If

        Dim sText As String
        Try
            ' One clsTalker is created on first use and kept in SpeechEngine, so StopTalking and
            ' voice changes act on the same instance.
            If SpeechEngine Is Nothing Then
                SpeechEngine = New SJSpeech.clsTalker
            End If
            Dim CurrentSpeech As SJSpeech.clsTalker = SpeechEngine
            If txtMain.SelectedText <> "" Then
                sText = txtMain.SelectedText
            Else
                sText = Mid(txtMain.Text, txtMain.SelectionStart + 1)
            End If

            'Strip HTML tags..
            cHtml.StripBetweenTags(sText, "<TEX ", " /TEX>")
            ' The second pass treats HTM-delimited blocks the same way as the TEX ones before the
            ' text is stored for speaking.
            cHtml.StripBetweenTags(sText, "<HTM ", " /HTM>")
            CurrentSpeech.StoreTextFile(sText)
            ' Removing the handler before adding it keeps exactly one subscription on the reused
            ' engine, so repeated starts do not make SpeakCompleted run the handler more than
            ' once.
            RemoveHandler CurrentSpeech.SpeakCompleted, AddressOf TempSpch_SpeakCompleted
            AddHandler CurrentSpeech.SpeakCompleted, AddressOf TempSpch_SpeakCompleted
            CurrentSpeech.Start()

            ' Talking and the button swap are set only after Start returns; if anything throws,
            ' Talking stays False and a fixed message is logged instead of the exception.
            Talking = True
            tsbReadAloud.Visible = False
            tsbStopReading.Visible = True
        Catch e As Exception
            cLog.AddAction("Speech engine not initialised. Requires .Net Framework 3.0 or above.", "", "")

        End Try

    End Sub

    ''' <summary>
    ''' When Talking is True, the flag is cleared and the buttons swapped back even if StopSpeaking
    ''' throws, because that part follows the inner Try; when Talking is False nothing happens.
    ''' </summary>
    Private Sub StopTalking()
        If SpeechAvailable() = False Then
            Exit Sub
        End If

        If Talking = True Then

            Try
                Dim CurrentSpeech As SJSpeech.clsTalker = SpeechEngine
                If Not CurrentSpeech Is Nothing Then
                    CurrentSpeech.StopSpeaking()
                End If
            Catch e2 As Exception
                cLog.AddAction("Speech engine not initialised. Requires .Net Framework 3.0 or above.", "", "")
            End Try

            tsbReadAloud.Visible = True
            tsbStopReading.Visible = False
            Talking = False
        End If
    End Sub

    Private Sub tsbStopReading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStopReading.Click
        StopTalking()
    End Sub

    ''' <summary>
    ''' ChangedVoice is wired only for the modal ShowDialog call and unhooked before the config form
    ''' is disposed.
    ''' </summary>
    Private Sub tsbSetupSpeech_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSetupSpeech.Click
        If SpeechAvailable = False Then
            Exit Sub
        End If

        Try

            Dim ConfigForm As New SJSpeech.frmConfig

            AddHandler ConfigForm.ChangedVoice, AddressOf TempSpch_ChangedVoice
            ConfigForm.ShowDialog()
            RemoveHandler ConfigForm.ChangedVoice, AddressOf TempSpch_ChangedVoice
            ConfigForm.Dispose()

        Catch e1 As Exception
            cLog.AddAction(e1, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' A voice change is ignored while speech is running or before any engine has been created, so
    ''' in those cases the chosen voice is not passed to SelectVoice by this handler.
    ''' </summary>
    Private Sub TempSpch_ChangedVoice(ByVal NewVoice As String)
        If SpeechAvailable() = False Then
            Exit Sub
        End If

        Try
            If Talking = True Then
                Exit Sub
            End If

            Dim CurrentSpeech As SJSpeech.clsTalker = SpeechEngine

            If Not CurrentSpeech Is Nothing Then
                CurrentSpeech.SelectVoice(NewVoice)
            End If

        Catch e1 As Exception
            cLog.AddAction("Speech engine not initialised. Requires .Net Framework 3.0 or above.", "", "")

        End Try

    End Sub


    ''' <summary>
    ''' Completion handler: restores the read-aloud button, hides the stop button and clears
    ''' Talking, matching the end state of StopTalking.
    ''' </summary>
    Private Sub TempSpch_SpeakCompleted()
        If SpeechAvailable() = False Then
            Exit Sub
        End If

        tsbReadAloud.Visible = True
        tsbStopReading.Visible = False
        Talking = False

    End Sub

#End Region

#Region "Date/time"

    ''' <summary>
    ''' Each mode button swaps the visible frame and stores the choice as DefaultToSpecificDate:
    ''' True for the specific date/time frame, False for fraDHM.
    ''' </summary>
    Private Sub cmdSwitchDateMode1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSwitchDateMode1.Click
        ShowSpecificDateFrame()
        cSettings.sSet("DefaultToSpecificDate", True)
    End Sub

    ''' <summary>
    ''' Both Show methods first move fraSpecificDateTime onto fraDHM's position, so the two frames
    ''' share one spot and only visibility changes.
    ''' </summary>
    Private Sub ShowDHMFrame()
        fraSpecificDateTime.Left = fraDHM.Left
        fraSpecificDateTime.Top = fraDHM.Top
        fraDHM.Visible = True
        fraSpecificDateTime.Visible = False

    End Sub
    Private Sub cmdSwitchDateMode2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSwitchDateMode2.Click
        ShowDHMFrame()
        cSettings.sSet("DefaultToSpecificDate", False)
    End Sub

    Private Sub ShowSpecificDateFrame()
        fraSpecificDateTime.Left = fraDHM.Left
        fraSpecificDateTime.Top = fraDHM.Top
        fraDHM.Visible = False
        fraSpecificDateTime.Visible = True
    End Sub


    ''' <summary>
    ''' The picker opens at the project's last specific date, or now when that is Date.MinValue. A
    ''' result equal to Date.FromOADate(0) is treated as no choice and leaves the label and project
    ''' untouched.
    ''' </summary>
    Private Sub lblSpecificDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpecificDate.Click
        Try
            Dim D As Date
            D = cProject.MRUSpecificDate
            If D = Date.MinValue Then
                D = VB.Now()
            End If

            Dim D2 As Date
            D2 = cGetDate.GetDate("Date of scene", D)
            If D2 <> Date.FromOADate(0) Then
                ' The date is shown with CStr under the current culture and parsed back with
                ' DateValue, so MRUSpecificDate keeps only the date at midnight.
                lblSpecificDate.Text = CStr(D2.Date)
                cProject.MRUSpecificDate = DateValue(lblSpecificDate.Text)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub



    Private Sub lblSpecificTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpecificTime.Click
        Try
            Dim T As Date
            T = cProject.MRUSpecificTime
            ' A stored time whose hour and minute are both zero is replaced by the current time: a
            ' stored 00:00 opens at now, while 00:05 is kept.
            If T.Hour = 0 And T.Minute = 0 Then
                T = VB.Now()
            End If

            Dim T2 As Date
            T2 = cGetTime.GetTime(T, False, "")
            If T2 <> Date.FromOADate(0) Then
                ' Formatting as 24-hour HH:mm drops the seconds before TimeValue parses it back,
                ' so 14:37:59 is stored as 14:37.
                lblSpecificTime.Text = Format(T2, "HH:mm")
                cProject.MRUSpecificTime = TimeValue(lblSpecificTime.Text)

            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

#End Region

    Private Sub ClearImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearImageToolStripMenuItem.Click
        ' Clears both the stored file name and the displayed picture.
        txtImageFile.Text = ""
        Image2.Image = Nothing
    End Sub

    ''' <summary>
    ''' Same invert-store-reapply pattern: AllowTabsInEditor is set to the opposite of the check,
    ''' saved, and reapplied through ReadAllowTabsSetting.
    ''' </summary>
    Private Sub AllowTABInEditorWindowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllowTABInEditorWindowToolStripMenuItem.Click
        Try
            If AllowTABInEditorWindowToolStripMenuItem.Checked = True Then
                AllowTabsInEditor = False
            Else
                AllowTabsInEditor = True

            End If
            cSettings.sSet("AllowTabsInEditor", AllowTabsInEditor)
            ReadAllowTabsSetting()
            RaiseEvent SettingsChanged(LocalScID)
        Catch e1 As Exception
            cLog.AddAction(e1, System.Reflection.MethodBase.GetCurrentMethod())

        End Try
    End Sub

    ''' <summary>
    ''' Strips highlight control words from the selected RTF. The first pattern removes \highlightN
    ''' with its delimiting space and the second removes any left with no space, e.g. \highlight3\b.
    ''' The order matters: removing the bare word first would leave its space behind as visible
    ''' text. Tracing "\highlight2 word" gives "word". Writing SelectedRtf back replaces the
    ''' selection, and Dirty is set.
    ''' </summary>
    Private Sub ClearSelectedHighlightToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearSelectedHighlightToolStripMenuItem.Click
        Try
            Dim sNewText As String
            sNewText = txtMain.SelectedRtf
            sNewText = Regex.Replace(sNewText, "\\highlight\d+ ", "")
            sNewText = Regex.Replace(sNewText, "\\highlight\d+", "")
            txtMain.SelectedRtf = sNewText
            Dirty = True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' After the modal colours dialog closes, FillHighlightMenu rebuilds the highlight menu and
    ''' SettingsChanged is raised.
    ''' </summary>
    Private Sub SetHighlightColourToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SetHighlightColourToolStripMenuItem.Click
        Dim f As New frmHighlightColours
        f.ShowDialog()
        f.Dispose()
        FillHighlightMenu()
        RaiseEvent SettingsChanged(LocalScID)
    End Sub

    ''' <summary>
    ''' Shared handler for the highlight menu items: each item's Tag holds a 32-bit ARGB value that
    ''' Color.FromArgb turns into the selection's background colour. Errors are caught and not
    ''' logged.
    ''' </summary>
    Private Sub HighlightClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim Clr As System.Drawing.Color = Drawing.Color.FromArgb(objItem.Tag)

            txtMain.SelectionBackColor = Clr
            Dirty = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same RTF highlight stripping as ClearSelectedHighlightToolStripMenuItem_Click, for the
    ''' second menu entry.
    ''' </summary>
    Private Sub ClearSelectedHighlightToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearSelectedHighlightToolStripMenuItem1.Click
        Try
            Dim sNewText As String
            sNewText = txtMain.SelectedRtf
            sNewText = Regex.Replace(sNewText, "\\highlight\d+ ", "")
            sNewText = Regex.Replace(sNewText, "\\highlight\d+", "")
            txtMain.SelectedRtf = sNewText
            Dirty = True
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' One-shot timer: it stops itself on the first tick, so the font lists are filled once, when
    ''' the timer fires; if EditorDone is already True it exits without filling. Errors from setting
    ''' focus are ignored.
    ''' </summary>
    Private Sub TimerFillFontCombo_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerFillFontCombo.Tick
        TimerFillFontCombo.Stop()
        If EditorDone = True Then
            Exit Sub
        End If
        FillFontCombo()
        Try
            txtMain.Focus()
        Catch e1 As Exception

        End Try

    End Sub

    Private Sub mnuSpellMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSpellMenu.Click

    End Sub

    ''' <summary>
    ''' With a dictionary the spelling commands are shown; without one they are hidden and the
    ''' install item is shown. mnuInstallDictionary is only ever made visible here, never hidden.
    ''' </summary>
    Private Sub mnuSpellMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSpellMenu.DropDownOpening
        If modSJ.cSpell.DictAvailable = True Then
            mnuClear.Visible = True
            mnuSpellingOn.Visible = True
            mnuCheckNow.Visible = True
        Else
            mnuSpellingOn.Visible = False
            mnuClear.Visible = False
            mnuCheckNow.Visible = False
            mnuInstallDictionary.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Undo and redo are enabled from txtMain's CanUndo and CanRedo each time the menu opens, so
    ''' they track the current text state.
    ''' </summary>
    Private Sub mnuEdit_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.DropDownOpening
        If txtMain.CanUndo = True Then
            UndoCtrlZToolStripMenuItem.Enabled = True
        Else
            UndoCtrlZToolStripMenuItem.Enabled = False
        End If
        If txtMain.CanRedo = True Then
            RedoCtrlYToolStripMenuItem.Enabled = True
        Else
            RedoCtrlYToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' ResetFind runs before the Try. If showing the existing Find form throws, the error is
    ''' logged, a new frmFind is created with cLog, reset again and shown; a second failure is only
    ''' logged.
    ''' </summary>
    Private Sub ShowFind(ByVal HideReplace As Boolean)
        ResetFind(HideReplace)
        Try
            With Find
                .WindowState = FormWindowState.Normal
                .Show()
                .BringToFront()
                Find.cmbFind.Focus()
            End With

        Catch e As Exception
            cLog.AddAction(e, System.Reflection.MethodBase.GetCurrentMethod())
            Try
                Find = New Lorbeto.frmFind(cLog)
                ResetFind(HideReplace)
                With Find
                    .Show()
                    .BringToFront()
                    Find.cmbFind.Focus()
                End With

            Catch e1 As Exception
                cLog.AddAction(e1, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Try

    End Sub

#Region "Locations aka Places"

    Private Sub ListLocUsed_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListLocUsed.DoubleClick
        EditSelectedLocation(Me.ListLocUsed)
    End Sub


    ''' <summary>
    ''' Both this drop and the drop on ListLocAll pass the same False, True, False flags, to
    ''' AddToUsedList here and to RemoveFromScene there.
    ''' </summary>
    Private Sub ListLocUsed_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocUsed.DragDrop
        'This event is in view when the mouse is over the usedlocs listview and
        'the user releases the mouse button
        AddToUsedList(Me.ListLocUsed, e, False, True, False)
    End Sub

    ''' <summary>
    ''' Drops are refused unless DraggingLocation is True, and are then accepted as Copy only when
    ''' the data carries a string.
    ''' </summary>
    Private Sub ListLocUsed_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocUsed.DragOver
        If DraggingLocation = False Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub ListLocUsed_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListLocUsed.ItemDrag
        ' Only left-button drags start, passing DraggingLocation and the Move effect to DragStart.
        If e.Button = MouseButtons.Left Then
            Try
                DragStart(ListLocUsed, DraggingLocation, DragDropEffects.Move)
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Sub

    Private Sub ListLocAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListLocAll.DoubleClick
        EditSelectedLocation(Me.ListLocAll)
    End Sub

    ''' <summary>
    ''' Dropping onto the all-locations list removes the dragged location from the scene rather than
    ''' adding it.
    ''' </summary>
    Private Sub ListLocAll_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListLocAll.DragDrop
        RemoveFromScene(e, False, True, False)
    End Sub

#End Region

End Class
End Namespace
