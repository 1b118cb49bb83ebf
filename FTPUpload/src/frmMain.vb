' Shows the configured upload sites from cSites as rows in a ListView, one row per site. The menu
' handlers open the site dialog, edit or delete sites, and open the data folder or current log
' through cFile.RunFile. Each handler that changes cSites then calls FillSites, which clears the
' list and rebuilds it, so the list always shows what cSites holds.
Imports SJVars.clsShared
Imports Lorbeto.cDelay

Friend Class frmMain
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillSites()
    End Sub

    Private Sub FillSites()
        ListView1.SuspendLayout()
        ListView1.Items.Clear()
        ' Sites are read by index from 1 through SiteCount; when SiteCount is 0 the loop is
        ' skipped and the list stays empty.
        For ii As Integer = 1 To cSites.SiteCount
            Dim site As clsSite = cSites.SiteByIndex(ii)
            ' Column order is name, address, login, default destination; the item text (name) is
            ' what the edit and delete handlers use to find the site.
            With ListView1.Items.Add(site.Name)
                .SubItems.Add(site.Address)
                .SubItems.Add(site.Login)
                .SubItems.Add(site.DefaultDest)
            End With
        Next
        ListView1.ResumeLayout()
        DoEvents()
    End Sub

    Private Sub AddSiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSiteToolStripMenuItem.Click
        Dim fs As New frmSite
        fs.ShowDialog()
        FillSites()
    End Sub

    Private Sub OpenDataFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOpenDataFolder.Click
        cFile.RunFile(DATAPATH)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub QuitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitToolStripMenuItem.Click
        ' The form is hidden rather than closed, so its instance stays alive.
        Me.Hide()
        DoEvents()
    End Sub

    Private Sub ViewLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmViewLog.Click
        cLog.WriteActionsToLog()
        cFile.RunFile(cLog.CurrentLogFilename)
    End Sub

    Private Sub EditSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSelectedToolStripMenuItem.Click
        ' Edit acts on the focused item, not the selection, so with several rows selected only the
        ' focused one is edited.
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        Dim name As String = ListView1.FocusedItem.Text
        Dim site As clsSite = cSites.SiteByName(name)
        ' The site is taken out of cSites before the dialog opens, and FillSites afterwards shows
        ' whatever cSites then contains.
        cSites.RemoveSite(site)
        Dim fs As New frmSite
        fs.Fill(site)
        fs.ShowDialog()
        FillSites()
    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub FileToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.DropDownOpening
        ' Keeps the Edit menu item in step with the FocusedItem check in the edit handler.
        If ListView1.FocusedItem Is Nothing Then
            EditSelectedToolStripMenuItem.Enabled = False
        Else
            EditSelectedToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub DeleteSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedToolStripMenuItem.Click
        If MsgBox("Delete all the selected sites?", vbYesNo) <> vbYes Then Exit Sub
        ' Every selected row is removed by its name, unlike edit, which uses only the focused row.
        For Each item As ListViewItem In ListView1.SelectedItems
            Dim name As String = item.Text
            cSites.RemoveSite(name)
        Next
        FillSites()
    End Sub
End Class
