' Tests of the main window's project life cycle, imports, backups and collaboration jobs, run through its menu items.
Imports System.Reflection
Imports System.Windows.Forms

Public Class AppProjectTests

    ''' <summary>The project the main window holds (a private field of frmMain).</summary>
    Private Shared Function Proj(main As yWriter5.frmMain) As yW5Lib.clsProject
        Return GetType(yWriter5.frmMain).GetField("cProject", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(main)
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Shared Sub Answering(action As Action, main As Form, ParamArray names As String())
        Answering(action, main, Function(f) False, names)
    End Sub

    ''' <summary>Runs an action while a timer answers the windows it opens: <paramref name="fill"/> may handle a form
    ''' (returning True); a file or folder dialog or an input box gets the next of <paramref name="names"/> and is
    ''' confirmed; a message box is answered OK/Yes; any other window is closed.</summary>
    Private Shared Sub Answering(action As Action, main As Form, fill As Func(Of Form, Boolean), ParamArray names As String())
        Dim queue As New Queue(Of String)(names)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f Is main OrElse Not f.Visible OrElse fill(f) Then Continue For
                                   Dim all = AllControls(f).ToList
                                   Dim press = Sub(texts As String()) all.OfType(Of Button).First(Function(b) texts.Contains(b.Text.Replace("&", ""))).PerformClick()
                                   Dim combo = all.OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                                   If f.GetType.Name = "DialogForm" AndAlso combo IsNot Nothing AndAlso queue.Count > 0 Then
                                       combo.Text = queue.Dequeue
                                       press({"Open", "Save"})
                                   ElseIf f.GetType.Name = "DialogForm" AndAlso all.Any(Function(c) c.GetType.Name = "FolderBrowserTreeView") AndAlso queue.Count > 0 Then
                                       CType(f.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = queue.Dequeue
                                       press({"OK"})
                                   ElseIf f.GetType Is GetType(Form) AndAlso all.OfType(Of TextBox).Any AndAlso queue.Count > 0 Then
                                       all.OfType(Of TextBox).First.Text = queue.Dequeue
                                       press({"OK"})
                                   ElseIf f.GetType.Name = "MessageBoxForm" Then
                                       press({"OK", "Yes"})
                                   Else
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub CreateOpenSaveAndCloseProject()
        Dim dir = CopySample()
        Dim file = Path.Combine(dir, "Sample.yw5")
        Dim main = StartMain(file)
        Try
            Dim newFile = Path.Combine(dir, "New", "Empty.yw5")
            Directory.CreateDirectory(Path.GetDirectoryName(newFile))
            Answering(Sub() main.mnuNewProj.PerformClick(), main, newFile)
            Assert.True(IO.File.Exists(newFile))
            Answering(Sub() main.mnuLoadProj.PerformClick(), main, file)
            Assert.Equal("Start Sample", Proj(main).Title)
            Assert.Contains(main.mnuOpenRecent.DropDownItems.Cast(Of ToolStripItem), Function(i) i.Tag = file)
            Proj(main).Title = "Renamed"
            main.mnuSaveProj.PerformClick()
            Assert.Contains("<![CDATA[Renamed]]>", IO.File.ReadAllText(file))
            main.mnuCloseProject.PerformClick()
            Assert.True(Proj(main).IsEmpty)
            Assert.False(IO.File.Exists(file & ".lock"))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub NewProjectWizardCreatesTheProject()
        Dim dir = CopySample()
        Dim folder = Path.Combine(dir, "Wizard")
        Directory.CreateDirectory(folder)
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            Answering(Sub() main.mnuProjectGen.PerformClick(), main,
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmProjectWizard)
                          If w Is Nothing Then Return False
                          w.txtProjTitle.Text = "Wizard Book"
                          w.txtAuthor.Text = "W. Riter"
                          w.txtProjectpath.Text = folder
                          For i = 1 To 5 : w.cmdNext.PerformClick() : Next
                          Return True
                      End Function)
            Dim xml = IO.File.ReadAllText(Path.Combine(folder, "Wizard Book.yw5"))
            Assert.Contains("<![CDATA[Wizard Book]]>", xml)
            Assert.Contains("<![CDATA[W. Riter]]>", xml)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ProjectSettingsAndStartupOptionAreSaved()
        Dim file = Path.Combine(CopySample(), "Sample.yw5")
        Dim main = StartMain(file)
        Try
            Answering(Sub() main.mnuSettings.PerformClick(), main,
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmProjectSettings)
                          If w Is Nothing Then Return False
                          w.txtTitle.Text = "Set Title"
                          w.cmdSave.PerformClick()
                          Return True
                      End Function)
            Assert.Contains("<![CDATA[Set Title]]>", IO.File.ReadAllText(file))
            Assert.Contains("Set Title", main.Text)
            main.LoadPreviousProjectOnStartupToolStripMenuItem.PerformClick()
            Assert.False(CBool(SJVars.clsShared.cSettings.sGet("LoadPreviousProjectOnStartup", True)))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImportYWriter2To4ProjectsThroughTheMenus()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Dim yw4 = Path.Combine(CopySample("yw4"), "Novel.yw4")
            Answering(Sub() main.mnuImportyWriter4.PerformClick(), main, yw4)
            Assert.Contains("<![CDATA[Small Novel]]>", IO.File.ReadAllText(Path.ChangeExtension(yw4, ".yw5")))
            Assert.Equal({"Chapter One", "Chapter Two"}, main.ListChapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Dim yw3 = Path.Combine(CopySample("yw3"), "Novel.yw3")
            Answering(Sub() main.mnuImportyWriter3.PerformClick(), main, yw3)
            Assert.True(IO.File.Exists(Path.ChangeExtension(yw3, ".yw5")))
            Assert.True(IO.File.Exists(yw3 & ".bak"))
            Dim yw2 = Path.Combine(CopySample("yw2"), "Novel.yw2")
            Answering(Sub() main.mnuImportyWriter2.PerformClick(), main, yw2)
            Assert.True(IO.File.Exists(Path.ChangeExtension(yw2, ".yw5")))
            Assert.Equal({"Chapter One"}, main.ListChapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImportWorkInProgressAndOutlineMakeNewProjects()
        Dim dir = CopySample()
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            Dim wip = Path.Combine(dir, "wip.txt")
            IO.File.WriteAllText(wip, "Before it all" & vbCrLf & "Chapter 1" & vbCrLf & "Tom ran." & vbCrLf & "* * *" & vbCrLf & "Tom sat." & vbCrLf & "Chapter 2" & vbCrLf & "The end." & vbCrLf)
            Dim wipProject = Path.Combine(dir, "Wip", "Wip.yw5")
            Directory.CreateDirectory(Path.GetDirectoryName(wipProject))
            Answering(Sub() main.mnuImportProject.PerformClick(), main,
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmImportWIP)
                          If w Is Nothing Then Return False
                          w.txtWipFile.Text = wip
                          w.cmdOK.PerformClick()
                          Return True
                      End Function, wipProject)
            Assert.Equal({"Prologue", "Chapter 1", "Chapter 2"}, main.ListChapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal(4, Proj(main).Scenes.Count)
            Assert.True(IO.File.Exists(wipProject))
            Dim outline = Path.Combine(dir, "outline.txt")
            IO.File.WriteAllText(outline, "Ann wakes. She is late." & vbCrLf & "Ann runs." & vbCrLf & "Ann eats." & vbCrLf & "Ann sleeps." & vbCrLf)
            Dim outlineProject = Path.Combine(dir, "Outline", "Outline.yw5")
            Directory.CreateDirectory(Path.GetDirectoryName(outlineProject))
            Answering(Sub() main.mnuImportSceneFile.PerformClick(), main, outline, outlineProject)
            Assert.Equal({"Chapter 1", "Chapter 2"}, main.ListChapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Contains("<![CDATA[Ann wakes.]]>", IO.File.ReadAllText(outlineProject))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImportIntoTheCurrentProject()
        Dim dir = CopySample()
        Dim data = CopySample("appproject")
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            main.ListChapters.Items(0).Focused = True
            Answering(Sub() main.ScenesToolStripMenuItem.PerformClick(), main, Path.Combine(data, "Wave.rtf"))
            Dim wave = Proj(main).Scenes.Cast(Of yW5Lib.clsScene).Single(Function(s) s.Title = "Wave")
            Assert.Equal(Proj(main).Chapters(1).ID, wave.BelongsToChID)
            Assert.Contains("Bob waved.", wave.TextRTF)
            Answering(Sub() main.ImportCharactersToolStripMenuItem.PerformClick(), main, Path.Combine(data, "Characters.xml"))
            Answering(Sub() main.ImportLocationsToolStripMenuItem.PerformClick(), main, Path.Combine(data, "Locations.xml"))
            Answering(Sub() main.ImportItemsToolStripMenuItem.PerformClick(), main, Path.Combine(data, "Items.xml"))
            Assert.Equal({"Ann", "Bob"}, Proj(main).Chars.Cast(Of yW5Lib.clsCharacter).Select(Function(c) c.Title).ToArray)
            Assert.Equal({"Kitchen", "Garden"}, Proj(main).Locations.Cast(Of yW5Lib.clsLocation).Select(Function(c) c.Title).ToArray)
            Assert.Equal({"Key", "Lamp"}, Proj(main).Items.Cast(Of yW5Lib.clsItem).Select(Function(c) c.Title).ToArray)
            Answering(Sub() main.AppendYWriter5ProjectToolStripMenuItem.PerformClick(), main, Path.Combine(CopySample("yw5"), "Sample", "Sample.yw5"))
            Dim xml = IO.File.ReadAllText(Path.Combine(dir, "Sample.yw5"))
            Assert.Contains("<![CDATA[Opening]]>", xml)
            Assert.Contains("<![CDATA[Chapter 1]]>", xml)
            Assert.Equal(6, Proj(main).Scenes.Count)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ApplyOutlineAndPasteChaptersAndScenes()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Answering(Sub() main.ApplyOutlineToolStripMenuItem.PerformClick(), main,
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmImportOutline)
                          If w Is Nothing Then Return False
                          w.txtMain.Text = "[chapter] Three" & vbLf & "[desc] The third" & vbLf & "[scene] Walk" & vbLf
                          w.cmdPreview.PerformClick()
                          w.cmdOkay.PerformClick()
                          Return True
                      End Function)
            Dim three = Proj(main).Chapters.Cast(Of yW5Lib.clsChapter).Single(Function(c) c.Title = "Three")
            Assert.Equal("Walk", Proj(main).SceneByID(three.SceneIDByIndex(1)).Title)
            Dim other As New yW5Lib.clsProject
            Assert.True(other.Load(Path.Combine(CopySample("yw5"), "Sample", "Sample.yw5"), True))
            Dim ids As New Collection
            ids.Add(other.Chapters(1).ID)
            Clipboard.SetText("<FILENAME>" & other.FileWithPath & "</FILENAME>" & vbCrLf & other.PackageChapters(ids))
            Answering(Sub() main.tsmPasteChapters.PerformClick(), main)
            Assert.Contains("Chapter 1", main.ListChapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ids = New Collection
            ids.Add(other.Scenes(1).ID)
            Clipboard.SetText("<FILENAME>" & other.FileWithPath & "</FILENAME>" & vbCrLf & other.PackageScenes(ids))
            main.ListChapters.Items(0).Focused = True
            Answering(Sub() main.ctxPasteScenesFromClipboard.PerformClick(), main)
            Dim first = Proj(main).ChapterByID(CInt(main.ListChapters.Items(0).Tag))
            Assert.Equal("Opening", Proj(main).SceneByID(first.SceneIDByIndex(first.SceneCount)).Title)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImportProofedChapterReplacesSceneText()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Answering(Sub() main.ImportChapterToolStripMenuItem.PerformClick(), main, Path.Combine(CopySample("appproject"), "Proofed.rtf"))
            Dim text As New RichTextBox With {.Rtf = Proj(main).SceneByID(1).TextRTF}
            Assert.Equal("Ann opened the red door.", text.Text.Trim)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BackupRestoreAndViewAutobackups()
        Dim dir = CopySample()
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            Dim alt = Path.Combine(dir, "Alt")
            Answering(Sub() main.ConfigureAlternativeBackupFolderToolStripMenuItem.PerformClick(), main, alt)
            Dim zipName = "Full Backup of Sample " & Format(Now, "yyyy-MM-dd") & ".zip"
            Dim zip = Path.Combine(Proj(main).TodaysBackupFolder, zipName)
            IO.File.Delete(zip)
            Answering(Sub() main.mnuBackupProject.PerformClick(), main)
            Using a = IO.Compression.ZipFile.OpenRead(zip)
                Assert.Contains(a.Entries, Function(e) e.Name = "Sample.yw5")
                Assert.Contains(a.Entries, Function(e) e.Name = "RTF_00001.rtf")
            End Using
            Assert.True(IO.File.Exists(Path.Combine(alt, zipName)))
            main.DailyBackupToolStripMenuItem.PerformClick()
            Assert.False(CBool(SJVars.clsShared.cSettings.sGet("AlwaysFullBackup", True)))
            Dim restored = Path.Combine(dir, "Restored")
            Directory.CreateDirectory(restored)
            Answering(Sub() main.RestoreAutobackupToolStripMenuItem.PerformClick(), main,
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmRestoreAutobackup)
                          If w Is Nothing Then Return False
                          w.cmdOK.PerformClick()
                          Return True
                      End Function, restored)
            Assert.NotEmpty(Directory.GetFiles(restored, "Sample.yw5", SearchOption.AllDirectories))
            Dim nodes As String() = Nothing
            Answering(Sub() main.mnuAutobackups.PerformClick(), main,
                      Function(f)
                          Dim w = TryCast(f, yWriter5.frmBackupViewer)
                          If w Is Nothing Then Return False
                          nodes = w.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
                          w.cmdExit.PerformClick()
                          Return True
                      End Function)
            Assert.Equal({Format(Now, "yyyy-MM-dd")}, nodes)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BackupToFtpSiteFromTheMenu()
        Dim root = NewTempDir()
        Directory.CreateDirectory(Path.Combine(root, "novels"))
        Dim port = FreePort()
        Dim server = StartPython(port, $"-m pyftpdlib -i 127.0.0.1 -p {port} -w -d {root} -u writer -P pw")
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            ' A site saved beside the settings, as the FTP site form saves it, and read as at the program's start.
            Call New FTPUpload.clsSites(yWriter5.DATAPATH).AddSite(New FTPUpload.clsSite With {.Name = "Local", .Address = "127.0.0.1", .Port = port, .Login = "writer", .Password = "pw", .DefaultDest = "novels"})
            Dim reload As New FTPUpload.clsMain(yWriter5.DATAPATH)
            Answering(Sub() main.ConfigureFTPSitesToolStripMenuItem.PerformClick(), main)
            Dim item = main.BackupToFTPToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Local")
            Answering(Sub() item.PerformClick(), main, Function(f) f.GetType.Name = "frmUpload")
            Dim zipName = "Full Backup of Sample " & Format(Now, "yyyy-MM-dd") & ".zip"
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
        Dim server = StartPython(port, $"{Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "mail", "smtpsink.py")} {port} {received} tester pw")
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            ' The designer leaves the email items disabled; their handlers are run as they stand.
            main.ConfigureSMTPServerToolStripMenuItem.Enabled = True
            main.ConfigureRecipientEmailToolStripMenuItem.Enabled = True
            main.BackupToEmailToolStripMenuItem.Enabled = True
            Answering(Sub() main.ConfigureSMTPServerToolStripMenuItem.PerformClick(), main,
                      Function(f)
                          If TypeOf f IsNot TaldeFen.frmEditServer Then Return False
                          Dim c = AllControls(f).ToDictionary(Function(x) x.Name)
                          c("txtAddress").Text = "127.0.0.1"
                          c("txtPort").Text = port
                          CType(c("chkAuth"), CheckBox).Checked = True
                          c("txtUsername").Text = "tester"
                          c("txtPassword").Text = "pw"
                          CType(c("cmdOk"), Button).PerformClick()
                          Return True
                      End Function)
            Answering(Sub() main.ConfigureRecipientEmailToolStripMenuItem.PerformClick(), main, "me@example.test")
            Answering(Sub() main.BackupToEmailToolStripMenuItem.PerformClick(), main)
            For i = 1 To 50
                If IO.File.Exists(received) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Dim got = IO.File.ReadAllText(received)
            Assert.Contains("MAIL FROM: me@example.test", got)
            Assert.Contains("RCPT TO: me@example.test", got)
        Finally
            main.Dispose()
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub CollaborationServerRequestsAndPendingChanges()
        Dim dir = CopySample()
        Dim file = Path.Combine(dir, "Sample.yw5")
        Dim collab = Path.Combine(dir, "Shared")
        Directory.CreateDirectory(collab)
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("</PROJECT>", $"<Collab>True</Collab><CollabFolder>{collab}</CollabFolder></PROJECT>"))
        IO.File.WriteAllText(Path.Combine(collab, "[Bea] 001.del"), "Delete:Item:1:Key")
        Dim main = StartMain(file)
        Try
            main.tsbApplyCollabChanges.PerformClick()
            Assert.False(Proj(main).Items.IDUsed(1))
            Assert.False(IO.File.Exists(Path.Combine(collab, "[Bea] 001.del")))
            IO.File.WriteAllText(Path.Combine(collab, "[Bea] 002.del"), "Delete:Item:2:Lamp")
            main.tsbDeleteCollabChanges.PerformClick()
            Assert.False(IO.File.Exists(Path.Combine(collab, "[Bea] 002.del")))
            Answering(Sub() main.RequestCopyOfProjectToolStripMenuItem.PerformClick(), main)
            Assert.Equal("Send:Project", IO.File.ReadAllText(Directory.GetFiles(collab, "*.req").Single).Trim)
            Dim port = FreePort()
            SJVars.clsShared.cSettings.sSet("ServerPort", port)
            main.StartServerToolStripMenuItem.PerformClick()
            Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                Assert.True(c.Connected)
            End Using
            main.StopServerToolStripMenuItem.PerformClick()
            Assert.Throws(Of Net.Sockets.SocketException)(Sub() Call New Net.Sockets.TcpClient().Connect("127.0.0.1", port))
        Finally
            main.Dispose()
        End Try
    End Sub

End Class
