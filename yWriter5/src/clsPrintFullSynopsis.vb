' Produces an expanded synopsis of chapters the user picks, using the picker's unused, viewpoint
' and tag filters. A chapter's header row (short title, word count and notes) is written just
' before its first scene that passes the filters. Each such scene then gets two rows: its number
' with a coloured status plus its title, viewpoint character and word count, then its description.
' A chapter with no scenes gets one placeholder row. Errors are logged and execution resumes at
' the next statement.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintFullSynopsis
    Public Event PrintProgress(ByVal ProgressString As String)
    Public Sub PrintFullSynopsis(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo L0

        If cProject.ChapterCount = 0 Then Exit Sub

        Dim colCh As New Collection
        Dim cCharacter As yW5Lib.clsCharacter
        Dim cChapter As yW5Lib.clsChapter
        Dim frmPickBox As frmPickChapters
        Dim lngChapterID As Integer
        Dim intLoop As Integer

        frmPickBox = New frmPickChapters(cProject)
        frmPickBox.EnableTagFilter()
        frmPickBox.EnableVPFilter()
        frmPickBox.ShowDialog()
        If Not frmPickBox.Cancelled Then
            colCh = frmPickBox.PickedIDs

            SJVars.clsShared.cSubs.BusyMouse()
            Dim cScene As yW5Lib.clsScene
            Dim Report As New clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Expanded Synopsis of " & cProject.Title)
            Dim strHolder As String = ""

            Report.AddTitle()
            ' This note appears only when unused scenes are excluded.
            If Not frmPickBox.WithUnused Then Report.AddCentered("Does not include any scenes or chapters marked as 'Unused'")
            If frmPickBox.VPID > 0 Then Report.AddCentered("Only includes scenes with '" & cProject.CharByID(frmPickBox.VPID).Title & "' as viewpoint character")
            If frmPickBox.Tags.Trim <> "" Then Report.AddCentered("Only includes scenes tagged with '" & frmPickBox.Tags & "'")

            Report.AddBR(2)
            Report.OpenTable("cellpadding=5")

            For Each lngChapterID In colCh
                cChapter = cProject.Chapters.ChapterByID(lngChapterID)
                ' An empty chapter never reaches the scene loop, so the placeholder is its only
                ' row.
                If cChapter.SceneCount = 0 Then
                    Report.OpenRow()
                    Report.AddCell(cChapter.ShortTitle)
                    Report.AddCell("")
                    Report.AddGreyCell(Report.Italic("No scenes in this chapter"))
                    Report.CloseRow()
                Else
                    For intLoop = 1 To cChapter.SceneCount
                        cScene = cProject.SceneByID(cChapter.SceneIDByIndex(intLoop))
                        If frmPickBox.WithUnused Or Not cScene.Unused Then
                            If frmPickBox.VPID <= 0 Or frmPickBox.VPID = cScene.ViewPointID Then
                                If frmPickBox.Tags.Trim = "" Or cScene.PassesTagFilter(frmPickBox.Tags) Then
                                    cCharacter = cProject.CharByID(cScene.ViewPointID)
                                    ' strHolder keeps the ID of the last chapter given a header. A
                                    ' chapter whose scenes all fail the filters therefore gets no
                                    ' row at all.
                                    If strHolder <> CStr(cChapter.ID) Then
                                        Report.OpenRow()
                                        Report.AddCell(cChapter.ShortTitle)
                                        ' The word count and the chapter notes share one cell,
                                        ' split by a line break.
                                        Report.AddCell(cProject.ChapterWordcount(cChapter.ID, False) & " words<br />" & cChapter.Notes)
                                        Report.AddCell("")
                                        strHolder = CStr(cChapter.ID)
                                        Report.CloseRow()
                                    End If
                                    Report.OpenRow()
                                    Report.AddCell("")
                                    ' cScene.Status indexes both StatusNames and StatusColours, so
                                    ' the two lists must line up; the status name is drawn in its
                                    ' colour.
                                    Report.AddCell(Report.Bold("Sc" & CStr(intLoop)) & "<br />" & Report.FontColour(modVariables.StatusNames(cScene.Status), modVariables.StatusColours(cScene.Status)))
                                    Report.AddCell(cScene.Title & "<br />" & Report.Bold(cCharacter.Title) & " (" & cScene.Wordcount & " words)")
                                    Report.CloseRow()
                                    Report.OpenRow()
                                    Report.AddCell("")
                                    Report.AddCell("")
                                    ' Only an exactly empty description gets the grey placeholder.
                                    ' There is no Trim here, so whitespace-only text is printed as
                                    ' it is.
                                    If cScene.DescText <> "" Then
                                        Report.AddCell(cScene.DescText)
                                    Else
                                        Report.AddGreyCell(Report.Italic("No Description"))
                                    End If
                                    Report.CloseRow()

                                End If
                            End If
                        End If
                    Next
                End If
            Next
            Report.CloseTable()
            Report.AddFooter(App.Title)
            Report.Show()
            RaiseEvent PrintProgress("Printing Complete")
            SJVars.clsShared.cSubs.NormalMouse()

        End If

        ' The picker is disposed whether or not it was cancelled.
        frmPickBox.Dispose()

        Exit Sub

' The error is logged with the current method, and Resume Next carries on with the following
' statement.
L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

End Class
End Namespace
