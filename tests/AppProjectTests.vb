' Tests of the main window's project life cycle, imports, backups and collaboration jobs, run through its menu items.
Imports System.Windows.Forms

''' <summary>
''' Each test starts the main window with StartMain on its own temporary copy of a sample project
''' and drives it through menu items, so that files the test writes never touch the folders under
''' tests/data. Windows that a job opens are answered by Answering: file and folder dialogs take the
''' queued names in order, message boxes get Yes or OK, and other windows are closed once the names
''' run out.
''' </summary>
Public Class AppProjectTests

    <Fact>
    Public Sub CreateOpenSaveAndCloseProject()
        ' CopySample gives a fresh folder, so the project and the new one created beside it do not
        ' outlive the test.
        Dim dir = CopySample()
        Dim file = Path.Combine(dir, "Sample.yw5")
        ' Disposing the window at the end of Using empties the shared settings and sets English
        ' again, so the next test starts clean.
        Using main = StartMain(file)
            Dim newFile = Path.Combine(dir, "New", "Empty.yw5")
            ' The folder must exist before the save dialog is given a path inside it.
            Directory.CreateDirectory(Path.GetDirectoryName(newFile))
            ' The new-project dialog takes newFile as its file name; any later window finds the
            ' queue empty and is closed, or gets Yes/OK if it is a message box.
            Answering(Sub() main.mnuNewProj.PerformClick(), newFile)
            Assert.True(IO.File.Exists(newFile))
            Answering(Sub() main.mnuLoadProj.PerformClick(), file)
            Assert.Equal("Start Sample", Proj(main).Title)
            ' Tag is an Object, so this comparison with the path is late bound; the reopened file
            ' must appear once among the recent-file items.
            Assert.Contains(main.mnuOpenRecent.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Tag = file)
            Proj(main).Title = "Renamed"
            main.mnuSaveProj.PerformClick()
            ' The renamed title reaches disk only through the Save menu item, stored as a CDATA
            ' value.
            Assert.Contains("<![CDATA[Renamed]]>", IO.File.ReadAllText(file))
            main.mnuCloseProject.PerformClick()
            Assert.True(Proj(main).IsEmpty)
            ' The closed project's scenes are no longer listed.
            Assert.Equal(0, main.ListScenes.Items.Count)
            ' Closing the project must also remove the lock file kept beside it.
            Assert.False(IO.File.Exists(file & ".lock"))
        End Using
    End Sub

    <Fact>
    Public Sub NewProjectWizardCreatesTheProject()
        Dim dir = CopySample()
        Dim folder = Path.Combine(dir, "Wizard")
        Directory.CreateDirectory(folder)
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            Dim preview = ""
            Answering(Sub() main.mnuProjectGen.PerformClick(),
                      Function(f)
                          ' On any window without txtProjTitle this Filling does nothing, and the
                          ' lblPath lookup that follows returns Nothing and throws; Reply swallows
                          ' that and gives the window its default reply. On the wizard it fills
                          ' the first page and steps through four pages.
                          Filling("txtProjTitle=Wizard Book of the Long Winter Nights", "txtAuthor=W. Riter", "txtProjectpath=" & folder, "cmdNext", "cmdNext", "cmdNext", "cmdNext")(f)
                          ' The path is read on the last page, before the final Next closes the
                          ' wizard.
                          preview = Ctl(f, "lblPath").Text
                          Return Filling("cmdNext")(f)
                      End Function)
            ' The finished page shows the file the wizard creates.
            Assert.Equal(Path.Combine(folder, "Wizard Book of the Long Winter Nights.yw5"), preview)
            Dim xml = IO.File.ReadAllText(preview)
            Assert.Contains("<![CDATA[Wizard Book of the Long Winter Nights]]>", xml)
            Assert.Contains("<![CDATA[W. Riter]]>", xml)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectSettingsAndStartupOptionAreSaved()
        Dim file = Path.Combine(CopySample(), "Sample.yw5")
        Using main = StartMain(file)
            Dim width As Integer
            Answering(Sub() main.mnuSettings.PerformClick(),
                      Function(f)
                          ' The width is widened so that the saved Project_Width can only match if
                          ' the window's size was really stored.
                          f.Width += 40
                          width = f.Width
                          Return Filling("txtTitle=Set Title", "cmdSave")(f)
                      End Function)
            ' The window's size is kept for the next time.
            Assert.Equal(width, SJVars.clsShared.cSettings.sGet("Project_Width", 0))
            Assert.Contains("<![CDATA[Set Title]]>", IO.File.ReadAllText(file))
            Assert.Contains("Set Title", main.Text)
            ' StartMain wrote LoadPreviousProjectOnStartup=True, and the default passed to sGet is
            ' True too, so False shows the click wrote the setting.
            main.LoadPreviousProjectOnStartupToolStripMenuItem.PerformClick()
            Assert.False(SJVars.clsShared.cSettings.sGet("LoadPreviousProjectOnStartup", True))
        End Using
    End Sub

    <Fact>
    Public Sub ImportYWriter2To4ProjectsThroughTheMenus()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' Each older-format sample is copied into a folder of its own; the import writes a
            ' .yw5 with the same name beside the source file.
            Dim yw4 = Path.Combine(CopySample("yw4"), "Novel.yw4")
            Answering(Sub() main.mnuImportyWriter4.PerformClick(), yw4)
            Assert.Contains("<![CDATA[Small Novel]]>", IO.File.ReadAllText(Path.ChangeExtension(yw4, ".yw5")))
            Assert.Equal({"Chapter One", "Chapter Two"}, Titles(main.ListChapters))
            Dim yw3 = Path.Combine(CopySample("yw3"), "Novel.yw3")
            Answering(Sub() main.mnuImportyWriter3.PerformClick(), yw3)
            Assert.True(IO.File.Exists(Path.ChangeExtension(yw3, ".yw5")))
            ' Importing a yWriter3 project also leaves a .bak copy of the source file.
            Assert.True(IO.File.Exists(yw3 & ".bak"))
            Dim yw2 = Path.Combine(CopySample("yw2"), "Novel.yw2")
            Answering(Sub() main.mnuImportyWriter2.PerformClick(), yw2)
            Assert.True(IO.File.Exists(Path.ChangeExtension(yw2, ".yw5")))
            ' Only the yWriter2 project's chapter is listed, so after each import the main window
            ' holds the imported project.
            Assert.Equal({"Chapter One"}, Titles(main.ListChapters))
        End Using
    End Sub

    <Fact>
    Public Sub ImportWorkInProgressAndOutlineMakeNewProjects()
        Dim dir = CopySample()
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            Dim wip = Path.Combine(dir, "wip.txt")
            ' A line before the first heading, a chapter split by a "* * *" line, then a second
            ' chapter.
            IO.File.WriteAllText(wip, "Before it all" & vbCrLf & "Chapter 1" & vbCrLf & "Tom ran." & vbCrLf & "* * *" & vbCrLf & "Tom sat." & vbCrLf & "Chapter 2" & vbCrLf & "The end." & vbCrLf)
            Dim wipProject = Path.Combine(dir, "Wip", "Wip.yw5")
            Directory.CreateDirectory(Path.GetDirectoryName(wipProject))
            ' Closing the import window with its title-bar button cancels the import.
            Answering(Sub() main.mnuImportProject.PerformClick(),
                      Function(f)
                          ' Filling returns False on windows without txtWipFile, which leave them
                          ' to the default reply; on the import window it fills the path and
                          ' closes the window, so the queued project name is never used.
                          If Not Filling("txtWipFile=" & wip)(f) Then Return False
                          f.Close()
                          Return True
                      End Function, wipProject)
            Assert.False(IO.File.Exists(wipProject))
            ' This time cmdOK is clicked and the save dialog that follows takes wipProject from
            ' the queue.
            Answering(Sub() main.mnuImportProject.PerformClick(), Filling("txtWipFile=" & wip, "cmdOK"), wipProject)
            Assert.Equal({"Prologue", "Chapter 1", "Chapter 2"}, Titles(main.ListChapters))
            ' Each chapter's scenes, in order, without their heading line.
            Dim p = Proj(main)
            ' For each chapter, its scenes' plain texts are joined with "|" in order,
            ' SceneIDByIndex counting from 1; so the chapter split at "* * *" gives "Tom ran.|Tom
            ' sat.", and the Prologue gives an empty string.
            Assert.Equal({"", "Tom ran.|Tom sat.", "The end."}, p.Chapters.Cast(Of yW5Lib.clsChapter).Select(Function(c) String.Join("|", Enumerable.Range(1, c.SceneCount).Select(Function(i) p.SceneByID(c.SceneIDByIndex(i)).ConvertedToPlainText.Trim))).ToArray)
            Assert.True(IO.File.Exists(wipProject))
            ' A heading at the very start, and a last chapter that ends without a line break.
            IO.File.WriteAllText(wip, "Chapter 1" & vbCrLf & "Tom ran." & vbCrLf & "Chapter 2" & vbCrLf & "The end.")
            ' The second import gets a new folder, so its project is saved beside none of the
            ' first one's files.
            Directory.CreateDirectory(Path.Combine(dir, "Wip2"))
            Answering(Sub() main.mnuImportProject.PerformClick(), Filling("txtWipFile=" & wip, "cmdOK"), Path.Combine(dir, "Wip2", "Wip2.yw5"))
            Assert.Equal({"Prologue", "Chapter 1", "Chapter 2"}, Titles(main.ListChapters))
            ' The scene texts are checked only for how they end, so the headings removed from them
            ' are not pinned here.
            Dim texts = Proj(main).Scenes.Cast(Of yW5Lib.clsScene).Select(Function(s) s.ConvertedToPlainText.Trim).ToArray
            Assert.EndsWith("Tom ran.", texts(1))
            Assert.EndsWith("The end.", texts(2))
            Dim outline = Path.Combine(dir, "outline.txt")
            ' Four outline lines with LF and CRLF endings mixed; the first line holds two
            ' sentences.
            IO.File.WriteAllText(outline, "Ann wakes. She is late." & vbLf & "Ann runs." & vbCrLf & "Ann eats." & vbLf & "Ann sleeps." & vbLf)
            Dim outlineProject = Path.Combine(dir, "Outline", "Outline.yw5")
            Directory.CreateDirectory(Path.GetDirectoryName(outlineProject))
            ' Two names are queued: the first answers the open dialog for the outline, the second
            ' the save dialog for the new project.
            Answering(Sub() main.mnuImportSceneFile.PerformClick(), outline, outlineProject)
            Assert.Equal({"Chapter 1", "Chapter 2"}, Titles(main.ListChapters))
            Assert.Contains("<![CDATA[Ann wakes.]]>", IO.File.ReadAllText(outlineProject))
        End Using
    End Sub

    <Fact>
    Public Sub ImportIntoTheCurrentProject()
        Dim dir = CopySample()
        Dim data = CopySample("appproject")
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            ' Row 0 of the chapter list is the chapter collection's item 1, which the imported
            ' scene is expected to join.
            main.ListChapters.Items(0).Focused = True
            Answering(Sub() main.ScenesToolStripMenuItem.PerformClick(), Path.Combine(data, "Wave.rtf"))
            ' Single fails unless exactly one scene took its title from the file name without its
            ' extension.
            Dim wave = Proj(main).Scenes.Cast(Of yW5Lib.clsScene).Single(Function(s) s.Title = "Wave")
            Assert.Equal(Proj(main).Chapters(1).ID, wave.BelongsToChID)
            Assert.Contains("Bob waved.", wave.TextRTF)
            Answering(Sub() main.ImportCharactersToolStripMenuItem.PerformClick(), Path.Combine(data, "Characters.xml"))
            Answering(Sub() main.ImportLocationsToolStripMenuItem.PerformClick(), Path.Combine(data, "Locations.xml"))
            Answering(Sub() main.ImportItemsToolStripMenuItem.PerformClick(), Path.Combine(data, "Items.xml"))
            ' These are the project's whole lists afterwards, in order, so any duplicate made by
            ' an import would fail them.
            Assert.Equal({"Ann", "Bob"}, Proj(main).Chars.Cast(Of yW5Lib.clsCharacter).Select(Function(c) c.Title).ToArray)
            Assert.Equal({"Kitchen", "Garden"}, Proj(main).Locations.Cast(Of yW5Lib.clsLocation).Select(Function(c) c.Title).ToArray)
            Assert.Equal({"Key", "Lamp"}, Proj(main).Items.Cast(Of yW5Lib.clsItem).Select(Function(c) c.Title).ToArray)
            ' Appending writes the merged project to disk, which the checks read back; the scene
            ' count covers both projects.
            Answering(Sub() main.AppendYWriter5ProjectToolStripMenuItem.PerformClick(), Path.Combine(CopySample("yw5"), "Sample", "Sample.yw5"))
            Dim xml = IO.File.ReadAllText(Path.Combine(dir, "Sample.yw5"))
            Assert.Contains("<![CDATA[Opening]]>", xml)
            Assert.Contains("<![CDATA[Chapter 1]]>", xml)
            Assert.Equal(6, Proj(main).Scenes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AppendedProjectKeepsBothEntitiesOfAnID()
        Dim other = Path.Combine(CopySample("yw5"), "Sample", "Sample.yw5")
        ' A second character, with ID 2, is added to the appended project, so that both of its
        ' characters have IDs the open project may use too.
        IO.File.WriteAllText(other, IO.File.ReadAllText(other).Replace("</CHARACTERS>", "<CHARACTER><ID>2</ID><Title><![CDATA[Carl]]></Title></CHARACTER></CHARACTERS>"))
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            Dim p = Proj(main)
            ' These renames, kept only in memory, tell the open project's entity with ID 1 apart
            ' from the appended one's.
            p.CharByID(1).Title = "Jane"
            p.LocationByID(1).Title = "Home"
            Answering(Sub() main.AppendYWriter5ProjectToolStripMenuItem.PerformClick(), other)
            ' The appended project's character with ID 1 is added as Ann rather than merged into
            ' Jane, and Carl follows it.
            Assert.Equal({"Jane", "Ann", "Carl"}, p.Chars.Cast(Of yW5Lib.clsCharacter).Select(Function(c) c.Title).ToArray)
            Assert.Equal({"Home", "Kitchen"}, p.Locations.Cast(Of yW5Lib.clsLocation).Select(Function(c) c.Title).ToArray)
            ' Finds a scene by its title and returns the title of the character its ViewPointID
            ' names.
            Dim viewpoint = Function(scene As String) p.CharByID(p.Scenes.Cast(Of yW5Lib.clsScene).Single(Function(s) s.Title = scene).ViewPointID).Title
            ' The appended Opening scene's viewpoint must point at Ann's new ID, not at ID 1,
            ' which still belongs to Jane.
            Assert.Equal({"Jane", "Ann"}, {viewpoint("The door"), viewpoint("Opening")})
        End Using
    End Sub

    <Fact>
    Public Sub ImportTextFileAsSceneKeepsItsLines()
        Dim dir = CopySample()
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            ' Two lines joined by CRLF: five words and four words.
            IO.File.WriteAllText(Path.Combine(dir, "Rain.txt"), "The rain stopped at last." & vbCrLf & "Jane opened the door.")
            main.ListChapters.Items(0).Focused = True
            Answering(Sub() main.ScenesToolStripMenuItem.PerformClick(), Path.Combine(dir, "Rain.txt"))
            Dim rain = Proj(main).Scenes.Cast(Of yW5Lib.clsScene).Single(Function(s) s.Title = "Rain")
            ' The plain text keeps the line break as a single LF between the two lines.
            Assert.Equal({"The rain stopped at last.", "Jane opened the door."}, rain.ConvertedToPlainText.Trim.Split(vbLf))
            ' 5 + 4 = 9 words across both lines.
            Assert.Equal(9, rain.Wordcount)
        End Using
    End Sub

    <Fact>
    Public Sub ApplyOutlineAndPasteChaptersAndScenes()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' Tagged outline lines make a chapter "Three", a description and a scene "Walk";
            ' cmdPreview runs before cmdOkay.
            Answering(Sub() main.ApplyOutlineToolStripMenuItem.PerformClick(), Filling("txtMain=[chapter] Three" & vbLf & "[desc] The third" & vbLf & "[scene] Walk" & vbLf, "cmdPreview", "cmdOkay"))
            Dim three = Proj(main).Chapters.Cast(Of yW5Lib.clsChapter).Single(Function(c) c.Title = "Three")
            Assert.Equal("Walk", Proj(main).SceneByID(three.SceneIDByIndex(1)).Title)
            Dim other As New yW5Lib.clsProject
            Assert.True(other.Load(Path.Combine(CopySample("yw5"), "Sample", "Sample.yw5"), True))
            Dim ids As New Collection
            ids.Add(other.Chapters(1).ID)
            ' The clipboard text is a FILENAME element naming the source project, followed by the
            ' packaged chapters.
            Clipboard.SetText("<FILENAME>" & other.FileWithPath & "</FILENAME>" & vbCrLf & other.PackageChapters(ids))
            ' No names are queued, so any window the paste shows gets Yes/OK as a message box or
            ' is closed.
            Answering(Sub() main.tsmPasteChapters.PerformClick())
            Assert.Contains("Chapter 1", Titles(main.ListChapters))
            ids = New Collection
            ids.Add(other.Scenes(1).ID)
            Clipboard.SetText("<FILENAME>" & other.FileWithPath & "</FILENAME>" & vbCrLf & other.PackageScenes(ids))
            ' The focused chapter row is where the pasted scenes go.
            main.ListChapters.Items(0).Focused = True
            Answering(Sub() main.ctxPasteScenesFromClipboard.PerformClick())
            ' A chapter row's Tag holds its chapter ID; the pasted scene is expected as the
            ' chapter's last scene.
            Dim first = Proj(main).ChapterByID(CInt(main.ListChapters.Items(0).Tag))
            Assert.Equal("Opening", Proj(main).SceneByID(first.SceneIDByIndex(first.SceneCount)).Title)
        End Using
    End Sub

    <Fact>
    Public Sub ProofedChapterExportedEditedAndImportedReplacesSceneText()
        Dim dir = CopySample()
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            ' Renders scene 1's RTF to plain text through a RichTextBox, so the comparison ignores
            ' RTF markup.
            Dim text = Function() New RichTextBox With {.Rtf = Proj(main).SceneByID(1).TextRTF}.Text
            Dim before = text()
            Dim proof = Path.Combine(dir, "proof.rtf")
            ' The export acts on the selected chapter row, here the first one.
            SelectRows(main.ListChapters, 0)
            Answering(Sub() main.ExportChapterToolStripMenuItem.PerformClick(), proof)
            ' Only this phrase changes in the exported file, so importing it must change scene 1
            ' in that phrase alone.
            File.WriteAllText(proof, File.ReadAllText(proof).Replace("opened the door", "opened the red door"))
            Answering(Sub() main.ImportChapterToolStripMenuItem.PerformClick(), proof)
            Assert.Equal(before.Replace("opened the door", "opened the red door"), text())
        End Using
    End Sub

    <Fact>
    Public Sub BackupRestoreAndViewAutobackups()
        Dim dir = CopySample()
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            Dim alt = Path.Combine(dir, "Alt")
            ' The folder dialog's SelectedPath is set to alt through the dialog's owner field, as
            ' Reply does for folder dialogs.
            Answering(Sub() main.ConfigureAlternativeBackupFolderToolStripMenuItem.PerformClick(), alt)
            ' The zip name is built here the way the program names a full backup, with today's
            ' date.
            Dim zipName = "Full Backup of Sample " & Format(Now, "yyyy-MM-dd") & ".zip"
            Dim zip = Path.Combine(Proj(main).TodaysBackupFolder, zipName)
            ' File.Delete does nothing when the file is missing, so a zip found afterwards can
            ' only come from this backup.
            IO.File.Delete(zip)
            Answering(Sub() main.mnuBackupProject.PerformClick())
            Using a = IO.Compression.ZipFile.OpenRead(zip)
                Assert.Contains(a.Entries, Function(e) e.Name = "Sample.yw5")
                Assert.Contains(a.Entries, Function(e) e.Name = "RTF_00001.rtf")
            End Using
            ' The same backup is copied into the alternative folder configured above.
            Assert.True(IO.File.Exists(Path.Combine(alt, zipName)))
            main.DailyBackupToolStripMenuItem.PerformClick()
            ' The default passed to sGet is True, so False shows the toggle stored the setting.
            Assert.False(SJVars.clsShared.cSettings.sGet("AlwaysFullBackup", True))
            Dim restored = Path.Combine(dir, "Restored")
            Directory.CreateDirectory(restored)
            ' The restore window's Restore button is pressed, and the folder dialog it opens then
            ' takes the restored folder from the queue.
            Answering(Sub() main.RestoreAutobackupToolStripMenuItem.PerformClick(), Function(f) TypeOf f Is yWriter5.frmRestoreAutobackup AndAlso Press(f, "Restore"), restored)
            Assert.NotEmpty(Directory.GetFiles(restored, "Sample.yw5", SearchOption.AllDirectories))
            Dim nodes As String() = Nothing
            Answering(Sub() main.mnuAutobackups.PerformClick(),
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmBackupViewer)
                          If w Is Nothing Then Return False
                          ' Reads the node texts one level below the tree's first root node; only
                          ' today's date is expected there.
                          nodes = w.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                          w.cmdExit.PerformClick()
                          Return True
                      End Function)
            Assert.Equal({Format(Now, "yyyy-MM-dd")}, nodes)
        End Using
    End Sub

    <Fact>
    Public Sub BackupToFtpSiteFromTheMenu()
        Dim root = NewTempDir()
        Directory.CreateDirectory(Path.Combine(root, "novels"))
        Dim port = FreePort()
        ' A Python FTP server on a free port, writable, rooted at the temporary folder, with one
        ' login; StartPython returns once the port takes connections.
        Dim server = StartPython(port, $"-m pyftpdlib -i 127.0.0.1 -p {port} -w -d {root} -u writer -P pw")
        ' Not a Using block: Finally disposes the window and stops the server even when an
        ' assertion fails.
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            ' A site saved beside the settings, as the FTP site form saves it, and read as at the program's start.
            Call New FTPUpload.clsSites(yWriter5.DATAPATH).AddSite(New FTPUpload.clsSite With {.Name = "Local", .Address = "127.0.0.1", .Port = port, .Login = "writer", .Password = "pw", .DefaultDest = "novels"})
            Dim reload As New FTPUpload.clsMain(yWriter5.DATAPATH)
            ' The configuration window is opened and closed with nothing queued; the submenu is
            ' read afterwards, and Single needs exactly one item titled "Local".
            Answering(Sub() main.ConfigureFTPSitesToolStripMenuItem.PerformClick())
            Dim item = main.BackupToFTPToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Local")
            ' The upload window is left to run by returning True without touching it; other
            ' windows get the default reply.
            Answering(Sub() item.PerformClick(), Function(f) f.GetType.Name = "frmUpload")
            Dim zipName = "Full Backup of Sample " & Format(Now, "yyyy-MM-dd") & ".zip"
            ' The zip must reach the site's default folder on the server.
            Using a = IO.Compression.ZipFile.OpenRead(Path.Combine(root, "novels", zipName))
                Assert.Contains(a.Entries, Function(e) e.Name = "Sample.yw5")
            End Using
        Finally
            main.Dispose()
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub BackupToEmailThroughTheConfiguredServer()
        Dim port = FreePort()
        Dim received = Path.Combine(NewTempDir(), "received.txt")
        ' A small Python mail sink on a free port that writes what it receives to the given file
        ' and takes the given login.
        Dim server = StartPython(port, $"{DataPath("mail", "smtpsink.py")} {port} {received} tester pw")
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            ' Opening the Backups menu enables its items once a project is loaded.
            main.mnuBackupMenu.ShowDropDown()
            ' Authentication is turned on with the same login the sink was started with.
            Answering(Sub() main.ConfigureSMTPServerToolStripMenuItem.PerformClick(), Filling("txtAddress=127.0.0.1", "txtPort=" & port, "chkAuth=True", "txtUsername=tester", "txtPassword=pw", "cmdOk"))
            ' The recipient is typed into the input box that the accept-button path of Reply
            ' fills.
            Answering(Sub() main.ConfigureRecipientEmailToolStripMenuItem.PerformClick(), "me@example.test")
            Answering(Sub() main.BackupToEmailToolStripMenuItem.PerformClick())
            ' Sending may finish after the click returns, so the test waits for the sink's file.
            WaitFor(Function() IO.File.Exists(received))
            Dim got = IO.File.ReadAllText(received)
            Assert.Contains("MAIL FROM: me@example.test", got)
            Assert.Contains("RCPT TO: me@example.test", got)
            Dim mail As New TaldeFen.clsMessage
            ' The envelope lines come before the message, which is parsed from its Date header
            ' onward.
            mail.CreateFromText(got.Substring(got.IndexOf("Date:")), False)
            Assert.StartsWith("yWriter5 emailed backup of Start Sample sent ", mail.Subject)
            Assert.StartsWith("Autobackup of Start Sample by A. Writer sent ", mail.StrippedBody.Trim())
            ' The attachment, decoded from base64, must equal today's backup file byte for byte.
            Assert.Equal(IO.File.ReadAllBytes(Proj(main).TodaysBackupFilename(True)), Convert.FromBase64String(mail.MimePart(2).Content))
            ' With the server stopped the user is told it could not be reached.
            StopServer(server)
            Dim told = ""
            Answering(Sub() main.BackupToEmailToolStripMenuItem.PerformClick(),
                      Function(f)
                          If f.GetType.Name <> "MessageBoxForm" Then Return False
                          told = MessageText(f)
                          Return Press(f, "OK")
                      End Function)
            ' The exact text of the message box shown once the server is gone.
            Assert.Equal("Unable to connect to mail server", told)
        Finally
            main.Dispose()
            ' StopServer only kills a process still running, so stopping the server again here is
            ' harmless.
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub CollaborationServerRequestsAndPendingChanges()
        Dim dir = CopySample()
        Dim file = Path.Combine(dir, "Sample.yw5")
        Dim collab = Path.Combine(dir, "Shared")
        Directory.CreateDirectory(collab)
        ' Collaboration is switched on by writing its two elements just before the closing PROJECT
        ' tag.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("</PROJECT>", $"<Collab>True</Collab><CollabFolder>{collab}</CollabFolder></PROJECT>"))
        ' A pending change from another writer: a delete line naming kind, ID and title; Apply
        ' must remove item 1 and the file.
        IO.File.WriteAllText(Path.Combine(collab, "[Bea] 001.del"), "Delete:Item:1:Key")
        Using main = StartMain(file)
            main.tsbApplyCollabChanges.PerformClick()
            Assert.False(Proj(main).Items.IDUsed(1))
            Assert.False(IO.File.Exists(Path.Combine(collab, "[Bea] 001.del")))
            IO.File.WriteAllText(Path.Combine(collab, "[Bea] 002.del"), "Delete:Item:2:Lamp")
            ' Deleting pending changes removes the file; only its removal is checked, not what it
            ' names.
            main.tsbDeleteCollabChanges.PerformClick()
            Assert.False(IO.File.Exists(Path.Combine(collab, "[Bea] 002.del")))
            ' A title holding ":" still matches the title of its delete line.
            Proj(main).LocationByID(1).Title = "Kitchen: back"
            IO.File.WriteAllText(Path.Combine(collab, "[Bea] 003.del"), "Delete:Loc:1:Kitchen: back")
            main.tsbApplyCollabChanges.PerformClick()
            Assert.False(Proj(main).Locations.IDUsed(1))
            Answering(Sub() main.RequestCopyOfProjectToolStripMenuItem.PerformClick())
            ' The request leaves exactly one .req file in the shared folder.
            Assert.Equal("Send:Project", IO.File.ReadAllText(Directory.GetFiles(collab, "*.req").Single).Trim)
            Dim port = FreePort()
            ' The server is started on a free port read from the settings.
            SJVars.clsShared.cSettings.sSet("ServerPort", port)
            main.StartServerToolStripMenuItem.PerformClick()
            Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                Assert.True(c.Connected)
            End Using
            main.StopServerToolStripMenuItem.PerformClick()
            ' Once stopped, nothing listens on the port, so connecting throws.
            Assert.Throws(Of Net.Sockets.SocketException)(Sub() Call New Net.Sockets.TcpClient().Connect("127.0.0.1", port))
        End Using
    End Sub

    <Fact>
    Public Sub SceneTextSavedByOneWriterIsAppliedByTheOther()
        Dim collab = NewTempDir()
        Dim files = {CopySample(), CopySample()}.Select(Function(d) Path.Combine(d, "Sample.yw5")).ToArray
        IO.File.WriteAllText(files(0), IO.File.ReadAllText(files(0)).Replace("</PROJECT>", $"<Collab>True</Collab><CollabFolder>{collab}</CollabFolder></PROJECT>"))
        ' Ann's copy saves scene 1's new text, as the scene editor's Save does, then the project, as closing the editor does.
        SJVars.clsShared.cSettings.sSet("CollabUser", "Ann")
        Dim ann As New yW5Lib.clsProject
        ann.Load(files(0), True)
        yW5Lib.modShared.cCollab = New yW5Lib.clsCollab(files(0)) With {.CollabProject = True, .CollabFolder = collab}
        ' Bob's copy is the project as the program wrote it.
        ann.QuickSaveYW5()
        ' Bob's copy is taken after the first save, so both copies share that state before Ann's
        ' changes.
        IO.File.Copy(files(0), files(1), True)
        ann.SceneByID(1).TextRTF = "{\rtf1 Ann wrote these five words\par}"
        ann.SceneByID(1).SaveRTF(ann.ProjectPath)
        ' The RTF file is saved before the project, as the editor's Save then closing it would do.
        ann.QuickSaveYW5()
        ' Then she retitles the scene and moves its status on, and saves again.
        ann.SceneByID(1).Title = "The brass key"
        ann.SceneByID(1).Status = 3
        ann.QuickSaveYW5()
        Using main = StartMain(files(1), "CollabUser=Bob")
            main.tsbApplyCollabChanges.PerformClick()
            Assert.Equal("Ann wrote these five words", Proj(main).SceneByID(1).ConvertedToPlainText.Trim)
            ' "Ann wrote these five words" holds five words, so the word count was recomputed from
            ' the applied text.
            Assert.Equal(5, Proj(main).SceneByID(1).Wordcount)
            ' Applying consumes Ann's change files.
            Assert.Empty(Directory.GetFiles(collab, "*Ann*.xml"))
            ' Bob's Apply, and his save after it, send none of the scene changes he applied back to Ann.
            Proj(main).QuickSaveYW5()
            Assert.DoesNotContain(Directory.GetFiles(collab, "*Bob*.xml"), Function(f) IO.File.ReadAllText(f).Contains("<SCENES>"))
            Assert.Contains("Ann wrote these five words", SceneRtf(main, 1))
        End Using
        ' Reloaded from disk after the window is gone, so the retitle and status from Ann's second
        ' save must have been saved in Bob's file.
        Dim bob As New yW5Lib.clsProject
        bob.Load(files(1), True)
        Assert.Equal(("The brass key", 3), (bob.SceneByID(1).Title, bob.SceneByID(1).Status))
    End Sub

    <Fact>
    Public Sub ConnectToServerJoinsTheHostOrSaysItCannot()
        Dim said As New List(Of String)
        ' Records each window's message text and returns False, so the window then gets its
        ' default reply; on any other window MessageText throws and Reply gives the default reply
        ' anyway.
        Dim note = Function(f As Form)
                       said.Add(MessageText(f))
                       Return False
                   End Function
        ' Nothing listens on the free port yet, so the first join fails.
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"), "ServerIP=127.0.0.1", "ServerPort=" & FreePort())
            Answering(Sub() main.ConnectToServerToolStripMenuItem.PerformClick(), note)
            main.StartServerToolStripMenuItem.PerformClick()
            Answering(Sub() main.ConnectToServerToolStripMenuItem.PerformClick(), note)
            ' A second join, as after a restart of the joining program, is taken by the same running host.
            Answering(Sub() main.ConnectToServerToolStripMenuItem.PerformClick(), note)
            main.StopServerToolStripMenuItem.PerformClick()
        End Using
        Assert.StartsWith("Unable to connect", said(0))
        ' Each join shows one message box: a failure first, then two successes while the server
        ' runs.
        Assert.Equal({"Connected to the server", "Connected to the server"}, said.Skip(1))
    End Sub

End Class
