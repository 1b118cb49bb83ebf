' Builds a synopsis report of chapters the user picks: one three-column table with a title row and
' a description row for each scene that passes the picker's unused, viewpoint and tag filters. The
' picker's settings are read again for every scene, and it is disposed only after the loop. Errors
' are logged and execution resumes at the statement after the failing one, so one bad scene does
' not stop the report. PrintProgress is raised once, after the report is shown.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintBriefSynopsis
    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintSynopsis(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo L0

        Dim Text As String = ""

        ' With no chapters the method returns before any dialog is shown, so no report is built
        ' and no event is raised.
        If cProject.ChapterCount = 0 Then Return

        Dim colCh As Collection
        Dim cScene As yW5Lib.clsScene
        Dim cChapter As yW5Lib.clsChapter
        Dim frmPickBox As frmPickChapters
        Dim strHolder As String
        Dim lngChapterID As Integer
        Dim intLoop As Integer
        frmPickBox = New frmPickChapters(cProject)
        colCh = New Collection
        frmPickBox.EnableTagFilter()
        frmPickBox.EnableVPFilter()
        ' ShowDialog blocks until the picker closes; Cancelled, PickedIDs, VPID, Tags and
        ' WithUnused are all read from it afterwards.
        frmPickBox.ShowDialog()
        If Not frmPickBox.Cancelled Then
            colCh = frmPickBox.PickedIDs

            Dim Report As New clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Synopsis of " & cProject.Title)
            ' strHolder holds the ID of the last chapter written. The title shows only on that
            ' chapter's first printed scene, and later rows get a blank cell.
            strHolder = ""

            SJVars.clsShared.cSubs.BusyMouse()
            Report.AddTitle()
            Report.AddCentered("Does not include any scenes or chapters marked as 'Unused'")
            ' A VPID of zero or below means no viewpoint filter, and the scene loop applies the
            ' same test.
            If frmPickBox.VPID > 0 Then Report.AddCentered("Only includes scenes with '" & cProject.CharByID(frmPickBox.VPID).Title & "' as viewpoint character")
            If frmPickBox.Tags.Trim <> "" Then Report.AddCentered("Only includes scenes tagged with '" & frmPickBox.Tags & "'")
            Report.AddBR(2)
            Report.OpenTable("cellpadding=5")
            Report.OpenRow()
            Report.AddCell(Report.Bold(SJVars.clsShared.cLang.GetTranslation("Chapter")))
            Report.AddCell(Report.Bold(SJVars.clsShared.cLang.GetTranslation("Scene")))
            Report.AddCell(Report.Bold(SJVars.clsShared.cLang.GetTranslation("Desc")))
            Report.CloseRow()

            For Each lngChapterID In colCh
                cChapter = cProject.Chapters.ChapterByID(lngChapterID)
                ' An empty chapter still gets a placeholder row, so it shows in the report even
                ' though none of its scenes can be listed.
                If cChapter.SceneCount = 0 Then
                    Report.OpenRow()
                    Report.AddGreyCell(cChapter.Title)
                    Report.AddCell("-")
                    Report.AddCell(Report.Italic("No scenes in this chapter"))
                    Report.CloseRow()
                End If
                For intLoop = 1 To cChapter.SceneCount
                    cScene = cProject.SceneByID(cChapter.SceneIDByIndex(intLoop))
                    ' A scene is kept only if three tests hold: unused scenes are allowed or it is
                    ' not unused, there is no viewpoint filter or it matches, and the tag string
                    ' is blank or the scene passes it. For example, VPID 0 with Tags " " lets
                    ' every used scene through.
                    If frmPickBox.WithUnused Or Not cScene.Unused Then
                        If frmPickBox.VPID <= 0 Or frmPickBox.VPID = cScene.ViewPointID Then
                            If frmPickBox.Tags.Trim = "" Or cScene.PassesTagFilter(frmPickBox.Tags) Then
                                Report.OpenRow()
                                If strHolder = CStr(cChapter.ID) Then
                                    Report.AddCell("&nbsp;")
                                Else
                                    Report.AddGreyCell(cChapter.Title)
                                    strHolder = CStr(cChapter.ID)
                                End If
                                ' intLoop is the scene's position in the chapter, counted before
                                ' filtering, so the printed numbers can skip. If scene 2 is
                                ' filtered out, rows read 1 then 3.
                                Report.AddCell(CStr(intLoop) & " (" & cProject.CharByID(cScene.ViewPointID).Title & ")")
                                If cScene.Title = "" Then
                                    Report.AddCell(Report.Italic("No title"))
                                Else
                                    Report.AddCell(Report.Italic(cScene.Title))
                                End If
                                Report.CloseRow()
                                ' The second row leaves the chapter column blank and spans the
                                ' description over the other two columns.
                                Report.OpenRow()
                                Report.AddCell("&nbsp;")
                                Report.OpenCell("colspan=2 valign=top")
                                Text = cScene.DescText
                                SJVars.clsShared.cText.RemoveCRLFFromEnd(Text)
                                If Text.Trim = "" Then
                                    Report.AddText(Report.Italic("No description"), True)
                                Else
                                    Report.AddText(Text, True)
                                    Report.AddBR()
                                End If
                                Report.CloseCell()
                                Report.CloseRow()
                            End If
                        End If
                    End If

                Next
            Next
            Report.CloseTable()
            Report.AddFooter(App.Title)
            Report.Show()
            RaiseEvent PrintProgress("Printing Complete")
            SJVars.clsShared.cSubs.NormalMouse()

        End If

        ' Dispose runs whether or not the dialog was cancelled.
        frmPickBox.Dispose()

        Exit Sub

' The handler logs the error with the current method, and Resume Next carries on with the
' following statement.
L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

End Class
End Namespace
