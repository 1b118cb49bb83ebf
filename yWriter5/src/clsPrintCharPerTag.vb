' Groups characters under tags the user picks. Each picked tag gets a bold header row, then one
' row for each character that passes that tag's filter, so a character can appear under several
' tags. The method returns with a message when the project has no character tags, and silently
' when nothing is picked.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintCharPerTag
    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintCharPerTag(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo L0

        Dim i As Integer
        Dim [cChar] As yW5Lib.clsCharacter
        Dim colTags As Collection

        colTags = cProject.CharTags

        If colTags.Count = 0 Then
            SJVars.clsShared.cLang.TransMsgBox("This report only works if you specify tags for one or more characters.")
            Exit Sub
        End If

        Dim frmPickBox As New frmPickTags(colTags)
        frmPickBox.ShowDialog()
        ' An empty selection ends here, before the busy cursor is set.
        If frmPickBox.colPickedTags.Count = 0 Then Exit Sub
        colTags = frmPickBox.colPickedTags

        SJVars.clsShared.cSubs.BusyMouse()

        Dim Report As New clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Chars per Tag")
        Dim strTag As String

        Report.AddTitle()
        Report.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        Report.AddBR(2)
        Report.SetTableBorder(1)
        Report.OpenTable("cellpadding=5")
        For Each strTag In colTags
            ' i counts the characters that pass the current tag and is reset for each tag.
            i = 0
            Report.OpenRow()
            Report.AddCell(Report.Bold(strTag), "align=left")
            Report.CloseRow()
            For Each [cChar] In cProject.Chars
                If [cChar].PassesTagFilter(strTag) Then
                    i += 1
                    Report.OpenRow()
                    Report.AddCell([cChar].Title)
                    Report.CloseRow()
                End If
            Next

        Next

        Report.CloseTable()
        Report.AddFooter(App.Title)
        Report.Show()
        RaiseEvent PrintProgress("Printing Complete")
        SJVars.clsShared.cSubs.NormalMouse()

        Exit Sub

L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
End Class
End Namespace
