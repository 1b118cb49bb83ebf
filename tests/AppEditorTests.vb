' Tests of the scene editor's jobs: spelling, speech, find/replace, the scene's lists, date/time and the editor's menus.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Public Class AppEditorTests

    Private Shared Function Proj(main As yWriter5.frmMain) As yW5Lib.clsProject
        Return CType(GetType(yWriter5.frmMain).GetField("cProject", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), yW5Lib.clsProject)
    End Function

    ''' <summary>Runs an action; each window that opens (other than the kept ones) is handed to answer, which fills and
    ''' clicks it (returning True), or is closed. (A private dialog driver: AppHarness has none yet.)</summary>
    Private Shared Sub Drive(action As Action, answer As Func(Of Form, Boolean), ParamArray keep As Form())
        Dim t As New Timer With {.Interval = 150}
        Dim busy As New HashSet(Of Form)
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If keep.Contains(f) OrElse TypeOf f Is yWriter5.frmEditor OrElse Not f.Visible OrElse busy.Contains(f) Then Continue For
                                   Dim done = False
                                   busy.Add(f)
                                   Try
                                       done = answer(f)
                                   Catch
                                   End Try
                                   busy.Remove(f)
                                   If Not done Then f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    Private Shared Function Ctl(f As Control, name As String) As Control
        Return f.Controls.Find(name, True).FirstOrDefault
    End Function

    Private Shared Sub Click(f As Control, name As String)
        CType(Ctl(f, name), Button).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Starts the program on a copy of the sample and opens scene 1 in the editor.</summary>
    Private Shared Function OpenEditor(ByRef main As yWriter5.frmMain) As yWriter5.frmEditor
        main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Return OpenScene(main)
    End Function

    Private Shared Function OpenScene(main As yWriter5.frmMain) As yWriter5.frmEditor
        main.ListScenes.FocusedItem = main.ListScenes.Items(0)
        main.ListScenes.Items(0).Selected = True
        Application.DoEvents()
        main.mnuEditScene.PerformClick()
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of yWriter5.frmEditor).Last(Function(f) f.Visible)
    End Function

    Private Shared Sub Close(main As Form)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot main).ToList
            f.Dispose()
        Next
        main.Dispose()
    End Sub

    Private Shared Function ColourAt(box As RichTextBox, word As String) As Integer
        box.Select(box.Text.IndexOf(word), word.Length)
        Return box.SelectionColor.ToArgb
    End Function

    <Fact>
    Public Sub SpellCheckOnSaveAndF7WithCustomDictionary()
        Dim dict = Path.Combine(New Lorbeto.clsFindSettingsFolder(SJVars.clsShared.cLog).FindSettingsFolder("yWriter5.ini", False), "Dict")
        Directory.CreateDirectory(dict)
        File.WriteAllLines(Path.Combine(dict, "2of12inf.txt"), {"the", "ann", "opened"})
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            SJVars.clsShared.cSettings.sSet("AutoSpell", True)
            Dim until = Now.AddSeconds(5)
            While Not yWriter5.modSJ.cSpell.WordOK("ann") AndAlso Now < until
                Threading.Thread.Sleep(50)
            End While
            Dim ed = OpenScene(main)
            ed.txtMain.Text = "Ann opened the door."
            ed.mnuSave.PerformClick()
            Dim known = ColourAt(ed.txtMain, "Ann")
            Assert.NotEqual(known, ColourAt(ed.txtMain, "door"))
            ed.txtMain.Select(ed.txtMain.Text.IndexOf("door"), 4)
            ed.ctxAddToDict.PerformClick()
            Assert.Equal("door", File.ReadAllText(Path.Combine(dict, "Custom.txt")).Trim())
            Assert.Equal(known, ColourAt(ed.txtMain, "door"))
            ed.mnuSpellingOn.PerformClick()
            Assert.False(SJVars.clsShared.cSettings.sGet("AutoSpell", True))
            ed.txtMain.Text = "Ann opened the blip door."
            ed.mnuSave.PerformClick()
            Assert.Equal(known, ColourAt(ed.txtMain, "blip"))
            ed.mnuCheckNow.PerformClick()
            Assert.NotEqual(known, ColourAt(ed.txtMain, "blip"))
        Finally
            SJVars.clsShared.cSettings.sSet("AutoSpell", False)
            Directory.Delete(dict, True)
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub ReadAloudAndVoiceChoice()
        Dim main As yWriter5.frmMain = Nothing
        Dim ed = OpenEditor(main)
        Try
            ed.txtMain.Text = "Ann <TEX x /TEX>opened the door."
            ed.txtMain.Select(0, 0)
            Drive(Sub() ed.tsbSetupSpeech.PerformClick(),
                  Function(f)
                      Dim l = f.Controls.OfType(Of ListBox).First
                      l.SelectedIndex = l.Items.Cast(Of String).ToList.FindIndex(Function(v) v.EndsWith("(en-gb)"))
                      f.AcceptButton.PerformClick()
                      Return True
                  End Function)
            ed.tsbReadAloud.PerformClick()
            Dim talker = GetType(yWriter5.frmEditor).GetField("SpeechEngine", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ed)
            Dim file = CStr(talker.GetType.GetField("mTextFile", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(talker))
            Assert.Equal("Ann opened the door.", IO.File.ReadAllText(file))
            Dim p = CType(talker.GetType.GetField("mProcess", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(talker), Process)
            Assert.StartsWith("-v ""en-gb""", p.StartInfo.Arguments)
            p.WaitForExit(3000)
            Dim until = Now.AddSeconds(3)
            While Not ed.tsbReadAloud.Visible AndAlso Now < until
                Application.DoEvents()
            End While
            Assert.True(ed.tsbReadAloud.Visible)
        Finally
            SJVars.clsShared.cSettings.sSet("SpeechVoice", "")
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub FindReplaceInTheScene()
        Dim main As yWriter5.frmMain = Nothing
        Dim ed = OpenEditor(main)
        Try
            ed.txtMain.Text = "a cat, a Cat and a dog"
            ed.txtMain.Select(0, 0)
            ed.mnuReplace.PerformClick()
            Dim f = Application.OpenForms.OfType(Of Lorbeto.frmFind).Single
            Assert.True(f.Visible)
            f.cmbFind.Text = "cat"
            Click(f, "cmdFindNext")
            Assert.Equal(2, ed.txtMain.SelectionStart)
            Click(f, "cmdFindNext")
            Assert.Equal(9, ed.txtMain.SelectionStart)
            Click(f, "cmdPrevious")
            Assert.Equal(2, ed.txtMain.SelectionStart)
            Ctl(f, "cmbReplace").Text = "rat"
            Click(f, "cmdReplace")
            Assert.Equal("a rat, a Cat and a dog", ed.txtMain.Text)
            f.cmbFind.Text = "a"
            Ctl(f, "cmbReplace").Text = "the"
            CType(Ctl(f, "chkCase"), CheckBox).Checked = True
            Click(f, "cmdReplaceAll")
            Assert.Equal("the rthet, the Cthet thend the dog", ed.txtMain.Text)
        Finally
            Close(main)
        End Try
    End Sub

    Private Shared Sub Run(ed As Object, name As String, ParamArray args As Object())
        ed.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ed, args)
    End Sub

    ''' <summary>Drops IDs on a list as a drag from the editor's other list does (DragOver sets the effect, DragDrop acts).</summary>
    Private Shared Sub Drop(ed As yWriter5.frmEditor, flag As String, list As String, ParamArray ids As String())
        GetType(yWriter5.frmEditor).GetField(flag, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(ed, True)
        Dim e As New DragEventArgs(New DataObject(DataFormats.StringFormat, ids), 0, 0, 0, DragDropEffects.Copy Or DragDropEffects.Move, DragDropEffects.None)
        Run(ed, list & "_DragOver", ed, e)
        Run(ed, list & "_DragDrop", ed, e)
    End Sub

    Private Shared Function Saved(main As yWriter5.frmMain) As yW5Lib.clsProject
        Dim p As New yW5Lib.clsProject
        p.Load(Proj(main).FileWithPath, True)
        Return p
    End Function

    <Fact>
    Public Sub CharactersLocationsAndItemsAttachAndDetach()
        Dim main As yWriter5.frmMain = Nothing
        Dim ed = OpenEditor(main)
        Try
            Drop(ed, "DraggingItem", "listItemsUsed", "1")
            Drop(ed, "DraggingLocation", "ListLocAll", "1")
            Drop(ed, "DraggingChar", "ListCharAll", "1")
            Dim sc = Proj(main).SceneByID(1)
            Assert.Equal({True, False, False}, {sc.ContainsItemID(1), sc.ContainsLocID(1), sc.ContainsCharID(1)})
            Assert.Equal({"Key"}, ed.listItemsUsed.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal(0, ed.ListLocUsed.Items.Count + ed.ListCharUsed.Items.Count)
            Drop(ed, "DraggingChar", "ListCharUsed", "1")
            Assert.True(Proj(main).SceneByID(1).ContainsCharID(1))
        Finally
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub DateTimeDurationGoalsAndNotesAreSaved()
        Dim main As yWriter5.frmMain = Nothing
        Dim ed = OpenEditor(main)
        Try
            ed.cmdSwitchDateMode1.PerformClick()
            Drive(Sub() Run(ed, "lblSpecificDate_Click", ed, EventArgs.Empty),
                  Function(f)
                      f.Controls.OfType(Of MonthCalendar).Single.SetDate(New Date(2020, 5, 17))
                      f.AcceptButton.PerformClick()
                      Return True
                  End Function)
            Drive(Sub() Run(ed, "lblSpecificTime_Click", ed, EventArgs.Empty),
                  Function(f)
                      f.Controls.OfType(Of DateTimePicker).Single.Value = New Date(2000, 1, 1, 14, 30, 0)
                      f.AcceptButton.PerformClick()
                      Return True
                  End Function)
            ed.txtLastsDays.Text = "2"
            ed.txtGoal.Text = "Get in"
            ed.txtNotes.Text = "Check the lock"
            ed.mnuSaveAndExit.PerformClick()
            Application.DoEvents()
            Dim sc = Saved(main).SceneByID(1)
            Assert.True(sc.SpecificDateMode)
            Assert.Equal(New Date(2020, 5, 17, 14, 30, 0), sc.SpecificDateTime)
            Assert.Equal({"2", "Get in", "Check the lock"}, {CStr(sc.LastsDays), sc.Goal, sc.Notes})
        Finally
            SJVars.clsShared.cSettings.sSet("DefaultToSpecificDate", False)
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub WordUsageHighlightColoursAndFont()
        Dim main As yWriter5.frmMain = Nothing
        Dim ed = OpenEditor(main)
        Try
            Dim words As New Dictionary(Of String, String)
            Drive(Sub() ed.mnuTop20.PerformClick(),
                  Function(f)
                      For Each i As ListViewItem In CType(f, yWriter5.frmWordCount).ListWords.Items
                          words(i.Text.ToLower) = i.SubItems(1).Text
                      Next
                      Return False
                  End Function)
            Assert.Equal({"1", "1"}, {words("ann"), words("door")})
            SJVars.clsShared.cSettings.sSet("HighlightColour1", Color.Red)
            SJVars.clsShared.cSettings.sSet("HighlightColour2", Color.Lime)
            Drive(Sub() ed.SetHighlightColourToolStripMenuItem.PerformClick(),
                  Function(f)
                      Dim l = f.Controls.Find("ListView1", True).OfType(Of ListView).Single
                      l.FocusedItem = l.Items(1)
                      Click(f, "cmdDelete")
                      Click(f, "cmdOk")
                      Return True
                  End Function)
            Assert.Equal(Color.Empty, SJVars.clsShared.cSettings.sGet("HighlightColour2", Color.Empty))
            Assert.Equal({"Highlight 1"}, ed.tsmHighlight.DropDownItems.OfType(Of ToolStripMenuItem).Select(Function(i) i.Text).Where(Function(t) t.StartsWith("Highlight")).ToArray)
            ed.txtMain.Select(4, 6)
            ed.tsmHighlight.DropDownItems(0).PerformClick()
            Assert.Equal(Color.Red.ToArgb, ed.txtMain.SelectionBackColor.ToArgb)
            Drive(Sub() ed.mnuSelectFont.PerformClick(),
                  Function(f)
                      Ctl(f, "cmbFont").Text = "DejaVu Serif"
                      Ctl(f, "cmbFontSize").Text = "14"
                      Click(f, "cmdOK")
                      Return True
                  End Function)
            Assert.Equal("DejaVu Serif", SJVars.clsShared.cSettings.sGet("EditorFontName", ""))
            ed.mnuSave.PerformClick()
            Dim rtf = File.ReadAllText(Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_00001.rtf"))
            Assert.Contains("DejaVu Serif", rtf)
        Finally
            SJVars.clsShared.cSettings.DeleteSettingsStartingWith("HighlightColour")
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub AutobackupSettingsAndBackupOnSave()
        Dim main As yWriter5.frmMain = Nothing
        Dim ed = OpenEditor(main)
        Try
            Drive(Sub() ed.mnuSettings.PerformClick(),
                  Function(f)
                      CType(Ctl(f, "optSequential"), RadioButton).Checked = True
                      Ctl(f, "txtFreq").Text = "1"
                      Click(f, "cmdOK")
                      Return True
                  End Function)
            Assert.Equal(1, SJVars.clsShared.cSettings.sGet("SequentialFrequency", 5))
            ed.txtMain.Text = "Ann opened the red door."
            ed.mnuSave.PerformClick()
            Dim zip = Path.Combine(Proj(main).TodaysBackupFolder, "SequentialSceneBackups.zip")
            Using z = IO.Compression.ZipFile.OpenRead(zip)
                Dim entry = z.Entries.Single(Function(x) x.Name.StartsWith("Sc1 ") AndAlso x.Name.EndsWith("The door RTF_00001.rtf"))
                Assert.Contains("red door", New StreamReader(entry.Open).ReadToEnd)
            End Using
        Finally
            SJVars.clsShared.cSettings.sSet("SequentialFrequency", 5)
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub CharacterListStaysUsableAfterEditingARecord()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Dim usable, edited As Boolean
            Drive(Sub() main.mnuEditChar.PerformClick(),
                  Function(f)
                      Dim l = TryCast(f, yWriter5.frmList)
                      If Not edited Then
                          edited = True
                          l.ListItems.FocusedItem = l.ListItems.Items(0)
                          ' A second driver answers the record editor, as this one's timer is busy until the edit returns.
                          Drive(Sub() l.tsbEdit.PerformClick(), Function(r)
                                                                      Ctl(r, "txtFullname").Text = "Ann Smith"
                                                                      Click(r, "cmdSave")
                                                                      Return True
                                                                  End Function, main, l)
                      Else
                          ' A later tick, once the program has been idle: the list must take clicks again.
                          usable = l.Enabled
                          If usable Then l.cmdOK.PerformClick()
                          Return usable
                      End If
                      Return True
                  End Function, main)
            Application.RaiseIdle(EventArgs.Empty)
            Assert.True(usable)
            Assert.True(main.Enabled)
            Assert.Equal("Ann Smith", Proj(main).CharByID(1).FullName)
        Finally
            Close(main)
        End Try
    End Sub

End Class
