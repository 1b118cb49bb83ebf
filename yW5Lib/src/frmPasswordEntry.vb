' Asks for the password of a protected project; PasswordOk tells whether the right one was typed.
Public Class frmPasswordEntry

    Private mvarPassword As String = ""
    Private mvarPasswordOk As Boolean

    Public Sub New(ByVal ProjectPassword As String)
        InitializeComponent()
        mvarPassword = ProjectPassword
    End Sub

    Public ReadOnly Property PasswordOk() As Boolean
        Get
            Return mvarPasswordOk
        End Get
    End Property

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        ' The typed text is compared with the password given to the constructor. A match closes
        ' the dialog with OK, and a mismatch keeps it open with the text selected for retyping.
        mvarPasswordOk = (txtPassword.Text = mvarPassword)
        If mvarPasswordOk Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox("Incorrect password.")
            txtPassword.SelectAll()
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        ' Cancelling reports failure through PasswordOk as well as through DialogResult, so
        ' callers may check either one.
        mvarPasswordOk = False
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
