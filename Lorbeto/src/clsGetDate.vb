' clsGetDate (cGetDate): a calendar dialog built in code; returns the picked date, or Date.FromOADate(0) when cancelled.
Namespace Lorbeto

    Public Class clsGetDate

        Public Function GetDate(ByVal Title As String, ByVal StartDate As Date) As Date
            Using frm As New Form(), cal As New MonthCalendar(), cmdOK As New Button(), cmdCancel As New Button()
                cal.Location = New Point(8, 8)
                cal.MaxSelectionCount = 1
                ' SetDate throws outside MinDate..MaxDate, so an out-of-range StartDate such as
                ' Date.MinValue leaves the calendar on its default day.
                If StartDate >= cal.MinDate AndAlso StartDate <= cal.MaxDate Then cal.SetDate(StartDate)
                ' Clicking a day raises DateSelected, and setting DialogResult closes the modal
                ' form as OK without using the button.
                AddHandler cal.DateSelected, Sub() frm.DialogResult = DialogResult.OK
                cmdOK.Text = "OK" : cmdOK.DialogResult = DialogResult.OK
                cmdCancel.Text = "Cancel" : cmdCancel.DialogResult = DialogResult.Cancel
                cmdOK.SetBounds(8, cal.Bottom + 8, 80, 26)
                cmdCancel.SetBounds(96, cal.Bottom + 8, 80, 26)
                frm.Text = Title
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.MinimizeBox = False : frm.MaximizeBox = False : frm.ShowInTaskbar = False
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.Controls.AddRange(New Control() {cal, cmdOK, cmdCancel})
                ' The form is sized from the positions of the laid-out controls, so the calendar
                ' fits with an 8-pixel margin.
                frm.ClientSize = New Size(Math.Max(cal.Right, cmdCancel.Right) + 8, cmdOK.Bottom + 8)
                frm.AcceptButton = cmdOK : frm.CancelButton = cmdCancel
                ' Only the date part of the selection is returned; any time of day on StartDate is
                ' dropped.
                If frm.ShowDialog() = DialogResult.OK Then Return cal.SelectionStart.Date
            End Using
            Return Date.FromOADate(0)
        End Function

    End Class

End Namespace
