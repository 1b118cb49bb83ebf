' Asks for a daily word target, a words-per-hour rate and a start time. It then shows a blank
' worksheet with one row per hour and the cumulative target for that hour. A cancelled or
' non-numeric answer leaves its value at zero or midnight, which ends without a report.
Imports Lorbeto
Imports SJVars

Namespace yWriter5
Public Class clsPrintOneDayWorksheet

	Event PrintProgress(ByVal ProgressString As String)

	Public Sub PrintOneDayWorksheet()

		Dim dTime As Date
		Dim dTmpTime As Date
		Dim iTotal As Integer = 0
		Dim iPerHour As Integer = 0
		Dim iRun As Integer = 0

		'Ask for some information to build the report

		Try
			iTotal = CInt(InputBox("How many words do you want to write today?", , "3000"))
		Catch ex As Exception
		End Try

		If iTotal = 0 Then Exit Sub

		Try
			iPerHour = CInt(InputBox("How many words per hour?", , "500"))
		Catch ex As Exception

		End Try

		If iPerHour <= 0 Then Exit Sub

		' The target must fit in one day: 3000 words at 500 per hour needs 6 hours and passes,
		' while 13000 at 500 needs 26 and is refused.
		If iTotal / iPerHour > 24 Then
			clsShared.cLang.TransMsgBox("Words per hour x 24 is less than the words you want to write in one day. Please try again with a higher words per hour or a lower total words.")
			Exit Sub
		End If

		Try
			dTime = clsShared.cGetTime.GetTime(New DateTime(1, 1, 1, 9, 0, 0), False, "Starting time")
		Catch ex As Exception

		End Try

		' A start of exactly 00:00 is treated the same as no time chosen.
		If dTime.Hour = 0 And dTime.Minute = 0 Then Exit Sub

		clsShared.cSubs.BusyMouse()

		Dim cRpt As Lorbeto.clsReport
		Try
			'Create the report
			cRpt = New Lorbeto.clsReport(clsShared.cLog, clsShared.cSettings, "One day writing worksheet")
			cRpt.AddTitle()
			cRpt.AddBR(2)
			cRpt.SetTableBorder(1)
			cRpt.OpenTable("cellpadding=5")

			cRpt.OpenRow()
			cRpt.AddCell("End Time")
			cRpt.AddCell("New words written")
			cRpt.AddCell("Running Total")
			cRpt.AddCell("Progressive Target")
			cRpt.AddCell("Net +/-")
			cRpt.CloseRow()

			'Create a row for each hour until the target is reached
			dTmpTime = dTime
			' The loop body runs at least once and adds iPerHour per row. From 09:00, a target of
			' 3000 at 500 per hour gives rows 10:00 through 15:00, with targets 500 to 3000. A
			' target of 3100 gets a seventh row showing 3500.
			Do
				dTmpTime = dTmpTime.AddHours(1)
				cRpt.OpenRow()
				' Only the hour is kept, so a 09:30 start labels its first row 10:00.
				cRpt.AddCell(Format(dTmpTime, "HH") & ":00")
				cRpt.AddCell("")
				cRpt.AddCell("")
				iRun += iPerHour
				cRpt.AddCell(iRun)
				cRpt.AddCell("")
				cRpt.CloseRow()

			Loop Until iRun >= iTotal

			cRpt.CloseTable()
			cRpt.AddFooter(App.Title)
			cRpt.Show()

			RaiseEvent PrintProgress("Printing Complete")
		Catch Ex As Exception

			clsShared.cLog.AddAction(Ex, System.Reflection.MethodBase.GetCurrentMethod())

		End Try
		' Runs whether or not building the report failed.
		clsShared.cSubs.NormalMouse()
	End Sub

End Class
End Namespace
