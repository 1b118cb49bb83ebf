' Tests of the Reports jobs: each menu item of frmMain builds its HTML report from the project's data.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports yWriter5

Public Class AppReportTests

    ''' <summary>
    ''' Fragments that span lines are joined with Environment.NewLine, so they match only a report
    ''' that writes the same line ending.
    ''' </summary>
    Private Shared ReadOnly NL As String = Environment.NewLine

    ''' <summary>Chapter and tag pickers take all, the card layout takes its defaults, message boxes are closed.</summary>
    Private Shared Function Pickers(f As Form) As Boolean
        ' Returns True for each form it handles and False for any other form. Message boxes are
        ' recognised by their runtime type name, since that form type is not referenced here.
        If f.GetType.Name = "MessageBoxForm" Then f.Close() : Return True
        ' OK is pressed without touching the selection, so the chapter picker and the card layout
        ' go ahead with what they already hold.
        If TypeOf f Is frmPickChapters Then DirectCast(f, frmPickChapters).cmdOk.PerformClick() : Return True
        If TypeOf f Is frmIndexCards Then DirectCast(f, frmIndexCards).cmdOK.PerformClick() : Return True
        Dim p = TryCast(f, frmPickTags)
        If p Is Nothing Then Return False
        ' Every tag is selected before OK, so tag-filtered reports cover all tags. An empty list
        ' runs no iterations, and OK is pressed with nothing selected.
        For i = 0 To p.ListTags.Items.Count - 1
            p.ListTags.SetSelected(i, True)
        Next
        p.txtOK.PerformClick()
        Return True
    End Function

    ''' <summary>Runs the job and returns the report page it saved under its title; checks the page's tags nest well.</summary>
    Private Shared Function Report(title As String, action As Action, ParamArray answers As String()) As String
        ' The report is looked for under the temp folder's Reports subfolder, named by its title
        ' plus .html. A leftover copy is deleted first, so the Exists check proves this run wrote
        ' the file.
        Dim file = Path.Combine(Path.GetTempPath(), "Reports", title & ".html")
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Answering(action, AddressOf Pickers, answers)
        Assert.True(IO.File.Exists(file), "no report " & title)
        Dim html = IO.File.ReadAllText(file)
        Dim open As New Stack(Of String)
        ' Only the listed tags are checked. The \b after the name stops "<br />" from counting as
        ' "<b": b followed by r has no word boundary. For "<body>", the b alternative fails the
        ' same way and "body" matches. IgnoreCase lets "<B>" pair with "</B>".
        For Each m As Match In Regex.Matches(html, "<(/?)(table|tr|td|b|i|font|div|h1|h2|p|a|html|body|head)\b[^>]*>", RegexOptions.IgnoreCase)
            Dim tag = m.Groups(2).Value.ToLower
            ' An empty slash group means an opening tag. Openers are pushed and each closer must
            ' match the top of the stack, so "<tr><td></tr>" fails at </tr> because <td> is still
            ' on top.
            If m.Groups(1).Value = "" Then
                open.Push(tag)
            Else
                ' The message gives the tag the closer actually met and its character offset,
                ' which locates the bad spot in the page.
                Assert.True(open.Count > 0 AndAlso open.Peek = tag, title & ": </" & tag & "> closes " & If(open.Count > 0, "<" & open.Peek & ">", "nothing") & " at " & m.Index)
                open.Pop()
            End If
        Next
        ' A tag that is still open at the end of the page fails the test.
        Assert.Empty(open)
        Return html
    End Function

    Private Shared Function StartReports() As frmMain
        Return StartMain(Path.Combine(CopySample("reports"), "Reports.yw5"))
    End Function

    <Fact>
    Public Sub WorkScheduleListsTheScenesToBringUpToEachStatus()
        Using main = StartReports()
            Dim html = Report("Work Schedule", Sub() main.mnuPrintOnStatus0.PerformClick())
            Assert.Contains("into '<font color='#E87000'>Draft</font>' by ", html)
            Assert.Contains("<td>Arrival.1</td>" & NL & "<td>The door (4w, Ann, ", html)
            Assert.Contains("into '<font color='#007000'>Done</font>' by ", html)
        End Using
    End Sub

    <Fact>
    Public Sub SynopsisReportsHoldThePickedChaptersScenes()
        Using main = StartReports()
            Dim html = Report("Summary of Report Sample", Sub() main.mnuPrintSummary.PerformClick())
            Assert.Contains("<td>The kettle<br />&nbsp;</td>", html)
            Assert.Contains(">6<br /><i><font color='#E87000'>Draft</font></i></td>", html)
            html = Report("Synopsis of Report Sample", Sub() main.mnuPrintSynopsis.PerformClick())
            Assert.Contains("<td><i>The door</i></td>", html)
            Assert.Contains("Ann comes home", html)
            html = Report("Expanded Synopsis of Report Sample", Sub() main.mnuPrintFullSynopsis.PerformClick())
            Assert.Contains("<td>7 words<br /></td>", html)
            Assert.Contains("<td>The key<br /><b>Ann</b> (6 words)</td>", html)
            ' A chapter titled like the one before it still gets its own chapter cell.
            Proj(main).ChapterByID(2).Title = "Arrival"
            ' The renamed chapter still gets its own word-count cell, 6 words, besides the first
            ' chapter's 7 words checked above.
            Assert.Contains("<td>6 words<br /></td>", Report("Expanded Synopsis of Report Sample", Sub() main.mnuPrintFullSynopsis.PerformClick()))
            Assert.Equal(2, Regex.Matches(Report("Synopsis of Report Sample", Sub() main.mnuPrintSynopsis.PerformClick()), ">Arrival</td>").Count)
            Assert.Equal(2, Regex.Matches(Report("Summary of Report Sample", Sub() main.mnuPrintSummary.PerformClick()), ">Arrival</td>").Count)
        End Using
    End Sub

    <Fact>
    Public Sub WritingTargetReportsUseTheSetReportWidth()
        Using main = StartReports()
            ' The width is answered as the text "1000" before any report is built, and it
            ' reappears in the table tag of the writing-target report.
            Answering(Sub() main.SetReportWidthToolStripMenuItem.PerformClick(), "1000")
            Dim html = Report("Daily Writing Target", Sub() main.mnuDailyWritingTargetToolStripMenuItem.PerformClick())
            Assert.Contains("<table border=1 width='1000' cellpadding=5>", html)
            ' 5000 words target less the 13 written, over the 5 days of 2030-01-01..05.
            Assert.Contains("<td>997</td>" & NL & "<td>2991</td>", html)
            ' The table ends on the fifth day, at 5 x 997.
            Assert.Matches("<td>4985</td>\s*<td>&nbsp;</td>\s*<td>&nbsp;</td>\s*</tr>\s*</table>", html)
            ' The three answers go to the worksheet's prompts in the order they appear, the last
            ' one left empty.
            html = Report("One day writing worksheet", Sub() main.OneDayWritingWorksheetToolStripMenuItem.PerformClick(), "2000", "500", "")
            Assert.Contains("<td>13:00</td>" & NL & "<td>&nbsp;</td>" & NL & "<td>&nbsp;</td>" & NL & "<td>2000</td>", html)
            ' The rows stop at the hour that reaches the target.
            Assert.DoesNotContain("<td>14:00</td>", html)
        End Using
    End Sub

    <Fact>
    Public Sub ChapterReportsAndPrintProjectHoldTheChapters()
        Using main = StartReports()
            ' Every chapter is selected, so the pattern can require Arrival's text, then the "* *
            ' *" scene separator, then the Departure heading, in that order.
            For Each it As ListViewItem In main.ListChapters.Items : it.Selected = True : Next
            Dim html = Report("Report Sample by B. Writer", Sub() main.mnuPrintSelectedChapters.PerformClick())
            Assert.Matches("<h1>Arrival</h1>[\s\S]*Ann opened the door\.[\s\S]*\* \* \*[\s\S]*The kettle boiled\.[\s\S]*<h1>Departure</h1>", html)
            html = Report("Chapter Notes from Report Sample", Sub() main.mnuPrintChapterNotes.PerformClick())
            Assert.Contains("<B>Arrival</B><br />" & NL & "Ann arrives home", html)
            ' The chapter is selected before the scene row, so the scene list shows that chapter's
            ' scenes when row 1 is picked and marked unused.
            SelectRows(main.ListChapters, 0)
            SelectRows(main.ListScenes, 1)
            main.mnuUsedUnused.PerformClick()
            html = Report("Report Sample by B. Writer", Sub() main.mnuPrintProject.PerformClick())
            Assert.Contains("Ann took the key and left.", html)
            ' The picker leaves "with unused" off, so the scene just marked unused is left out.
            Assert.DoesNotContain("The kettle boiled.", html)
        End Using
    End Sub

    <Fact>
    Public Sub SceneReportsHoldTheScenes()
        Using main = StartReports()
            ' Every scene is selected. The pattern then expects scene fields, then body text, and
            ' a page-break between one scene and the next.
            For Each it As ListViewItem In main.ListScenes.Items : it.Selected = True : Next
            Dim html = Report("Selected Scenes in Report Sample", Sub() main.mnuPrintScene.PerformClick())
            Assert.Matches("Title: <b>The door</b>[\s\S]*Goal: <b>Get inside</b>[\s\S]*Ann opened the door\.[\s\S]*page-break[\s\S]*The kettle boiled\.", html)
            html = Report("Scene Notes from Report Sample", Sub() main.mnuPrintSceneNotes.PerformClick())
            Assert.Contains("<td>Notes: Check the lock</td>", html)
            html = Report("Scenes per Tag", Sub() main.PrintsScenesPerTagToolStripMenuItem.PerformClick())
            Assert.Contains("<td>(Arrival)</td>" & NL & "<td>The door</td>", html)
            html = Report("Scene List from Report Sample", Sub() main.PrintSceneListToolStripMenuItem.PerformClick())
            Assert.Contains("<B>1)</B> The key<br />", html)
        End Using
    End Sub

    <Fact>
    Public Sub SceneCardsPrintOnThePdfPrinter()
        ' The default printer is CUPS's PDF printer (cups-pdf), which writes each job to PDF/ in the user's home.
        Dim pdfs = Path.Combine(IO.File.ReadAllLines("/etc/passwd").First(Function(l) l.StartsWith(Environment.UserName & ":")).Split(":"c)(5), "PDF")
        ' Files already present are recorded, so the poll only picks up the PDF this job adds. A
        ' missing folder counts as empty.
        Dim before = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs), {})
        Using main = StartReports()
            Answering(Sub() main.mnuPrintSceneCards.PerformClick(), AddressOf Pickers, "")
        End Using
        Dim text = ""
        ' Each poll runs pdftotext with output to stdout on the first new PDF. Waiting ends only
        ' once the last card's line is in the text, so a file read too early is simply read again.
        ' WaitFor is given 30 as its limit.
        WaitFor(Function()
                    Dim pdf = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs).Except(before).FirstOrDefault, Nothing)
                    If pdf IsNot Nothing Then text = Process.Start(New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd
                    Return text.Contains("Departure.1) The key")
                End Function, 30)
        Assert.Contains("Report Sample by B. Writer. Page 1", text)
        Assert.Contains("Arrival.1) The door (", text)
        Assert.Contains("Ann comes home", text)
        Assert.Contains("Arrival.2) The kettle (", text)
        Assert.Contains("Departure.1) The key", text)
    End Sub

    <Fact>
    Public Sub CharacterLocationAndItemReports()
        Using main = StartReports()
            Assert.Contains("Bio: Born by the sea", Report("Character List", Sub() main.mnuPrintChar.PerformClick()))
            Assert.Contains("Desc: A warm room<br />", Report("Location List for Report Sample", Sub() main.mnuPrintLocationList.PerformClick()))
            Assert.Contains("Tags: metal<br />", Report("Item List for Report Sample", Sub() main.mnuPrintItemList.PerformClick()))
            Assert.Contains("Appears in 3 scene(s)", Report("Scenes per Character", Sub() main.PrintScenesPerCharacterToolStripMenuItem.PerformClick()))
            Assert.Contains("Appears in 2 scene(s)", Report("Scenes per Location", Sub() main.PrintScenesPerLocationToolStripMenuItem.PerformClick()))
            Assert.Contains("<td>(Departure) The key</td>", Report("Scenes per Item", Sub() main.PrintScenesPerItemToolStripMenuItem.PerformClick()))
            ' The tag's bold heading row must be followed directly by a row holding the character
            ' tagged with it.
            Assert.Contains("<b>hero</b></td>" & NL & "</tr>" & NL & "<tr>" & NL & "<td>Ann</td>", Report("Chars per Tag", Sub() main.PrintCharactersPerTagToolStripMenuItem.PerformClick()))
            Assert.Contains("<td>Kitchen</td>", Report("Locations per Tag", Sub() main.PrintLocationsPerTagToolStripMenuItem.PerformClick()))
            Assert.Contains("<td>Key</td>", Report("Items per Tag", Sub() main.PrintItemsPerTagToolStripMenuItem.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub NoteReportsHoldTheNotes()
        Using main = StartReports()
            ' The notes tab is shown and pending window messages are processed before the notes
            ' are selected.
            main.TabControlMain.SelectedTab = main.tabProjectNotes
            Application.DoEvents()
            For Each it As ListViewItem In main.ListNotes.Items : it.Selected = True : Next
            Dim html = Report("Project Notes", Sub() main.PrintSelectedNotesToolStripMenuItem.PerformClick())
            Assert.Contains("<td>Research</td>" & NL & "<td>Read about kettles</td>", html)
            ' Both note reports save under the same title. Report deletes the earlier file first,
            ' so this check reads only the all-notes output.
            html = Report("Project Notes", Sub() main.PrintAllNotesToolStripMenuItem.PerformClick())
            Assert.Contains("<td>Research</td>", html)
        End Using
    End Sub

End Class
