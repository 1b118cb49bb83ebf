' Shows the project's daily word-count log (Tools > Daily progress log).
Imports SJVars

Namespace yWriter5
Partial Friend Class frmWordLog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One row per logged day, oldest first: the used-scene word count, its change since the
    ''' previous logged day, and the count including unused scenes.
    ''' </summary>
    Public Sub DataToForm(ByVal cProject As yW5Lib.clsProject)
        Dim Previous As Integer = 0
        Dim lvi As ListViewItem

        ListLog.BeginUpdate()
        ListLog.Items.Clear()
        For Each WL As yW5Lib.clsWordLog In cProject.WordLogs.Col
            lvi = ListLog.Items.Add(Format(WL.LogDate, "yyyy-MM-dd"))
            lvi.SubItems.Add(CStr(WL.WordCount))
            lvi.SubItems.Add(CStr(WL.WordCount - Previous))
            lvi.SubItems.Add(CStr(WL.TotalWordCount))
            Previous = WL.WordCount
        Next
        ListLog.EndUpdate()
        If ListLog.Items.Count > 0 Then ListLog.EnsureVisible(ListLog.Items.Count - 1)
    End Sub

    Private Sub frmWordLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico
        If clsShared.cLang.CurrentLanguage <> "English" Then clsShared.cLang.TranslateForm(Me)
        clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))
        clsShared.cSettings.ReadWindowSettings("WordLog", Me, True)
    End Sub

    Private Sub frmWordLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsShared.cSettings.StoreWindowSettings("WordLog", Me)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
