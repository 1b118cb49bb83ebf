Option Strict On
Option Explicit On
Imports yW4Lib
Imports TalbeFen
Imports SJVars
Imports SJZip

Public Class clsImportYW4


	''' <summary>
	''' Copies every field, keeping the old ID and sort order. A failing assignment is logged and
	''' the rest are still copied.
	''' </summary>
	Private Sub TransferChar(ByRef YW4Char As clsYW4Character, ByRef cCh As clsCharacter)

		On Error GoTo ErrHandler

		cCh.AKA = YW4Char.AlternateNames
		cCh.Bio = YW4Char.Bio
		cCh.DescText = YW4Char.DescText
		cCh.FullName = YW4Char.FullName
		cCh.Goals = YW4Char.Goals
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
		cChapter.Type = ChapterTypes.ChapterNormal
		cChapter.Unused = YW4Chapter.Unused

		Dim lSceneIdx, lSceneId As Integer
		' Unlike the version 3 import, scenes are added in ascending index order, from 1 to
		' SceneCount, and each added ID is logged.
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

		cNote.DescText = YW4Note.DescText
		cNote.ID = YW4Note.ID
		cNote.SortOrder = YW4Note.SortOrder
		cNote.Tags = YW4Note.Tags
		cNote.Title = YW4Note.Title

	End Sub

End Class
