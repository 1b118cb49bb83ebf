' Prints project notes as a two-column Title and Description table. PrintNoteList gathers the ID
' of every note and passes the IDs to PrintNotes. PrintNotes can also be called directly with any
' subset of IDs, and its rows follow the order of that collection.
Imports Lorbeto
Imports SJVars


Namespace yWriter5
Public Class clsPrintNotes


	Event PrintProgress(ByVal ProgressString As String)

	Public Sub PrintNoteList(ByVal cProject As yW5Lib.clsProject)
		Dim cTmpNote As yW5Lib.clsNote
		Dim cIDs As New Collection

		'Assemble a collection of all the note IDs in the project
		For Each cTmpNote In cProject.Notes
			cIDs.Add(cTmpNote.ID)
		Next


		PrintNotes(cProject, cIDs)
	End Sub

	Public Sub PrintNotes(ByVal cProject As yW5Lib.clsProject, ByVal NoteIDs As Collection)

		' Errors are logged, and execution continues with the next statement.
		On Error GoTo ErrHandler

		clsShared.cSubs.BusyMouse()

		'Create the report
		Dim cRpt As New clsReport(clsShared.cLog, clsShared.cSettings, "Project Notes")

		cRpt.AddTitle()
		cRpt.AddCentered(cProject.Title & " by " & cProject.AuthorName)
		cRpt.AddBR(2)
		cRpt.SetTableBorder(1)

		cRpt.OpenTable("cellpadding=5")
		cRpt.OpenRow()
		cRpt.AddCell("<b>Title</b>", cRpt.Class_Header)
		cRpt.AddCell("<b>Description</b>", cRpt.Class_Header)
		cRpt.CloseRow()

		Dim iNoteID As Integer
		Dim cNote As yW5Lib.clsNote
		For Each iNoteID In NoteIDs

			' If an ID no longer matches a note, that ID is skipped rather than producing an empty
			' row.
			cNote = cProject.NoteByID(iNoteID)

			If Not cNote Is Nothing Then
				cRpt.OpenRow()

				cRpt.AddCell(cNote.Title)
				cRpt.AddCell(cNote.DescText)

				cRpt.CloseRow()
			End If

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
