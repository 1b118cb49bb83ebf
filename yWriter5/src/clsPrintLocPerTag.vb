Imports Lorbeto
Imports SJVars


Namespace yWriter5
Public Class clsPrintLocPerTag

	Event PrintProgress(ByVal ProgressString As String)

	''' <summary>
	''' Lists, under each picked tag, the titles of the locations that pass that tag's filter. A
	''' location that matches several picked tags appears under each of them.
	''' </summary>
	Public Sub PrintLocPerTag(ByVal cProject As yW5Lib.clsProject)

		Dim iPOVCount As Integer
		Dim cTmpLoc As yW5Lib.clsLocation

		Dim frmPick As frmPickTags

		On Error GoTo ErrHandler

		'Get a list of tags for location
		Dim colTags As Collection = cProject.LocationTags

		'See if there are any elements in the collection (user didn't add tags)
		If colTags.Count = 0 Then
			' Returns before the picker opens and before the busy cursor is set, so there is no
			' cursor to restore.
			clsShared.cLang.TransMsgBox("This report only works if you specify tags for one or more locations.")
			Exit Sub
		End If

		'Pick tags to print
		frmPick = New frmPickTags(colTags)
		frmPick.ShowDialog()

		'If there are no tags selected, exit
		If frmPick.colPickedTags.Count = 0 Then Exit Sub

		'Otherwise, print only picked tags
		colTags = frmPick.colPickedTags

		clsShared.cSubs.BusyMouse()

		'Create the report
		Dim cRpt As New clsReport(clsShared.cLog, clsShared.cSettings, "Locations per Tag")
		cRpt.AddTitle()
		cRpt.AddCentered(cProject.Title & " by " & cProject.AuthorName)
		cRpt.AddBR(2)
		cRpt.SetTableBorder(1)
		cRpt.OpenTable("cellpadding=5")

		Dim sTag As String
		For Each sTag In colTags
			'For each tag, go through all locations and find ones that have the tag

			'Reset counters
			iPOVCount = 0


			'Add a row for the tag
			cRpt.OpenRow()
			cRpt.AddCell(cRpt.Bold(sTag), "align=left")
			cRpt.CloseRow()

			'Go through list of locations
			For Each cTmpLoc In cProject.Locations
				If cTmpLoc.PassesTagFilter(sTag) Then
					iPOVCount += 1
					cRpt.OpenRow()
					cRpt.AddCell(cTmpLoc.Title)
					cRpt.CloseRow()
				End If
			Next

		Next

		cRpt.CloseTable()
		cRpt.AddFooter(App.Title)
		cRpt.Show()

		RaiseEvent PrintProgress("Printing Complete")
		clsShared.cSubs.NormalMouse()
		Exit Sub

ErrHandler:
		' The error is logged and execution resumes at the statement after the failing one.
		clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
		Resume Next

	End Sub

End Class
End Namespace
