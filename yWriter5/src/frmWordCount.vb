' Shows how often each word is used (the HashRec counts that BreakAndHash collects).
Imports SJVars

Namespace yWriter5
Partial Friend Class frmWordCount
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the HashRec records of colWords. With SortByCount the most used words come first,
    ''' otherwise they are listed alphabetically. The collection is only read.
    ''' </summary>
    Public Sub FillForm(ByVal colWords As Collection, ByVal SortByCount As Boolean)
        Dim Words As New List(Of HashRec)
        For Each HR As HashRec In colWords
            Words.Add(HR)
        Next
        If SortByCount Then
            Words.Sort(Function(a, b) If(a.Count <> b.Count, b.Count.CompareTo(a.Count), String.Compare(a.Word, b.Word, StringComparison.OrdinalIgnoreCase)))
        Else
            Words.Sort(Function(a, b) String.Compare(a.Word, b.Word, StringComparison.OrdinalIgnoreCase))
        End If

        ListWords.BeginUpdate()
        ListWords.Items.Clear()
        For Each HR As HashRec In Words
            ListWords.Items.Add(HR.Word).SubItems.Add(CStr(HR.Count))
        Next
        ListWords.EndUpdate()
        Me.Text = clsShared.cLang.GetTranslation("Word Usage Count") & " (" & CStr(Words.Count) & ")"
    End Sub

    Private Sub frmWordCount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico
        If clsShared.cLang.CurrentLanguage <> "English" Then clsShared.cLang.TranslateForm(Me)
        clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))
        clsShared.cSettings.ReadWindowSettings("WordCount", Me, True)
    End Sub

    Private Sub frmWordCount_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsShared.cSettings.StoreWindowSettings("WordCount", Me)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
End Namespace
