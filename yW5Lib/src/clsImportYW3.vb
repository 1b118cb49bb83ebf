' Converts a yWriter 3 project into a clsProject by loading it through clsYW3Project and copying
' every record field by field. Project settings are copied first, then characters, locations,
' items and chapters, and scenes last. Chapters list their scenes by ID, and scenes hold their
' chapter and their character, location and item links by ID. Each transfer keeps the original ID,
' so those links still point at the copied records. The character, item and location copies log a
' failing property and carry on, while chapter and scene copying have no handler of their own.
Option Strict On
Option Explicit On
Imports yW3Lib
Imports TalbeFen
Imports SJVars
Imports SJZip

Public Class clsImportYW3

	''' <summary>
	''' Reads a yWriter 3 project and moves its chapters, scenes with their text, characters, locations
	''' and items into cProject, which will save beside the old file as a .yw5.
	''' </summary>
	Public Function ImportYW3(ByRef cProject As clsProject, ByVal ProjectFilename As String) As Boolean

		Dim YW3 As New clsYW3Project
		' The yW3 file is read before cProject.Clear, so a load failure returns False with the
		' target project unchanged.
		If Not YW3.ImportYW3(ProjectFilename) Then Return False

		cProject.Clear()
		cProject.Title = YW3.Title
		cProject.AuthorName = YW3.AuthorName
		cProject.DescText = YW3.DescText
		cProject.AuthorBio = YW3.AuthorBio
		cProject.WordTarget = YW3.WordTarget
		cProject.WordCountStart = YW3.WordCountStart
		cProject.WordTargetStartDate = YW3.WordTargetStartDate
		cProject.WordTargetEndDate = YW3.WordTargetEndDate
		cProject.EndBeginningChID = YW3.EndBeginningChID
		cProject.EndMiddleChID = YW3.EndMiddleChID
		For i As Integer = 1 To MAX_FIELD_COUNT
			' Blank yW3 field titles are skipped, leaving whatever the cleared project holds for
			' that slot.
			If YW3.FieldTitle(i) <> "" Then cProject.FieldTitle(i) = YW3.FieldTitle(i)
		Next

		For i As Integer = 1 To YW3.CharCount
			Dim cCh As New clsCharacter
			TransferChar(YW3.CharByIndex(i), cCh)
			cProject.AddChar(cCh)
		Next
		For i As Integer = 1 To YW3.LocationCount
			Dim cLoc As New clsLocation
			TransferLocation(YW3.LocationByIndex(i), cLoc)
			cProject.AddLocation(cLoc)
		Next
		For i As Integer = 1 To YW3.ItemCount
			Dim cItem As New clsItem
			TransferItem(YW3.ItemByIndex(i), cItem)
			cProject.AddItem(cItem)
		Next
		For i As Integer = 1 To YW3.ChapterCount
			Dim cChapter As New clsChapter
			TransferChapter(YW3.ChapterByIndex(i), cChapter)
			cProject.AddChapter(cChapter)
		Next
		For i As Integer = 1 To YW3.SceneCount
			Dim YW3Scene As clsYW3Scene = YW3.SceneByIndex(i)
			Dim cScene As New clsScene
			cScene.ID = YW3Scene.ID
			cScene.Title = YW3Scene.Title
			cScene.DescText = YW3Scene.DescText
			cScene.Notes = YW3Scene.Notes
			cScene.Tags = YW3Scene.Tags
			cScene.ImageFile = YW3Scene.ImageFile
			cScene.Unused = YW3Scene.Unused
			cScene.ReactionScene = YW3Scene.ReactionScene
			cScene.SubPlot = YW3Scene.SubPlot
			cScene.Minute_Renamed = YW3Scene.Minute_Renamed
			cScene.Hour_Renamed = YW3Scene.Hour_Renamed
			cScene.Day_Renamed = YW3Scene.Day_Renamed
			cScene.LastsMinutes = YW3Scene.LastsMinutes
			cScene.LastsHours = YW3Scene.LastsHours
			cScene.LastsDays = YW3Scene.LastsDays
			cScene.Outcome = YW3Scene.Outcome
			cScene.Conflict = YW3Scene.Conflict
			cScene.Goal = YW3Scene.Goal
			For f As Integer = 1 To MAX_FIELD_COUNT
				' Every slot from 1 to MAX_FIELD_COUNT is copied, empty values included, unlike
				' the project field titles above.
				cScene.Field(f) = YW3Scene.Field(f)
			Next
			cScene.Status = YW3Scene.Status
			cScene.BelongsToChID = YW3Scene.BelongsToChID
			For n As Integer = 1 To YW3Scene.CharCount
				cScene.AddCharByID(YW3Scene.CharIDByIndex(n))
			Next
			For n As Integer = 1 To YW3Scene.LocationCount
				cScene.AddLocationByID(YW3Scene.LocationIDByIndex(n))
			Next
			For n As Integer = 1 To YW3Scene.ItemCount
				cScene.AddItemByID(YW3Scene.ItemIDByIndex(n))
			Next
			cScene.TextRTF = YW3Scene.TextRTF
			cProject.Scenes.AddScene(cScene)
		Next

		' The new path is what cFile.FileWithoutExt returns for the yW3 path with ".yw5" appended,
		' so saving does not overwrite the file that was read.
		cProject.FileWithPath = cFile.FileWithoutExt(ProjectFilename) & ".yw5"
		Return True

	End Function


	Private Sub TransferChar(ByRef YW3Char As clsYW3Character, ByRef cCh As clsCharacter)

		' A property that fails to copy is logged, and Resume Next moves on to the next
		' assignment, so the character is still added with the fields that did copy.
		On Error GoTo ErrHandler

		cCh.AKA = YW3Char.AlternateNames
		cCh.Bio = YW3Char.Bio
		cCh.DescText = YW3Char.DescText
		cCh.FullName = YW3Char.FullName
		cCh.Goals = YW3Char.Goals
		cCh.ID = YW3Char.ID
		cCh.ImageFile = YW3Char.ImageFile
		cCh.Major = YW3Char.Major
		cCh.Notes = YW3Char.Notes
		cCh.SortOrder = YW3Char.SortOrder
		cCh.Tags = YW3Char.Tags
		cCh.Title = YW3Char.Title
		cCh.Unused = YW3Char.Unused

		Exit Sub

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	Private Sub TransferItem(ByRef YW3Item As clsYW3Item, ByRef cItem As clsItem)

		' This uses the same handling as TransferChar: each failed assignment is logged and
		' skipped.
		On Error GoTo ErrHandler

		cItem.DescText = YW3Item.DescText
		cItem.ID = YW3Item.ID
		cItem.ImageFile = YW3Item.ImageFile
		cItem.SortOrder = YW3Item.SortOrder
		cItem.Tags = YW3Item.Tags
		cItem.Title = YW3Item.Title
		cItem.Unused = YW3Item.Unused

		Exit Sub

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	Private Sub TransferLocation(ByRef YW3Location As clsYW3Location, ByRef cLocation As clsLocation)

		' This uses the same handling as TransferChar: each failed assignment is logged and
		' skipped.
		On Error GoTo ErrHandler

		cLocation.DescText = YW3Location.DescText
		cLocation.ID = YW3Location.ID
		cLocation.ImageFile = YW3Location.ImageFile
		cLocation.SortOrder = YW3Location.SortOrder
		cLocation.Tags = YW3Location.Tags
		cLocation.Title = YW3Location.Title
		cLocation.Unused = YW3Location.Unused

		Exit Sub

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Sub

	Private Sub TransferChapter(ByRef YW3Chapter As clsYW3Chapter, ByRef cChapter As clsChapter)

		' There is no error handler here, so a failing copy raises out through ImportYW3, which
		' has none either, to its caller.
		cChapter.DescText = YW3Chapter.DescText
		cChapter.ID = YW3Chapter.ID
		cChapter.SortOrder = YW3Chapter.SortOrder
		cChapter.Tags = YW3Chapter.Tags
		cChapter.Title = YW3Chapter.Title
		' Every imported chapter gets the normal chapter type, since nothing is read from the yW3
		' chapter for it.
		cChapter.Type = ChapterTypes.ChapterNormal
		cChapter.Unused = YW3Chapter.Unused

		Dim lSceneLoop As Integer
		' Scene indexes are 1-based and added in order, so the chapter keeps its scene order.
		For lSceneLoop = 1 To YW3Chapter.SceneCount
			cChapter.AddSceneID(YW3Chapter.SceneIDByIndex(lSceneLoop))
		Next lSceneLoop

	End Sub

End Class
