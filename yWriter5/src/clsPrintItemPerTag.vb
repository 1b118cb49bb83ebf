Imports Lorbeto
Imports SJVars


Namespace yWriter5
Public Class clsPrintItemPerTag

	Event PrintProgress(ByVal ProgressString As String)

	''' <summary>
	''' Lists, under each picked tag, the titles of the items that pass that tag's filter. An item
	''' that matches several picked tags is listed under each of them.
	''' </summary>
	Public Sub PrintItemPerTag(ByVal cProject As yW5Lib.clsProject)

		Dim iScenesWithItem As Integer
		Dim cTmpItem As yW5Lib.clsItem

		On Error GoTo ErrHandler

		'Get a list of tags for items
		Dim colTags As Collection = cProject.ItemTags

		'See if there are any elements in the collection (user didn't add tags)
		If colTags.Count = 0 Then
			' Returns before the picker opens and before the busy cursor is set, so there is no
			' cursor to restore.
			clsShared.cLang.TransMsgBox("This report only works if you specify tags for one or more items.")
			Exit Sub
		End If

		'Pick tags to print
		Dim frmPick As New frmPickTags(colTags)
		frmPick.ShowDialog()

		'If there are no tags selected, exit
		If frmPick.colPickedTags.Count = 0 Then Exit Sub

		'Otherwise, print only picked tags
		colTags = frmPick.colPickedTags

		clsShared.cSubs.BusyMouse()

		'Create the report
		Dim cRpt As New clsReport(clsShared.cLog, clsShared.cSettings, "Items per Tag")
		cRpt.AddTitle()
		cRpt.AddCentered(cProject.Title & " by " & cProject.AuthorName)
		cRpt.AddBR(2)
		cRpt.SetTableBorder(1)
		cRpt.OpenTable("cellpadding=5")

		Dim sTag As String
		For Each sTag In colTags
			'For each tag, go through all items and find ones that have the tag

			'Reset counter
			iScenesWithItem = 0


			'Add a row for the tag
			cRpt.OpenRow()
			cRpt.AddCell(cRpt.Bold(sTag), "align=left")
			cRpt.CloseRow()

			'Go through list of items
			For Each cTmpItem In cProject.Items
				If cTmpItem.PassesTagFilter(sTag) Then
					iScenesWithItem += 1
					cRpt.OpenRow()
					cRpt.AddCell(cTmpItem.Title)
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
