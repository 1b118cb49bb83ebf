' Produces the location counterpart of the item list: a shown HTML report in which each project
' location gets a row with a details cell and an image cell. All output goes through a single
' clsReport in display order, and every opened table, row and cell is closed before the footer is
' added.
Imports Lorbeto
Imports SJVars


Namespace yWriter5
Public Class clsPrintLocationList

	Event PrintProgress(ByVal ProgressString As String)


	Public Sub PrintLocationList(ByVal cProject As yW5Lib.clsProject)

		' On an error the failure is logged and the next statement runs, so the report still
		' reaches Show.
		On Error GoTo ErrHandler

		clsShared.cSubs.BusyMouse()

		'Create the report
		Dim cRpt As New clsReport(clsShared.cLog, clsShared.cSettings, "Location List for " & cProject.Title)

		cRpt.AddTitle()
		cRpt.AddCentered(cProject.Title & " by " & cProject.AuthorName)
		cRpt.AddBR(2)
		cRpt.SetTableBorder(1)

		cRpt.OpenTable("cellpadding=5")
		cRpt.OpenRow()
		cRpt.AddCell("<b>Details</b>", cRpt.Class_Header)
		cRpt.AddCell("<b>Image</b>", cRpt.Class_Header)
		cRpt.CloseRow()

		Dim cTmpLoc As yW5Lib.clsLocation
		For Each cTmpLoc In cProject.Locations
			cRpt.OpenRow()
			cRpt.OpenCell()
			cRpt.AddText(cRpt.Bold(cTmpLoc.Title), True)
			' Either branch ends the title line, once through the AKA text and otherwise through
			' AddBR, so the Desc, Notes and Tags lines always start on their own lines.
			If cTmpLoc.AKA <> "" Then
				cRpt.AddText(" (AKA: " & cTmpLoc.AKA & ")<br />", True)
			Else
				cRpt.AddBR()
			End If
			cRpt.AddText("Desc: " & cTmpLoc.DescText & "<br />", True)
			cRpt.AddText("Notes: " & cTmpLoc.Notes & "<br />", True)
			cRpt.AddText("Tags: " & cTmpLoc.Tags & "<br />", True)

			cRpt.CloseCell()
			cRpt.OpenCell()
			cRpt.AddText("", True)
			cRpt.AddImage(cProject.ImagesFolder, cTmpLoc.ImageFile, False)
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
