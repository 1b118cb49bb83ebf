' Renders scenes of a yWriter 5 project into Lorbeto reports, either as bare scene text or with a
' grey block of scene details before it. Callers queue scene IDs with ClearIDs and AddID;
' PrintScenes then writes every queued scene into one report, shows it and empties the queue.
' PrintScene does the same for one ID, and its ByRef overload only appends to a report the caller
' owns. Both paths end in LocalPrintSceneText, which converts the scene's RTF to HTML, and
' PrintSceneToFile writes that text to a file instead of showing it.
Option Strict Off
Option Explicit On
Imports SJVars.clsShared

Namespace yWriter5
Public Class clsPrintScene

    Public Event PrintProgress(ByVal ProgressString As String)

    ''' <summary>
    ''' One RTF-to-HTML converter, reused for every scene this instance prints.
    ''' </summary>
    Private RTFToText As New Lorbeto.clsRTF(cLog)


    ''' <summary>
    ''' Scene IDs in the order they were added, consumed by PrintScenes; AddID does not reject
    ''' duplicates, so an ID added twice is printed twice.
    ''' </summary>
    Private mvarIDs As New Collection


    Public Sub ClearIDs()

        mvarIDs.Clear()
    End Sub


    Public Sub AddID(ByVal ID As Integer)

        mvarIDs.Add(ID)
    End Sub


    ''' <summary>
    ''' Returns True once the file is written; if any step throws, the exception is logged and the
    ''' function falls through to its default result, False. Only the scene text is rendered here,
    ''' with no details block.
    ''' </summary>
    Public Function PrintSceneToFile(ByVal cProject As yW5Lib.clsProject, ByVal ExportFilename As String, ByVal ScID As Integer) As Boolean

        ' Print a single Scene of a yWriter 5 project to a text file.


        Try

            Dim cScene As yW5Lib.clsScene = cProject.SceneByID(ScID)
            Dim Report As New Lorbeto.clsReport(cLog, cSettings, "")

            LocalPrintSceneText(cProject, Report, cScene)

            cFile.WriteTextFile(ExportFilename, Report.ReportContent, False)

            Return True

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function


    Public Sub PrintScenes(ByVal cProject As yW5Lib.clsProject, ByVal TextOnly As Boolean)

        Dim Report As Lorbeto.clsReport
        Dim ID As Integer
        Dim Ct As Integer

        Dim cScene As yW5Lib.clsScene

        Report = New Lorbeto.clsReport(cLog, cSettings, "Selected Scenes in " & cProject.Title)
        cSubs.BusyMouse()

        Ct = 0
        ' Outside text-only mode, a page break follows every scene but the last: with three IDs,
        ' Ct is 1 and then 2, both below the count, so breaks follow only the first two. Text-only
        ' mode adds no separator between scenes.
        For Each ID In mvarIDs

            Ct = Ct + 1

            If TextOnly Then

                cScene = cProject.SceneByID(ID)
                LocalPrintSceneText(cProject, Report, cScene)
            Else

                LocalPrintScene(cProject, ID, Report)

                If Ct < mvarIDs.Count Then
                    Report.AddText(Report.PageBreakCode, True)
                End If
            End If
        Next

        cSubs.NormalMouse()
        Report.AddFooter(Lorbeto.App.Title)
        Report.Show()
        RaiseEvent PrintProgress("Printing Complete")

        ' The queue is emptied after the report is shown, so the next batch must be queued again
        ' with AddID.
        mvarIDs.Clear()
    End Sub


    Public Sub PrintScene(ByVal cProject As yW5Lib.clsProject, ByVal ScID As Integer, ByVal TextOnly As Boolean)

        Dim Report As Lorbeto.clsReport

        ' The scene is looked up here only for the report title; the overload below looks it up
        ' again and adds the body.
        Report = New Lorbeto.clsReport(cLog, cSettings, cProject.SceneByID(ScID).Title)
        cSubs.BusyMouse()
        PrintScene(Report, cProject, ScID, TextOnly)
        cSubs.NormalMouse()
        Report.AddFooter(Lorbeto.App.Title)
        Report.Show()
        RaiseEvent PrintProgress("Printing Complete")
    End Sub


    ''' <summary>
    ''' Appends one scene to a report the caller owns, without adding a footer or calling Show, so
    ''' several scenes can go into one report.
    ''' </summary>
    Public Sub PrintScene(ByRef Report As Lorbeto.clsReport, ByVal cProject As yW5Lib.clsProject _
                        , ByVal ScID As Integer, ByVal TextOnly As Boolean)

        ' prints report w/o display

        Dim cScene As yW5Lib.clsScene

        If TextOnly Then

            cScene = cProject.SceneByID(ScID)
            LocalPrintSceneText(cProject, Report, cScene)
        Else

            LocalPrintScene(cProject, ScID, Report)
        End If
    End Sub


    ''' <summary>
    ''' Wraps one scene in a single-cell table: a grey italic details block between horizontal
    ''' rules, then the scene text from LocalPrintSceneText.
    ''' </summary>
    Private Sub LocalPrintScene(ByVal cProject As yW5Lib.clsProject, ByVal ScID As Integer, ByRef Report As Lorbeto.clsReport)

        ' Output prep

        Dim cScene As yW5Lib.clsScene = cProject.SceneByID(ScID)
        Dim cChapter As yW5Lib.clsChapter = cProject.ChapterByID(cScene.BelongsToChID)
        Dim I As Integer

        RaiseEvent PrintProgress("Printing Scene ID " & ScID)


        ' Print Scene Information of text block
        Report.OpenTable("")
        Report.OpenRow("")
        Report.OpenCell("")
        Report.AddBR(1)

        Report.AddText("<i><font color='gray'>", True)
        Report.AddText("<hr>", True)

        ' A scene is labelled UNUSED when either the scene or the chapter it belongs to is marked
        ' unused.
        If cScene.Unused Or cProject.ChapterByID(cScene.BelongsToChID).Unused Then
            Report.AddText("UNUSED Scene: " & Report.Bold(cScene.Title), True)
        Else
            Report.AddText("Title: " & Report.Bold(cScene.Title), True)
        End If

        Report.AddBR(1)
        ' The scene number is the scene's position within its chapter, not its ID.
        Report.AddText("Chapter: " & Report.Bold(cChapter.Title) _
                       & ", Scene # " & Report.Bold(cChapter.SceneIndex(cScene.ID)), True)

        Report.AddBR(1)
        Report.AddText("Viewpoint: " & Report.Bold(cProject.CharByID(cScene.ViewPointID).Title), True)

        ' Character entries from the second onward are listed as also present. With three entries
        ' the loop prints name 2, a comma, then name 3; with a single entry nothing is printed
        ' here.
        If cScene.CharCount > 1 Then
            Report.AddText(".  Also Present: ", True)

            For I = 2 To cScene.CharCount
                Report.AddText(cProject.CharByID(cScene.CharID(I)).Title, True)

                If I < cScene.CharCount Then
                    Report.AddText(", ", True)
                End If
            Next
        End If

        Report.AddBR(1)
        If cScene.LocationCount > 0 Then

            Report.AddText("Location(s): ", True)

            For I = 1 To cScene.LocationCount
                Report.AddText(cProject.LocationByID(cScene.LocationID(I)).Title, True)
                If I < cScene.LocationCount Then
                    Report.AddText(", ", True)
                End If
            Next
            Report.AddBR(1)
        End If

        If cScene.ItemCount > 0 Then

            Report.AddText("Item(s): ", True)

            For I = 1 To cScene.ItemCount
                Report.AddText(cProject.ItemByID(cScene.ItemID(I)).Title, True)
                If I < cScene.ItemCount Then
                    Report.AddText(", ", True)
                End If
            Next
            Report.AddBR(1)
        End If

        ' All four project-defined fields are printed every time, each under the project's title
        ' for that slot, separated by commas.
        For I = 1 To 4
            Report.AddText(cProject.FieldTitle(I) & ": " & Format(cScene.Field(I), ""), True)
            If I < 4 Then
                Report.AddText(", ", True)
            End If
        Next
        Report.AddBR(1)

        ' Goal, Conflict and Outcome lines appear only when non-empty. The description is tested
        ' after trimming, so a description of whitespace alone is left out.
        If cScene.Goal <> "" Then
            Report.AddText("Goal: " & Report.Bold(cScene.Goal), True)
            Report.AddBR(1)
        End If

        If cScene.Conflict <> "" Then
            Report.AddText("Conflict: " & Report.Bold(cScene.Conflict), True)
            Report.AddBR(1)
        End If

        If cScene.Outcome <> "" Then
            Report.AddText("Outcome: " & Report.Bold(cScene.Outcome), True)
            Report.AddBR(1)
        End If

        Report.AddText("Scene Filename: " & Report.Bold(cScene.RTFFilename), True)
        Report.AddBR(1)

        If cScene.DescText.Trim <> "" Then
            Report.AddBR(1)
            Report.AddText("Desc: " & cScene.DescText, True)
            Report.AddBR(2)
        End If

        Report.AddText("</font></i>", True)
        Report.AddText("<hr><br />", True)

        LocalPrintSceneText(cProject, Report, cScene)

        Report.AddBR(2)

        Report.CloseCell()
        Report.CloseRow()
        Report.CloseTable()

        Exit Sub

PrintSceneError:

        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Private Sub LocalPrintSceneText(ByVal cProject As yW5Lib.clsProject, ByRef Report As Lorbeto.clsReport _
                             , ByRef cScene As yW5Lib.clsScene)

        Dim EditorFontName As String = cSettings.sGet("EditorFontName", "Arial")
        ' Option Strict Off lets the setting value convert implicitly to Single here.
        Dim EditorFontSize As Single = cSettings.sGet("EditorFontSize", 10.0F)
        Dim ParsedRTF As String
        ' The font is needed only for the RTFWithParsedVars call and is disposed as soon as the
        ' parsed RTF comes back.
        Using EditorFont As New Font(EditorFontName, EditorFontSize)
            ParsedRTF = RTFWithParsedVars(cProject, cScene.TextRTF, EditorFont)
        End Using
        Dim SceneHTML As String = RTFToText.RtfToHTML(ParsedRTF, False)

        ' Trailing line breaks and surrounding whitespace are stripped, so the scene text ends
        ' flush with whatever the caller appends next.
        cText.RemoveCRLFFromEnd(SceneHTML)
        SceneHTML = SceneHTML.Trim
        Report.AddText(SceneHTML, False)
    End Sub
End Class
End Namespace
