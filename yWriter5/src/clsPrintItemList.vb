' Builds an HTML report listing every item in the project and shows it, with one table row per
' item holding a details cell and an image cell. Content is added to clsReport in the order it
' should appear: title, byline, a bordered two-column table, then the footer. Each OpenRow and
' OpenCell is closed before the next one starts.
Imports Lorbeto
Imports SJVars

Namespace yWriter5
Public Class clsPrintItemList

	Event PrintProgress(ByVal ProgressString As String)

	Public Sub PrintItemList(ByVal cProject As yW5Lib.clsProject)

		' Any runtime error is logged, and execution resumes at the following statement, so a
		' failing item skips that step instead of ending the report.
		On Error GoTo ErrHandler

		clsShared.cSubs.BusyMouse()

		'Create the report
		Dim cRpt As New clsReport(clsShared.cLog, clsShared.cSettings, "Item List for " & cProject.Title)

		cRpt.AddTitle()
		cRpt.AddCentered(cProject.Title & " by " & cProject.AuthorName)
		cRpt.AddBR(2)
		cRpt.SetTableBorder(1)

		cRpt.OpenTable("cellpadding=5")
		cRpt.OpenRow()
		cRpt.AddCell("<b>Details</b>", cRpt.Class_Header)
		cRpt.AddCell("<b>Image</b>", cRpt.Class_Header)
		cRpt.CloseRow()


		Dim cTmpItem As yW5Lib.clsItem
		For Each cTmpItem In cProject.Items
			cRpt.OpenRow()
			cRpt.OpenCell()
			cRpt.AddText(cRpt.Bold(cTmpItem.Title), True)
			' The AKA stays on the same line as the bold title, and its own break ends that line;
			' without an AKA a plain break is added so that Desc starts on a new line.
			If cTmpItem.AKA <> "" Then
				cRpt.AddText(" (AKA: " & cTmpItem.AKA & ")<br />", True)
			Else
				cRpt.AddBR()
			End If
			cRpt.AddText("Desc: " & cTmpItem.DescText & "<br />", True)
			cRpt.AddText("Notes: " & cTmpItem.Notes & "<br />", True)
			cRpt.AddText("Tags: " & cTmpItem.Tags & "<br />", True)

			cRpt.CloseCell()
			cRpt.OpenCell()
			cRpt.AddText("", True)
			cRpt.AddImage(cProject.ImagesFolder, cTmpItem.ImageFile, False)
			cRpt.CloseCell()

			cRpt.CloseRow()
		Next

		cRpt.CloseTable()
		cRpt.AddFooter(App.Title)
		cRpt.Show()

		RaiseEvent PrintProgress("Printing Complete")
		clsShared.cSubs.NormalMouse()
		Exit Sub

ErrHandler:
		clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())

		Resume Next

	End Sub

End Class
End Namespace
