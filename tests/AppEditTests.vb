' Tests of the main window's editing jobs: chapters, scenes, characters/locations/items, notes and the scene editor.
Imports System.Reflection
Imports System.Windows.Forms

Public Class AppEditTests

    Private Shared Function Proj(main As yWriter5.frmMain) As yW5Lib.clsProject
        Return CType(GetType(yWriter5.frmMain).GetField("cProject", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), yW5Lib.clsProject)
    End Function

    ''' <summary>The project as the job left it on disk.</summary>
    Private Shared Function Saved(main As yWriter5.frmMain) As yW5Lib.clsProject
        Dim p As New yW5Lib.clsProject
        p.Load(Proj(main).FileWithPath, True)
        Return p
    End Function

    ''' <summary>Runs an action; each window that opens (other than main) is handed to answer, which fills and clicks it
    ''' (returning True), or is closed.</summary>
    Private Shared Sub Drive(action As Action, main As Form, answer As Func(Of Form, Boolean))
        Dim t As New Timer With {.Interval = 150}
        Dim busy As New HashSet(Of Form)
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f Is main OrElse Not f.Visible OrElse busy.Contains(f) Then Continue For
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

    Private Shared Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True).FirstOrDefault
    End Function

    ''' <summary>Clicks the button whose text (without '&amp;') is one of the given texts; False if the form has none.</summary>
    Private Shared Function Press(f As Form, ParamArray texts As String()) As Boolean
        Dim b = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) texts.Contains(x.Text.Replace("&", "")))
        If b Is Nothing Then Return False
        b.PerformClick()
        Return True
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Answers an input box with a value, or a message box with Yes/OK.</summary>
    Private Shared Function Answer(value As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim tb = AllControls(f).OfType(Of TextBox).FirstOrDefault
                   If tb IsNot Nothing AndAlso value IsNot Nothing Then tb.Text = value
                   Return Press(f, "Yes", "OK")
               End Function
    End Function

    Private Shared Sub SelectRows(list As ListView, ParamArray rows As Integer())
        list.FocusedItem = list.Items(rows(0))
        For Each i As ListViewItem In list.Items
            i.Selected = rows.Contains(i.Index)
        Next
        Application.DoEvents()
    End Sub

    Private Shared Function Titles(list As ListView, Optional col As Integer = 0) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(col).Text).ToArray
    End Function

    <Fact>
    Public Sub ChaptersCreateEditCreateManyAndRenumber()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Drive(Sub() main.mnuChapterNew.PerformClick(), main,
                  Function(f)
                      If Ctl(f, "txtTitle") Is Nothing Then Return False
                      Ctl(f, "txtTitle").Text = "chapter nine"
                      CType(Ctl(f, "cmdOK"), Button).PerformClick()
                      Return True
                  End Function)
            Drive(Sub() main.mnuChapterMultiNew.PerformClick(), main, Answer("2"))
            main.mnuRenumber.PerformClick()
            Assert.Equal({"Arrival", "Departure", "Chapter 1", "Chapter 2", "Chapter 3"}, Saved(main).AllChapters.Cast(Of yW5Lib.clsChapter).Select(Function(c) c.Title).ToArray)
            SelectRows(main.ListChapters, 0)
            Drive(Sub() main.mnuEditChapter.PerformClick(), main,
                  Function(f)
                      Ctl(f, "txtDesc").Text = "They arrive."
                      CType(Ctl(f, "cmdOK"), Button).PerformClick()
                      Return True
                  End Function)
            Assert.Equal("They arrive.", Proj(main).ChapterByID(1).DescText)
        Finally
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub ChaptersMarkToggleCombineAndRemove()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Dim p = Proj(main)
            SelectRows(main.ListChapters, 1)
            main.mnuMarkEndBeginning.PerformClick()
            main.mnuMarkEndMiddle.PerformClick()
            main.mnuMarkChaptersUnused.PerformClick()
            main.ToggleChapterOtherToolStripMenuItem.PerformClick()
            Assert.Equal(2, p.EndBeginningChID)
            Assert.Equal(2, p.EndMiddleChID)
            Assert.True(p.ChapterByID(2).Unused)
            Assert.True(p.SceneByID(3).Unused)
            Assert.Equal(yW5Lib.ChapterTypes.ChapterNotes, p.ChapterByID(2).Type)
            SelectRows(main.ListChapters, 0, 1)
            Drive(Sub() main.CombineSelectedChaptersToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.Equal(1, Saved(main).ChapterCount)
            Assert.Equal(3, Saved(main).ChapterByID(1).SceneCount)
            SelectRows(main.ListChapters, 0)
            Drive(Sub() main.mnuRemoveChapter.PerformClick(), main, Answer(Nothing))
            Assert.Equal(0, Saved(main).ChapterCount)
        Finally
            Close(main)
        End Try
    End Sub

    ''' <summary>Disposes the scene editors and the main window.</summary>
    Private Shared Sub Close(main As Form)
        For Each f In Application.OpenForms.OfType(Of yWriter5.frmEditor).ToList
            f.Dispose()
        Next
        main.Dispose()
    End Sub

    Private Shared Function Editor() As yWriter5.frmEditor
        Return Application.OpenForms.OfType(Of yWriter5.frmEditor).Last(Function(f) f.Visible)
    End Function

    <Fact>
    Public Sub SceneEditorSavesTextFieldsAndCounts()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            SelectRows(main.ListScenes, 0)
            main.mnuEditScene.PerformClick()
            Dim ed = Editor()
            ed.txtMain.Text = "One two three four"
            ed.txtTitle.Text = "Front door"
            ed.txtDay.Text = "3"
            ed.mnuSave.PerformClick()
            Assert.Equal("Scene: 4 words", ed.tssSceneWordCount.Text)
            ed.mnuSaveAndExit.PerformClick()
            Application.DoEvents()
            Dim sc = Saved(main).SceneByID(1)
            Assert.Equal("Front door", sc.Title)
            Assert.Equal(3, sc.Day_Renamed)
            Assert.Equal(4, sc.Wordcount)
            Assert.Contains("three four", File.ReadAllText(Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_00001.rtf")))
            Assert.False(ed.Visible)
        Finally
            Close(main)
        End Try
    End Sub

    Private Shared Function SceneTitles(p As yW5Lib.clsProject, chID As Integer) As String()
        Dim c = p.ChapterByID(chID)
        Return Enumerable.Range(1, c.SceneCount).Select(Function(i) p.SceneByID(c.SceneIDByIndex(i)).Title).ToArray
    End Function

    <Fact>
    Public Sub ScenesCreateRenumberStatusUsedAndRemove()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            SelectRows(main.ListChapters, 0)
            main.mnuAddScene.PerformClick()
            Editor().txtTitle.Text = "Scene 7"
            Editor().mnuSaveAndExit.PerformClick()
            Drive(Sub() main.mnuAddMultiScenes.PerformClick(), main, Answer("2"))
            main.RenumberScenesToolStripMenuItem.PerformClick()
            Assert.Equal({"The door", "The kettle", "Scene 3", "New Scene 1", "New Scene 2"}, SceneTitles(Proj(main), 1))
            SelectRows(main.ListScenes, 0)
            main.mnuSetStatus.DropDownItems(3).PerformClick()
            main.mnuUsedUnused.PerformClick()
            Dim p = Proj(main)
            Assert.Equal(4, p.SceneByID(1).Status)
            Assert.True(p.SceneByID(1).Unused)
            SelectRows(main.ListScenes, 1)
            Drive(Sub() main.mnuRemoveScene.PerformClick(), main, Answer(Nothing))
            Assert.Equal({"The door", "Scene 3", "New Scene 1", "New Scene 2"}, SceneTitles(Proj(main), 1))
            Assert.Equal(5, Saved(main).SceneCount)
        Finally
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub ScenesDeleteDuplicatesCopyFirstLineCloneCombineAndDeleteOrphans()
        Dim dir = CopySample()
        File.Copy(Path.Combine(dir, "RTF5", "RTF_00001.rtf"), Path.Combine(dir, "RTF5", "RTF_00002.rtf"), True)
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            Drive(Sub() main.DeleteDuplicateScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.Equal({"The kettle"}, SceneTitles(Saved(main), 1))
            Drive(Sub() main.AllScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.Equal({"Ann opened the door."}, SceneTitles(Proj(main), 1))
            Assert.Equal({"Ann took the key and left."}, SceneTitles(Proj(main), 2))
            SelectRows(main.ListChapters, 1)
            SelectRows(main.ListChapters, 0)
            SelectRows(main.ListScenes, 0)
            main.DuplicateThisSceneToolStripMenuItem.PerformClick()
            SelectRows(main.ListChapters, 1)
            SelectRows(main.ListChapters, 0)
            SelectRows(main.ListScenes, 0, 1)
            Drive(Sub() main.CombineSelectedScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Dim p = Proj(main)
            Dim sc = p.SceneByID(p.ChapterByID(1).SceneIDByIndex(1))
            Assert.Equal("Ann opened the door. Ann opened the door.", sc.Title)
            Assert.Equal(2, Len(sc.ConvertedToPlainText) - Len(sc.ConvertedToPlainText.Replace("opened", "opene")))
            p.RemoveChapterOnlyByID(2)
            Drive(Sub() main.DeleteOrphanScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.Null(p.Scenes.Cast(Of yW5Lib.clsScene).FirstOrDefault(Function(x) x.ID = 3))
        Finally
            Close(main)
        End Try
    End Sub

    Private Shared Function Rtf(main As yWriter5.frmMain, n As Integer) As String
        Return File.ReadAllText(Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_0000" & n & ".rtf"))
    End Function

    <Fact>
    Public Sub ScenesSetFontRemoveFormattingAndExternalEditor()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Drive(Sub() main.mnuSetAllSceneFont.PerformClick(), main,
                  Function(f)
                      Ctl(f, "cmbFont").Text = "Courier New"
                      Ctl(f, "cmbFontSize").Text = "14"
                      CType(Ctl(f, "cmdOK"), Button).PerformClick()
                      Return True
                  End Function)
            Assert.Contains("Courier New", Rtf(main, 1))
            Assert.Contains("\fs28", Rtf(main, 3))
            File.WriteAllText(Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_00002.rtf"), "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs20 The \b kettle\b0  sang.\par}")
            SelectRows(main.ListScenes, 1)
            Drive(Sub() main.OpenRTFWithDefaultEditorToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.True(Proj(main).SceneByID(2).EditingExternal)
            main.FinishedWithExternalEditorToolStripMenuItem.PerformClick()
            Assert.False(Proj(main).SceneByID(2).EditingExternal)
            Assert.Equal(3, Proj(main).SceneByID(2).Wordcount)
            Drive(Sub() main.RemoveFormattingFromAllScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            main.mnuSaveProj.PerformClick()
            Assert.DoesNotContain("\b ", Rtf(main, 2))
            Assert.Contains("sang", Rtf(main, 2))
        Finally
            Close(main)
        End Try
    End Sub

    Private Shared Sub Run(main As yWriter5.frmMain, name As String, ParamArray args As Object())
        GetType(yWriter5.frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, args)
    End Sub

    <Fact>
    Public Sub ScenesInlineEditsAndYW2Conversion()
        Dim dir = CopySample()
        File.WriteAllText(Path.Combine(dir, "RTF5", "RTF_00002.rtf"), "{\rtf1\ansi\f0 Old<@@@>[SCENE][ACTOR:Bob][DESC:Meeting]They met.[SCENE][DESC:Leaving]They left.\par}")
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            SelectRows(main.ListScenes, 1)
            main.txtSceneTitle.Text = "Kettle"
            Run(main, "txtSceneTitle_LostFocus", main, EventArgs.Empty)
            main.TabControlScene.SelectedTab = main.tabSceneDescription
            main.txtDesc.Text = "Tea time"
            main.cmdSaveSceneDesc.PerformClick()
            main.TabControlScene.SelectedTab = main.tabSceneNotes
            main.txtSceneNotes.Text = "Check the tea"
            main.cmdSaveSceneNotes.PerformClick()
            main.TabControlScene.SelectedTab = main.tabSceneGoals
            main.txtGoal.Text = "Boil"
            main.cmdSaveGoals.PerformClick()
            Dim sc = Proj(main).SceneByID(2)
            Assert.Equal({"Kettle", "Tea time", "Check the tea", "Boil"}, {sc.Title, sc.DescText, sc.Notes, sc.Goal})
            Drive(Sub() main.mnuConvYW2Scn.PerformClick(), main, Answer(Nothing))
            Assert.Equal({"The door", "Kettle", "Meeting", "Leaving"}, SceneTitles(Proj(main), 1))
            Assert.Contains("They met.", Proj(main).SceneByID(Proj(main).ChapterByID(1).SceneIDByIndex(3)).ConvertedToPlainText)
        Finally
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub ChaptersAndScenesDragDrop()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Dim drop = Sub(flag As String, ids As String(), row As Integer)
                           Run(main, "ResetDraggingWhat")
                           GetType(yWriter5.frmMain).GetField(flag, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, True)
                           Dim r = main.ListChapters.Items(row).Bounds
                           Dim pt = main.ListChapters.PointToScreen(New Drawing.Point(r.X + 5, r.Y + r.Height \ 2))
                           Run(main, "ListChapters_DragDrop", main.ListChapters, New DragEventArgs(New DataObject(DataFormats.StringFormat, ids), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move))
                       End Sub
            drop("DraggingScene", {"1"}, 1)
            Assert.Equal({"The kettle"}, SceneTitles(Proj(main), 1))
            Assert.Equal({"The key", "The door"}, SceneTitles(Proj(main), 2))
            drop("DraggingChapter", {"2"}, 0)
            Assert.Equal({"Departure", "Arrival"}, Titles(main.ListChapters))
        Finally
            Close(main)
        End Try
    End Sub

    ''' <summary>Clicks an item of a context menu opened on a list, as a right-click does.</summary>
    Private Shared Sub CtxClick(menu As ContextMenuStrip, list As ListView, item As ToolStripItem, main As Form, Optional reply As Func(Of Form, Boolean) = Nothing)
        ' A right-click names the list as the menu's source control before showing it (Mono: SetSourceControl).
        GetType(ContextMenuStrip).GetMethod("SetSourceControl", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, {list})
        menu.Show(list, New Drawing.Point(1, 1))
        Drive(Sub() item.PerformClick(), main, If(reply, Answer(Nothing)))
        menu.Close()
    End Sub

    Private Shared Function SaveForm(field As String, value As String, button As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If Ctl(f, field) Is Nothing Then Return False
                   Ctl(f, field).Text = value
                   CType(Ctl(f, button), Button).PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub CharactersLocationsItemsAddEditAttachAndCount()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Drive(Sub() main.AddNewCharToProject.PerformClick(), main, SaveForm("txtShortName", "Bob", "cmdSave"))
            Drive(Sub() main.AddNewLocationToProject.PerformClick(), main, SaveForm("txtTitle", "door", "cmdOK"))
            Drive(Sub() main.AddNewItemToProject.PerformClick(), main, SaveForm("txtTitle", "kettle", "cmdOK"))
            Dim p = Saved(main)
            Assert.Equal({"Ann", "Bob"}, p.Chars.Cast(Of yW5Lib.clsCharacter).Select(Function(c) c.Title).ToArray)
            Assert.Equal("door", p.LocationByID(2).Title)
            Assert.Equal("kettle", p.ItemByID(2).Title)
            Dim listed As String() = Nothing
            Drive(Sub() main.mnuEditChar.PerformClick(), main,
                  Function(f)
                      Dim l = CType(f, yWriter5.frmList)
                      listed = Titles(l.ListItems)
                      l.cmdOK.PerformClick()
                      Return True
                  End Function)
            Assert.Equal({"Ann", "Bob"}, listed)
            Drive(Sub() main.AutomaticallyAddItemsToScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Drive(Sub() main.AutomaticallyAddLocationsToScenesToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.True(Proj(main).SceneByID(2).ContainsItemID(2))
            Assert.True(Proj(main).SceneByID(1).ContainsLocID(2))
            SelectRows(main.ListScenes, 1)
            Drive(Sub() main.mnuAddCharToScene.PerformClick(), main,
                  Function(f)
                      Dim l = CType(f, yWriter5.frmList)
                      l.ListItems.Items(1).Selected = True
                      l.cmdOK.PerformClick()
                      Return True
                  End Function)
            Assert.True(Proj(main).SceneByID(2).ContainsCharID(2))
            SelectRows(main.ListScenes, 0)
            SelectRows(main.ListScenes, 1)
            main.TabControlScene.SelectedTab = main.tabSceneCharacters
            SelectRows(main.ListCharUsed, 1)
            CtxClick(main.ctxListsRC, main.ListCharUsed, main.ctxSetVP, main)
            SelectRows(main.ListCharUsed, Array.IndexOf(Titles(main.ListCharUsed), "Bob"))
            CtxClick(main.ctxListsRC, main.ListCharUsed, main.ctxEditListItem, main, SaveForm("txtBio", "Tall", "cmdSave"))
            Assert.Equal(2, Proj(main).SceneByID(2).ViewPointID)
            Assert.Equal("Tall", Proj(main).CharByID(2).Bio)
            SelectRows(main.ListCharUsed, Array.IndexOf(Titles(main.ListCharUsed), "Ann"))
            CtxClick(main.ctxListsRC, main.ListCharUsed, main.ctxRemoveFromScene, main)
            Assert.False(Proj(main).SceneByID(2).ContainsCharID(1))
            SelectRows(main.ListScenes, 0, 1)
            SelectRows(main.ListCharAll, 1)
            CtxClick(main.ctxAllListsRC, main.ListCharAll, main.ctxAddToAllSel, main)
            Assert.True(Proj(main).SceneByID(1).ContainsCharID(2))
            Drive(Sub() main.mnuScenesPerCharacter.PerformClick(), main, Answer(Nothing))
            Drive(Sub() main.mnuWordsPerCharacter.PerformClick(), main, Answer(Nothing))
            Assert.Equal({1, 3}, {Proj(main).CharByID(2).VPSceneCount, Proj(main).CharByID(2).WordCount})
        Finally
            Close(main)
        End Try
    End Sub

    <Fact>
    Public Sub NotesNewSaveEditCancelAndDelete()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            main.TabControlMain.SelectedTab = main.tabProjectNotes
            Application.DoEvents()
            For Each t In {"Plot", "Ideas"}
                main.cmdNewProjectNote.PerformClick()
                main.txtNoteTitle.Text = t
                main.txtNoteEditor.Text = t & " text"
                main.cmdSaveProjectNote.PerformClick()
            Next
            Assert.Equal({"Plot", "Ideas"}, Saved(main).Notes.Cast(Of yW5Lib.clsNote).Select(Function(n) n.Title).ToArray)
            SelectRows(main.ListNotes, 0)
            main.cmdEditProjectNote.PerformClick()
            main.txtNoteEditor.Text = "Changed"
            main.cmdDiscardProjectNote.PerformClick()
            Assert.Equal("Plot text", main.txtNoteEditor.Text)
            main.cmdEditProjectNote.PerformClick()
            main.txtNoteEditor.Text = "Plot v2"
            main.cmdSaveProjectNote.PerformClick()
            Assert.Equal("Plot v2", Saved(main).Notes.Cast(Of yW5Lib.clsNote).First.DescText)
            SelectRows(main.ListNotes, 1)
            Drive(Sub() main.DeleteNoteToolStripMenuItem.PerformClick(), main, Answer(Nothing))
            Assert.Equal({"Plot"}, Titles(main.ListNotes))
        Finally
            Close(main)
        End Try
    End Sub

End Class
