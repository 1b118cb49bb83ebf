' Lists the non-blank tags from the collection passed in and hands back the ones the user selects.
' OK copies the selection into colPickedTags and hides the form; Cancel only hides it, leaving
' colPickedTags unchanged.
Namespace yWriter5
Public Class frmPickTags

    Public Cancelled As Boolean
    Public colPickedTags As New Collection
    Private Sub frmPickTags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.yWriter5_Ico
    End Sub

    Public Sub New(ByVal colTags As Collection)
        InitializeComponent()
        Call FillTags(colTags)
    End Sub

    Public Sub FillTags(ByVal colTags As Collection)
        Dim aTag As String
        ListTags.Items.Clear()
        For Each aTag In colTags
            If aTag.Trim <> "" Then ListTags.Items.Add(aTag)
        Next
    End Sub
    Private Sub txtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCancel.Click
        Call Me.Hide()
    End Sub

    Private Sub txtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOK.Click
        Dim s As String
        For Each s In ListTags.SelectedItems
            ' Each tag is added with itself as the key, so the caller can look picked tags up by
            ' name.
            If s.Trim <> "" Then colPickedTags.Add(s, s)
        Next
        Call Me.Hide()
    End Sub
End Class
End Namespace
