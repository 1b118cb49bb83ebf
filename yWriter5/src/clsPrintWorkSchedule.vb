' Builds and shows a "Work Schedule" report that spreads the project's unfinished scenes over the
' days before each stage's deadline. PrintWorkSchedule first counts used scenes by status and
' turns those counts into running totals. It then uses NumberDaysLeft to work out a per-day scene
' quota and remainder for stages 1 to 5. Next it walks the used scenes once per requested stage,
' listing those below that stage and adding a dated line from CreateStatusString whenever a day's
' quota is filled. PrintProgress is raised as each stage starts and again when the report is
' finished.
Imports System.Reflection

Namespace yWriter5
Public Class clsPrintWorkSchedule

    Public Event PrintProgress(ByVal ProgressString As String)

    ''' <summary>
    ''' OnlyThisStatus = 0 reports every stage from 2 up to the last status name; any other value
    ''' reports only the single stage OnlyThisStatus + 1.
    ''' </summary>
    Public Sub PrintWorkSchedule(ByVal cProject As yW5Lib.clsProject, Optional ByVal OnlyThisStatus As Integer = 0)

        ' Each error is logged and execution resumes at the next statement, so one failed lookup
        ' does not stop the report and NormalMouse is still reached.
        On Error GoTo ErrHandler

        Dim cReport As New Lorbeto.clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Work Schedule")

        Dim cChapt As yW5Lib.clsChapter
        Dim [cChar] As yW5Lib.clsCharacter

        Dim StartStatus As Integer
        Dim EndStatus As Integer
        Dim DaysLeft As Integer
        Dim i As Integer
        Dim ScNum As Integer = 0
        Dim DayCount As Integer = 0
        Dim UnusedSceneFound As Boolean
        Dim DescString As String = ""
        Dim WordstoComplete() As Integer
        Dim AmountPerDay() As Integer
        Dim LeftOver() As Integer
        Dim Carryover As Boolean
        Dim CurrentCalcDate As Date
        Dim ExtraTab As Boolean
        Dim CurrentDate As Date
        Dim StageDeadline As Date
        Dim PrintedCount As Integer
        Dim cScene As yW5Lib.clsScene

        If OnlyThisStatus = 0 Then
            ' Print all selected stati
            StartStatus = 2
            EndStatus = UBound(StatusNames)
        Else
            ' Print singular status
            StartStatus = OnlyThisStatus + 1
            EndStatus = OnlyThisStatus + 1
        End If

        SJVars.clsShared.cSubs.BusyMouse()
        cReport.AddTitle()
        cReport.AddBR(1)
        cReport.OpenTable("")
        cReport.OpenRow("")
        cReport.OpenCell("")
        Dim sCalcHeader As String = "Project work schedule. "

        ' From 10pm onward the schedule starts tomorrow, so no quota is given for a day that is
        ' nearly over.
        If Hour(Now()) >= 22 Then
            CurrentDate = Now.AddDays(1).Date
            sCalcHeader &= " (Starting date set to " & CurrentDate & " because it's after 10pm)"
        Else
            CurrentDate = Now.Date
            sCalcHeader &= " (Starting date " & CurrentDate & ")"
        End If

        cReport.AddCentered(sCalcHeader)
        ' This uses stage 5's deadline and, unlike NumberDaysLeft, does not count the end day
        ' itself.
        cReport.AddCentered("Days left until project completion date: " & CStr(cProject.DeadlineDate(5).Subtract(CurrentDate).Days))
        cReport.AddBR(1)

        ' Index k of these arrays is a target status; indexes 0 to 7 leave room for Status + 1 up
        ' to 7.
        ReDim WordstoComplete(7)
        ReDim AmountPerDay(7)
        ReDim LeftOver(7)

        'numbers of words to complete per sceneStatus
        For Each cChapt In cProject.AllChaptersUsedNoInfoType
            For i = 1 To cChapt.SceneCount
                cScene = cProject.SceneByID(cChapt.SceneIDByIndex(i))
                If Not cScene.Unused Then

                    ' Each scene is counted under the slot one above its own status, so after the
                    ' running sum, slot k holds the number of scenes whose status is below k.
                    ScNum = cScene.Status + 1
                    WordstoComplete(ScNum) = WordstoComplete(ScNum) + 1
                End If
            Next

        Next

        'Loop through and add up total words left to complete at each step.
        For ScNum = 2 To WordstoComplete.Length - 1
            ' Running sum: statuses 1, 1, 2 and 3 fill slots 2, 3 and 4 with 2, 1 and 1, which
            ' become 2, 3 and 4.
            WordstoComplete(ScNum) = WordstoComplete(ScNum) + WordstoComplete(ScNum - 1)
        Next

        sCalcHeader = "To complete at each level: "
        'Now work out how much needs doing to each status to meet deadline
        For ScNum = 1 To 5

            ' Example: 10 scenes and 4 days give 2 per day with 2 left over; those 2 extra scenes
            ' are spread over the first days during printing.
            DaysLeft = NumberDaysLeft(cProject, ScNum, CurrentDate)

            LeftOver(ScNum) = 0

            If WordstoComplete(ScNum) > 0 Then
                If DaysLeft > 0 Then
                    AmountPerDay(ScNum) = WordstoComplete(ScNum) \ DaysLeft
                    If WordstoComplete(ScNum) Mod DaysLeft > 0 Then
                        LeftOver(ScNum) = WordstoComplete(ScNum) - (DaysLeft * AmountPerDay(ScNum))
                    End If
                Else
                    ' With no days left, the whole count falls due in one day.
                    AmountPerDay(ScNum) = WordstoComplete(ScNum)
                End If

                ' When there are fewer scenes than days, the quota becomes one scene a day and
                ' there is no remainder.
                If AmountPerDay(ScNum) = 0 Then
                    AmountPerDay(ScNum) = 1
                    LeftOver(ScNum) = 0
                End If
            Else
                AmountPerDay(ScNum) = 0
            End If

            'Trap for the first step where we don't print number to complete
            If ScNum > 1 Then

                sCalcHeader = sCalcHeader & "  " & cReport.FontColour(SJVars.clsShared.cLang.GetTranslation(StatusNames(ScNum)), StatusColours(ScNum)) & " (" & WordstoComplete(ScNum) & ") "

            End If

        Next 'abatement step

        cReport.AddCentered(Trim(sCalcHeader))
        cReport.AddBR(1)

        i = 0

        ' This inner table is closed first at the end, before the outer cell, row and table opened
        ' above.
        cReport.OpenTable("")

        'Loop through each status to output stats
        For ScNum = StartStatus To EndStatus

            RaiseEvent PrintProgress(SJVars.clsShared.cLang.GetTranslation("Printing") & " " & SJVars.clsShared.cLang.GetTranslation(StatusNames(ScNum)))

            UnusedSceneFound = False
            ' These per-stage counters must be reset, or one stage's partial day would run into
            ' the next stage.
            DayCount = 0
            PrintedCount = 0
            Carryover = False

            'is the step's start day greater than the start date
            'which was selected
            If cProject.DeadlineStartDate(ScNum) < CurrentDate Then
                ' A stage that started before the schedule start date is scheduled from the start
                ' date instead.
                CurrentCalcDate = CurrentDate
            Else
                CurrentCalcDate = cProject.DeadlineStartDate(ScNum)
            End If

            ' StageDeadline holds this stage's deadline unless that deadline is past. The next
            ' stage's date checks still compare against the starting date.
            If cProject.DeadlineDate(ScNum) < CurrentDate Then
                'abatement step is outside our window, just set the stage deadline to
                'the current date which was selected
                StageDeadline = CurrentDate
            Else
                StageDeadline = cProject.DeadlineDate(ScNum)
            End If

            'loop through all used scenes and output details of those
            'which haven't reached this status yet.

            For Each cChapt In cProject.AllChaptersUsedNoInfoType

                For i = 1 To cChapt.SceneCount
                    cScene = cProject.SceneByID(cChapt.SceneIDByIndex(i))
                    [cChar] = cProject.CharByID(cScene.ViewPointID)
                    If cScene.Unused = False Then
                        'Build status print
                        If cScene.Status <= ScNum - 1 Then

                            ' DayCount totals the word counts of the scenes in the current day's
                            ' group, not the scene count.
                            DayCount += cScene.Wordcount


                            If Not UnusedSceneFound Then
                                'We've found a sceneStatus which needs printing
                                'start printing the start of the report
                                cReport.OpenRow("")
                                cReport.AddCell(cReport.Center(cReport.H2("You need to turn the following scenes into '" & cReport.FontColour(StatusNames(ScNum), StatusColours(ScNum)) & "' by " & StageDeadline)), "colspan=2")
                                cReport.CloseRow()
                                UnusedSceneFound = True
                            End If

                            cReport.OpenRow("")
                            cReport.AddCell(cChapt.Title & "." & Format(i, ""), "")
                            cReport.AddCell(cScene.Title & " (" & cScene.Wordcount & "w, " & [cChar].Title & ", <b>" & cReport.FontColour(SJVars.clsShared.cLang.GetTranslation(StatusNames(cScene.Status)), StatusColours(cScene.Status)) & "</b>)", "")
                            cReport.CloseRow()

                            ' The remaining count for this stage drops by one for each scene
                            ' listed, so it reaches zero exactly on the last matching scene.
                            WordstoComplete(ScNum) = WordstoComplete(ScNum) - 1
                            PrintedCount += 1


                            If WordstoComplete(ScNum) > 0 Then

                                If PrintedCount >= AmountPerDay(ScNum) Then
                                    'need to print out new date
                                    If LeftOver(ScNum) > 0 And Not Carryover Then
                                        ' A remainder makes one day take one extra scene: with a
                                        ' quota of 2 and a remainder of 2, ten scenes fall as 3,
                                        ' 3, 2 and 2 across four days.
                                        Carryover = True
                                        LeftOver(ScNum) = LeftOver(ScNum) - 1
                                    Else

                                        Carryover = False
                                        PrintedCount = 0
                                        DescString = CreateStatusString(CurrentCalcDate.Date, DayCount)
                                        cReport.OpenRow("")
                                        cReport.AddCell(DescString, "colspan=2, align='center'")
                                        cReport.CloseRow()
                                        ExtraTab = False
                                        CurrentCalcDate = CurrentCalcDate.Date.AddDays(1)
                                        DayCount = 0
                                    End If
                                Else
                                    Carryover = False
                                End If

                            Else
                                ' This leaves only the scene loop of the current chapter; later
                                ' chapters hold no more scenes below this stage.
                                Exit For
                            End If

                        End If

                    End If
                Next

            Next

            'have printed off report but number of words may only be half full so need to print them with current number of words
            If ScNum > 0 And UnusedSceneFound And Not ExtraTab Then
                ' The last day's group is never closed inside the loop, so its date line and word
                ' total are written here.
                DescString = CreateStatusString(CurrentCalcDate, DayCount)
                cReport.OpenRow("")
                cReport.AddCell(DescString, "colspan=2, align='center'")
                cReport.CloseRow()
                cReport.AddBR(1)
            End If

        Next

        cReport.CloseTable()
        cReport.CloseCell()
        cReport.CloseRow()
        cReport.CloseTable()
        cReport.AddFooter(Lorbeto.App.Title)
        cReport.Show()

        RaiseEvent PrintProgress("Printing Complete")

        SJVars.clsShared.cSubs.NormalMouse()
        Exit Sub

ErrHandler:

        SJVars.clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        ' Resume Next continues with the statement after the one that failed.
        Resume Next

    End Sub

    Private Function CreateStatusString(ByVal PrintDate As Date, ByVal WordCount As Integer) As String

        Try
            ' "ddd" adds the short weekday name in front of the date.
            CreateStatusString = "--- <font color=red>Complete by " & Format(PrintDate, "ddd") & " " & PrintDate.Date & "</font>" & New String("-"c, 30) & "(Current total " & WordCount & " words)" & New String("-"c, 10)
        Catch ex As Exception
            CreateStatusString = "--- <font color=red>Complete by ERROR CALCULATING DATE</font>"
        End Try

    End Function

    ''' <summary>
    ''' Returns how many days a stage has, counting both the start day and the deadline day. A start
    ''' before StartDate is moved up to StartDate, and the result is 0 if the deadline has passed or
    ''' an error occurs.
    ''' </summary>
    Private Function NumberDaysLeft(ByVal cProject As yW5Lib.clsProject, ByVal Index As Integer, ByVal StartDate As Date) As Integer

        Dim CurrentStartDate As Date

        NumberDaysLeft = 0

        Try

            CurrentStartDate = cProject.DeadlineStartDate(Index)
            'is the step's start date before the start of the date range so we use range start date instead
            If CDate(CurrentStartDate) < StartDate Then CurrentStartDate = StartDate

            ' Example: a start on Monday and a deadline on Wednesday give 2 + 1 = 3 days; a
            ' deadline one day before the start gives 0.
            NumberDaysLeft = cProject.DeadlineDate(Index).Subtract(CurrentStartDate).Days + 1
            If NumberDaysLeft < 0 Then NumberDaysLeft = 0

        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Function


End Class
End Namespace
