Option Strict On
Option Explicit On
Imports yW3Lib
Imports TalbeFen
Imports SJVars
Imports SJZip

Public Class clsImportYW3


	''' <summary>
	''' Copies every field onto an existing character, keeping the old ID and sort order rather than
	''' assigning new ones.
	''' </summary>
	Private Sub TransferChar(ByRef YW3Char As clsYW3Character, ByRef cCh As clsCharacter)

		' A failing assignment is logged and skipped, and the remaining fields are still copied.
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

	''' <summary>
	''' There is no error handler here, so an exception reaches the caller.
	''' </summary>
	Private Sub TransferChapter(ByRef YW3Chapter As clsYW3Chapter, ByRef cChapter As clsChapter)

		cChapter.DescText = YW3Chapter.DescText
		cChapter.ID = YW3Chapter.ID
		cChapter.SortOrder = YW3Chapter.SortOrder
		cChapter.Tags = YW3Chapter.Tags
		cChapter.Title = YW3Chapter.Title
		' The type is always set to normal and is not read from the old chapter.
		cChapter.Type = ChapterTypes.ChapterNormal
		cChapter.Unused = YW3Chapter.Unused

		Dim lSceneLoop As Integer
		' Scene indexes are 1-based and read from SceneCount down to 1, so AddSceneID gets them in
		' reverse index order. With zero scenes nothing is added.
		For lSceneLoop = YW3Chapter.SceneCount To 1 Step -1
			cChapter.AddSceneID(YW3Chapter.SceneIDByIndex(lSceneLoop))
		Next lSceneLoop

	End Sub

End Class
