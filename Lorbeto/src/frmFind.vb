' frmFind: the find and replace box; it raises DoFind, DoPrevious, DoReplace and DoReplaceAll for its owner to act on.
Namespace Lorbeto

    ''' <summary>
    ''' Holds no search logic: each button only checks the find text, updates the combo histories
    ''' and raises an event, so the actual searching lives with whoever handles these events.
    ''' </summary>
    Public Class frmFind
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Each event is raised only from its own button and only when the find text is not empty.
        ''' Sensitive carries the Match case box; the replace events also carry the Replace with
        ''' text, which may be empty.
        ''' </summary>
        Public Event DoFind(ByVal SearchString As String, ByVal Sensitive As Boolean)
        Public Event DoPrevious(ByVal SearchString As String, ByVal Sensitive As Boolean)
        Public Event DoReplace(ByVal SearchString As String, ByVal ReplaceWith As String, ByVal Sensitive As Boolean)
        Public Event DoReplaceAll(ByVal SearchString As String, ByVal ReplaceWith As String, ByVal Sensitive As Boolean)

        Private mLog As clsLog

        Public Sub New(ByVal Log As clsLog)
            mLog = Log
            InitializeComponent()
            ' Every new box starts find-only. The owner calls ResetControls(False, False) to show
            ' the replace row and Replace All.
            ResetControls(True, True)
        End Sub

        Public Sub New(ByVal Log As clsLog, ByVal Lang As clsLang)
            ' Runs the first constructor so the controls exist before TranslateForm walks them. A
            ' translation failure is logged, and the box stays usable with its built-in texts.
            Me.New(Log)
            Try
                Lang.TranslateForm(Me)
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Shows the find-only box (HideReplace) or the find and replace box; HideReplaceAll hides the Replace All button alone.</summary>
        Public Sub ResetControls(ByVal HideReplace As Boolean, ByVal HideReplaceAll As Boolean)
            lblReplace.Visible = Not HideReplace
            cmbReplace.Visible = Not HideReplace
            cmdReplace.Visible = Not HideReplace
            ' Replace All is shown only when both flags are False. For example,
            ' ResetControls(False, True) shows Replace and its box but not Replace All, under the
            ' title Find and Replace.
            cmdReplaceAll.Visible = Not (HideReplace Or HideReplaceAll)
            Me.Text = If(HideReplace, "Find", "Find and Replace")
        End Sub

        ''' <summary>Puts the text at the top of the combo's history.</summary>
        Private Sub Remember(ByVal cmb As ComboBox)
            Dim s As String = cmb.Text
            ' Empty text is not stored, so an empty Replace with entry leaves that history
            ' unchanged.
            If s = "" Then Exit Sub
            ' Removing an earlier copy first keeps each text in the list once, moved to the top
            ' rather than duplicated.
            If cmb.Items.Contains(s) Then cmb.Items.Remove(s)
            cmb.Items.Insert(0, s)
            ' Reassigning the saved text keeps the box showing it after its item list has changed.
            cmb.Text = s
        End Sub

        Private Sub cmdFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFindNext.Click
            If cmbFind.Text = "" Then Exit Sub
            Remember(cmbFind)
            RaiseEvent DoFind(cmbFind.Text, chkCase.Checked)
        End Sub

        Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrevious.Click
            If cmbFind.Text = "" Then Exit Sub
            Remember(cmbFind)
            RaiseEvent DoPrevious(cmbFind.Text, chkCase.Checked)
        End Sub

        Private Sub cmdReplace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReplace.Click
            If cmbFind.Text = "" Then Exit Sub
            Remember(cmbFind) : Remember(cmbReplace)
            RaiseEvent DoReplace(cmbFind.Text, cmbReplace.Text, chkCase.Checked)
        End Sub

        Private Sub cmdReplaceAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdReplaceAll.Click
            If cmbFind.Text = "" Then Exit Sub
            Remember(cmbFind) : Remember(cmbReplace)
            RaiseEvent DoReplaceAll(cmbFind.Text, cmbReplace.Text, chkCase.Checked)
        End Sub

        Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
            ' The Close button does what the window's close box does, which FormClosing also turns
            ' into a hide.
            Me.Hide()
        End Sub

        ' Closing only hides the box, so its owner can show it again with the same history.
        Private Sub frmFind_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            ' Other reasons, such as the owner form closing or Windows shutting down, are not
            ' UserClosing, so in those cases the form really closes and does not block exit.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.Hide()
            End If
        End Sub

#Region " Windows Form Designer generated code "
        Friend WithEvents lblFind As Label
        Public WithEvents cmbFind As ComboBox
        Friend WithEvents lblReplace As Label
        Friend WithEvents cmbReplace As ComboBox
        Friend WithEvents chkCase As CheckBox
        Friend WithEvents cmdFindNext As Button
        Friend WithEvents cmdPrevious As Button
        Friend WithEvents cmdReplace As Button
        Friend WithEvents cmdReplaceAll As Button
        Friend WithEvents cmdClose As Button

        Private Sub InitializeComponent()
            Me.lblFind = New Label()
            Me.cmbFind = New ComboBox()
            Me.lblReplace = New Label()
            Me.cmbReplace = New ComboBox()
            Me.chkCase = New CheckBox()
            Me.cmdFindNext = New Button()
            Me.cmdPrevious = New Button()
            Me.cmdReplace = New Button()
            Me.cmdReplaceAll = New Button()
            Me.cmdClose = New Button()
            Me.SuspendLayout()
            Me.lblFind.SetBounds(8, 12, 90, 20) : Me.lblFind.Text = "Find what:" : Me.lblFind.Name = "lblFind"
            Me.cmbFind.SetBounds(100, 8, 220, 24) : Me.cmbFind.Name = "cmbFind" : Me.cmbFind.TabIndex = 0
            Me.lblReplace.SetBounds(8, 44, 90, 20) : Me.lblReplace.Text = "Replace with:" : Me.lblReplace.Name = "lblReplace"
            Me.cmbReplace.SetBounds(100, 40, 220, 24) : Me.cmbReplace.Name = "cmbReplace" : Me.cmbReplace.TabIndex = 1
            Me.chkCase.SetBounds(100, 72, 220, 24) : Me.chkCase.Text = "Match case" : Me.chkCase.Name = "chkCase" : Me.chkCase.TabIndex = 2
            Me.cmdFindNext.SetBounds(332, 8, 110, 26) : Me.cmdFindNext.Text = "Find Next" : Me.cmdFindNext.Name = "cmdFindNext" : Me.cmdFindNext.TabIndex = 3
            Me.cmdPrevious.SetBounds(332, 38, 110, 26) : Me.cmdPrevious.Text = "Find Previous" : Me.cmdPrevious.Name = "cmdPrevious" : Me.cmdPrevious.TabIndex = 4
            Me.cmdReplace.SetBounds(332, 68, 110, 26) : Me.cmdReplace.Text = "Replace" : Me.cmdReplace.Name = "cmdReplace" : Me.cmdReplace.TabIndex = 5
            Me.cmdReplaceAll.SetBounds(332, 98, 110, 26) : Me.cmdReplaceAll.Text = "Replace All" : Me.cmdReplaceAll.Name = "cmdReplaceAll" : Me.cmdReplaceAll.TabIndex = 6
            Me.cmdClose.SetBounds(332, 128, 110, 26) : Me.cmdClose.Text = "Close" : Me.cmdClose.Name = "cmdClose" : Me.cmdClose.TabIndex = 7
            Me.AcceptButton = Me.cmdFindNext
            Me.CancelButton = Me.cmdClose
            Me.ClientSize = New Size(452, 162)
            Me.Controls.AddRange(New Control() {Me.lblFind, Me.cmbFind, Me.lblReplace, Me.cmbReplace, Me.chkCase, Me.cmdFindNext, Me.cmdPrevious, Me.cmdReplace, Me.cmdReplaceAll, Me.cmdClose})
            Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Me.Name = "frmFind"
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.TopMost = True
            Me.Text = "Find"
            Me.ResumeLayout(False)
        End Sub
#End Region

    End Class

End Namespace
