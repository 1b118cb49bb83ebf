' Lets the writer pick one of the project's complete autobackups (listAB) to restore.
Imports SJVars

Namespace yWriter5
Partial Friend Class frmRestoreAutobackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' False only when the dialog was left through Restore (or a double-click on a backup).
    ''' </summary>
    Public Cancelled As Boolean = True

    Private Sub frmRestoreAutobackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico
        If clsShared.cLang.CurrentLanguage <> "English" Then clsShared.cLang.TranslateForm(Me)
        clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))
        Cancelled = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click, listAB.DoubleClick
        If listAB.SelectedItem Is Nothing Then Exit Sub
        Cancelled = False
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

End Class
End Namespace
