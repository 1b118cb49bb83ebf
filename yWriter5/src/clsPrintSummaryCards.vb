' Builds a printable report of scene summary cards for a project. After the chapter picker returns
' a range, PrintSummaryCards walks the scenes of each chosen chapter and places the cards two to a
' row in an outer table. It calls PrintCard for each card. Any runtime error is logged, and
' execution resumes at the next statement.
Option Strict On
Option Explicit On

Imports Lorbeto
Imports System.Reflection.MethodBase

Namespace yWriter5
	Public Class clsPrintSummaryCards
		Public Event PrintProgress(ByVal ProgressString As String)
		Private Const MaxTableWidth As Integer = 1000

		Public Sub PrintSummaryCards(ByVal cProject As yW5Lib.clsProject)
			On Error GoTo PrintSummaryCards_Error
            Dim cCh As yW5Lib.clsChapter
			Dim i As Short
			Dim sc As Integer, j As Integer, ScID As Integer

			If cProject.ChapterCount = 0 Then Exit Sub

            Dim frmF As New frmPickChapters(cProject)
			frmF.ShowDialog()
			If frmF.Cancelled Then
				frmF.Dispose()
				Exit Sub
			End If

            Dim Rep As New clsReport(cLog, cSettings, "Scene Cards for " & cProject.Title)
			cSubs.BusyMouse()
			' sc counts the cards in the row that is open: a row opens before the first card and
			' closes after the second, so five scenes give rows of two, two and one.
			sc = 0
			Rep.AddTitle()
			Rep.SetTableWidth(MaxTableWidth)
			Rep.OpenTable("cellspacing=10")
			For i = CShort(frmF.FirstFile) To CShort(frmF.LastFile)
				cCh = cProject.Chapters.ChapterByIndex(i)
				' Chapters and scenes flagged unused are skipped unless the dialog's WithUnused
				' option is set.
				If frmF.WithUnused Or (Not cCh.Unused) Then
					For j = 1 To cCh.SceneCount
						If (frmF.WithUnused Or cProject.SceneByChID(cCh.ID, j).Unused = False) Then
							ScID = cCh.SceneIDByIndex(j)
							sc = sc + 1
							If sc = 1 Then
								Rep.OpenRow("")
							End If
							' Math.Round(50.0, 2) is 50, so each card cell gets width=50% and two
							' cards fill a row.
							Rep.OpenCell("width=" & Math.Round(50.0, 2) & "%")
							PrintCard(cProject, Rep, ScID)
							Rep.CloseCell()
							If sc >= 2 Then
								sc = 0
								Rep.CloseRow()
							End If
						End If
					Next j
				End If
			Next i
			' An odd card count leaves the last row open with one card, so it is closed here
			' before the table.
			If sc = 1 Then
				Rep.CloseRow()
			End If
			Rep.CloseTable()
			Rep.AddFooter("yWriter 5")
			cSubs.NormalMouse()
			Rep.Show()
			RaiseEvent PrintProgress("Printing Complete")
			frmF.Dispose()
            Exit Sub

PrintSummaryCards_Error:
            cLog.AddAction(Err, GetCurrentMethod())
            Resume Next
        End Sub
		''' <summary>
		''' Writes one card as its own bordered table, 500 wide, nested in the current outer cell;
		''' an empty summary is shown as No summary found.
		''' </summary>
		Private Sub PrintCard(ByVal cProject As yW5Lib.clsProject, ByRef Report As clsReport, ByVal ScID As Integer)
            Dim sTitle, sSummary, sChaptTitle As String
			Dim WordsInScene As Integer

			'Get the variables for this scene
			WordsInScene = CInt(CStr(cProject.SceneByID(ScID).Wordcount))
			sTitle = cProject.SceneByID(ScID).Title.Trim
			sSummary = cProject.SceneByID(ScID).DescText.Trim
			sChaptTitle = cProject.ChapterByID(cProject.SceneByID(ScID).BelongsToChID).Title.Trim

			'Add padding for blank summaries
			If sSummary = "" Then sSummary = "No summary found"

			'Now add the text
			'===================================================
			Report.SetTableBorder(1)
			Report.SetTableWidth(500)
			Report.OpenTable("")
			Report.OpenRow("")
			Report.OpenCell("height=190 valign='top'")
			Report.AddText("<B>" & sTitle & "</B><BR>" & WordsInScene & " words<BR>", True)
			Report.AddText(sSummary, True)
			Report.CloseCell()
			Report.CloseRow()
			Report.CloseTable()

            Return
PrintCard_Error:
            cLog.AddAction(Err, GetCurrentMethod())
            Resume Next
        End Sub
	End Class
End Namespace
