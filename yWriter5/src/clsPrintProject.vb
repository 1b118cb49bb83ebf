' Lets the user pick chapters, filtered by tags, viewpoint and unused scenes, and prints them
' through clsPrintChapter. The IDs of the chosen chapters are queued on the chapter printer. While
' it runs, its progress messages are re-raised as this class's PrintProgress event.
Imports yWriter5
Imports SJVars


Namespace yWriter5
Public Class clsPrintProject

	Event PrintProgress(ByVal ProgressString As String)

	Public Sub PrintProject(ByVal cProject As yW5Lib.clsProject)

		If cProject.ChapterCount = 0 Then Exit Sub

		Dim colIDs As New Collection

		Dim frmPick As New frmPickChapters(cProject)
		frmPick.EnableTagFilter()
		frmPick.EnableVPFilter()
		frmPick.ShowDialog()
		If Not frmPick.Cancelled Then
			colIDs = frmPick.PickedIDs
			Dim intCount As Integer
			Dim cTmpChapter As yW5Lib.clsChapter
			Dim cTmpScene As yW5Lib.clsScene
			Dim bPicked As Boolean


			Dim cChap As New clsPrintChapter

			AddHandler cChap.PrintProgress, AddressOf Progress

			RaiseEvent PrintProgress("Printing project ...")

			Dim sTags As String

			sTags = frmPick.Tags
			cChap.ClearIDs()
			clsShared.cSubs.BusyMouse()

			Dim bWantSceneTextOnly As Boolean = AskIfSceneTextOnly()

			Dim iID As Integer
			For Each iID In colIDs
				cTmpChapter = cProject.ChapterByID(iID)
				' Without a tag filter, a picked chapter is queued without checking its scenes.
				If sTags = "" Then
					'No tag filter, print whole chapters
					cChap.AddID(cTmpChapter.ID)
				Else
					'A tag filter is specified, print only the qualifying scenes
					'Loop through each scene and see if it qualifies
					bPicked = False
					For intCount = 1 To cTmpChapter.SceneCount
						cTmpScene = cProject.SceneByID(cTmpChapter.SceneIDByIndex(intCount))
						' A scene qualifies if unused scenes are wanted or it is in use, if no
						' viewpoint is chosen or it matches, and if it passes the tag filter. The
						' first qualifying scene queues the chapter.
						If (frmPick.WithUnused = True Or cTmpScene.Unused = False) AndAlso (frmPick.VPID <= 0 Or frmPick.VPID = cTmpScene.ViewPointID) AndAlso (frmPick.Tags.Trim() = "" Or cTmpScene.PassesTagFilter(frmPick.Tags)) Then
							bPicked = True
							Exit For
						End If
					Next
					If bPicked = True Then cChap.AddID(cTmpChapter.ID)
				End If
			Next


			cChap.PrintChapters(cProject, bWantSceneTextOnly, frmPick.Tags, frmPick.VPID, frmPick.WithUnused)

			RemoveHandler cChap.PrintProgress, AddressOf Progress

		End If
		' The dialog is disposed whether or not the user cancelled.
		frmPick.Dispose()

	End Sub

	''' <summary>
	''' Passes each chapter-printing message on unchanged.
	''' </summary>
	Private Sub Progress(ByVal ProgressString As String)
		RaiseEvent PrintProgress(ProgressString)
	End Sub

End Class
End Namespace
