' Tests of the main window's editing jobs: chapters, scenes, characters/locations/items, notes and the scene editor.
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Each test opens Sample.yw5 from a CopySample folder, presses menu items directly, reaches
''' private handlers through CallPrivate, and checks results through Proj and Saved. Answering pairs
''' an action with the reply for the dialog it opens.
''' </summary>
Public Class AppEditTests

    ''' <summary>
    ''' The sample starts with the chapters Arrival and Departure. One new chapter plus two from the
    ''' multiple-chapter prompt makes five, and renumbering retitles all three new ones Chapter 1 to
    ''' 3, including chapter nine, while the named ones keep their titles.
    ''' </summary>
    <Fact>
    Public Sub ChaptersCreateEditCreateManyAndRenumber()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            Answering(Sub() main.mnuChapterNew.PerformClick(), Filling("txtTitle=chapter nine", "cmdOK"))
            Answering(Sub() main.mnuChapterMultiNew.PerformClick(), "2")
            main.mnuRenumber.PerformClick()
            Assert.Equal({"Arrival", "Departure", "Chapter 1", "Chapter 2", "Chapter 3"}, Saved(main).AllChapters.Cast(Of yW5Lib.clsChapter).Select(Function(c) c.Title).ToArray)
            SelectRows(main.ListChapters, 0)
            Answering(Sub() main.mnuEditChapter.PerformClick(), Filling("txtDesc=They arrive.", "cmdOK"))
            ' Row 0 is chapter ID 1, so the edited description is read back from that ID.
            Assert.Equal("They arrive.", Proj(main).ChapterByID(1).DescText)
        End Using
    End Sub

    ''' <summary>
    ''' Row 1 is chapter ID 2. Both end markers may point at the same chapter, and marking that
    ''' chapter unused also marks its scene 3 unused.
    ''' </summary>
    <Fact>
    Public Sub ChaptersMarkToggleCombineAndRemove()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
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
            Answering(Sub() main.mnuChapterNew.PerformClick(), Filling("txtTitle=Return", "cmdOK"))
            SelectRows(main.ListChapters, 2)
            ' The new chapter is row 2. It gets one scene, which is the New Scene 1 seen after
            ' combining.
            Answering(Sub() main.mnuAddMultiScenes.PerformClick(), "1")
            SelectRows(main.ListChapters, 0, 1, 2)
            ' Combining the three chapters leaves one chapter holding every scene in chapter
            ' order: the two from Arrival, then The key, then the new scene.
            Answering(Sub() main.CombineSelectedChaptersToolStripMenuItem.PerformClick())
            Assert.Equal(1, Saved(main).ChapterCount)
            Assert.Equal({"The door", "The kettle", "The key", "New Scene 1"}, SceneTitles(Saved(main), 1))
            SelectRows(main.ListChapters, 0)
            Answering(Sub() main.mnuRemoveChapter.PerformClick())
            Assert.Equal(0, Saved(main).ChapterCount)
        End Using
    End Sub

    <Fact>
    Public Sub SceneEditorSavesTextFieldsAndCounts()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            SelectRows(main.ListScenes, 0)
            main.mnuEditScene.PerformClick()
            Dim ed = Editor()
            ' With right Ctrl kept for DBCS entry, Ctrl+S still saves.
            ed.UseRightctrlForDBCSEntryToolStripMenuItem.PerformClick()
            ed.txtMain.Text = "One two three four"
            ed.txtTitle.Text = "Front door"
            ed.txtDay.Text = "3"
            ' Ctrl+S goes through the private KeyDown handler and saves the text while the editor
            ' stays open; the status bar counts four words.
            CallPrivate(ed, "frmEditor_KeyDown", ed, New KeyEventArgs(Keys.Control Or Keys.S))
            Assert.Contains("three four", SceneRtf(main, 1))
            Assert.Equal("Scene: 4 words", ed.tssSceneWordCount.Text)
            ' Save and exit stores the title, day and word count on the scene and hides the
            ' editor.
            ed.mnuSaveAndExit.PerformClick()
            ' Lets queued window messages run so the closing work is done before the checks.
            Application.DoEvents()
            Dim sc = Saved(main).SceneByID(1)
            Assert.Equal("Front door", sc.Title)
            Assert.Equal(3, sc.Day_Renamed)
            Assert.Equal(4, sc.Wordcount)
            Assert.False(ed.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Scene positions within a chapter run from 1 to SceneCount, so a chapter with three scenes is
    ''' read at indices 1, 2 and 3.
    ''' </summary>
    Private Shared Function SceneTitles(p As yW5Lib.clsProject, chID As Integer) As String()
        Dim c = p.ChapterByID(chID)
        Return Enumerable.Range(1, c.SceneCount).Select(Function(i) p.SceneByID(c.SceneIDByIndex(i)).Title).ToArray
    End Function

    <Fact>
    Public Sub ScenesCreateRenumberStatusUsedAndRemove()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            SelectRows(main.ListChapters, 0)
            main.mnuAddScene.PerformClick()
            Editor().txtTitle.Text = "Scene 7"
            Editor().mnuSaveAndExit.PerformClick()
            ' Chapter 1 ends up with five scenes. Renumbering changes only Scene 7, into Scene 3
            ' for its third position, and leaves the other titles as they were.
            Answering(Sub() main.mnuAddMultiScenes.PerformClick(), "2")
            main.RenumberScenesToolStripMenuItem.PerformClick()
            Assert.Equal({"The door", "The kettle", "Scene 3", "New Scene 1", "New Scene 2"}, SceneTitles(Proj(main), 1))
            SelectRows(main.ListScenes, 0)
            ' The fourth status item, at index 3, sets Status to 4, as the check below shows.
            main.mnuSetStatus.DropDownItems(3).PerformClick()
            main.mnuUsedUnused.PerformClick()
            Dim p = Proj(main)
            Assert.Equal(4, p.SceneByID(1).Status)
            Assert.True(p.SceneByID(1).Unused)
            SelectRows(main.ListScenes, 1, 2)
            ' Removing rows 1 and 2 drops The kettle and Scene 3. Chapter 1 keeps three scenes,
            ' and the project keeps four, counting The key in chapter 2.
            Answering(Sub() main.mnuRemoveScene.PerformClick())
            Assert.Equal({"The door", "New Scene 1", "New Scene 2"}, SceneTitles(Proj(main), 1))
            Assert.Equal({"The door", "New Scene 1", "New Scene 2"}, Titles(main.ListScenes, 2))
            Assert.Equal(4, Saved(main).SceneCount)
        End Using
    End Sub

    <Fact>
    Public Sub ScenesDeleteDuplicatesCopyFirstLineCloneCombineAndDeleteOrphans()
        Dim dir = CopySample()
        ' Copying RTF_00001 over RTF_00002 gives two scenes the same text, and the next line gives
        ' RTF_00003 a marked-up line before its first words.
        File.Copy(Path.Combine(dir, "RTF5", "RTF_00001.rtf"), Path.Combine(dir, "RTF5", "RTF_00002.rtf"), True)
        File.WriteAllText(Path.Combine(dir, "RTF5", "RTF_00003.rtf"), File.ReadAllText(Path.Combine(dir, "RTF5", "RTF_00003.rtf")).Replace("Ann took the key", "<HTM <b> /HTM>Ann took the key\par"))
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            Answering(Sub() main.DeleteDuplicateScenesToolStripMenuItem.PerformClick())
            ' Of the two scenes that share a text, the one kept is the one titled The kettle.
            Assert.Equal({"The kettle"}, SceneTitles(Saved(main), 1))
            Answering(Sub() main.AllScenesToolStripMenuItem.PerformClick())
            ' Titles are now taken from each scene's first line; the tags in front of Ann took the
            ' key do not reach the title.
            Assert.Equal({"Ann opened the door."}, SceneTitles(Proj(main), 1))
            ' A line without a full stop ends the title.
            Assert.Equal({"Ann took the key"}, SceneTitles(Proj(main), 2))
            ' Moving to chapter 2 and back makes the scene list show chapter 1 again before a
            ' scene row is picked.
            SelectRows(main.ListChapters, 1)
            SelectRows(main.ListChapters, 0)
            SelectRows(main.ListScenes, 0)
            main.DuplicateThisSceneToolStripMenuItem.PerformClick()
            ' The copy has its own characters: one removed from it stays with the original.
            Proj(main).Scenes.Cast(Of yW5Lib.clsScene).OrderBy(Function(x) x.ID).Last.RemoveCharByID(1)
            Assert.Equal(1, Proj(main).SceneByID(2).CharCount)
            SelectRows(main.ListChapters, 1)
            SelectRows(main.ListChapters, 0)
            SelectRows(main.ListScenes, 0, 1)
            ' Rows 0 and 1, the kept scene and its copy, are combined: the titles are joined with
            ' a space, and both texts end up in one scene.
            Answering(Sub() main.CombineSelectedScenesToolStripMenuItem.PerformClick())
            Dim p = Proj(main)
            Dim sc = p.SceneByID(p.ChapterByID(1).SceneIDByIndex(1))
            Assert.Equal("Ann opened the door. Ann opened the door.", sc.Title)
            ' Each Replace of opened with opene drops one character, so a length difference of 2
            ' means the word occurs twice.
            Assert.Equal(2, Len(sc.ConvertedToPlainText) - Len(sc.ConvertedToPlainText.Replace("opened", "opene")))
            ' Removes chapter 2 alone, leaving its scene 3 in no chapter; the orphan deletion then
            ' clears that scene.
            p.RemoveChapterOnlyByID(2)
            Answering(Sub() main.DeleteOrphanScenesToolStripMenuItem.PerformClick())
            Assert.Null(p.Scenes.Cast(Of yW5Lib.clsScene).FirstOrDefault(Function(x) x.ID = 3))
            ' Copies the scene at row 1 twice; after duplicate deletion, chapter 1 is checked to
            ' hold two scenes.
            For n = 1 To 2
                SelectRows(main.ListScenes, 1)
                main.DuplicateThisSceneToolStripMenuItem.PerformClick()
            Next
            Answering(Sub() main.DeleteDuplicateScenesToolStripMenuItem.PerformClick())
            Assert.Equal(2, Saved(main).ChapterByID(1).SceneCount)
        End Using
    End Sub

    <Fact>
    Public Sub ScenesSetFontRemoveFormattingAndExternalEditor()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' RTF gives font sizes in half-points, so size 14 appears as \fs28 in the scene files.
            Answering(Sub() main.mnuSetAllSceneFont.PerformClick(), Filling("cmbFont=Courier New", "cmbFontSize=14", "cmdOK"))
            Assert.Contains("Courier New", SceneRtf(main, 1))
            Assert.Contains("\fs28", SceneRtf(main, 3))
            ' A bold word is written straight into RTF_00002.rtf. Finishing the external edit
            ' reads it back and counts The kettle sang. as three words.
            File.WriteAllText(Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_00002.rtf"), "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs20 The \b kettle\b0  sang.\par}")
            SelectRows(main.ListScenes, 1)
            Answering(Sub() main.OpenRTFWithDefaultEditorToolStripMenuItem.PerformClick())
            Assert.True(Proj(main).SceneByID(2).EditingExternal)
            main.FinishedWithExternalEditorToolStripMenuItem.PerformClick()
            Assert.False(Proj(main).SceneByID(2).EditingExternal)
            Assert.Equal(3, Proj(main).SceneByID(2).Wordcount)
            Answering(Sub() main.RemoveFormattingFromAllScenesToolStripMenuItem.PerformClick())
            main.mnuSaveProj.PerformClick()
            ' After removing formatting and saving, the bold control word is gone but the words
            ' remain.
            Assert.DoesNotContain("\b ", SceneRtf(main, 2))
            Assert.Contains("sang", SceneRtf(main, 2))
        End Using
    End Sub

    <Fact>
    Public Sub ScenesInlineEditsAndYW2Conversion()
        Dim dir = CopySample()
        ' The file holds [SCENE] blocks. After conversion, the scene keeps the title Kettle, and
        ' one scene per block follows it, titled Meeting and Leaving; the first of these holds
        ' They met.
        File.WriteAllText(Path.Combine(dir, "RTF5", "RTF_00002.rtf"), "{\rtf1\ansi\f0 Old<@@@>[SCENE][ACTOR:Bob][DESC:Meeting]They met.[SCENE][DESC:Leaving]They left.\par}")
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            SelectRows(main.ListScenes, 1)
            main.txtSceneTitle.Text = "Kettle"
            ' The title is committed by the LostFocus handler, which is called directly because
            ' the test moves no focus.
            CallPrivate(main, "txtSceneTitle_LostFocus", main, EventArgs.Empty)
            ' Each save button is pressed after its tab is selected, and the four stored values
            ' are checked together below.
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
            CtxClick(main.ctxScenes, main.ListScenes, main.mnuConvYW2Scn)
            Assert.Equal({"The door", "Kettle", "Meeting", "Leaving"}, SceneTitles(Proj(main), 1))
            Assert.Contains("They met.", Proj(main).SceneByID(Proj(main).ChapterByID(1).SceneIDByIndex(3)).ConvertedToPlainText)
        End Using
    End Sub

    <Fact>
    Public Sub FindPreviousWithRegexFindsAMatchAtTheSceneStart()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            main.mnuFind.PerformClick()
            ' Single fails the test unless exactly one find box is open.
            Dim f = Application.OpenForms.OfType(Of Lorbeto.frmFind).Single
            ' A backward search with the regex text finds a match at the very start of the scene;
            ' the selection 0, 5 covers Ann t.
            WithDialogsClosed(Sub() Filling("cmbFind=@Regex Ann t", "cmdPrevious")(f), f)
            Assert.Equal("Ann took the key and left.", main.txtBody.Text.Trim)
            Assert.Equal({0, 5}, {main.txtBody.SelectionStart, main.txtBody.SelectionLength})
        End Using
    End Sub

    <Fact>
    Public Sub ChaptersAndScenesDragDrop()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' The drop helper clears the drag state, sets the named private flag by reflection,
            ' and calls the drop handler at a point 5 pixels in from the target row's left edge
            ' and halfway down its height.
            Dim drop = Sub(flag As String, ids As String(), row As Integer)
                           CallPrivate(main, "ResetDraggingWhat")
                           GetType(yWriter5.frmMain).GetField(flag, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, True)
                           Dim r = main.ListChapters.Items(row).Bounds
                           ' For a row at y 40 with height 20, the point is at y 50, turned into
                           ' screen coordinates as a real drop would give.
                           Dim pt = main.ListChapters.PointToScreen(New Drawing.Point(r.X + 5, r.Y + r.Height \ 2))
                           CallPrivate(main, "ListChapters_DragDrop", main.ListChapters, New DragEventArgs(New DataObject(DataFormats.StringFormat, ids), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move))
                       End Sub
            ' Scene 1 dropped on chapter 2's row joins that chapter after The key.
            drop("DraggingScene", {"1"}, 1)
            Assert.Equal({"The kettle"}, SceneTitles(Proj(main), 1))
            Assert.Equal({"The key", "The door"}, SceneTitles(Proj(main), 2))
            ' Chapter 2 dropped on row 0 moves ahead of Arrival.
            drop("DraggingChapter", {"2"}, 0)
            Assert.Equal({"Departure", "Arrival"}, Titles(main.ListChapters))
            ' Chapters made in this session are placed by the drag too.
            Answering(Sub() main.mnuChapterMultiNew.PerformClick(), "2")
            ' Chapter 2, at row 3, dropped on row 2 moves ahead of Chapter 1.
            drop("DraggingChapter", {CStr(main.ListChapters.Items(3).Tag)}, 2)
            Assert.Equal({"Departure", "Arrival", "Chapter 2", "Chapter 1"}, Titles(main.ListChapters))
            main.mnuSaveProj.PerformClick()
            ' After saving, the stored chapter order must match the list.
            Assert.Equal(Titles(main.ListChapters), Saved(main).AllChapters.Cast(Of yW5Lib.clsChapter).Select(Function(c) c.Title).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub CharactersLocationsItemsAddEditAttachAndCount()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' Adds the character Bob, the location door and the item kettle; the new location and
            ' item each get ID 2, after the sample's first ones.
            Answering(Sub() main.AddNewCharToProject.PerformClick(), Filling("txtShortName=Bob", "cmdSave"))
            Answering(Sub() main.AddNewLocationToProject.PerformClick(), Filling("txtTitle=door", "cmdOK"))
            Answering(Sub() main.AddNewItemToProject.PerformClick(), Filling("txtTitle=kettle", "cmdOK"))
            Dim p = Saved(main)
            Assert.Equal({"Ann", "Bob"}, p.Chars.Cast(Of yW5Lib.clsCharacter).Select(Function(c) c.Title).ToArray)
            Assert.Equal("door", p.LocationByID(2).Title)
            Assert.Equal("kettle", p.ItemByID(2).Title)
            Dim listed As String() = Nothing
            ' The handler records the character list shown by Edit Character, then confirms with
            ' OK.
            Answering(Sub() main.mnuEditChar.PerformClick(),
                      Function(f)
                          Dim l = CType(f, yWriter5.frmList)
                          listed = Titles(l.ListItems)
                          l.cmdOK.PerformClick()
                          Return True
                      End Function)
            Assert.Equal({"Ann", "Bob"}, listed)
            Answering(Sub() main.AutomaticallyAddItemsToScenesToolStripMenuItem.PerformClick())
            Answering(Sub() main.AutomaticallyAddLocationsToScenesToolStripMenuItem.PerformClick())
            Assert.True(Proj(main).SceneByID(2).ContainsItemID(2))
            Assert.True(Proj(main).SceneByID(1).ContainsLocID(2))
            SelectRows(main.ListScenes, 1)
            Answering(Sub() main.mnuAddCharToScene.PerformClick(),
                      Function(f)
                          Dim l = CType(f, yWriter5.frmList)
                          ' Row 1 of the list is Bob, who is added to scene 2 as character ID 2.
                          l.ListItems.Items(1).Selected = True
                          l.cmdOK.PerformClick()
                          Return True
                      End Function)
            Assert.True(Proj(main).SceneByID(2).ContainsCharID(2))
            ' Selecting scene 1 and then scene 2 makes the character lists show scene 2 afresh.
            SelectRows(main.ListScenes, 0)
            SelectRows(main.ListScenes, 1)
            main.TabControlScene.SelectedTab = main.tabSceneCharacters
            SelectRows(main.ListCharUsed, 1)
            CtxClick(main.ctxListsRC, main.ListCharUsed, main.ctxSetVP)
            ' Rows are found by title, so the check does not rely on the order of the used list.
            SelectRows(main.ListCharUsed, Array.IndexOf(Titles(main.ListCharUsed), "Bob"))
            CtxClick(main.ctxListsRC, main.ListCharUsed, main.ctxEditListItem, Filling("txtBio=Tall", "cmdSave"))
            Assert.Equal(2, Proj(main).SceneByID(2).ViewPointID)
            Assert.Equal("Tall", Proj(main).CharByID(2).Bio)
            SelectRows(main.ListCharUsed, Array.IndexOf(Titles(main.ListCharUsed), "Ann"))
            CtxClick(main.ctxListsRC, main.ListCharUsed, main.ctxRemoveFromScene)
            Assert.False(Proj(main).SceneByID(2).ContainsCharID(1))
            ' With scenes 1 and 2 selected, adding from the all-characters list puts Bob on every
            ' selected scene, including scene 1.
            SelectRows(main.ListScenes, 0, 1)
            SelectRows(main.ListCharAll, 1)
            CtxClick(main.ctxAllListsRC, main.ListCharAll, main.ctxAddToAllSel)
            Assert.True(Proj(main).SceneByID(1).ContainsCharID(2))
            Answering(Sub() main.mnuScenesPerCharacter.PerformClick())
            Answering(Sub() main.mnuWordsPerCharacter.PerformClick())
            ' Bob is the viewpoint of one scene, scene 2, and his word count is 3.
            Assert.Equal({1, 3}, {Proj(main).CharByID(2).VPSceneCount, Proj(main).CharByID(2).WordCount})
            main.TabControlScene.SelectedTab = main.tabSceneLocations
            SelectRows(main.ListLocAll, Array.IndexOf(Titles(main.ListLocAll), "Kitchen"))
            ' Removing Kitchen from all selected scenes clears location 1 from scene 1 but leaves
            ' the character added before.
            CtxClick(main.ctxAllListsRC, main.ListLocAll, main.ctxRemoveFromAllSel)
            Assert.False(Proj(main).SceneByID(1).ContainsLocID(1))
            Assert.True(Proj(main).SceneByID(1).ContainsCharID(2))
        End Using
    End Sub

    <Fact>
    Public Sub NotesNewSaveEditCancelAndDelete()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            main.TabControlMain.SelectedTab = main.tabProjectNotes
            ' Lets the tab change be processed before the note buttons are used.
            Application.DoEvents()
            For Each t In {"Plot", "Ideas"}
                main.cmdNewProjectNote.PerformClick()
                main.txtNoteTitle.Text = t
                main.txtNoteEditor.Text = t & " text"
                main.cmdSaveProjectNote.PerformClick()
            Next
            ' Notes keep the order in which they were saved.
            Assert.Equal({"Plot", "Ideas"}, Saved(main).Notes.Cast(Of yW5Lib.clsNote).Select(Function(n) n.Title).ToArray)
            SelectRows(main.ListNotes, 0)
            main.cmdEditProjectNote.PerformClick()
            main.txtNoteEditor.Text = "Changed"
            ' Discarding puts back the saved text, so the edit to Changed is lost.
            main.cmdDiscardProjectNote.PerformClick()
            Assert.Equal("Plot text", main.txtNoteEditor.Text)
            main.cmdEditProjectNote.PerformClick()
            main.txtNoteEditor.Text = "Plot v2"
            main.cmdSaveProjectNote.PerformClick()
            Assert.Equal("Plot v2", Saved(main).Notes.Cast(Of yW5Lib.clsNote).First.DescText)
            SelectRows(main.ListNotes, 1)
            Answering(Sub() main.DeleteNoteToolStripMenuItem.PerformClick())
            Assert.Equal({"Plot"}, Titles(main.ListNotes))
            main.cmdNewProjectNote.PerformClick()
            main.txtNoteTitle.Text = "Cast"
            main.cmdSaveProjectNote.PerformClick()
            ' Dragging the new note onto the first puts it first.
            GetType(yWriter5.frmMain).GetField("DraggingNote", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, True)
            ' This point lies 2 pixels inside the first row, in screen coordinates.
            Dim p = main.ListNotes.PointToScreen(main.ListNotes.Items(0).Bounds.Location + New Drawing.Size(2, 2))
            Dim e As New DragEventArgs(New DataObject(DataFormats.StringFormat, {CStr(main.ListNotes.Items(1).Tag)}), 0, p.X, p.Y, DragDropEffects.Move, DragDropEffects.None)
            ' DragOver runs on the same arguments before DragDrop, as in a real drag; the Effect
            ' starts as None.
            CallPrivate(main, "ListNotes_DragOver", main.ListNotes, e)
            CallPrivate(main, "ListNotes_DragDrop", main.ListNotes, e)
            Assert.Equal({"Cast", "Plot"}, Titles(main.ListNotes))
        End Using
    End Sub

End Class
