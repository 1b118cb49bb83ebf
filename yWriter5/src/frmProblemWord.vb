' Shows a problem word and its replacement; the caller fills it with DataToForm before showing it
' and then checks DialogResult.
Namespace yWriter5
Public Class frmProblemWord


    Public Sub DataToForm(ByVal ProblemWord As String, ByVal Replacement As String)
        txtProblemWord.Text = ProblemWord
        txtReplacement.Text = Replacement

        ' Starting at Cancel means the Cancel button, which only hides the form, still leaves a
        ' Cancel result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Call Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Setting DialogResult ends a dialog shown with ShowDialog, so no Hide is needed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmProblemWord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico
    End Sub
End Class
End Namespace
