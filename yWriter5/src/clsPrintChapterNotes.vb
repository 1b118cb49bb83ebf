' Lists the notes of chapters the user picks: each chapter's title in bold with its description
' beneath, all in one table cell. Errors are logged and execution resumes at the next statement.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintChapterNotes
    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintChapterNotes(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo L0

        Dim cChapter As yW5Lib.clsChapter
        Dim Text As String
        Dim blnDone As Boolean
        Dim intID As Integer
        Dim strChName As String = ""

        ' With no chapters the method returns before the picker opens.
        If cProject.ChapterCount = 0 Then Return

        Dim colCh As New Collection
        Dim frmPickBox As New frmPickChapters(cProject)

        frmPickBox.ShowDialog()
        If Not frmPickBox.Cancelled Then
            colCh = frmPickBox.PickedIDs

            SJVars.clsShared.cSubs.BusyMouse()

            Dim Report As New clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Chapter Notes from " & cProject.Title)

            Report.AddTitle()
            Report.AddBR(2)
            Report.OpenTable("cellpadding=5")
            Report.OpenRow()
            Report.OpenCell()
            For Each intID In colCh
                cChapter = cProject.Chapters.ChapterByID(intID)

                Text = cChapter.DescText.Trim
                ' A blank description becomes "No description", so every picked chapter writes a
                ' block.
                If Text = "" Then Text = "No description"
                Report.AddText("<B>" & cChapter.Title.Trim & "</B>", True)
                Report.AddBR()
                Report.AddText(Text, True)
                Report.AddBR(2)
                ' blnDone is set for every chapter whatever its description, so the message box
                ' shows only when PickedIDs is empty.
                blnDone = True
            Next intID
            Report.CloseCell()
            Report.CloseRow()
            Report.CloseTable()
            Report.AddFooter(App.Title)
            ' The report is built either way but shown only if at least one chapter was written.
            If blnDone Then
                Report.Show()
                RaiseEvent PrintProgress("Printing Complete")
            Else
                SJVars.clsShared.cLang.TransMsgBox("There are no chapter notes to print")
            End If
            SJVars.clsShared.cSubs.NormalMouse()

        End If

        frmPickBox.Dispose()

        Exit Sub

L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

End Class
End Namespace
