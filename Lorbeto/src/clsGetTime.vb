' clsGetTime (cGetTime): a time-of-day dialog built in code; returns StartTime's date with the picked time, or Date.FromOADate(0) when cancelled.
Namespace Lorbeto

    Public Class clsGetTime

        Public Function GetTime(ByVal StartTime As Date, ByVal ShowSeconds As Boolean, ByVal Title As String) As Date
            Using frm As New Form(), dtp As New DateTimePicker(), cmdOK As New Button(), cmdCancel As New Button()
                dtp.Format = DateTimePickerFormat.Custom
                dtp.CustomFormat = If(ShowSeconds, "HH:mm:ss", "HH:mm")
                dtp.ShowUpDown = True
                dtp.SetBounds(8, 8, 168, 24)
                ' The fixed day keeps the picker value inside its allowed date range whatever
                ' StartTime's date is (Date.MinValue would be out of range); only the time of day
                ' is used.
                dtp.Value = New Date(2000, 1, 1).Add(StartTime.TimeOfDay)
                cmdOK.Text = "OK" : cmdOK.DialogResult = DialogResult.OK
                cmdCancel.Text = "Cancel" : cmdCancel.DialogResult = DialogResult.Cancel
                cmdOK.SetBounds(8, 40, 80, 26)
                cmdCancel.SetBounds(96, 40, 80, 26)
                frm.Text = If(Title = "", "Time", Title)
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.MinimizeBox = False : frm.MaximizeBox = False : frm.ShowInTaskbar = False
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.Controls.AddRange(New Control() {dtp, cmdOK, cmdCancel})
                frm.ClientSize = New Size(184, 74)
                frm.AcceptButton = cmdOK : frm.CancelButton = cmdCancel
                If frm.ShowDialog() = DialogResult.OK Then
                    Dim t As TimeSpan = dtp.Value.TimeOfDay
                    ' With the seconds hidden they are cleared, so a StartTime of 14:05:37
                    ' accepted as shown returns 14:05:00 rather than keeping the unseen 37
                    ' seconds.
                    If Not ShowSeconds Then t = New TimeSpan(t.Hours, t.Minutes, 0)
                    ' The picked time goes back onto StartTime's own day, so picking 09:30 returns
                    ' that same day at 09:30.
                    Return StartTime.Date.Add(t)
                End If
            End Using
            ' Cancel or close returns Date.FromOADate(0), not StartTime.
            Return Date.FromOADate(0)
        End Function

    End Class

End Namespace
