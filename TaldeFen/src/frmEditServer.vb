''' <summary>
''' Edits one clsServer in place. DataToForm must be called first: it binds the object, sets POP3 or
''' SMTP-style options and fills the controls. OK copies the controls back onto that same object.
''' The form hides rather than closes, and the caller reads Cancelled to learn whether the edits
''' were kept.
''' </summary>
Public Class frmEditServer

    ''' <summary>
    ''' Set only by DataToForm and written by cmdOk_Click, so OK must not be reachable before
    ''' DataToForm has run.
    ''' </summary>
    Private cServer As clsServer
    Public Cancelled As Boolean

    Public Sub DataToForm(ByRef ServerToEdit As clsServer, ByVal POP3 As Boolean)

        cServer = ServerToEdit

        If POP3 Then
            chkDeleteOnRetrieve.Visible = True
            chkAuth.Visible = False
            ' For POP3 the credentials panel is always shown and the checkbox that toggles it is
            ' hidden.
            panelAuth.Visible = True
        Else
            chkDeleteOnRetrieve.Visible = False
            chkAuth.Visible = True
        End If

        If cServer.Port = 0 Then
            ' Probably VB's fault, but if the port number is not set it defaults to 0,
            ' this is no use to man nor beast, and in this case the account must be new
            ' so set a default:
            If POP3 Then
                ' The default is written to the passed object itself, so it stays even if the user
                ' then cancels.
                cServer.Port = 110
            Else
                cServer.Port = 25
            End If
        End If

        txtAddress.Text = cServer.Address
        ' When this changes Checked, chkAuth_CheckedChanged runs and shows or hides the
        ' credentials panel.
        chkAuth.Checked = cServer.AuthorisationRqd
        txtPassword.Text = cServer.Password
        txtPort.Text = cServer.Port
        chkSSL.Checked = cServer.SSLRqd
        txtTitle.Text = cServer.Title
        txtUsername.Text = cServer.Username
        chkDeleteOnRetrieve.Checked = cServer.DeleteOnRetrieve
        chkStopAtLast.Checked = cServer.StopAtLast

    End Sub

    Private Sub chkAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAuth.CheckedChanged
        panelAuth.Visible = chkAuth.Checked
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim intPort As Integer
        ' Input such as "abc" or "1.5" stops here and nothing is saved; no range check follows, so
        ' "0" passes.
        If Not Integer.TryParse(txtPort.Text, intPort) Then
            MessageBox.Show("Please enter a whole number for the port.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPort.Focus()
            Return
        End If

        cServer.Address = txtAddress.Text
        cServer.AuthorisationRqd = chkAuth.Checked
        cServer.Password = txtPassword.Text
        cServer.Port = intPort
        cServer.SSLRqd = chkSSL.Checked
        cServer.Title = txtTitle.Text
        cServer.Username = txtUsername.Text
        cServer.DeleteOnRetrieve = chkDeleteOnRetrieve.Checked
        cServer.StopAtLast = chkStopAtLast.Checked
        ' Cleared only after a successful save.
        Cancelled = False

        Me.Hide()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

    Private Sub frmEditServer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hide() raises no closing, so this catches a user close, such as the title-bar button,
        ' while shown, and treats it as cancel.
        If e.CloseReason = CloseReason.UserClosing And Me.Visible Then
            Cancelled = True
        End If
    End Sub

    Private Sub frmEditServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
