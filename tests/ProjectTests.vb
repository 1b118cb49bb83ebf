' Tests of the project data model (005) through clsProject as the program uses it, and of 002's clsObjects.
Imports yW5Lib

Public Class ProjectTests

    ''' <summary>
    ''' Loads the project and fails the test at once if Load returns False. The ignoreLock flag is
    ''' passed straight through to Load.
    ''' </summary>
    Private Shared Function Loaded(file As String, Optional ignoreLock As Boolean = False) As clsProject
        Dim p As New clsProject
        Assert.True(p.Load(file, ignoreLock))
        Return p
    End Function

    ''' <summary>
    ''' Checks the shared sample after each load or save: chapter 2's notes type, scene order within
    ''' chapters, RTF text, and item and character links.
    ''' </summary>
    Private Shared Sub AssertSampleContent(p As clsProject)
        Assert.Equal(2, p.ChapterCount)
        ' StartsWith is used rather than Equal because one test renames this chapter to "Chapter 1
        ' edited" and still calls this helper.
        Assert.StartsWith("Chapter 1", p.Chapters.ChapterByIndex(1).Title)
        Assert.Equal(ChapterTypes.ChapterNotes, p.Chapters.ChapterByIndex(2).Type)
        Assert.Equal(1, p.ChapterByID(1).SceneIDByIndex(1))
        Assert.Equal(2, p.SceneCount)
        ' SceneByChID(2, 1) is the first scene of the second chapter, the notes chapter.
        Assert.Equal("Leaving", p.SceneByChID(2, 1).Title)
        Assert.Contains("Ann walked in.", p.SceneByID(1).TextRTF)
        Assert.Contains("Ann left the key.", p.SceneByID(2).TextRTF)
        Assert.Equal(1, p.SceneByID(2).ItemIDByIndex(1))
        Assert.Equal("Ann", p.CharByID(1).Title)
    End Sub

    <Fact>
    Public Sub Yw5ProjectSavedAndLoadedAgainKeepsChaptersScenesAndText()
        Dim file = Path.Combine(CopySample("yw5/Sample"), "Sample.yw5")
        Dim p = Loaded(file)
        AssertSampleContent(p)
        p.ChapterByID(1).Title = "Chapter 1 edited"
        ' FullSaveYW5 takes no path and writes to the file the project was loaded from.
        Assert.True(p.FullSaveYW5())
        ' Clear empties the in-memory project, so q is built only from what is on disk.
        p.Clear()
        Dim q = Loaded(file)
        AssertSampleContent(q)
        Assert.Equal("Chapter 1 edited", q.ChapterByID(1).Title)
        q.Clear()
    End Sub

    <Fact>
    Public Sub Ywc5ProjectSavedAndLoadedAgainKeepsChaptersScenesAndText()
        Dim file = Path.Combine(CopySample("yw5"), "Sample.ywc5")
        Dim p = Loaded(file, True)
        AssertSampleContent(p)
        ' Deleting the file first makes sure the reload reads what FullSaveYWCompacted5 wrote and
        ' not the original sample.
        IO.File.Delete(file)
        Assert.True(p.FullSaveYWCompacted5())
        ' The compacted format keeps scene RTF inside the project file, marked by EMBEDDEDRTF.
        Assert.Contains("<EMBEDDEDRTF>", IO.File.ReadAllText(file))
        AssertSampleContent(Loaded(file, True))
    End Sub

    <Fact>
    Public Sub EmptyProjectWithNewItemsSavesAndLoads()
        Dim file = Path.Combine(NewTempDir(), "New.yw5")
        Dim p As New clsProject
        ' FileWithPath must be set before FullSaveYW5, which has no path argument.
        p.FileWithPath = file
        ' AddNewChapter and AddNewScene return the new IDs, which must still hold after the save
        ' and reload.
        Dim chID = p.AddNewChapter()
        Dim scID = p.AddNewScene(chID)
        p.SceneByID(scID).TextRTF = "{\rtf1 Hello there.}"
        ' AddNewChar returns the new character's ID. After reload that character is the scene's
        ' viewpoint.
        p.SceneByID(scID).AddCharByID(p.AddNewChar())
        p.AddNewLocation()
        p.AddNewItem()
        Dim n As New clsNote With {.Title = "Remember"}
        p.AddNote(n)
        Assert.True(p.FullSaveYW5())
        p.Clear()
        Dim q = Loaded(file)
        ' A new chapter is titled "Chapter 1" and a new character "New Character".
        Assert.Equal("Chapter 1", q.ChapterByID(chID).Title)
        Assert.Equal(scID, q.ChapterByID(chID).SceneIDByIndex(1))
        Assert.Contains("Hello there.", q.SceneByID(scID).TextRTF)
        Assert.Equal("New Character", q.CharByID(q.SceneByID(scID).ViewPointID).Title)
        Assert.Equal(1, q.LocationCount)
        Assert.Equal(1, q.ItemCount)
        Assert.Equal("Remember", q.Notes.NoteByIndex(1).Title)
        ' The scene added after loading must go with its chapter, so both scenes are gone and
        ' SceneCount drops to 0.
        q.AddNewScene(chID)
        q.RemoveChapterANDScenesByID(chID)
        Assert.Equal(0, q.SceneCount)
        q.Clear()
    End Sub

    ' The old formats all hold the same small novel: two scenes (in one or two chapters), Jane and Tom.
    Private Shared Sub AssertImported(yw5File As String, chapters As Integer, withText As String)
        ' Reads the .yw5 written next to the imported file.
        Dim q = Loaded(yw5File)
        Assert.Equal(chapters, q.ChapterCount)
        Assert.Equal(2, q.SceneCount)
        ' Names are compared ignoring case because the yW2 reader upper-cases actor names.
        Assert.Equal("Jane", q.CharByID(q.SceneByChID(q.Chapters.IDFromIndex(1), 1).ViewPointID).Title, ignoreCase:=True)
        ' IDFromIndex(1) gives the first chapter's ID, so the check does not assume which ID the
        ' import assigned.
        Assert.Contains(withText, q.SceneByChID(q.Chapters.IDFromIndex(1), 1).ConvertedToPlainText)
        q.Clear()
    End Sub

    <Fact>
    Public Sub ImportYW2SavesAsYw5()
        Dim dir = CopySample("yw2")
        Dim p As New clsProject
        ' No FullSaveYW5 follows this import, yet the .yw5 is then loaded, so ImportYW2 writes it
        ' itself.
        Assert.True(New clsImportYW2().ImportYW2(p, Path.Combine(dir, "Novel.yw2")))
        p.Clear()
        ' The yW2 sample gives one chapter and the others give two.
        AssertImported(Path.Combine(dir, "Novel.yw5"), 1, "Jane comes home.")
    End Sub

    <Fact>
    Public Sub ImportYW3SavesAsYw5()
        Dim dir = CopySample("yw3")
        Dim p As New clsProject
        Assert.True(New clsImportYW3().ImportYW3(p, Path.Combine(dir, "Novel.yw3")))
        Assert.True(p.FullSaveYW5())
        p.Clear()
        AssertImported(Path.Combine(dir, "Novel.yw5"), 2, "Jane comes home.")
    End Sub

    <Fact>
    Public Sub ImportYW4SavesAsYw5WithNotes()
        Dim dir = CopySample("yw4")
        Dim p As New clsProject
        Assert.True(New clsImportYW4().ImportYW4(p, Path.Combine(dir, "Novel.yw4")))
        ' Notes exist only in the yW4 source, so a positive NoteCount shows they were carried
        ' over.
        Assert.True(p.NoteCount > 0)
        Assert.True(p.FullSaveYW5())
        p.Clear()
        AssertImported(Path.Combine(dir, "Novel.yw5"), 2, "Jane comes home.")
    End Sub

    <Fact>
    Public Sub CollaboratorsShareChangesAndSeeEachOthersLocks()
        ' Three separate copies are made: one serves as the collaboration folder and one is each
        ' user's own project.
        Dim shared_ = CopySample("yw5/Sample")
        Dim fileA = Path.Combine(CopySample("yw5/Sample"), "Sample.yw5")
        Dim fileB = Path.Combine(CopySample("yw5/Sample"), "Sample.yw5")
        Try
            ' CollabUser decides whose changes and locks these are, and it is switched before the
            ' second user loads.
            SJVars.clsShared.cSettings.sSet("CollabUser", "Ann")
            Dim pA = Loaded(fileA)
            pA.FullSaveYW5()
            Dim collabA As New clsCollab(fileA) With {.CollabProject = True, .CollabFolder = shared_}
            ' modShared.cCollab is the shared instance that project code uses, so it is swapped
            ' along with the user.
            modShared.cCollab = collabA
            pA.Collab = True
            pA.CollabFolder = shared_
            pA.ChapterByID(1).Title = "Shared title"
            pA.AddBook(New clsBook With {.ID = 1, .Title = "Book one"})
            ' QuickSaveYW5 in collaboration mode must leave the title change and new book where
            ' the other user's ApplyDiffs finds them.
            Assert.True(pA.QuickSaveYW5())
            collabA.CreateSceneLock(1)
            ' A user's own lock does not count as locked for that user, but the second user sees
            ' it as locked.
            Assert.False(collabA.SceneLocked(1))
            pA.Clear()

            SJVars.clsShared.cSettings.sSet("CollabUser", "Bob")
            Dim pB = Loaded(fileB)
            Dim collabB As New clsCollab(fileB) With {.CollabProject = True, .CollabFolder = shared_}
            modShared.cCollab = collabB
            Assert.True(collabB.SceneLocked(1))
            ' ApplyDiffs brings the first user's chapter title and book into this project and
            ' keeps the scene order intact.
            collabB.ApplyDiffs(pB)
            Assert.Equal("Shared title", pB.ChapterByID(1).Title)
            Assert.Equal(1, pB.ChapterByID(1).SceneIDByIndex(1))
            Assert.Equal("Book one", pB.BookByID(1).Title)
            pB.Clear()
        Finally
            ' Clearing the shared instance stops later tests from running in collaboration mode.
            modShared.cCollab = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub PackagedChaptersPasteIntoAnotherProject()
        Dim p = Loaded(Path.Combine(CopySample("yw5/Sample"), "Sample.yw5"))
        ' The collection holds 2, the chapter to package, which is the notes chapter.
        Dim col As New Collection From {2}
        Dim xml = p.PackageChapters(col)
        p.Clear()
        Dim q As New clsProject
        q.FileWithPath = Path.Combine(NewTempDir(), "Target.yw5")
        q.AddNewChapter()
        ' The pasted chapter brings its scene and that scene's item and viewpoint character, which
        ' the target did not have.
        q.PasteChapters(xml, False)
        ' The target had one chapter, so the pasted one is appended as the second.
        Assert.Equal(2, q.ChapterCount)
        Dim pasted = q.Chapters.ChapterByIndex(2)
        Assert.Equal("Notes", pasted.Title)
        Dim sc = q.SceneByID(pasted.SceneIDByIndex(1))
        Assert.Equal("Leaving", sc.Title)
        Assert.Contains("Ann left the key.", sc.TextRTF)
        Assert.Equal("Key", q.ItemByID(sc.ItemIDByIndex(1)).Title)
        Assert.Equal("Ann", q.CharByID(sc.ViewPointID).Title)
    End Sub

    <Fact>
    Public Sub ExportedCharactersImportIntoAnotherProject()
        Dim dir = CopySample("yw5/Sample")
        Dim p = Loaded(Path.Combine(dir, "Sample.yw5"))
        Dim exportFile = Path.Combine(dir, "chars.xml")
        ' WithDialogsClosed deals with any dialog ExportCharacters shows so it cannot block the
        ' test.
        AppHarness.WithDialogsClosed(Sub() Assert.True(p.ExportCharacters(exportFile)))
        p.Clear()
        Dim q As New clsProject
        q.AddNewChar()
        ' Imported characters are appended after the existing one, so the exported one sits at
        ' index 2 with Major kept.
        Assert.True(q.ImportCharacters(exportFile))
        Assert.Equal(2, q.CharCount)
        Assert.Equal("Ann", q.Chars.ByIndex(2).Title)
        Assert.True(q.Chars.ByIndex(2).Major)
    End Sub

    <Fact>
    Public Sub AutoAttachFindsCharacterByLegacyAlternateName()
        Dim file = Path.Combine(CopySample("yw5/Sample"), "Sample.yw5")
        ' Every CharID link is removed and the character is renamed, so the old name survives only
        ' as an alternate name.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("<CharID>1</CharID>", "").Replace("<![CDATA[Ann]]></Title>", "<![CDATA[Annabel]]></Title><AlternateNames><![CDATA[Ann]]></AlternateNames>"))
        Dim p = Loaded(file)
        ' ContainsCharID takes the ID as a string.
        Assert.False(p.SceneByID(1).ContainsCharID("1"))
        ' AutoAttachCharacters also matches alternate names, linking character 1 back to scene 1.
        p.AutoAttachCharacters()
        Assert.True(p.SceneByID(1).ContainsCharID("1"))
        p.Clear()
    End Sub

    <Fact>
    Public Sub SceneFileIsFoundInRtfFolderToEraseAndToCheckIfOpen()
        Dim dir = CopySample("yw5/Sample")
        Dim p = Loaded(Path.Combine(dir, "Sample.yw5"))
        ' RTFFilename is relative to the project's RTF5 folder.
        Dim rtf = Path.Combine(dir, "RTF5", p.SceneByID(1).RTFFilename)
        ' FileShare.None makes the file look in use, so FileIsClosed reports False until the
        ' handle is disposed.
        Using IO.File.Open(rtf, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.False(p.SceneByID(1).FileIsClosed())
        End Using
        Assert.True(p.SceneByID(1).FileIsClosed())
        ' EraseScene returns True and deletes the scene's RTF file from disk.
        Assert.True(p.SceneByID(1).EraseScene())
        Assert.False(IO.File.Exists(rtf))
        p.Clear()
    End Sub

    <Fact>
    Public Sub TalbeFenObjectsSaveAndLoadBack()
        Dim file = Path.Combine(NewTempDir(), "objects.xml")
        ' Two objects are saved to one XML file with SaveDB and read into a new collection with
        ' LoadDB.
        Dim objs As New TalbeFen.clsObjects
        For Each t In {"Lamp", "Chair"}
            Dim o As New TalbeFen.clsObject With {.Title = t}
            objs.AddItem(o)
        Next
        Assert.True(objs.SaveDB(file))
        Dim back As New TalbeFen.clsObjects
        Assert.True(back.LoadDB(file))
        Assert.Equal(2, back.Count)
        ' Items keep the order they were added in, so index 2 is the second one added.
        Assert.Equal("Chair", back.ItemByIndex(2).Title)
    End Sub

End Class
