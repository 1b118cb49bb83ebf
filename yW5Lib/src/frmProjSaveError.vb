''' <summary>
''' Closes with Retry from the retry button or Yes from the save-elsewhere button, so a caller of
''' ShowDialog can tell the two choices apart.
''' </summary>
Public Class frmProjSaveError

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles cmdRetry.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveElsewhere.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
End Class
