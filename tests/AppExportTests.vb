' Tests of the Export jobs run from frmMain's menus on a copy of the sample project: each checks the file the job writes.
Imports System.Windows.Forms

Public Class AppExportTests

    Private Shared Function AllControls(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each ch As Control In c.Controls
            l.Add(ch) : l.AddRange(AllControls(ch))
        Next
        Return l
    End Function

    ''' <summary>Runs an action while a timer answers the dialogs it opens: Yes/OK in message boxes, all characters in frmList,
    ''' All (or All presets) in the chapter picker, a "Draft" preset in frmExportCustom, fileName in file dialogs.</summary>
    Private Shared Sub WithDialogsAnswered(action As Action, main As Form, Optional fileName As String = "", Optional allPresets As Boolean = False)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f Is main OrElse Not f.Visible Then Continue For
                                   Dim pick = TryCast(f, yWriter5.frmPickChapters)
                                   If pick IsNot Nothing AndAlso allPresets Then pick.optAllPresets.Checked = True : pick.cmdOk.PerformClick() : Continue For
                                   If pick IsNot Nothing Then pick.cmdAll.PerformClick() : Continue For
                                   Dim cust = TryCast(f, yWriter5.frmExportCustom)
                                   If cust IsNot Nothing Then cust.txtExportName.Text = "Draft" : cust.txtExportFilename.Text = "draft" : cust.cmdSave.PerformClick() : cust.Close() : Continue For
                                   Dim lst = TryCast(f, yWriter5.frmList)
                                   If lst IsNot Nothing Then lst.ListItems.Items.Cast(Of ListViewItem).ToList.ForEach(Sub(i) i.Selected = True)
                                   Dim cs = AllControls(f)
                                   Dim combo = cs.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                   If combo IsNot Nothing Then combo.Text = fileName
                                   Dim b = cs.OfType(Of Button).FirstOrDefault(Function(x) {"Yes", "OK", "Save"}.Contains(x.Text))
                                   If b IsNot Nothing Then b.PerformClick() Else f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    ''' <summary>Starts frmMain on a copy of the sample, runs the test body with the copy's folder, disposes the window.</summary>
    Private Shared Sub OnSample(body As Action(Of yWriter5.frmMain, String))
        Dim dir = CopySample()
        Dim main = StartMain(Path.Combine(dir, "Sample.yw5"))
        Try
            body(main, dir)
        Finally
            main.Dispose()
        End Try
    End Sub

    Private Shared Sub Run(main As yWriter5.frmMain, item As ToolStripItem, Optional fileName As String = "", Optional allPresets As Boolean = False)
        WithDialogsAnswered(Sub() item.PerformClick(), main, fileName, allPresets)
    End Sub

    <Fact>
    Public Sub HtmlTextAndEbookExportsHoldTheChaptersAndSceneText()
        OnSample(Sub(main, dir)
                     Run(main, main.mnuExportHTML, Path.Combine(dir, "p.html"))
                     Run(main, main.mnuCombineFiles, Path.Combine(dir, "p.txt"))
                     Run(main, main.ToEbookToolStripMenuItem)
                     Run(main, main.ToEbooktoChaptersToolStripMenuItem)
                     Dim html = File.ReadAllText(Path.Combine(dir, "p.html"))
                     Assert.Contains("<center><b>Departure</b></center>", html)
                     Assert.Contains("<p>Ann opened the door.</p>", html)
                     Assert.Matches("(?s)\*Arrival\*.*The kettle boiled\..*\*Departure\*.*Ann took the key", File.ReadAllText(Path.Combine(dir, "p.txt")))
                     Dim ebook = File.ReadAllText(Path.Combine(dir, "Export", "Sample.html"))
                     Assert.Contains("<TITLE>Start Sample by A. Writer</TITLE>", ebook)
                     Assert.Matches("(?s)<p class='chapter'>Arrival</p>\s*<p>Ann opened the door.</p>.*<p>The kettle boiled.</p>", ebook)
                     Dim chapter = File.ReadAllText(Path.Combine(dir, "Export", "Departure.html"))
                     Assert.Contains("<p>Ann took the key and left.</p>", chapter)
                     Assert.DoesNotContain("kettle", chapter)
                     Assert.Equal("Export Done", main.tssPrintProgress.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub RtfExportsWriteTheProjectAndOneFilePerChapter()
        OnSample(Sub(main, dir)
                     Run(main, main.mnuExportToRTF, Path.Combine(dir, "p.rtf"))
                     Run(main, main.tsmExportRTFChapters)
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "p.rtf"))}
                     Assert.Matches("(?s)Arrival.*The door.*Desc:.*Ann opened the door\..*\*\*\*.*The kettle boiled\..*Departure.*Ann took the key and left\.", box.Text)
                     box.Rtf = File.ReadAllText(Path.Combine(dir, "Export", "Arrival.rtf"))
                     Assert.Matches("(?s)Arrival.*Ann opened the door\..*The kettle boiled\.", box.Text)
                     Assert.DoesNotContain("key", box.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub CustomExportPresetNamesTheRtfFile()
        OnSample(Sub(main, dir)
                     Run(main, main.EditCustomExportersToolStripMenuItem)
                     Run(main, main.mnuExportToRTF, allPresets:=True)
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "Export", "draft.rtf"))}
                     Assert.Contains("Ann took the key and left.", box.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LatexExportConvertsSceneRtfToPlainParagraphs()
        OnSample(Sub(main, dir)
                     Run(main, main.tsbExportToLaTeX)
                     Dim tex = File.ReadAllText(Path.Combine(dir, "Sample.tex"))
                     Assert.Matches("\\chapter\{Arrival\}\r?\nAnn opened the door\.\\par\r?\n", tex)
                     Assert.Contains("\title{Start Sample}", tex)
                     Assert.DoesNotContain("\{", tex)
                 End Sub)
    End Sub

    <Fact>
    Public Sub TextReportsNanoOutlineSynopsisDescriptionsAndTimeline()
        OnSample(Sub(main, dir)
                     For Each item In {main.mnuExportNano, main.mnuExportOutline, main.mnuSaveSynopsis, main.mnuExportDesc, main.mnuExportTimeline}
                         Run(main, item)
                     Next
                     Assert.StartsWith("Nnn nnnnnn nnn nnnn.", File.ReadAllText(Path.Combine(dir, "Exported Nano Text.txt")))
                     Assert.Matches("\[chapter\] Departure\.\r?\n\[scene\] The key\.", File.ReadAllText(Path.Combine(dir, "auto_outline.txt")))
                     Assert.Contains("  2.1 ", File.ReadAllText(Path.Combine(dir, "Auto_Synopsis.txt")))
                     Assert.Contains("Departure" & vbCrLf & " 2.1 The key", File.ReadAllText(Path.Combine(dir, "Auto_Descriptions.txt")))
                     Assert.Matches("(?s)<B>Ann</b>.*Departure.*<td>The key</td>", File.ReadAllText(Path.Combine(dir, "Timeline.html")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DataExportsWriteCharactersLocationsItemsAndNotes()
        OnSample(Sub(main, dir)
                     For Each item In {main.tsmExportChar, main.tsmExportLocations, main.tsmExportItems, main.ProjectNotesToolStripMenuItem}
                         Run(main, item)
                     Next
                     Dim ex = Path.Combine(dir, "Export")
                     Assert.Contains("<Title><![CDATA[Ann]]></Title>", File.ReadAllText(Path.Combine(ex, "ExportedCharacters.xml")))
                     Assert.Contains("<Title><![CDATA[Kitchen]]></Title>", File.ReadAllText(Path.Combine(ex, "ExportedLocations.xml")))
                     Assert.Contains("<Title><![CDATA[Key]]></Title>", File.ReadAllText(Path.Combine(ex, "ExportedItems.xml")))
                     Assert.True(File.Exists(Path.Combine(ex, "auto_project_notes.txt")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectedChaptersAndScenesExportToFilesAndClipboard()
        OnSample(Sub(main, dir)
                     For Each it As ListViewItem In main.ListChapters.Items : it.Selected = True : Next
                     For Each it As ListViewItem In main.ListScenes.Items : it.Selected = (it.Index = 1) : Next
                     Run(main, main.ToRTFToolStripMenuItem, Path.Combine(dir, "sel.rtf"))
                     Run(main, main.ExportChapterToolStripMenuItem, Path.Combine(dir, "proof.rtf"))
                     Run(main, main.ToYWriter5FormatToolStripMenuItem)
                     Run(main, main.ExportSelectedScenesToolStripMenuItem)
                     Dim box As New RichTextBox With {.Rtf = File.ReadAllText(Path.Combine(dir, "sel.rtf"))}
                     Assert.Matches("(?s)Arrival.*Ann opened the door\..*\* \* \*.*Departure.*Ann took the key and left\.", box.Text)
                     box.Rtf = File.ReadAllText(Path.Combine(dir, "proof.rtf"))
                     Assert.Matches("(?s)\[ChID:2\].*\[ScID:3\].*Ann took the key and left\..*\[/ScID\].*\[/ChID\]", box.Text)
                     Dim ex = Path.Combine(dir, "Export")
                     Assert.Contains("The key", File.ReadAllText(Directory.GetFiles(ex, "ExportedChapters_*.ywc5").Single))
                     Dim scenes = File.ReadAllText(Directory.GetFiles(ex, "ExportedScenes_*.ywc5").Single)
                     Assert.Contains("The kettle boiled.", scenes)
                     Assert.DoesNotContain("Ann opened the door.", scenes)
                     main.tsmCopyChapters.PerformClick()
                     Assert.Matches("(?s)^<FILENAME>.*Sample.yw5</FILENAME>.*Ann took the key.*<CHAPTERS>.*Departure", Clipboard.GetText())
                     main.ctxScenesToClipboard.PerformClick()
                     Assert.Matches("(?s)^<FILENAME>.*The kettle boiled\.", Clipboard.GetText())
                 End Sub)
    End Sub

End Class
