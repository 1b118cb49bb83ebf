' Sets up and supports the scene editor form: it fills the chapter, scene, viewpoint, status,
' field and time combos and the character, location and item lists from cProject for the scene in
' LocalScID, and it reads and saves the editor's layout and option settings. Most fill routines
' raise SuppressComboChange, and formatting routines raise SuppressSnapshot, while they change
' controls from code, then clear the flag again. Order matters: SetupControlArrays must build
' cmbFieldVal and lblFieldTitle before FillFieldCombos uses them, and FillAllCombos selects a
' status index that only makes sense once FillStatusCombo has added the status names. Timers for
' word count and backups and a few toolbar, list and drag handlers complete the form's setup.
Option Strict Off
Option Explicit On

Imports Lorbeto
Imports yW5Lib
Imports TalbeFen
Imports SJVars
Imports SJVars.clsShared

Namespace yWriter5
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    Private Sub ClearSelectionFormatting()
        Dim PrevChar As String

        Try
            ' SelectedText holds plain text only. Writing it back replaces the selection with
            ' text in one uniform format, which is then reset to a regular style to strip bold,
            ' italic and similar runs inside it.
            PrevChar = Me.txtMain.SelectedText
            Me.txtMain.SelectedText = PrevChar
            ' Writing SelectedText leaves the caret at the end of the inserted text, so stepping
            ' back by its length reselects it; e.g. a 5-character selection at 10 leaves the caret
            ' at 15 and Select(10, 5) picks the same span again.
            Me.txtMain.Select(Me.txtMain.SelectionStart - PrevChar.Length, PrevChar.Length)
            ' The reselected span now has one font, so SelectionFont returns a font and not
            ' Nothing, and a copy of it with only the Regular style can be built.
            Me.txtMain.SelectionFont = New Font(Me.txtMain.SelectionFont, FontStyle.Regular)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Each item is a clsComboItem carrying the character's ID and Title, shown through
    ''' DisplayMember "Title", so callers can select by ID through cCombo.FindIDinCombo.
    ''' </summary>
    Private Sub FillCharCombo()
        'Fill the viewpoint combo with characters
        Dim Item As clsComboItem
        Dim Ch As clsCharacter

        Try
            With Me.cmbViewpoint
                .Items.Clear()
                .DisplayMember = "Title"
                For Each Ch In Me.cProject.Chars
                    Item = New clsComboItem(Ch.ID, Ch.Title)
                    .Items.Add(Item)
                Next
            End With
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub FillSceneCombo()
        Dim Item As clsComboItem
        Dim i As Integer
        Dim ID As Integer
        Dim Sc As clsScene

        ' The flag is cleared and layout resumed in Finally, so neither stays suspended when the
        ' project lookup or the fill throws.
        Me.SuppressComboChange = True
        Me.cmbScene.SuspendLayout()
        Try
            ' Only scenes of the chapter that owns the current scene are listed, not every scene
            ' in the project.
            ID = Me.cProject.SceneByID(Me.LocalScID).BelongsToChID

            Me.cmbScene.Items.Clear()
            Me.cmbScene.DisplayMember = "Title"
            ' Scenes are fetched by their 1-based position within the chapter, from 1 to
            ' SceneCount, so the combo order follows the chapter's scene order.
            For i = 1 To Me.cProject.ChapterByID(ID).SceneCount
                Sc = Me.cProject.SceneByChID(ID, i)
                Item = New clsComboItem(Sc.ID, Sc.Title)
                Me.cmbScene.Items.Add(Item)
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        Finally
            Me.cmbScene.ResumeLayout()
            Me.SuppressComboChange = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns the new scene's ID, or 0 if creating or attaching it fails, since the function value
    ''' is never assigned on that path.
    ''' </summary>
    Private Function AddSceneToChapter(ByVal ChID As Integer) As Integer
        'Add a blank scene to chapter ChID
        Dim NewSc As Integer

        Try
            ' The project creates the scene first and the chapter then records its ID; both steps
            ' are needed for the scene to show up in the chapter's scene list.
            NewSc = Me.cProject.AddNewScene(ChID)
            Me.cProject.ChapterByID(ChID).AddSceneID(NewSc)
            AddSceneToChapter = NewSc
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Private Sub FillAllCombos(ByRef cScene As clsScene)
        Dim FillLists As New clsFillList

        'Fill the list of chapters
        Try
            Me.SuppressComboChange = True
            Me.FillChapterCombo()
            ' Raised again before the selection step because fill routines can clear the flag on
            ' exit (FillSceneCombo does so in its Finally), and the selection must not look like a
            ' user change.
            Me.SuppressComboChange = True
            cCombo.FindIDinCombo(cScene.BelongsToChID, Me.cmbChapter)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        'Fill the list of scenes
        Try
            Me.SuppressComboChange = True
            Me.FillSceneCombo()
            ' FillSceneCombo has just reset the flag in its Finally, so it is set again before the
            ' scene is selected.
            Me.SuppressComboChange = True
            cCombo.FindIDinCombo(cScene.ID, Me.cmbScene)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        'Fill the list of viewpoints
        Me.FillVPCombo(False)

        'Fill the list of statuss
        Try
            Me.SuppressComboChange = True
            ' Status values start at 1 while FillStatusCombo skips StatusNames(0), so status n
            ' sits at index n-1; e.g. status 2 selects index 1, the translation of StatusNames(2).
            Me.cmbStatus.SelectedIndex = cScene.Status - 1
            'the above throws an error when the index 0 not 1 and 3 rather than 2
            If Me.cmbStatus.SelectedIndex = -1 Then Me.cmbStatus.SelectedIndex = 0
            Me.SuppressComboChange = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        If Me.cProject Is Nothing Then Exit Sub

        'Fill lists of available and used characters, locations & items
        Try
            'Populate the list of all characters in this scene
            FillLists.FillAllCharList(Me.cProject, Me.ListCharAll, False)
            FillLists.FillCharInScene(Me.cProject, Me.ListCharUsed, cScene.ID, False)
            ' Preselects the first character in the scene so an item is already chosen when the
            ' used list has entries; an empty list is left with no selection.
            If Me.ListCharUsed.Items.Count > 0 Then Me.ListCharUsed.Items(0).Selected = True

            'Populate the list of all locations in this scene
            FillLists.FillAllLocations(Me.cProject, Me.ListLocAll)
            FillLists.FillLocationsInScene(Me.cProject, Me.ListLocUsed, Me.LocalScID)

            'Populate the lists of all/used items
            FillLists.FillAllItems(Me.cProject, Me.ListItemsAll)
            FillLists.FillItemsInScene(Me.cProject, Me.listItemsUsed, Me.LocalScID)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub FillVPCombo(ByVal ReselectCurrent As Boolean)
        'Fill the viewpoint combo, optionally retaining the current selection
        Dim CurCh As Integer

        Try
            ' The current viewpoint ID is read before FillCharCombo clears the items, as the old
            ' selection is lost once the combo is refilled.
            CurCh = Me.CurrentVPID

            Me.SuppressComboChange = True
            FillCharCombo()

            ' With ReselectCurrent the previously chosen character is kept (only if its ID is
            ' positive); otherwise the viewpoint stored on the scene is selected.
            If ReselectCurrent Then
                If CurCh > 0 Then cCombo.FindIDinCombo(CurCh, Me.cmbViewpoint)
            Else
                cCombo.FindIDinCombo(Me.cProject.SceneByID(Me.LocalScID).ViewPointID, Me.cmbViewpoint)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressComboChange = False
    End Sub

    Private Sub DisableControls()
        DisableOrEnable(False)
    End Sub
    Private Sub EnableControls()
        DisableOrEnable(True)
    End Sub

    ''' <summary>
    ''' Only GroupBoxes directly on the form are toggled; controls inside them follow their group's
    ''' Enabled state, and any other top-level control keeps its state.
    ''' </summary>
    Private Sub DisableOrEnable(ByVal Enable As Boolean)
        Dim ctl As Windows.Forms.Control

        On Error GoTo ErrHandler
        For Each ctl In Me.Controls
            If TypeOf ctl Is GroupBox Then
                ctl.Enabled = Enable
            End If
        Next
        Exit Sub
ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        ' After logging, execution continues with the next statement, so one failing control does
        ' not stop the loop over the rest.
        Resume Next
    End Sub

    ''' <summary>
    ''' CurrentPos is shared with RestorePos, which puts the caret back at this stored offset;
    ''' failures in either are ignored on purpose.
    ''' </summary>
    Private Sub StorePos()
        'Store the current selection start
        Try
            Me.CurrentPos = Me.txtMain.SelectionStart
        Catch ex As Exception
            'Not fussed if this fails, only used for marking selections
        End Try
    End Sub

    Private Sub RestorePos()
        'Restore the stored selection start
        Try
            Me.txtMain.SelectionStart = Me.CurrentPos
        Catch ex As Exception
            'Not fussed if this fails, only used for marking selections
        End Try
    End Sub

    Private Sub SetIndent(ByRef RTFBox As Windows.Forms.RichTextBox)
        'Set an appropriate indent for the text in this textbox
        Me.SuppressSnapshot = True
        Try
            ' The whole text is selected so the indent applies to every paragraph, and the caret
            ' is put back at the start afterwards.
            RTFBox.SelectAll()
            If Not cOSInfo.IsWine() Then
                ' The hanging indent is measured from the first line, so with CurrentIndent 20 the
                ' first line starts at 26 and following lines at 26 - 20 = 6, giving a first-line
                ' indent of CurrentIndent over a 6-pixel margin.
                RTFBox.SelectionIndent = Me.CurrentIndent + 6
                RTFBox.SelectionHangingIndent = -Me.CurrentIndent
            Else 'Ubuntu GUI can erroneously produce huge indents when using rich text boxes
                RTFBox.SelectionIndent = 0
                RTFBox.SelectionHangingIndent = 0
            End If
            RTFBox.Select(0, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressSnapshot = False
    End Sub

    ''' <summary>
    ''' Writes the same "Editor" window key and "EditorWindowHSplit" value that ReadEditorSettings
    ''' reads back, so the two must keep matching names.
    ''' </summary>
    Private Sub SaveFormSettings()
        'Save (new) form settings for this EDITOR form
        cSettings.StoreWindowSettings("Editor", Me)
        cSettings.sSet("EditorWindowHSplit", Me.TableLayoutMainDetails.Height)
    End Sub

    Private Sub SetGoalsLabels()
        'Set the labels for the goals/conflict/outcome according to current language and whether the scene is action or reaction. Called on load & when switching the type
        Try
            If Me.optAction.Checked Then
                Me.lblGoal.Text = cLang.GetTranslation("Goal")
                Me.lblConflict.Text = cLang.GetTranslation("Conflict")
                Me.lblOutcome.Text = cLang.GetTranslation("Outcome")
            Else 'reaction
                Me.lblGoal.Text = cLang.GetTranslation("Reaction")
                Me.lblConflict.Text = cLang.GetTranslation("Dilemma")
                Me.lblOutcome.Text = cLang.GetTranslation("Choice")
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub DisplayCharacter(ByVal CharID As Integer)
        Dim Ch As clsCharacter

        On Error GoTo ErrHandler
        ' Nothing is shown while no viewpoint is selected in the combo, even if a valid CharID is
        ' passed.
        If Me.cmbViewpoint.SelectedIndex < 0 Then Exit Sub
        ' Zero or negative IDs mean no character: all fields are emptied and the ID label is set
        ' to -1.
        If CharID <= 0 Then
            Me.txtCharDesc.Text = ""
            Me.txtCharNotes.Text = ""
            Me.lblViewpointChar.Text = ""
            Me.lblFullName.Text = ""
            Me.lblSelectedCharID.Text = -1
            Exit Sub
        End If

        Me.lblSelectedCharID.Text = CharID
        Ch = Me.cProject.CharByID(CharID)
        ' The description box is built up as DESC, GOALS and BIO sections separated by blank
        ' lines, ending with a hint to double-click to edit.
        Me.txtCharDesc.Text = "DESC: " & Ch.DescText
        Me.txtCharDesc.Text = Me.txtCharDesc.Text & ControlChars.CrLf & ControlChars.CrLf & "GOALS: " & Ch.Goals
        Me.txtCharDesc.Text = Me.txtCharDesc.Text & ControlChars.CrLf & ControlChars.CrLf & "BIO: " & Ch.Bio
        Me.txtCharDesc.Text = Me.txtCharDesc.Text & ControlChars.CrLf & ControlChars.CrLf & "Double-click to edit this information"
        Me.txtCharNotes.Text = "NOTES: " & Ch.Notes
        Me.txtCharNotes.Text = Me.txtCharNotes.Text & ControlChars.CrLf & ControlChars.CrLf & "Double-click to edit this information"
        Me.lblViewpointChar.Text = Ch.Title
        Me.lblFullName.Text = Ch.FullName
        Exit Sub

ErrHandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        ' Each failing line is logged and skipped, so a partial display can remain rather than the
        ' routine stopping.
        Resume Next
    End Sub

    Private Sub ResetFontColour(ByRef RTFBox As Windows.Forms.RichTextBox)
        'Reset the font colour of the text in this textbox
        Try
            RTFBox.SuspendLayout()
            Me.SuppressSnapshot = True
            ' Selecting from 0 to the text length recolours all text with FGColour before the
            ' selection is collapsed to the start again.
            RTFBox.Select(0, RTFBox.Text.Length)
            RTFBox.SelectionColor = Me.FGColour
            RTFBox.Select(0, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressSnapshot = False
        RTFBox.ResumeLayout()
    End Sub

    Private Sub DisplayTabIcons()
    End Sub


    ''' <summary>
    ''' Stopping and starting again restarts the full interval, so the timer only fires once no
    ''' reset has happened for that long; the interval itself is set in StartWCTimer.
    ''' </summary>
    Private Sub ResetWCTimer()
        Me.TimerWC.Stop()
        Me.TimerWC.Start()
    End Sub

    Private Sub StartWCTimer()
        ' 3000 ms gives a three-second delay before the word count timer fires.
        Me.TimerWC.Interval = 3000
        Me.TimerWC.Start()
    End Sub
    Private Sub StopWCTimer()
        Me.TimerWC.Stop()
    End Sub

    Private Sub StartBackupTimer()
        'Call a project backup every minute
        Me.TimerBackup.Interval = 60000
        Me.TimerBackup.Start()
    End Sub
    Private Sub StopBackupTimer()
        Me.TimerBackup.Stop()
    End Sub

    Private Sub FindVPInCombo()
        'Set the viewpoint combo selection to this scene
        Me.SuppressComboChange = True
        Try
            cCombo.FindIDinCombo(Me.cProject.SceneByID(Me.LocalScID).ViewPointID, Me.cmbViewpoint)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressComboChange = False
    End Sub

    Private Sub ReadFontBarSetting()
        Try
            ' The menu check mark and the toolbar visibility are set together so they always agree
            ' with the stored "HideFontBar" value, which defaults to False.
            If cSettings.sGet("HideFontBar", False) Then
                Me.HideFontBarToolStripMenuItem1.Checked = True
                Me.ToolStripFontbar.Visible = False
            Else
                Me.HideFontBarToolStripMenuItem1.Checked = False
                Me.ToolStripFontbar.Visible = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ReadDateModeSetting()
        ' Chooses which date input frame is shown first from "DefaultToSpecificDate"; with no
        ' stored value the days/hours/minutes frame is shown.
        If cSettings.sGet("DefaultToSpecificDate", False) Then
            Me.ShowSpecificDateFrame()
        Else
            Me.ShowDHMFrame()
        End If
    End Sub

    Private Sub ReadAllowTabsSetting()
        If cSettings.sGet("AllowTabsInEditor", False) Then
            Me.AllowTABInEditorWindowToolStripMenuItem.Checked = True
            Me.AllowTabsInEditor = True
        Else
            Me.AllowTABInEditorWindowToolStripMenuItem.Checked = False
            Me.AllowTabsInEditor = False
        End If
        ' AcceptsTab makes the Tab key insert a tab in txtMain instead of moving focus to the next
        ' control.
        Me.txtMain.AcceptsTab = Me.AllowTabsInEditor
    End Sub

    Private Sub FillCombos()
        'Fill all the combos on the editor form: chapters, scenes, tags, times, viewpoints, etc
        Me.SuppressSnapshot = True

        Try
            'Fill extra field combos etc
            cLog.AddAction("Started Fill Combos", "", "")
            Me.FillFieldCombos()

            'Need to add status
            Me.FillStatusCombo()

            'Fill the time combos
            If Me.cmbMinute.Items.Count = 0 Then Me.FillTimeCombos()

            'Fill the font name/size lists
            Me.TimerFillFontCombo.Start()

            cLog.AddAction("Finished Fill Combos", "", "")
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


        Me.SuppressSnapshot = False
    End Sub

    Private Sub FillFieldCombos()
        'Fill the extra field combos
        Dim i As Integer
        Dim j As Integer

        Me.SuppressComboChange = True
        Try
            'Set up values for field combos
            For i = 0 To 3
                cLog.AddAction("Setting up field combo " & i + 1, "", "")

                'Fill the field value combos with numbers
                With Me.cmbFieldVal(i)
                    .Items.Clear()
                    For j = 1 To 10
                        .Items.Add(CStr(j))
                    Next
                    .SelectedIndex = 0
                    .Tag = i
                End With
            Next

            'Set the field labels from the project's field titles
            For i = 1 To 4
                cLog.AddAction("Setting field label " & i & " to " & Me.cProject.FieldTitle(i), "", "")
                Me.lblFieldTitle(i - 1).Text = Me.cProject.FieldTitle(i) & ":"
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressComboChange = False
    End Sub

    ''' <summary>
    ''' SuppressReadSettings guards against the routine running again while it is already running,
    ''' and it is cleared at the end.
    ''' </summary>
    Public Sub ReadEditorSettings()
        'We call this from clsSettings at startup, and also from modMenu when returning to the editor after a search: it doesn' need to do anything(?)
        Dim EdHeight As Integer

        If Me.SuppressReadSettings Then Exit Sub
        Me.SuppressReadSettings = True

        'Read the editor form layout
        Try
            cLog.AddAction("Reading Editor Settings", "", "")
            cSettings.ReadWindowSettings("Editor", Me, True)
            EdHeight = cSettings.sGet("EditorWindowHSplit", Me.TableLayoutMainDetails.Height)
            ' The stored split height is kept between half the detail table's current height and
            ' half the form height; e.g. with a form 800 high a stored 600 becomes 400.
            If EdHeight > Me.Height / 2 Then
                EdHeight = Me.Height / 2
            ElseIf EdHeight < Me.TableLayoutMainDetails.Height / 2 Then
                EdHeight = Me.TableLayoutMainDetails.Height / 2
            End If
            ' Switching Dock to None and back to Fill makes txtDesc dock again, so it is laid out
            ' anew around the new split height.
            Me.txtDesc.Dock = Windows.Forms.DockStyle.None
            Me.txtDesc.Dock = Windows.Forms.DockStyle.Fill
            Me.TableLayoutMainDetails.Height = EdHeight
        Catch ex As Exception
        End Try

        Try
            Me.Maxed = cSettings.sGet("EditorMaxed", False)
            cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))
            Me.RefreshSettings()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Me.SuppressReadSettings = False
    End Sub

    Private Sub SetupControlArrays()
        'Set controls tags to index in an array
        Dim i As Integer

        Try
            'Set the tags for the field label/val datacombos/listboxes (should really be done in the redesigner)
            cLog.AddAction("Setting up control arrays", System.Reflection.MethodBase.GetCurrentMethod)
            ' The four field combos and labels are gathered into arrays so other routines can
            ' address them by index; FillFieldCombos relies on these arrays existing.
            Me.cmbFieldVal = New Windows.Forms.ComboBox() {Me.cmbField0, Me.cmbField1, Me.cmbField2, Me.cmbField3}
            Me.lblFieldTitle = New Windows.Forms.Label() {Me.lblField0, Me.lblField1, Me.lblField2, Me.lblField3}
            For i = 0 To 3
                Me.lblFieldTitle(i).Tag = i
                Me.cmbFieldVal(i).Tag = i
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub FillTimeCombos()
        'Fill the time value comboboxes with hours & minutes
        Dim Hour As Integer
        Dim Min As Integer

        Me.SuppressComboChange = True
        Try
            'Add hours 0-23 to combo
            If Me.cmbHour.Items.Count = 0 Then
                Me.cmbHour.Items.Clear()
                Me.cmbLastsHours.Items.Clear()
                For Hour = 0 To 23 'dictate 24 hour time in here
                    Me.cmbHour.Items.Add(CStr(Hour))
                    Me.cmbLastsHours.Items.Add(CStr(Hour))
                Next
                Me.cmbHour.SelectedIndex = 0
                Me.cmbLastsHours.SelectedIndex = 0
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Try
            'Add minutes 0-59 to combo
            If Me.cmbMinute.Items.Count = 0 Then
                Me.cmbMinute.Items.Clear()
                Me.cmbLastsMinutes.Items.Clear()
                For Min = 0 To 59
                    ' Minutes are padded to two digits, e.g. 5 becomes "05", for both the
                    ' start-time and duration minute combos.
                    Me.cmbMinute.Items.Add(Format(Min, "00"))
                    Me.cmbLastsMinutes.Items.Add(Format(Min, "00"))
                Next
                Me.cmbMinute.SelectedIndex = 0
                Me.cmbLastsMinutes.SelectedIndex = 0
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressComboChange = False
    End Sub

    Private Sub FillHighlightMenu()
        Dim Cnt As Integer
        Dim HiCol As Color

        'Remove any 'recent colours' already in menu
        Try
            ' The last two drop-down items are fixed entries; only the colour items added before
            ' them are removed, from the front.
            Do While Me.tsmHighlight.DropDownItems.Count > 2
                Me.tsmHighlight.DropDownItems.RemoveAt(0)
            Loop
        Catch ex As Exception
        End Try

        'Add any stored colours to menu
        Try
            Cnt = 0
            ' Colours are read as HighlightColour1, HighlightColour2 and so on, stopping at the
            ' first key that returns Color.Empty.
            Do
                Cnt += 1
                HiCol = cSettings.sGet("HighlightColour" & Cnt, Color.Empty)
                If HiCol = Color.Empty Then Exit Do
                AddHighlightTSM(HiCol)
            Loop Until HiCol = Color.Empty
        Catch ex As Exception
        End Try

        'No colours in menu, so add in the default yellow
        Try
            ' Two or fewer items means no stored colour was added, so yellow is offered as the
            ' single highlight colour.
            If Me.tsmHighlight.DropDownItems.Count <= 2 Then AddHighlightTSM(Color.Yellow)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddHighlightTSM(ByVal NewColour As Color)
        Dim Menu As Windows.Forms.ToolStripMenuItem
        Dim Bmp As Bitmap
        Dim Gfx As Graphics

        Try
            Menu = New Windows.Forms.ToolStripMenuItem
            ' The colour is kept in Tag as an ARGB integer and drawn as a solid 16x16 swatch for
            ' the menu image.
            Menu.Tag = NewColour.ToArgb
            Bmp = New Bitmap(16, 16, Imaging.PixelFormat.Format32bppRgb)
            Gfx = Graphics.FromImage(Bmp)
            Gfx.Clear(NewColour)
            Menu.Image = Bmp
            Gfx.Dispose()
            ' The count is taken before insertion, minus the two fixed items' offset; e.g. with
            ' only the fixed two present the new item is "Highlight 1".
            Menu.Text = "Highlight " & Me.tsmHighlight.DropDownItems.Count - 1
            ' The first colour goes to the top, later ones go to position 1; e.g. adding three
            ' colours gives Highlight 1, Highlight 3, Highlight 2, then the fixed items.
            If Me.tsmHighlight.DropDownItems.Count = 2 Then
                Me.tsmHighlight.DropDownItems.Insert(0, Menu)
            Else
                Me.tsmHighlight.DropDownItems.Insert(1, Menu)
            End If
            AddHandler Menu.Click, AddressOf HighlightClicked
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub FillStatusCombo()
        Dim Cnt As Integer
        Try
            Me.SuppressComboChange = True
            Me.cmbStatus.Items.Clear()
            ' The loop starts at 1, so StatusNames(0) is never listed and combo index i stands for
            ' status i+1.
            For Cnt = 1 To StatusNames.Length - 1
                Me.cmbStatus.Items.Add(cLang.GetTranslation(StatusNames(Cnt)))
            Next Cnt
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Me.SuppressComboChange = False
    End Sub


    Private Sub tsbBold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbBold.Click
        ' SuppressSnapshot stays set only while the selection is restyled, and is cleared straight
        ' after.
        Me.SuppressSnapshot = True
        MarkSelectionBold()
        Me.SuppressSnapshot = False
    End Sub

    Private Sub tsbItalic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbItalic.Click
        Me.SuppressSnapshot = True
        MarkSelectionItalic()
        Me.SuppressSnapshot = False
    End Sub

    Private Sub tsbUnderline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbUnderline.Click
        Me.SuppressSnapshot = True
        MarkSelectionUnderline()
        Me.SuppressSnapshot = False
    End Sub

    Private Sub tsmEditListItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmEditListItem.Click
        Dim Lst As Windows.Forms.ListView

        Try
            ' WhichListClicked resolves the list the context menu was opened on; used and all
            ' lists of the same kind go to the same editor routine.
            Lst = WhichListClicked(sender)
            If Lst.Equals(Me.ListCharUsed) Then
                EditSelectedCharacter(Me.ListCharUsed)
            ElseIf Lst.Equals(Me.ListCharAll) Then
                EditSelectedCharacter(Me.ListCharAll)
            ElseIf Lst.Equals(Me.ListLocUsed) Then
                EditSelectedLocation(Me.ListLocUsed)
            ElseIf Lst.Equals(Me.ListLocAll) Then
                EditSelectedLocation(Me.ListLocAll)
            ElseIf Lst.Equals(Me.listItemsUsed) Then
                EditSelectedItem(Me.listItemsUsed)
            ElseIf Lst.Equals(Me.ListItemsAll) Then
                EditSelectedItem(Me.ListItemsAll)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListCharUsed_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListCharUsed.DoubleClick
        EditSelectedCharacter(Me.ListCharUsed)
    End Sub

    Private Sub ListCharUsed_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharUsed.DragDrop
        Me.AddToUsedList(Me.ListCharUsed, e, True, False, False)
    End Sub

    Private Sub ListCharUsed_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles ListCharUsed.DragOver
        ' Drops are refused unless a character drag is in progress; with a character drag, string
        ' data is accepted as a copy, and any other data leaves the effect unchanged.
        If Me.DraggingChar = False Then
            e.Effect = DragDropEffects.None
        ElseIf e.Data.GetDataPresent(DataFormats.StringFormat, False) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

End Class
End Namespace
