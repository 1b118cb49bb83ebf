' Tests of the main window's Search, Tools, Localise and Help jobs, run through frmMain's menu items and keys.
Imports System.Windows.Forms

Public Class AppToolsTests

    <Fact>
    Public Sub FindBoxNextF3AndPreviousWalkTheScenes()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            main.mnuFind.PerformClick()
            ' Single fails unless exactly one find window is open.
            Dim find = Application.OpenForms.OfType(Of Lorbeto.frmFind).Single
            find.cmbFind.Text = "ann"
            ' The search runs inside WithDialogsClosed, so a message box it raises does not hold
            ' up the test.
            WithDialogsClosed(Sub() find.AcceptButton.PerformClick())
            Assert.Equal("The door", main.txtSceneTitle.Text)
            Assert.Equal("Ann", main.txtBody.SelectedText)
            ' OnKeyDown is called by reflection to act as a key press. F3 moves on to the next
            ' match, and F3 with Shift goes back to "The door".
            WithDialogsClosed(Sub() CallPrivate(main, "OnKeyDown", New KeyEventArgs(Keys.F3)))
            Assert.Equal("The key", main.txtSceneTitle.Text)
            WithDialogsClosed(Sub() CallPrivate(main, "OnKeyDown", New KeyEventArgs(Keys.F3 Or Keys.Shift)))
            Assert.Equal("The door", main.txtSceneTitle.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UserProblemWordIsFoundAndF5ReplacesIt()
        ' The two extra settings define a user problem word and its replacement, which is where
        ' the "Search for 'kettle'" menu item comes from.
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"), "BadWord1=kettle", "BadWordReplacement1=pot")
            Dim item = main.mnuUD.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Search for 'kettle'")
            ' A search that ran to the end before does not stop the next one.
            WithDialogsClosed(Sub() main.mnuFindSuddenly.PerformClick())
            WithDialogsClosed(Sub() item.PerformClick())
            Assert.Equal("The kettle", main.txtSceneTitle.Text)
            ' F5 swaps the found word for its replacement, so scene 2's RTF then holds "pot".
            WithDialogsClosed(Sub() CallPrivate(main, "OnKeyDown", New KeyEventArgs(Keys.F5)))
            Assert.Contains("The pot boiled.", SceneRtf(main, 2))
        End Using
    End Sub

    <Fact>
    Public Sub DuplicateWordsSearchSelectsTheRepeat()
        Dim dir = CopySample()
        ' Scene 3's RTF file is overwritten before the project opens, giving the search exactly
        ' one doubled word to select.
        File.WriteAllText(Path.Combine(dir, "RTF5", "RTF_00003.rtf"), "{\rtf1\ansi\deff0 {\fonttbl {\f0 Times New Roman;}}\f0\fs24 Ann took the the key.\par}")
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            WithDialogsClosed(Sub() main.DuplicateWordsToolStripMenuItem.PerformClick())
            Assert.Equal("The key", main.txtSceneTitle.Text)
            Assert.Equal("the the", main.txtBody.SelectedText)
        End Using
    End Sub

    <Fact>
    Public Sub GlobalReplaceRewritesEveryScene()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' The window stays open after a cancelled replace, so its second showing is closed.
            Dim message = ""
            ' Message boxes only record their text and return False. Once a message has been seen,
            ' any other form, such as the replace window shown again, is closed. Until then the
            ' replace window is filled with Ann to Bea and OK.
            Dim replaceAnn = Function(f As Form)
                                 If f.GetType.Name = "MessageBoxForm" Then message = MessageText(f) : Return False
                                 If message <> "" Then f.Close() : Return True
                                 Return Filling("txtLookfor=Ann", "txtReplaceWith=Bea", "cmdOK")(f)
                             End Function
            ' A scene open elsewhere cancels the whole replace before any scene changes.
            Proj(main).SceneByID(3).MarkExternalEditing()
            ' Scene 3 is marked as edited elsewhere, so this replace leaves scene 1 unchanged, as
            ' the next assertion checks.
            Answering(Sub() main.mnuGlobalReplace.PerformClick(), replaceAnn)
            Assert.Contains("Ann opened the door.", SceneRtf(main, 1))
            Proj(main).SceneByID(3).MarkNotExternalEditing()
            ' A match only in a scene's description is replaced and counted too.
            Proj(main).SceneByID(2).DescText = "Ann waits."
            ' The message is reset, so the second replace window is filled again instead of being
            ' closed.
            message = ""
            Answering(Sub() main.mnuGlobalReplace.PerformClick(), replaceAnn)
            Assert.Contains("Bea opened the door.", SceneRtf(main, 1))
            Assert.Contains("Bea took the key and left.", SceneRtf(main, 3))
            Assert.Equal("Bea waits.", Proj(main).SceneByID(2).DescText)
            ' The count in the final message covers two scene texts plus one description.
            Assert.Contains("3", message)
        End Using
    End Sub

    <Fact>
    Public Sub StoryboardSceneListAndWordCountShowTheProject()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            main.mnuStoryboard.PerformClick()
            Dim sb = Application.OpenForms.OfType(Of yWriter5.frmStoryBoard).Single
            For Each removeChar In {False, True}
                ' With the last character removed, the cards still show in the no-viewpoint row.
                If removeChar Then Proj(main).RemoveCharByID(1)
                Dim bmp = CType(sb.picStoryBoard.Image, Drawing.Bitmap)
                Dim inks As New HashSet(Of Integer)
                ' Every third pixel in each direction is sampled. More than four distinct colours
                ' is taken to mean cards were drawn, where a blank bitmap would give one.
                For x = 0 To bmp.Width - 1 Step 3
                    For y = 0 To bmp.Height - 1 Step 3
                        inks.Add(bmp.GetPixel(x, y).ToArgb)
                    Next
                Next
                Assert.True(inks.Count > 4, "the storyboard draws its cards")
            Next
            ' Pressing on a card to drag it leaves the board on screen.
            Dim board = sb.picStoryBoard.Image.Size, onCard = New MouseEventArgs(MouseButtons.Left, 1, 170, 120, 0)
            ' Pressing at 170,120 must leave the board image the same size. The matching MouseUp
            ' then ends the drag.
            CallPrivate(sb, "picSB_MouseDown", sb.picStoryBoard, onCard)
            Assert.Equal(board, sb.picStoryBoard.Image.Size)
            CallPrivate(sb, "picSB_MouseUp", sb.picStoryBoard, onCard)
            main.mnuSceneList.PerformClick()
            Assert.Equal(3, Application.OpenForms.OfType(Of yWriter5.frmSceneList).Single.ListScenes.Items.Count)
            ' The new text adds a third "the", a word inside single quotes and a possessive. The
            ' counts then show "sure" and "tom" counted without the quotes or the "'s".
            Proj(main).SceneByID(2).TextRTF = "{\rtf1\ansi\deff0 {\fonttbl {\f0 Times New Roman;}}\f0\fs24 The kettle boiled. 'sure,' said Tom's cat.\par}"
            Dim words = WordCounts(Sub() main.mnuWordUsageCount.PerformClick())
            Assert.Equal("3", words("the"))
            Assert.Equal("2", words("ann"))
            Assert.Equal("1", words("sure"))
            Assert.Equal("1", words("tom"))
        End Using
    End Sub

    <Fact>
    Public Sub GlobalVariablesAreWrittenToTheirFile()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            Dim globals = Path.Combine(yWriter5.DATAPATH, "GlobalVars.XML")
            ' Filling sets both fields, adds the variable, then closes with the okay button, after
            ' which the file under DATAPATH must hold the name.
            Answering(Sub() main.GlobalVariablesToolStripMenuItem.PerformClick(), Filling("txtVariable=Hero", "txtValue=Ann", "cmdAddUpdate", "cmdOkay"))
            Assert.Contains("Hero", File.ReadAllText(globals))
        End Using
    End Sub

    <Fact>
    Public Sub DebugFileZipsTheScrubbedProject()
        Dim dir = CopySample()
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            WithDialogsClosed(Sub() main.mnuCreateDebug.PerformClick())
            ' The zip is looked for beside the project. Its .dbg entry must carry the placeholder
            ' title and not the real one.
            Using z = IO.Compression.ZipFile.OpenRead(Path.Combine(dir, "Sample_yw5.zip"))
                Dim entry = z.Entries.First(Function(e) e.Name = "Sample_yw5.dbg")
                Using r As New StreamReader(entry.Open())
                    Dim s = r.ReadToEnd()
                    Assert.Contains("Title Removed", s)
                    Assert.DoesNotContain("Start Sample", s)
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CheckForNewVersionDownloadsFromTheUpdateServer()
        Dim port = FreePort()
        ' The stub folder is found three levels above the test output folder.
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs", "update-server"))
        Dim server = StartPython(port, $"-m http.server --bind 127.0.0.1 --directory {stubs} {port}")
        ' WebBaseAddress points the program at the local server, which serves the stub folder on a
        ' free port bound to 127.0.0.1.
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"), "WebBaseAddress=http://127.0.0.1:" & port & "/")
        ' Try/Finally disposes the window and stops the server even when an assertion fails.
        Try
            Answering(Sub() main.mnuCheckVersion.PerformClick(), Function(f) TypeOf f Is Lorbeto.frmUpdater AndAlso Press(f, "Download"))
            ' The downloaded file in DATAPATH must equal the stub served by the server.
            Assert.Equal(File.ReadAllText(Path.Combine(stubs, "updates", "yWriter5Upd.exe")), File.ReadAllText(Path.Combine(yWriter5.DATAPATH, "yWriter5Upd.exe")))
            Assert.Equal("Downloaded yWriter5Upd.exe", main.tssStatus.Text)
        Finally
            main.Dispose()
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub ChosenLanguageTranslatesAndRewriteKeepsItsTranslations()
        Dim lang = Path.Combine(SettingsFolder(), "Languages", "Testish.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(lang))
        ' The language file starts with one translation, for "Tools", which must show on the Tools
        ' menu once chosen.
        File.WriteAllText(lang, "Tools=Werkzeuge" & vbCrLf)
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            main.mnuChooseLang.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Testish").PerformClick()
            Assert.Equal("Werkzeuge", main.mnuTools.Text)
            ' Rewriting writes Template.txt and refills the test language with missing keys such
            ' as "Storyboard=", while keeping its existing translation.
            main.RewriteAllLanguageFilesToolStripMenuItem.PerformClick()
            Assert.Contains("Storyboard=", File.ReadAllText(Path.Combine(Path.GetDirectoryName(lang), "Template.txt")))
            Dim rewritten = File.ReadAllText(lang)
            Assert.Contains("Tools=Werkzeuge", rewritten)
            Assert.Contains("Storyboard=", rewritten)
        End Using
        File.Delete(lang)
    End Sub

    <Fact>
    Public Sub CreateTemplateWritesIntoTheFolderItOpens()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' Opened returns what was passed to the desktop opener. Here that is a single folder,
            ' which must hold the new Template.txt.
            Dim lines = Opened(Sub() main.CreateTemplatetxtFileToolStripMenuItem.PerformClick())
            Assert.Contains("Storyboard=", File.ReadAllText(Path.Combine(lines.Single, "Template.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub RegisterStoresTheEntryEncodedAndStaysUnregistered()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' The name is stored but not as plain text, and the serial leaves the program
            ' unregistered.
            Answering(Sub() main.RegisterToolStripMenuItem.PerformClick(), Filling("txtName=A. Writer", "txtSerial=12345", "cmdOK"))
            Dim stored = SJVars.clsShared.cSettings.sGet("RegName", "")
            Assert.NotEqual("", stored)
            Assert.DoesNotContain("Writer", stored)
            Assert.False(yWriter5.Registered)
            Assert.Contains("(Unregistered Version)", main.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TwitterLinkAndViewLogOpenThroughTheDesktop()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' Opened is told to expect two lines, one from each menu item.
            Dim lines = Opened(Sub()
                                   main.IxvoVikOnTwitterToolStripMenuItem.PerformClick()
                                   main.mnuViewLog.PerformClick()
                               End Sub, 2)
            ' The two openers run side by side, so their lines may come in either order.
            Assert.Equal({"http://www.twitter.com/example_author", SJVars.clsShared.cLog.CurrentLogFilename}.OrderBy(Function(l) l), lines.OrderBy(Function(l) l))
        End Using
    End Sub

    <Fact>
    Public Sub ManualOpensTheHelpPageBesideTheProgram()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            ' The one opened path is the manual page, read here as a file.
            Dim page = Opened(Sub() WithDialogsClosed(Sub() main.mnuManual.PerformClick())).Single
            Assert.Contains("<b>Localise</b>", File.ReadAllText(page))
        End Using
    End Sub

End Class
