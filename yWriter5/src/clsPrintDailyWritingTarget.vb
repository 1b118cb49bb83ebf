' Builds a day-by-day writing schedule from the project's word target, start and end dates, and
' the words written since the starting count. Each row shows a date, the fixed daily target and a
' running total of it. The Written and Cumulative columns are left blank for filling in by hand.
' Errors are logged and execution resumes at the next statement.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintDailyWritingTarget
    Public Event PrintProgress(ByVal ProgressString As String)
    Public Sub PrintDailyWritingTarget(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo L0

        Dim intDaysLeft As Integer
        Dim intDailyTarget As Integer
        Dim intWords As Integer = cProject.Wordcount
        Dim dtmEndDate As Date = cProject.WordTargetEndDate
        Dim dtmStartDate As Date = cProject.WordTargetStartDate
        Dim intTarget As Integer = cProject.WordTarget
        Dim intStart As Integer = cProject.WordCountStart
        Dim intLoop As Integer
        Dim intCumulative As Integer
        Dim intToDo As Integer
        Dim intWordsPerDay As Single

        SJVars.clsShared.cSubs.BusyMouse()

        Dim Report As New Lorbeto.clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Daily Writing Target")

        Report.AddTitle()
        Report.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        Report.AddBR(2)
        Report.SetTableBorder(1)
        Report.OpenTable("cellpadding=5")
        Report.OpenRow()
        Report.AddCell("Date")
        Report.AddCell("Daily target")
        Report.AddCell("Cumulative Target")
        Report.AddCell("Written")
        Report.AddCell("Cumulative")
        Report.CloseRow()
        ' Once the start date has passed, the schedule starts today. It counts both ends, so the
        ' 1st to the 10th gives 10.
        If Now.Date > dtmStartDate Then
            intDaysLeft = (dtmEndDate - Now().Date).Days + 1
            dtmStartDate = Now.Date
        Else
            intDaysLeft = (dtmEndDate - dtmStartDate).Days + 1
        End If

        ' Words written since the starting count: 12000 now with 2000 at the start gives 10000.
        intToDo = intWords - intStart
        intTarget = intTarget
        intWordsPerDay = intToDo / (intTarget + 0.0001)
        ' The remaining words are spread evenly over the days. A target of 50000 with 10000 done
        ' over 20 days gives 40000 / 20 = 2000 a day. The quotient is rounded when stored in the
        ' Integer.
        intDailyTarget = (intTarget - intToDo) / intDaysLeft

        ' One row a day, the last on the end date.
        For intLoop = 0 To intDaysLeft - 1
            ' The same daily figure is added each row, so the last total is the daily target times
            ' the day count and can differ from the remainder by rounding. For example, 1000 words
            ' over 3 days gives 333 a day and 999 in all.
            intCumulative = intCumulative + intDailyTarget
            Report.OpenRow()
            ' Dates count up from dtmStartDate, which is today once the start date has passed.
            Report.AddCell(dtmStartDate.AddDays(intLoop).Date)
            Report.AddCell(intDailyTarget)
            Report.AddCell(intCumulative)
            Report.AddCell("")
            Report.AddCell("")
            Report.CloseRow()
        Next
        Report.CloseTable()
        Report.AddFooter(App.Title)
        Report.Show()
        RaiseEvent PrintProgress("Printing Complete")
        SJVars.clsShared.cSubs.NormalMouse()

        Exit Sub

L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

End Class
End Namespace
