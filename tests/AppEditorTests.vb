' Tests of the scene editor's jobs: spelling, speech, find/replace, the scene's lists, date/time and the editor's menus.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Public Class AppEditorTests

    ''' <summary>Starts the program on a copy of the sample with the given settings and opens scene 1 in the editor.</summary>
    Private Shared Function OpenEditor(ByRef ed As yWriter5.frmEditor, ParamArray settings As String()) As yWriter5.frmMain
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"), settings)
        ed = OpenScene(main)
        Return main
    End Function

    ''' <summary>
    ''' Row 0 is selected first because the Edit Scene command works on the selected scene. DoEvents
    ''' lets the editor window appear before Editor() looks it up.
    ''' </summary>
    Private Shared Function OpenScene(main As yWriter5.frmMain) As yWriter5.frmEditor
        SelectRows(main.ListScenes, 0)
        main.mnuEditScene.PerformClick()
        Application.DoEvents()
        Return Editor()
    End Function

    Private Shared Function ColourAt(box As RichTextBox, word As String) As Integer
        ' Selects the first occurrence of the word, so the word must be present in the text. The
        ' box's selection moves as a side effect, and later steps that type into the box reset it
        ' themselves.
        box.Select(box.Text.IndexOf(word), word.Length)
        Return box.SelectionColor.ToArgb
    End Function

    ''' <summary>An answer that sets the window's first control of type T and clicks its accept button.</summary>
    Private Shared Function Accepting(Of T As Control)(setValue As Action(Of T)) As Func(Of Form, Boolean)
        ' For any window shown, the answer sets the first T found in AllControls order and then
        ' clicks AcceptButton. The form must have an AcceptButton, or the call fails with a null
        ' reference.
        Return Function(f)
                   setValue(AllControls(f).OfType(Of T).First)
                   f.AcceptButton.PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub SpellCheckOnOpenSaveAndF7WithCustomDictionary()
        ' The word list holds only "the", "ann" and "opened". The sample's "door" is therefore
        ' unknown and gets the spelling colour, while "Ann" keeps the plain colour used as
        ' "known".
        Dim dict = Path.Combine(SettingsFolder(), "Dict")
        Directory.CreateDirectory(dict)
        File.WriteAllLines(Path.Combine(dict, "2of12inf.txt"), {"the", "ann", "opened"})
        Try
            Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"), "AutoSpell=True")
                ' Waits until the lower-case list entry is accepted, so the colouring done when
                ' the scene opens already uses this word list.
                WaitFor(Function() yWriter5.modSJ.cSpell.WordOK("ann"))
                Dim ed = OpenScene(main)
                Dim known = ColourAt(ed.txtMain, "Ann")
                Assert.NotEqual(known, ColourAt(ed.txtMain, "door"))
                ed.txtMain.Text = "Ann opened the door."
                ' Saving new text runs the check again while AutoSpell is on, so "door" is still
                ' marked.
                ed.mnuSave.PerformClick()
                Assert.NotEqual(known, ColourAt(ed.txtMain, "door"))
                ' Add-to-dictionary acts on the selection. It writes the word to Custom.txt beside
                ' the word list and clears its mark at once.
                ed.txtMain.Select(ed.txtMain.Text.IndexOf("door"), 4)
                ed.ctxAddToDict.PerformClick()
                Assert.Equal("door", File.ReadAllText(Path.Combine(dict, "Custom.txt")).Trim())
                Assert.Equal(known, ColourAt(ed.txtMain, "door"))
                ' The menu toggles the setting, and AutoSpell started True, so this click turns it
                ' off and stores False.
                ed.mnuSpellingOn.PerformClick()
                Assert.False(SJVars.clsShared.cSettings.sGet("AutoSpell", True))
                ed.txtMain.Text = "Ann opened the blip door."
                ed.mnuSave.PerformClick()
                ' With AutoSpell off, saving leaves the unknown "blip" uncoloured, but Check Now
                ' still marks it.
                Assert.Equal(known, ColourAt(ed.txtMain, "blip"))
                ed.mnuCheckNow.PerformClick()
                Assert.NotEqual(known, ColourAt(ed.txtMain, "blip"))
            End Using
        Finally
            ' Runs even when an assertion fails, so later tests do not inherit this word list or
            ' Custom.txt.
            Directory.Delete(dict, True)
        End Try
    End Sub

    <Fact>
    Public Sub ViewInReverseOrderReversesEachLine()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed)
            ed.txtMain.Text = "one two" & vbLf & "three four"
            ' The menu opens exactly one file. Each line's words are reversed and each word is
            ' followed by a space, with no break between lines: "one two" gives "two one " and
            ' "three four" gives "four three ".
            Dim file = Opened(Sub() ed.ViewInReverseOrderToolStripMenuItem.PerformClick()).Single
            Assert.Equal("two one four three ", IO.File.ReadAllText(file))
        End Using
    End Sub

    <Fact>
    Public Sub ReadAloudAndVoiceChoice()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed)
            ' With an empty selection the whole text is read. The assertion below shows the <TEX …
            ' /TEX> tag is removed with no space left behind: "Ann <TEX x /TEX>opened" becomes
            ' "Ann opened".
            ed.txtMain.Text = "Ann <TEX x /TEX>opened the door."
            ed.txtMain.Select(0, 0)
            ' Picks the first voice whose entry ends in "(en-gb)". If none matches, FindIndex
            ' gives -1 and the list is left with no selection.
            Answering(Sub() ed.tsbSetupSpeech.PerformClick(),
                      Accepting(Of ListBox)(Sub(l) l.SelectedIndex = l.Items.Cast(Of String).ToList.FindIndex(Function(v) v.EndsWith("(en-gb)"))))
            ed.tsbReadAloud.PerformClick()
            ' The private SpeechEngine field and its mTextFile and mProcess fields are read by
            ' reflection to see the text that was handed over and the process that was started.
            Dim talker = GetType(yWriter5.frmEditor).GetField("SpeechEngine", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ed)
            Dim file = CStr(talker.GetType.GetField("mTextFile", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(talker))
            Assert.Equal("Ann opened the door.", IO.File.ReadAllText(file))
            Dim p = CType(talker.GetType.GetField("mProcess", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(talker), Process)
            ' The chosen voice is passed as a quoted -v option without its parentheses: "(en-gb)"
            ' becomes "en-gb".
            Assert.StartsWith("-v ""en-gb""", p.StartInfo.Arguments)
            ' Waits for speech to finish, then pumps messages until the editor shows the Read
            ' Aloud button again.
            p.WaitForExit(3000)
            WaitFor(Function()
                        Application.DoEvents()
                        Return ed.tsbReadAloud.Visible
                    End Function)
            Assert.True(ed.tsbReadAloud.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FindReplaceInTheScene()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed)
            ed.txtMain.Text = "a cat, a Cat and a dog"
            ed.txtMain.Select(0, 0)
            ed.mnuReplace.PerformClick()
            ' Replace opens the shared find window, and the same instance is reused for every step
            ' below.
            Dim f = Application.OpenForms.OfType(Of Lorbeto.frmFind).Single
            Assert.True(f.Visible)
            Filling("cmbFind=cat", "cmdFindNext")(f)
            ' In "a cat, a Cat and a dog" the first match is at 2. The next one is "Cat" at 9, so
            ' matching ignores case unless chkCase is set.
            Assert.Equal(2, ed.txtMain.SelectionStart)
            Filling("cmdFindNext")(f)
            Assert.Equal(9, ed.txtMain.SelectionStart)
            Filling("cmdPrevious")(f)
            Assert.Equal(2, ed.txtMain.SelectionStart)
            ' Replace changes only the current match at 2 and leaves "Cat" alone.
            Filling("cmbReplace=rat", "cmdReplace")(f)
            Assert.Equal("a rat, a Cat and a dog", ed.txtMain.Text)
            Filling("cmbFind=a", "cmbReplace=the", "chkCase=True", "cmdReplaceAll")(f)
            ' With Replace All every lower-case "a" becomes "the", even inside words. For example
            ' "rat" becomes "rthet", "Cat" becomes "Cthet" and "and" becomes "thend".
            Assert.Equal("the rthet, the Cthet thend the dog", ed.txtMain.Text)
            ' Past the last match, find and replace wrap to a match at the very start.
            ed.txtMain.Text = "cat nap"
            ed.txtMain.Select(4, 0)
            Answering(Sub() Filling("cmbFind=cat", "cmdFindNext")(f))
            Assert.Equal(0, ed.txtMain.SelectionStart)
            ed.txtMain.Select(4, 0)
            Answering(Sub() Filling("cmbReplace=rat", "cmdReplace")(f))
            Assert.Equal("rat nap", ed.txtMain.Text)
            ed.txtMain.Select(0, 0)
            ' Searching backwards from position 0 of "rat nap" wraps round to the last match,
            ' "nap" at 4.
            Answering(Sub() Filling("cmbFind=nap", "cmdPrevious")(f))
            Assert.Equal(4, ed.txtMain.SelectionStart)
        End Using
    End Sub

    ''' <summary>Drops IDs on a list as a drag from the editor's other list does (DragOver sets the effect, DragDrop acts).</summary>
    Private Shared Sub Drop(ed As yWriter5.frmEditor, flag As String, list As String, ParamArray ids As String())
        ' Sets the private flag field named by the caller to True before the drop handlers run.
        GetType(yWriter5.frmEditor).GetField(flag, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(ed, True)
        ' The data carries the IDs as a string array. Copy or Move is allowed, and the effect
        ' starts as None until DragOver sets it.
        Dim e As New DragEventArgs(New DataObject(DataFormats.StringFormat, ids), 0, 0, 0, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        ' Both handlers get the same args, so DragDrop sees the effect that DragOver chose.
        CallPrivate(ed, list & "_DragOver", ed, e)
        CallPrivate(ed, list & "_DragDrop", ed, e)
    End Sub

    <Fact>
    Public Sub CharactersLocationsAndItemsAttachAndDetach()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed)
            Drop(ed, "DraggingItem", "listItemsUsed", "1")
            Drop(ed, "DraggingLocation", "ListLocAll", "1")
            Drop(ed, "DraggingChar", "ListCharAll", "1")
            Dim sc = Proj(main).SceneByID(1)
            ' As the asserts show, a drop on the items-used list attaches item 1 to scene 1. Drops
            ' on the location and character "All" lists leave those IDs unattached.
            Assert.Equal({True, False, False}, {sc.ContainsItemID(1), sc.ContainsLocID(1), sc.ContainsCharID(1)})
            Assert.Equal({"Key"}, Titles(ed.listItemsUsed))
            Assert.Equal(0, ed.ListLocUsed.Items.Count + ed.ListCharUsed.Items.Count)
            ' Dropping the character ID on the used list attaches it. The scene is fetched again
            ' so the check reads the project's current state.
            Drop(ed, "DraggingChar", "ListCharUsed", "1")
            Assert.True(Proj(main).SceneByID(1).ContainsCharID(1))
        End Using
    End Sub

    <Fact>
    Public Sub DateTimeDurationGoalsAndNotesAreSaved()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' A field value past the combo's range falls back to 1 and leaves the later fields as they are.
            Proj(main).SceneByID(1).Field(1) = 11
            Proj(main).SceneByID(1).Field(2) = 3
            Dim ed = OpenScene(main)
            ' Switches the scene to specific-date mode, which is checked after the save.
            ed.cmdSwitchDateMode1.PerformClick()
            ' The private click handlers are called by name. The date comes from the calendar and
            ' only the time of day from the picker (its 2000-01-01 date is not used), so the saved
            ' value is 2020-05-17 14:30.
            Answering(Sub() CallPrivate(ed, "lblSpecificDate_Click", ed, EventArgs.Empty),
                      Accepting(Of MonthCalendar)(Sub(c) c.SetDate(New Date(2020, 5, 17))))
            Answering(Sub() CallPrivate(ed, "lblSpecificTime_Click", ed, EventArgs.Empty),
                      Accepting(Of DateTimePicker)(Sub(c) c.Value = New Date(2000, 1, 1, 14, 30, 0)))
            ed.txtLastsDays.Text = "2"
            ed.txtGoal.Text = "Get in"
            ed.txtNotes.Text = "Check the lock"
            ' DoEvents lets the close finish before the saved scene is read through Saved.
            ed.mnuSaveAndExit.PerformClick()
            Application.DoEvents()
            Dim sc = Saved(main).SceneByID(1)
            Assert.True(sc.SpecificDateMode)
            Assert.Equal(New Date(2020, 5, 17, 14, 30, 0), sc.SpecificDateTime)
            ' LastsDays is compared as text, "2".
            Assert.Equal({"2", "Get in", "Check the lock"}, {CStr(sc.LastsDays), sc.Goal, sc.Notes})
            Assert.Equal({1, 3}, {sc.Field(1), sc.Field(2)})
        End Using
    End Sub

    <Fact>
    Public Sub WordUsageHighlightColoursAndFont()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed, "HighlightColour1=" & Color.Red.ToArgb, "HighlightColour2=" & Color.Lime.ToArgb)
            ' Top-20 counts are keyed by lower-case word. The sample's "Ann" and "door" each
            ' appear once.
            Dim words = WordCounts(Sub() ed.mnuTop20.PerformClick())
            Assert.Equal({"1", "1"}, {words("ann"), words("door")})
            ' Deleting the second row of the colour list and pressing OK leaves HighlightColour2
            ' reading as Color.Empty. Only the "Highlight 1" menu entry remains.
            Answering(Sub() ed.SetHighlightColourToolStripMenuItem.PerformClick(),
                      Function(f)
                          Dim l = CType(Ctl(f, "ListView1"), ListView)
                          l.FocusedItem = l.Items(1)
                          Return Filling("cmdDelete", "cmdOk")(f)
                      End Function)
            Assert.Equal(Color.Empty, SJVars.clsShared.cSettings.sGet("HighlightColour2", Color.Empty))
            Assert.Equal({"Highlight 1"}, ed.tsmHighlight.DropDownItems.OfType(Of ToolStripMenuItem).Select(Function(i) i.Text).Where(Function(t) t.StartsWith("Highlight")).ToArray)
            ' Characters 4 to 9 of "Ann opened the door." are "opened". The first highlight entry
            ' paints them with HighlightColour1, which is red.
            ed.txtMain.Select(4, 6)
            ed.tsmHighlight.DropDownItems(0).PerformClick()
            Assert.Equal(Color.Red.ToArgb, ed.txtMain.SelectionBackColor.ToArgb)
            ' OK stores the chosen font name in the settings. The second dialog's Cancel discards
            ' size 20, so the combo keeps 14.
            Answering(Sub() ed.mnuSelectFont.PerformClick(), Filling("cmbFont=DejaVu Serif", "cmbFontSize=14", "cmdOK"))
            Assert.Equal("DejaVu Serif", SJVars.clsShared.cSettings.sGet("EditorFontName", ""))
            Answering(Sub() ed.mnuSelectFont.PerformClick(), Filling("cmbFontSize=20", "cmdCancel"))
            Assert.Equal("14", ed.cmbFontSize.Text)
            ed.mnuSave.PerformClick()
            ' The editor's font is written into the scene's saved RTF.
            Assert.Contains("DejaVu Serif", SceneRtf(main, 1))
        End Using
    End Sub

    <Fact>
    Public Sub MarkKnownCharactersLocationsAndItems()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed)
            ' Records are added straight to the project, and each mark command then colours their
            ' titles in the text, one colour per kind.
            Proj(main).AddChar(New yW5Lib.clsCharacter With {.Title = "Bob"})
            Proj(main).AddLocation(New yW5Lib.clsLocation With {.Title = "Garden"})
            Proj(main).AddItem(New yW5Lib.clsItem With {.Title = "Lamp"})
            ed.txtMain.Text = "Bob met Ann in the Garden under the Lamp."
            ed.mnuMarkKnownChar.PerformClick()
            ed.mnuMarkKnownLocations.PerformClick()
            ed.mnuMarkKnownItems.PerformClick()
            Assert.Equal({Lorbeto.cColours.BlueInk.ToArgb, Color.Turquoise.ToArgb, Color.MediumOrchid.ToArgb},
                         {ColourAt(ed.txtMain, "Bob"), ColourAt(ed.txtMain, "Garden"), ColourAt(ed.txtMain, "Lamp")})
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAndSavingASceneKeepsItsText()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' Three open/save-and-exit cycles must leave the text and its count unchanged: "Ann
            ' opened the door." has 4 words.
            For i = 1 To 3
                OpenScene(main).mnuSaveAndExit.PerformClick()
                Application.DoEvents()
            Next
            Assert.Equal("Ann opened the door.", New RichTextBox With {.Rtf = SceneRtf(main, 1)}.Text)
            Assert.Equal(4, Saved(main).SceneByID(1).Wordcount)
            ' The editor's own copy gains no empty paragraph at its open, its saves or a toggle of the name marks.
            Dim ed = OpenScene(main)
            Assert.Equal("Ann opened the door.", ed.txtMain.Text)
            For i = 1 To 3
                ed.mnuSave.PerformClick()
            Next
            ed.mnuMarkKnownChar.PerformClick()
            Assert.Equal("Ann opened the door.", ed.txtMain.Text)
            ' Appends a new line at the end; the save must keep the line break.
            ed.txtMain.Select(ed.txtMain.TextLength, 0)
            ed.txtMain.SelectedText = vbLf & "Typed at the end."
            ed.mnuSaveAndExit.PerformClick()
            Assert.Equal("Ann opened the door." & vbLf & "Typed at the end.", New RichTextBox With {.Rtf = SceneRtf(main, 1)}.Text)
            ' A scene file that cannot be written leaves the change unsaved.
            Dim rtf = Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_00001.rtf")
            ed = OpenScene(main)
            ' Putting a folder in place of the scene's RTF file makes the write fail.
            File.Delete(rtf)
            Directory.CreateDirectory(rtf)
            ed.txtMain.SelectedText = "More. "
            ' The error window is closed, and Saved stays False.
            WithDialogsClosed(Sub() ed.mnuSave.PerformClick())
            Assert.False(ed.Saved)
            ' Removing the folder lets the last save-and-exit write the file and close the editor.
            Directory.Delete(rtf)
            ed.mnuSaveAndExit.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub AutobackupSettingsAndBackupOnSave()
        Dim ed As yWriter5.frmEditor = Nothing
        Using main = OpenEditor(ed)
            ' Sequential backups are set to every save (frequency 1), and the value is stored in
            ' the settings.
            Answering(Sub() ed.mnuSettings.PerformClick(), Filling("optSequential=True", "txtFreq=1", "cmdOK"))
            Assert.Equal(1, SJVars.clsShared.cSettings.sGet("SequentialFrequency", 5))
            ed.txtMain.Text = "Ann opened the red door."
            ed.mnuSave.PerformClick()
            Dim zip = Path.Combine(Proj(main).TodaysBackupFolder, "SequentialSceneBackups.zip")
            Using z = IO.Compression.ZipFile.OpenRead(zip)
                ' After one save there is exactly one matching entry for scene 1. Its name starts
                ' "Sc1 " and ends with the scene title and RTF file name, and it holds the new
                ' text.
                Dim entry = z.Entries.Single(Function(x) x.Name.StartsWith("Sc1 ") AndAlso x.Name.EndsWith("The door RTF_00001.rtf"))
                Assert.Contains("red door", New StreamReader(entry.Open).ReadToEnd)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CharacterListStaysUsableAfterEditingARecord()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            Dim usable, edited As Boolean
            Answering(Sub() main.mnuEditChar.PerformClick(),
                      Function(f)
                          Dim l = TryCast(f, yWriter5.frmList)
                          ' Any window that is not frmList is taken as the character record. It
                          ' gets the new full name and is saved.
                          If l Is Nothing Then Return Filling("txtFullname=Ann Smith", "cmdSave")(f)
                          ' On the first list window, the first row is focused and opened for
                          ' editing. True is returned without closing the list.
                          If Not edited Then
                              edited = True
                              l.ListItems.FocusedItem = l.ListItems.Items(0)
                              l.tsbEdit.PerformClick()
                              Return True
                          End If
                          ' A later answer, once the program has been idle: the list must take clicks again.
                          usable = l.Enabled
                          If usable Then l.cmdOK.PerformClick()
                          Return usable
                      End Function)
            ' Raising Idle gives the program its idle pass before the later answer checks the
            ' list.
            Application.RaiseIdle(EventArgs.Empty)
            Assert.True(usable)
            Assert.True(main.Enabled)
            ' The name typed in the record window reaches character 1 in the project.
            Assert.Equal("Ann Smith", Proj(main).CharByID(1).FullName)
        End Using
    End Sub

End Class
