' Dialog that edits one FTP site: OK puts it in the site list, Cancel leaves the list as it was before the edit.
Friend Class frmSite
    ' The site given to Fill; frmMain takes it out of the list before the dialog opens.
    Private OrigSite As clsSite

    Public Sub Fill(ByVal Site As clsSite)
        If Site Is Nothing Then Exit Sub
        OrigSite = Site
        txtName.Text = Site.Name
        txtAddress.Text = Site.Address
        txtPort.Text = CStr(Site.Port)
        txtLogin.Text = Site.Login
        txtPassword.Text = Site.Password
        txtDest.Text = Site.DefaultDest
    End Sub

    Private Sub frmSite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If txtPort.Text = "" Then txtPort.Text = "21"
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtName.Text.Trim = "" Or txtAddress.Text.Trim = "" Then
            MsgBox("Please enter a site name and an address.")
            Exit Sub
        End If
        If Not IsNumeric(txtPort.Text) Then
            MsgBox("The port must be a number, usually 21.")
            Exit Sub
        End If
        Dim site As New clsSite
        site.Name = txtName.Text.Trim
        site.Address = txtAddress.Text.Trim
        site.Port = CInt(txtPort.Text)
        site.Login = txtLogin.Text.Trim
        site.Password = txtPassword.Text
        site.DefaultDest = txtDest.Text.Trim
        cSites.AddSite(site)
        OrigSite = Nothing
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmSite_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cancelled edit: the site frmMain removed goes back unchanged.
        If OrigSite IsNot Nothing AndAlso cSites.SiteByName(OrigSite.Name) Is Nothing Then cSites.AddSite(OrigSite)
    End Sub
End Class
