' Tests of the Export jobs run from frmMain's menus on a copy of the sample project: each checks the file the job writes.
Imports System.Windows.Forms

Public Class AppExportTests

    ''' <summary>Answers the exports' own windows: the chapter picker takes all chapters (or all presets), frmList all
    ''' its entries, frmExportCustom a "Draft" preset.</summary>
    Private Shared Function Pick(Optional allPresets As Boolean = False) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim pc = TryCast(f, yWriter5.frmPickChapters)
                   ' In a single-line If, every colon-separated statement belongs to the Then
                   ' part. The clicks therefore run only for the matching window, and at most one
                   ' of the two chapter-picker branches runs.
                   If pc IsNot Nothing AndAlso allPresets Then pc.optAllPresets.Checked = True : pc.cmdOk.PerformClick()
                   If pc IsNot Nothing AndAlso Not allPresets Then pc.cmdAll.PerformClick()
                   Dim cust = TryCast(f, yWriter5.frmExportCustom)
                   ' The preset window is saved and then closed by the answer itself.
                   If cust IsNot Nothing Then cust.txtExportName.Text = "Draft" : cust.txtExportFilename.Text = "draft" : cust.cmdSave.PerformClick() : cust.Close()
                   Dim lst = TryCast(f, yWriter5.frmList)
                   ' Selects every entry before OK, so the job gets the whole list.
                   If lst IsNot Nothing Then lst.ListItems.Items.Cast(Of ListViewItem).ToList.ForEach(Sub(i) i.Selected = True) : lst.cmdOK.PerformClick()
                   Return pc IsNot Nothing OrElse cust IsNot Nothing OrElse lst IsNot Nothing
               End Function
    End Function

    ''' <summary>Starts frmMain on a copy of the sample, runs the test body with the copy's folder, disposes the window.</summary>
    Private Shared Sub OnSample(body As Action(Of yWriter5.frmMain, String))
        Dim dir = CopySample()
        ' Using disposes the main window even when the body throws.
        Using main = StartMain(Path.Combine(dir, "Sample.yw5"))
            body(main, dir)
        End Using
    End Sub

    Private Shared Sub Run(item As ToolStripItem, ParamArray names As String())
        ' Every export is answered by Pick(). The names go to Answering as well, and the tests
        ' pass output file paths there.
        Answering(Sub() item.PerformClick(), Pick(), names)
    End Sub

    <Fact>
    Public Sub HtmlTextAndEbookExportsHoldTheChaptersAndSceneText()
        OnSample(Sub(main, dir)
                     Run(main.mnuExportHTML, Path.Combine(dir, "p.html"))
                     Run(main.mnuCombineFiles, Path.Combine(dir, "p.txt"))
                     ' What the chapters export opens is what it wrote (before the whole-book export writes Sample.html).
                     Assert.All(Opened(Sub() Run(main.ToEbooktoChaptersToolStripMenuItem), 2), Sub(l) Assert.True(Directory.Exists(l) OrElse File.Exists(l), l))
                     Run(main.ToEbookToolStripMenuItem)
                     Dim html = File.ReadAllText(Path.Combine(dir, "p.html"))
                     ' Chapter titles are written as centred bold, and each scene paragraph as its
                     ' own <p>.
                     Assert.Contains("<center><b>Departure</b></center>", html)
                     Assert.Contains("<p>Ann opened the door.</p>", html)
                     ' The combined text wraps chapter titles in asterisks, with each chapter's
                     ' scene text after its title in book order.
                     Assert.Matches("(?s)\*Arrival\*.*The kettle boiled\..*\*Departure\*.*Ann took the key", File.ReadAllText(Path.Combine(dir, "p.txt")))
                     Dim ebook = File.ReadAllText(Path.Combine(dir, "Export", "Sample.html"))
                     ' The ebook title joins the project title and the author with "by".
                     Assert.Contains("<TITLE>Start Sample by A. Writer</TITLE>", ebook)
                     Assert.Matches("(?s)<p class='chapter'>Arrival</p>\s*<p>Ann opened the door.</p>.*<p>The kettle boiled.</p>", ebook)
                     ' The per-chapter file holds only its own chapter's text, so the first
                     ' chapter's "kettle" is absent.
                     Dim chapter = File.ReadAllText(Path.Combine(dir, "Export", "Departure.html"))
                     Assert.Contains("<p>Ann took the key and left.</p>", chapter)
                     Assert.DoesNotContain("kettle", chapter)
                     Assert.Equal("Export Done", main.tssPrintProgress.Text)
                     ' A scene left out of HTML exports by its export conditions gets no divider before it.
                     Proj(main).SceneByID(2).ExportCondSpecific = True
                     Run(main.mnuExportHTML, Path.Combine(dir, "cond.html"))
                     Assert.Contains("<p>Ann opened the door.</p>", File.ReadAllText(Path.Combine(dir, "cond.html")))
                     Assert.DoesNotContain("* * *", File.ReadAllText(Path.Combine(dir, "cond.html")))
                     ' Marking chapter row 1 unused and scene row 1 of chapter row 0 unused must
                     ' drop them from both exports. The combine job's message box is answered
                     ' "No".
                     SelectRows(main.ListChapters, 1)
                     main.mnuMarkChaptersUnused.PerformClick()
                     SelectRows(main.ListChapters, 0)
                     SelectRows(main.ListScenes, 1)
                     main.mnuUsedUnused.PerformClick()
                     Run(main.mnuExportHTML, Path.Combine(dir, "used.html"))
                     Answering(Sub() main.mnuCombineFiles.PerformClick(), Function(f) f.GetType.Name = "MessageBoxForm" AndAlso Press(f, "No"), Path.Combine(dir, "used.txt"))
                     Assert.DoesNotContain("* * *", File.ReadAllText(Path.Combine(dir, "used.html")))
                     Assert.DoesNotContain("Departure", File.ReadAllText(Path.Combine(dir, "used.txt")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub RtfExportsWriteTheProjectAndOneFilePerChapter()
        OnSample(Sub(main, dir)
                     ' The ':' and '/' in the title are dropped from the per-chapter file name,
                     ' which gives "Arrival 12.rtf".
                     Proj(main).Chapters.Cast(Of yW5Lib.clsChapter).First.Title = "Arrival: 1/2"
                     Run(main.mnuExportToRTF, Path.Combine(dir, "p.rtf"))
                     ' The by-chapter export opens the folder it wrote to.
                     Assert.Equal({Path.Combine(dir, "Export")}, Opened(Sub() Run(main.tsmExportRTFChapters)).Select(Function(l) l.TrimEnd("/"c)))
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "p.rtf"))}
                     ' The whole-project RTF holds the scene title and its "Desc:" description,
                     ' with "***" between the first chapter's scenes.
                     Assert.Matches("(?s)Arrival.*The door.*Desc:.*Ann opened the door\..*\*\*\*.*The kettle boiled\..*Departure.*Ann took the key and left\.", box.Text)
                     box.Rtf = File.ReadAllText(Path.Combine(dir, "Export", "Arrival 12.rtf"))
                     Assert.Matches("(?s)Arrival.*Ann opened the door\..*The kettle boiled\.", box.Text)
                     Assert.DoesNotContain("key", box.Text)
                     ' The next chapter's file starts on its first page, with no page break before its heading.
                     box.Rtf = File.ReadAllText(Path.Combine(dir, "Export", "Departure.rtf"))
                     Assert.StartsWith(vbLf & "Departure", box.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ProjectAndGlobalVariablesAreReplacedInTheRtfExport()
        OnSample(Sub(main, dir)
                     ' Adds Hero=Tom and Villain=Max as project variables and GTown=Leeds as a
                     ' global one.
                     Answering(Sub() main.ProjectVariablesToolStripMenuItem.PerformClick(), Filling("txtVariable=Hero", "txtValue=Tom", "cmdAddUpdate", "txtVariable=Villain", "txtValue=Max", "cmdAddUpdate", "cmdOkay"))
                     Answering(Sub() main.GlobalVariablesToolStripMenuItem.PerformClick(), Filling("txtVariable=GTown", "txtValue=Leeds", "cmdAddUpdate", "cmdOkay"))
                     ' Bracketed names in the scene text are replaced by their values in the
                     ' export.
                     Proj(main).SceneByID(1).TextRTF = "{\rtf1 [Hero] meets [Villain] in [GTown].\par}"
                     Run(main.mnuExportToRTF, Path.Combine(dir, "p.rtf"))
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "p.rtf"))}
                     Assert.Contains("Tom meets Max in Leeds.", box.Text)
                     ' A deleted variable stays deleted when the window is closed with Okay.
                     Answering(Sub() main.ProjectVariablesToolStripMenuItem.PerformClick(),
                               Function(f)
                                   ' Returns False until the window with ListVar appears, so other
                                   ' windows are left unanswered.
                                   Dim list = TryCast(Ctl(f, "ListVar"), ListBox)
                                   If list Is Nothing Then Return False
                                   list.SelectedIndex = list.FindStringExact("Villain")
                                   Return Filling("cmdDelete", "cmdOkay")(f)
                               End Function)
                     ' Only Hero remains in the project's variables.
                     Assert.Equal({"Hero"}, Proj(main).cVars.Cast(Of yW5Lib.clsVar).Select(Function(v) v.Title).ToArray)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CustomExportPresetNamesTheRtfFile()
        OnSample(Sub(main, dir)
                     ' Pick fills the preset window, giving a "Draft" preset with file name
                     ' "draft".
                     Run(main.EditCustomExportersToolStripMenuItem)
                     ' With all presets chosen, the RTF is written to Export and named by the
                     ' preset's file name.
                     Answering(Sub() main.mnuExportToRTF.PerformClick(), Pick(True))
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "Export", "draft.rtf"))}
                     Assert.Contains("Ann took the key and left.", box.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LatexExportConvertsSceneRtfToPlainParagraphs()
        OnSample(Sub(main, dir)
                     ' A third scene of the first chapter is appended to the second.
                     Dim p = Proj(main)
                     p.AuthorName = "Ann & Tom"
                     ' AddNewScene returns the new scene's ID, which is used to fetch it.
                     Dim appended = p.SceneByID(p.AddNewScene(1))
                     ' The RTF escape \'e7 must come out as \c{c} and the three dots as \ldots{}.
                     appended.TextRTF = "{\rtf1 Fran\'e7ois paused...and left.\par}"
                     appended.AppendToPrevious = True
                     Run(main.tsbExportToLaTeX)
                     Dim tex = File.ReadAllText(Path.Combine(dir, "Sample.tex"))
                     ' Each chapter heading is followed by its scene text as a plain line ending
                     ' in \par.
                     Assert.Matches("\\chapter\{Arrival\}\r?\nAnn opened the door\.\\par\r?\n", tex)
                     ' The heading style and \mainmatter each appear exactly once, and the output
                     ' holds no escaped braces.
                     Assert.Single(Text.RegularExpressions.Regex.Matches(tex, "setsubsecheadstyle"))
                     Assert.Contains("Fran\c{c}ois paused\ldots{}and left.", tex)
                     ' The & in the author name is escaped for LaTeX.
                     Assert.Contains("\author{Ann \& Tom}", tex)
                     Assert.Contains("\title{Start Sample}", tex)
                     Assert.Single(Text.RegularExpressions.Regex.Matches(tex, "\\mainmatter"))
                     Assert.DoesNotContain("\{", tex)
                 End Sub)
    End Sub

    <Fact>
    Public Sub TextReportsNanoOutlineSynopsisDescriptionsAndTimeline()
        OnSample(Sub(main, dir)
                     For Each item In {main.mnuExportNano, main.mnuExportOutline, main.mnuSaveSynopsis, main.mnuExportDesc, main.mnuExportTimeline}
                         Run(item)
                     Next
                     ' Nano text replaces each letter with n, keeping its case: "Ann opened the
                     ' door." becomes "Nnn nnnnnn nnn nnnn.".
                     Assert.StartsWith("Nnn nnnnnn nnn nnnn.", File.ReadAllText(Path.Combine(dir, "Exported Nano Text.txt")))
                     ' The outline writes a "[chapter] Title." line followed by its "[scene]
                     ' Title." lines.
                     Assert.Matches("\[chapter\] Departure\.\r?\n\[scene\] The key\.", File.ReadAllText(Path.Combine(dir, "auto_outline.txt")))
                     Assert.Contains("  2.1 ", File.ReadAllText(Path.Combine(dir, "Auto_Synopsis.txt")))
                     ' Scenes are numbered chapter.scene, so the first scene of the second chapter
                     ' is "2.1". The synopsis indents this number by two spaces and the
                     ' descriptions by one.
                     Assert.Contains("Departure" & vbCrLf & " 2.1 The key", File.ReadAllText(Path.Combine(dir, "Auto_Descriptions.txt")))
                     ' The timeline lists characters in bold and puts scene titles in table cells.
                     Assert.Matches("(?s)<B>Ann</b>.*Departure.*<td>The key</td>", File.ReadAllText(Path.Combine(dir, "Timeline.html")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DataExportsWriteCharactersLocationsItemsAndNotes()
        OnSample(Sub(main, dir)
                     For Each item In {main.tsmExportChar, main.tsmExportLocations, main.tsmExportItems, main.ProjectNotesToolStripMenuItem}
                         Run(item)
                     Next
                     Dim ex = Path.Combine(dir, "Export")
                     ' Each record's title is written as CDATA inside its XML file under Export.
                     Assert.Contains("<Title><![CDATA[Ann]]></Title>", File.ReadAllText(Path.Combine(ex, "ExportedCharacters.xml")))
                     Assert.Contains("<Title><![CDATA[Kitchen]]></Title>", File.ReadAllText(Path.Combine(ex, "ExportedLocations.xml")))
                     Assert.Contains("<Title><![CDATA[Key]]></Title>", File.ReadAllText(Path.Combine(ex, "ExportedItems.xml")))
                     Assert.True(File.Exists(Path.Combine(ex, "auto_project_notes.txt")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectedChaptersAndScenesExportToFilesAndClipboard()
        OnSample(Sub(main, dir)
                     ' Every chapter is selected, but only scene row 1.
                     For Each it As ListViewItem In main.ListChapters.Items : it.Selected = True : Next
                     For Each it As ListViewItem In main.ListScenes.Items : it.Selected = (it.Index = 1) : Next
                     ' The selected chapters go to RTF with "* * *" between scenes.
                     Run(main.ToRTFToolStripMenuItem, Path.Combine(dir, "sel.rtf"))
                     ' The proof export wraps chapters and scenes in [ChID:n] and [ScID:n] tags.
                     Run(main.ExportChapterToolStripMenuItem, Path.Combine(dir, "proof.rtf"))
                     Run(main.ToYWriter5FormatToolStripMenuItem)
                     Run(main.ExportSelectedScenesToolStripMenuItem)
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "sel.rtf"))}
                     Assert.Matches("(?s)Arrival.*Ann opened the door\..*\* \* \*.*Departure.*Ann took the key and left\.", box.Text)
                     box.Rtf = File.ReadAllText(Path.Combine(dir, "proof.rtf"))
                     Assert.Matches("(?s)\[ChID:2\].*\[ScID:3\].*Ann took the key and left\..*\[/ScID\].*\[/ChID\]", box.Text)
                     Dim ex = Path.Combine(dir, "Export")
                     ' The chapter and scene files are found by wildcard, and exactly one of each
                     ' must exist. The scenes file holds only the selected scene.
                     Assert.Contains("The key", File.ReadAllText(Directory.GetFiles(ex, "ExportedChapters_*.ywc5").Single))
                     Dim scenes = File.ReadAllText(Directory.GetFiles(ex, "ExportedScenes_*.ywc5").Single)
                     Assert.Contains("The kettle boiled.", scenes)
                     Assert.DoesNotContain("Ann opened the door.", scenes)
                     main.tsmCopyChapters.PerformClick()
                     ' The clipboard text starts with the project's <FILENAME> tag.
                     Assert.Matches("(?s)^<FILENAME>.*Sample.yw5</FILENAME>.*Ann took the key.*<CHAPTERS>.*Departure", Clipboard.GetText())
                     main.ctxScenesToClipboard.PerformClick()
                     Assert.Matches("(?s)^<FILENAME>.*The kettle boiled\.", Clipboard.GetText())
                 End Sub)
    End Sub

End Class
