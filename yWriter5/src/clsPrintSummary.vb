' Builds a chapter-by-chapter summary table of scenes, showing viewpoint, title, word count and
' coloured status. The chapters, the include-unused choice, an optional viewpoint character and an
' optional tag filter all come from frmPickChapters. Centred lines under the title state which
' filters are active. A "Day" marker row is added when a scene's day rises above the last marked
' day, and a chapter's short title appears only on its first printed row, tracked through
' lastChapterID. Errors are logged and execution resumes at the next statement.
Option Strict Off
Option Explicit On 

Imports Lorbeto
Imports yW5Lib
Imports SJVars

Namespace yWriter5
Public Class clsPrintSummary

    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintSummary(ByVal cProject As clsProject)

        On Error GoTo PrintSummaryError

        Dim cScene As yW5Lib.clsScene
        Dim cChapter As yW5Lib.clsChapter
        Dim cViewPoint As yW5Lib.clsCharacter
        Dim colChapIDs As Collection
        Dim i As Integer
        ' Starts at 1, so day-1 scenes get no marker. It is only ever raised, so for scene days
        ' 1,2,2,1,3 markers appear before the first day-2 scene and the day-3 scene, and the
        ' return to day 1 adds nothing.
        Dim Day As Integer = 1
        ' Empty until the first scene row is written, so that row always shows its chapter title.
        Dim lastChapterID As String
        Dim frmPC As frmPickChapters

        ' No chapters means no dialog and no report.
        If cProject.ChapterCount = 0 Then Exit Sub

        frmPC = New frmPickChapters(cProject)
        ' These calls make the dialog offer viewpoint and tag filters, whose VPID and Tags values
        ' are read below.
        frmPC.EnableTagFilter()
        frmPC.EnableVPFilter()
        frmPC.ShowDialog()

        If (frmPC.Cancelled) Then frmPC.Dispose() : Exit Sub
        colChapIDs = frmPC.PickedIDs

        Dim repMSum As New clsReport(clsShared.cLog, clsShared.cSettings, "Summary of " & cProject.Title)

        lastChapterID = ""

        clsShared.cSubs.BusyMouse()

        repMSum.AddTitle()
        If Not frmPC.WithUnused Then repMSum.AddCentered("Does not include any scenes or chapters marked as 'Unused'")
        ' A VPID above zero means a viewpoint filter is set; zero or below means every viewpoint
        ' passes, matching the test inside the loop.
        If frmPC.VPID > 0 Then repMSum.AddCentered("Only includes scenes with '" & cProject.CharByID(frmPC.VPID).Title & "' as viewpoint character")
        ' Tags is trimmed, so text made only of spaces counts as no tag filter.
        If frmPC.Tags.Trim <> "" Then repMSum.AddCentered("Only includes scenes tagged with '" & frmPC.Tags & "'")

        repMSum.AddBR(2)
        repMSum.OpenTable("cellpadding=2")

        repMSum.OpenRow("")
        repMSum.AddCell(repMSum.Bold(clsShared.cLang.GetTranslation("Chapter")), "valign=top")
        repMSum.AddCell(repMSum.Bold(clsShared.cLang.GetTranslation("Viewpoint")), "valign=top")
        repMSum.AddCell(repMSum.Bold(clsShared.cLang.GetTranslation("Title")), "valign=top")
        repMSum.AddCell(repMSum.Bold(clsShared.cLang.GetTranslation("Wordcount")), "valign=top")
        repMSum.CloseRow()

        For Each ChID As Integer In colChapIDs

            cChapter = cProject.ChapterByID(ChID)
            If (frmPC.WithUnused Or Not cChapter.Unused) Then

                ' Only a chapter with no scenes at all gets "(No scenes)". A chapter whose scenes
                ' are all filtered out prints just the spacer row below.
                If cChapter.SceneCount = 0 Then
                    repMSum.OpenRow("")
                    repMSum.AddCell(cChapter.ShortTitle, "maxwidth=20%")
                    repMSum.AddCell("(No scenes)", "colspan=3")
                    repMSum.CloseRow()
                End If

                For i = 1 To cChapter.SceneCount

                    ' Scenes are fetched by chapter ID and 1-based position, and i is also the
                    ' "Sc" number printed later.
                    cScene = cProject.SceneByChID(cChapter.ID, i)
                    If (frmPC.WithUnused Or Not cScene.Unused) Then
                        ' The three nested tests must all pass: unused status, viewpoint match and
                        ' tag match.
                        If (frmPC.VPID <= 0 Or frmPC.VPID = cScene.ViewPointID) Then
                            If (frmPC.Tags.Trim = "" Or cScene.PassesTagFilter(frmPC.Tags)) Then

                                'day marker
                                If cScene.Day_Renamed > Day Then 'new day
                                    repMSum.OpenRow("")
                                    repMSum.AddCell(repMSum.Bold("Day " & cScene.Day_Renamed), "") 'day marker
                                    repMSum.AddCell("<hr><br />&nbsp;", "colspan=3") ' rule, break, blank
                                    repMSum.CloseRow()
                                    Day = cScene.Day_Renamed
                                End If

                                repMSum.OpenRow("") 'new scene


                                cViewPoint = cProject.CharByID(cScene.ViewPointID)
                                'Chap short title if first scene, blank cell if not
                                If lastChapterID = CStr(cChapter.ID) Then
                                    repMSum.AddCell("&nbsp;", "")
                                Else
                                    repMSum.AddCell(cChapter.ShortTitle, "maxwidth=20% valign='top'")
                                    lastChapterID = CStr(cChapter.ID)
                                End If
                                ' The number is the scene's position in the chapter, so gaps
                                ' appear where scenes were filtered out, for example "Sc 1"
                                ' followed by "Sc 3".
                                repMSum.AddCell("Sc " & i & "<br /><I>" & cViewPoint.Title & "</i>", "valign='top'")
                                repMSum.AddCell(cScene.Title & "<br />&nbsp;", "") ' scene title, break line
                                ' Status indexes both StatusNames and StatusColours, and the
                                ' status text is drawn in its matching colour under the word
                                ' count.
                                repMSum.AddCell(cScene.Wordcount & "<br /><i>" & repMSum.FontColour(StatusNames(cScene.Status), StatusColours(cScene.Status)) & "</i>", "align=right valign='top'")
                                repMSum.CloseRow()

                            End If

                        End If
                    End If

                Next

                ' A blank full-width row separates a chapter that has scenes from the next
                ' chapter, even if all of its scenes were filtered out.
                If cChapter.SceneCount > 0 Then
                    repMSum.OpenRow("")
                    repMSum.AddCell("&nbsp;", "colspan=4")
                    repMSum.CloseRow()
                End If
            End If
        Next

        ' The cursor is restored before the table is closed and the report is shown.
        clsShared.cSubs.NormalMouse()
        repMSum.CloseTable()

        repMSum.AddFooter(Lorbeto.App.Title)

        repMSum.Show()

        RaiseEvent PrintProgress("Printing Complete")

        ' The dialog is kept until here because its filter values are read throughout the loop.
        frmPC.Dispose()

        Exit Sub

PrintSummaryError:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

End Class
End Namespace
