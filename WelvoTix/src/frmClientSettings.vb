' Edits the address and port of the collaboration server to connect to (settings ServerIP, ServerPort).
Imports SJVars

Partial Class frmClientSettings
    Inherits System.Windows.Forms.Form

    Private Sub frmClientSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows an empty box when no address has been saved yet.
        txtIP.Text = clsShared.cSettings.sGet("ServerIP", "")
        ' Shows 6969 until a port is saved. ServerPort is shared with the server settings form.
        txtPort.Text = CStr(clsShared.cSettings.sGet("ServerPort", 6969))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim Port As Integer
        ' OrElse stops at a failed parse, so the range test only sees a parsed number. For
        ' example, 80 with spaces passes after Trim, while 70000 and 0 are refused.
        If Not Integer.TryParse(txtPort.Text.Trim, Port) OrElse Port < 1 OrElse Port > 65535 Then
            ' The form stays open and nothing is saved, not even the address.
            clsShared.cLang.TransMsgBox("The port must be a number from 1 to 65535")
            Exit Sub
        End If
        clsShared.cSettings.sSet("ServerIP", txtIP.Text.Trim)
        clsShared.cSettings.sSet("ServerPort", Port)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
