' Tests of the main window's Search, Tools, Localise and Help jobs, run through frmMain's menu items and keys.
Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms

Public Class AppToolsTests

    ''' <summary>Runs the action while a timer hands each window that opens to the handler once, then closes it.</summary>
    Private Shared Sub Drive(main As Form, action As Action, handler As Action(Of Form))
        Dim seen As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f Is main OrElse Not f.Visible OrElse Not seen.Add(f) Then Continue For
                                   ' Run outside the tick, so that a dialog the handler opens is itself handled by later ticks.
                                   main.BeginInvoke(Sub()
                                                        handler(f)
                                                        If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                                    End Sub)
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Key(main As Form, k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {New KeyEventArgs(k)})
    End Sub

    Private Shared Function SceneText(dir As String, n As Integer) As String
        Return File.ReadAllText(Path.Combine(dir, "RTF5", "RTF_0000" & n & ".rtf"))
    End Function

    <Fact>
    Public Sub FindBoxNextF3AndPreviousWalkTheScenes()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            main.mnuFind.PerformClick()
            Dim find = Application.OpenForms.OfType(Of Lorbeto.frmFind).Single
            find.cmbFind.Text = "ann"
            WithDialogsClosed(Sub() find.AcceptButton.PerformClick(), main, find)
            Assert.Equal("The door", main.txtSceneTitle.Text)
            Assert.Equal("Ann", main.txtBody.SelectedText)
            WithDialogsClosed(Sub() Key(main, Keys.F3), main, find)
            Assert.Equal("The key", main.txtSceneTitle.Text)
            WithDialogsClosed(Sub() Key(main, Keys.F3 Or Keys.Shift), main, find)
            Assert.Equal("The door", main.txtSceneTitle.Text)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UserProblemWordIsFoundAndF5ReplacesIt()
        SJVars.clsShared.cSettings.sSet("BadWord1", "kettle")
        SJVars.clsShared.cSettings.sSet("BadWordReplacement1", "pot")
        Dim dir = CopySample()
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            Dim item = main.mnuUD.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Search for 'kettle'")
            WithDialogsClosed(Sub() item.PerformClick(), main)
            Assert.Equal("The kettle", main.txtSceneTitle.Text)
            WithDialogsClosed(Sub() Key(main, Keys.F5), main)
            Assert.Contains("The pot boiled.", SceneText(dir, 2))
        Finally
            main.Dispose()
            SJVars.clsShared.cSettings.sSet("BadWord1", "")
        End Try
    End Sub

    <Fact>
    Public Sub DuplicateWordsSearchSelectsTheRepeat()
        Dim dir = CopySample()
        File.WriteAllText(Path.Combine(dir, "RTF5", "RTF_00003.rtf"), "{\rtf1\ansi\deff0 {\fonttbl {\f0 Times New Roman;}}\f0\fs24 Ann took the the key.\par}")
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            WithDialogsClosed(Sub() main.DuplicateWordsToolStripMenuItem.PerformClick(), main)
            Assert.Equal("The key", main.txtSceneTitle.Text)
            Assert.Equal("the the", main.txtBody.SelectedText)
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GlobalReplaceRewritesEveryScene()
        Dim dir = CopySample()
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            Drive(main, Sub() main.mnuGlobalReplace.PerformClick(),
                  Sub(f)
                      Dim g = TryCast(f, yWriter5.frmGlobalReplace)
                      If g Is Nothing Then Return
                      g.txtLookfor.Text = "Ann" : g.txtReplaceWith.Text = "Bea"
                      g.cmdOK.PerformClick()
                  End Sub)
            Assert.Contains("Bea opened the door.", SceneText(dir, 1))
            Assert.Contains("Bea took the key and left.", SceneText(dir, 3))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub StoryboardSceneListAndWordCountShowTheProject()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            main.mnuStoryboard.PerformClick()
            Dim sb = Application.OpenForms.OfType(Of yWriter5.frmStoryBoard).Single
            Dim bmp = CType(sb.picStoryBoard.Image, Drawing.Bitmap)
            Dim inks As New HashSet(Of Integer)
            For x = 0 To bmp.Width - 1 Step 3
                For y = 0 To bmp.Height - 1 Step 3
                    inks.Add(bmp.GetPixel(x, y).ToArgb)
                Next
            Next
            Assert.True(inks.Count > 4, "the storyboard draws its cards")
            main.mnuSceneList.PerformClick()
            Assert.Equal(3, Application.OpenForms.OfType(Of yWriter5.frmSceneList).Single.ListScenes.Items.Count)
            Dim words As New Dictionary(Of String, String)
            Drive(main, Sub() main.mnuWordUsageCount.PerformClick(),
                  Sub(f)
                      If TypeOf f Is yWriter5.frmWordCount Then
                          For Each i As ListViewItem In CType(f, yWriter5.frmWordCount).ListWords.Items
                              words(i.Text.ToLower) = i.SubItems(1).Text
                          Next
                      End If
                  End Sub)
            Assert.Equal("3", words("the"))
            Assert.Equal("2", words("ann"))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GlobalVariablesAreWrittenToTheirFile()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Dim globals = Path.Combine(yWriter5.DATAPATH, "GlobalVars.XML")
            Drive(main, Sub() main.GlobalVariablesToolStripMenuItem.PerformClick(),
                  Sub(f)
                      If f.GetType.Name <> "frmEditVariables" Then Return
                      Ctl(Of TextBox)(f, "txtVariable").Text = "Hero"
                      Ctl(Of RichTextBox)(f, "txtValue").Text = "Ann"
                      Ctl(Of Button)(f, "cmdAddUpdate").PerformClick()
                      Ctl(Of Button)(f, "cmdOkay").PerformClick()
                  End Sub)
            Assert.Contains("Hero", File.ReadAllText(globals))
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DebugFileZipsTheScrubbedProject()
        Dim dir = CopySample()
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            WithDialogsClosed(Sub() main.mnuCreateDebug.PerformClick(), main)
            Using z = IO.Compression.ZipFile.OpenRead(Path.Combine(dir, "Sample_yw5.zip"))
                Dim entry = z.Entries.First(Function(e) e.Name = "Sample_yw5.dbg")
                Using r As New StreamReader(entry.Open())
                    Dim s = r.ReadToEnd()
                    Assert.Contains("Title Removed", s)
                    Assert.DoesNotContain("Start Sample", s)
                End Using
            End Using
        Finally
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CheckForNewVersionDownloadsFromTheUpdateServer()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs", "update-server"))
        Dim server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m http.server --bind 127.0.0.1 " & port) With {.WorkingDirectory = stubs, .UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        Dim main As yWriter5.frmMain = Nothing
        Try
            For i = 1 To 50
                Try
                    Using c As New TcpClient("127.0.0.1", port)
                    End Using
                    Exit For
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            SJVars.clsShared.cSettings.sSet("WebBaseAddress", "http://127.0.0.1:" & port & "/")
            main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            Drive(main, Sub() main.mnuCheckVersion.PerformClick(),
                  Sub(f) If TypeOf f Is Lorbeto.frmUpdater Then f.AcceptButton.PerformClick())
            Assert.Equal(File.ReadAllText(Path.Combine(stubs, "updates", "yWriter5Upd.exe")), File.ReadAllText(Path.Combine(yWriter5.DATAPATH, "yWriter5Upd.exe")))
            Assert.Equal("Downloaded yWriter5Upd.exe", main.tssStatus.Text)
        Finally
            main?.Dispose()
            SJVars.clsShared.cSettings.sSet("WebBaseAddress", "")
            server.Kill()
            server.WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub ChosenLanguageTranslatesAndRewriteKeepsItsTranslations()
        Dim dataPath = New Lorbeto.clsFindSettingsFolder(SJVars.clsShared.cLog).FindSettingsFolder("yWriter5.ini", False)
        Dim lang = Path.Combine(dataPath, "Languages", "Testish.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(lang))
        File.WriteAllText(lang, "Tools=Werkzeuge" & vbCrLf)
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            main.mnuChooseLang.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Testish").PerformClick()
            Assert.Equal("Werkzeuge", main.mnuTools.Text)
            main.RewriteAllLanguageFilesToolStripMenuItem.PerformClick()
            Assert.Contains("Storyboard=", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages", "Template.txt")))
            Dim rewritten = File.ReadAllText(lang)
            Assert.Contains("Tools=Werkzeuge", rewritten)
            Assert.Contains("Storyboard=", rewritten)
        Finally
            SJVars.clsShared.cLang.SetLanguage("English")
            File.Delete(lang)
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RegisterStoresTheEntryEncodedAndStaysUnregistered()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Drive(main, Sub() main.RegisterToolStripMenuItem.PerformClick(),
                  Sub(f)
                      If f.GetType.Name <> "frmReg" Then Return
                      Ctl(Of TextBox)(f, "txtName").Text = "A. Writer"
                      Ctl(Of TextBox)(f, "txtSerial").Text = "12345"
                      Ctl(Of Button)(f, "cmdOK").PerformClick()
                  End Sub)
            Dim stored = SJVars.clsShared.cSettings.sGet("RegName", "")
            Assert.NotEqual("", stored)
            Assert.DoesNotContain("Writer", stored)
            Assert.False(yWriter5.Registered)
            Assert.Contains("(Unregistered Version)", main.Text)
        Finally
            SJVars.clsShared.cSettings.sSet("RegName", "") : SJVars.clsShared.cSettings.sSet("RegSer", "")
            main.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TwitterLinkAndViewLogOpenThroughTheDesktop()
        Dim bin = Path.Combine(Path.GetTempPath(), "open-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(bin)
        Dim opened = Path.Combine(bin, "opened.txt")
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            main.IxvoVikOnTwitterToolStripMenuItem.PerformClick()
            main.mnuViewLog.PerformClick()
            For i = 1 To 30
                If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length >= 2 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal({"http://www.twitter.com/example_author", SJVars.clsShared.cLog.CurrentLogFilename}, File.ReadAllLines(opened))
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            main.Dispose()
        End Try
    End Sub

End Class
