' Keeps a list of up to 30 problem words, each paired with a replacement, in the shared settings
' under the numbered keys BadWord1 to BadWord30 and BadWordReplacement1 to BadWordReplacement30.
' On load, FillList reads those slots into the list view. Add and Edit use the frmProblemWord
' dialog and call SaveWords as soon as it returns OK. Delete only changes the list view, so the
' removal reaches settings at the next SaveWords call, from OK, Add or Edit. OK hides the form
' rather than closing it, and closing stores the window and column layout.
Option Strict Off
Option Explicit On
Imports Lorbeto
Namespace yWriter5
Friend Class frmProblemWords
    Inherits System.Windows.Forms.Form

    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim frmPW As yWriter5.frmProblemWord

        Dim n As System.Windows.Forms.ListViewItem

        Try
            ' The cap matches the 30 slots SaveWords writes, since any item past the thirtieth
            ' would never be stored.
            If ListView1.Items.Count >= 30 Then
                SJVars.clsShared.cLang.TransMsgBox("Only @1@ words allowed.", MsgBoxStyle.Exclamation, "", 30)
                Exit Sub
            End If
            frmPW = New yWriter5.frmProblemWord
            If frmPW.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If frmPW.txtProblemWord.Text <> "" Then
                    n = Me.ListView1.Items.Add(frmPW.txtProblemWord.Text)
                    ' Every item gets a replacement subitem, even an empty one, because Edit and
                    ' SaveWords read SubItems(1) without checking.
                    n.SubItems.Add(frmPW.txtReplacement.Text)
                    SaveWords()
                End If
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        Finally
            ' Disposal is guarded because an exception before the dialog is created leaves frmPW
            ' unset.
            If frmPW IsNot Nothing Then frmPW.Dispose()
        End Try

    End Sub

    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click

        If ListView1.FocusedItem Is Nothing Then Exit Sub

        Try
            ListView1.FocusedItem.Remove()
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
        Dim frmPW As yWriter5.frmProblemWord

        Dim sOrigPW As String, sOrigrep As String

        If ListView1.FocusedItem Is Nothing Then Exit Sub

        frmPW = New yWriter5.frmProblemWord

        Try
            sOrigPW = ListView1.FocusedItem.Text
            sOrigrep = ListView1.FocusedItem.SubItems.Item(1).Text
            frmPW.DataToForm(sOrigPW, sOrigrep)
            If frmPW.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sOrigPW = frmPW.txtProblemWord.Text
                sOrigrep = frmPW.txtReplacement.Text
                ' An emptied problem word keeps the old text, but the replacement is always
                ' overwritten, so it can be cleared.
                If sOrigPW <> "" Then
                    ListView1.FocusedItem.Text = sOrigPW
                End If
                ListView1.FocusedItem.SubItems.Item(1).Text = sOrigrep
                SaveWords()
            End If
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        Finally
            frmPW.Dispose()
        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        SaveWords()
        Me.Hide()
        ' Pending UI messages are processed so the hide takes effect before control returns to the
        ' caller.
        cDelay.DoEvents()
    End Sub

    Private Sub frmProblemWords_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        SJVars.clsShared.cSettings.StoreWindowSettings("ProblemWords", Me)
        SJVars.clsShared.cSettings.StoreColumnSettings("ProblemWords", ListView1)

    End Sub

    Private Sub frmProblemWords_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Icon = My.Resources.yWriter5_Ico
        SJVars.clsShared.cSettings.ReadWindowSettings("ProblemWords", Me, True)
        ' Column settings are applied before FillList adds the rows.
        SJVars.clsShared.cSettings.ReadColumnSettings("ProblemWords", ListView1)
        FillList()

        If SJVars.clsShared.cLang.CurrentLanguage <> "English" Then
            SJVars.clsShared.cLang.TranslateForm(Me)
        End If
        ' The stored font name and size fall back to DefaultUIFont when no setting exists.
        SJVars.clsShared.cFormFont.SetFormFont(Me, SJVars.clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), SJVars.clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))

    End Sub

    Private Sub FillList()

        Dim sBadW As String
        Dim itmList As System.Windows.Forms.ListViewItem

        ListView1.Items.Clear()

        Try
            For i As Integer = 1 To 30
                sBadW = SJVars.clsShared.cSettings.sGet("BadWord" & i, "")
                ' Empty slots are skipped, so gaps close up: if only slots 1 and 3 hold words,
                ' they load as rows 0 and 1, and the next save writes them to slots 1 and 2.
                If sBadW <> "" Then
                    itmList = Me.ListView1.Items.Add(sBadW)
                    itmList.SubItems.Add(SJVars.clsShared.cSettings.sGet("BadWordReplacement" & i, ""))
                End If
            Next
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub SaveWords()

        Try
            For i As Integer = 1 To 30
                If i <= ListView1.Items.Count Then
                    SJVars.clsShared.cSettings.sSet("BadWord" & i, ListView1.Items.Item(i - 1).Text)
                    SJVars.clsShared.cSettings.sSet("BadWordReplacement" & i, ListView1.Items.Item(i - 1).SubItems(1).Text)
                Else
                    ' Slots past the current count are blanked, so deleted words do not reappear
                    ' on the next load.
                    SJVars.clsShared.cSettings.sSet("BadWord" & i, "")
                    SJVars.clsShared.cSettings.sSet("BadWordReplacement" & i, "")
                End If
            Next
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

End Class
End Namespace
