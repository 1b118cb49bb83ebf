Option Strict On
Option Explicit On
Imports yW4Lib
Imports TalbeFen
Imports SJVars
Imports SJZip

''' <summary>
''' Unlike the yWriter 2 importer, this class fills cProject and sets its path but leaves saving to
''' the caller.
''' </summary>
Public Class clsImportYW4

	''' <summary>
	''' Reads a yWriter 4 project and moves its chapters, scenes with their text, characters, locations,
	''' items and notes into cProject, which will save beside the old file as a .yw5.
	''' </summary>
	Public Function ImportYW4(ByRef cProject As clsProject, ByVal ProjectFilename As String) As Boolean

		Dim YW4 As New clsYW4Project
		' A failed read returns False before cProject is cleared, so the caller's project stays as
		' it was.
		If Not YW4.ImportYW4(ProjectFilename) Then Return False

		cProject.Clear()
		cProject.Title = YW4.Title
		cProject.AuthorName = YW4.AuthorName
		cProject.DescText = YW4.DescText
		cProject.AuthorBio = YW4.AuthorBio
		cProject.WordTarget = YW4.WordTarget
		cProject.WordCountStart = YW4.WordCountStart
		cProject.WordTargetStartDate = YW4.WordTargetStartDate
		cProject.WordTargetEndDate = YW4.WordTargetEndDate
		' These chapter IDs stay valid because TransferChapter keeps each chapter's old ID.
		cProject.EndBeginningChID = YW4.EndBeginningChID
		cProject.EndMiddleChID = YW4.EndMiddleChID
		For i As Integer = 1 To MAX_FIELD_COUNT
			' An empty field title keeps whatever title cProject has after Clear.
			If YW4.FieldTitle(i) <> "" Then cProject.FieldTitle(i) = YW4.FieldTitle(i)
		Next

		' Characters, locations and items come first and keep their old IDs, so the IDs that
		' scenes refer to below already exist in the project.
		For i As Integer = 1 To YW4.CharCount
			Dim cCh As New clsCharacter
			TransferChar(YW4.CharByIndex(i), cCh)
			cProject.AddChar(cCh)
		Next
		For i As Integer = 1 To YW4.LocationCount
			Dim cLoc As New clsLocation
			TransferLocation(YW4.LocationByIndex(i), cLoc)
			cProject.AddLocation(cLoc)
		Next
		For i As Integer = 1 To YW4.ItemCount
			Dim cItem As New clsItem
			TransferItem(YW4.ItemByIndex(i), cItem)
			cProject.AddItem(cItem)
		Next
		' Each chapter receives its list of scene IDs before any scene exists; the scenes are
		' added in the next loop.
		For i As Integer = 1 To YW4.ChapterCount
			Dim cChapter As New clsChapter
			TransferChapter(YW4.ChapterByIndex(i), cChapter)
			cProject.AddChapter(cChapter)
		Next
		For i As Integer = 1 To YW4.SceneCount
			Dim YW4Scene As clsYW4Scene = YW4.SceneByIndex(i)
			Dim cScene As New clsScene
			' The scene keeps its old ID, so it still matches the ID lists built in
			' TransferChapter and its own BelongsToChID.
			cScene.ID = YW4Scene.ID
			cScene.Title = YW4Scene.Title
			cScene.DescText = YW4Scene.DescText
			cScene.Notes = YW4Scene.Notes
			cScene.Tags = YW4Scene.Tags
			cScene.ImageFile = YW4Scene.ImageFile
			cScene.Unused = YW4Scene.Unused
			cScene.ReactionScene = YW4Scene.ReactionScene
			cScene.SubPlot = YW4Scene.SubPlot
			cScene.Minute_Renamed = YW4Scene.Minute_Renamed
			cScene.Hour_Renamed = YW4Scene.Hour_Renamed
			cScene.Day_Renamed = YW4Scene.Day_Renamed
			cScene.LastsMinutes = YW4Scene.LastsMinutes
			cScene.LastsHours = YW4Scene.LastsHours
			cScene.LastsDays = YW4Scene.LastsDays
			cScene.Outcome = YW4Scene.Outcome
			cScene.Conflict = YW4Scene.Conflict
			cScene.Goal = YW4Scene.Goal
			For f As Integer = 1 To MAX_FIELD_COUNT
				cScene.Field(f) = YW4Scene.Field(f)
			Next
			cScene.Status = YW4Scene.Status
			cScene.BelongsToChID = YW4Scene.BelongsToChID
			' Links are added by ID only and are not checked against the project's lists here.
			For n As Integer = 1 To YW4Scene.CharCount
				cScene.AddCharByID(YW4Scene.CharIDByIndex(n))
			Next
			For n As Integer = 1 To YW4Scene.LocationCount
				cScene.AddLocationByID(YW4Scene.LocationIDByIndex(n))
			Next
			For n As Integer = 1 To YW4Scene.ItemCount
				cScene.AddItemByID(YW4Scene.ItemIDByIndex(n))
			Next
			cScene.TextRTF = YW4Scene.TextRTF
			' Scenes go straight into cProject.Scenes; chapter membership comes only from the
			' copied ID lists and BelongsToChID, not from AddSceneToProjectAndChapter.
			cProject.Scenes.AddScene(cScene)
		Next

		' Notes are added last and walked with For Each rather than by index.
		For Each YW4Note As clsYW4Note In YW4.Notes
			Dim cNote As New clsNote
			TransferNote(YW4Note, cNote)
			cProject.AddNote(cNote)
		Next

		' The path is set, but nothing is saved; True is returned even when a Transfer method
		' logged an error.
		cProject.FileWithPath = cFile.FileWithoutExt(ProjectFilename) & ".yw5"
		Return True

	End Function


	''' <summary>
	''' Copies every field, keeping the old ID and sort order. A failing assignment is logged and
	''' the rest are still copied.
	''' </summary>
	Private Sub TransferChar(ByRef YW4Char As clsYW4Character, ByRef cCh As clsCharacter)

		' A failing assignment is logged, and Resume Next goes on to the next field, so the
		' character is still added with whatever fields were copied.
		On Error GoTo ErrHandler

		cCh.AKA = YW4Char.AlternateNames
		cCh.Bio = YW4Char.Bio
		cCh.DescText = YW4Char.DescText
		cCh.FullName = YW4Char.FullName
		cCh.Goals = YW4Char.Goals
		' The old ID is kept so that scene links made by ID still point to this character.
		cCh.ID = YW4Char.ID
		cCh.ImageFile = YW4Char.ImageFile
		cCh.Major = YW4Char.Major
		cCh.Notes = YW4Char.Notes
		cCh.SortOrder = YW4Char.SortOrder
		cCh.Tags = YW4Char.Tags
		cCh.Title = YW4Char.Title
		cCh.Unused = YW4Char.Unused

		Exit Sub

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	''' <summary>
	''' Follows the same pattern as TransferChar: every field is copied, the old ID and sort order
	''' are kept, and each failure is logged and skipped.
	''' </summary>
	Private Sub TransferItem(ByRef YW4Item As clsYW4Item, ByRef cItem As clsItem)

		On Error GoTo ErrHandler

		cItem.DescText = YW4Item.DescText
		cItem.ID = YW4Item.ID
		cItem.ImageFile = YW4Item.ImageFile
		cItem.SortOrder = YW4Item.SortOrder
		cItem.Tags = YW4Item.Tags
		cItem.Title = YW4Item.Title
		cItem.Unused = YW4Item.Unused

		Exit Sub

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	''' <summary>
	''' Follows the same pattern as TransferChar, keeping the old ID so that scenes linked by ID
	''' find this location.
	''' </summary>
	Private Sub TransferLocation(ByRef YW4Location As clsYW4Location, ByRef cLocation As clsLocation)

		On Error GoTo ErrHandler

		cLocation.DescText = YW4Location.DescText
		cLocation.ID = YW4Location.ID
		cLocation.ImageFile = YW4Location.ImageFile
		cLocation.SortOrder = YW4Location.SortOrder
		cLocation.Tags = YW4Location.Tags
		cLocation.Title = YW4Location.Title
		cLocation.Unused = YW4Location.Unused

		Exit Sub

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	''' <summary>
	''' There is no error handler here, so an exception reaches the caller.
	''' </summary>
	Private Sub TransferChapter(ByRef YW4Chapter As clsYW4Chapter, ByRef cChapter As clsChapter)

		cChapter.DescText = YW4Chapter.DescText
		cChapter.ID = YW4Chapter.ID
		cChapter.SortOrder = YW4Chapter.SortOrder
		cChapter.Tags = YW4Chapter.Tags
		cChapter.Title = YW4Chapter.Title
		' The type is always set to normal and is not read from the old chapter.
		cChapter.Type = ChapterTypes.ChapterNormal
		cChapter.Unused = YW4Chapter.Unused

		Dim lSceneIdx, lSceneId As Integer
		' Scenes are added in ascending index order, from 1 to SceneCount, and each added ID is logged.
		For lSceneIdx = 1 To YW4Chapter.SceneCount
			lSceneId = YW4Chapter.SceneIDByIndex(lSceneIdx)
			cChapter.AddSceneID(lSceneId)
			cLog.AddAction("Added scene ID " & lSceneId & " to chapter ID " & YW4Chapter.ID)
		Next lSceneIdx

		' Reads the new chapter's scene IDs back through its default indexer, 1-based, to log the
		' order that resulted.
		For lSceneIdx = 1 To cChapter.SceneCount
			cLog.AddAction("In new chapter, scene #" & lSceneIdx & "'s ID is " & cChapter(lSceneIdx))
		Next lSceneIdx

	End Sub

	''' <summary>
	''' Only description, ID, sort order, tags and title are copied. Exceptions reach the caller.
	''' </summary>
	Private Sub TransferNote(ByRef YW4Note As clsYW4Note, ByRef cNote As clsNote)

		' Only these five fields are copied, and the note keeps its old ID.
		cNote.DescText = YW4Note.DescText
		cNote.ID = YW4Note.ID
		cNote.SortOrder = YW4Note.SortOrder
		cNote.Tags = YW4Note.Tags
		cNote.Title = YW4Note.Title

	End Sub

End Class
