Option Strict On
Option Explicit On
Imports yW2Lib
Imports SJVars

''' <summary>
''' Imports a yWriter 2 project (asking for the file when none is given) and saves it as a .yw5
''' beside the old file.
''' </summary>
Public Class clsImportYW2

	''' <summary>
	''' An empty filename opens a file picker in the user's documents folder; if the user cancels,
	''' the function returns False and cProject is left untouched.
	''' </summary>
	Public Function ImportYW2(ByRef cProject As clsProject, ByVal ProjectFilename As String) As Boolean

		If ProjectFilename = "" Then
			ProjectFilename = clsShared.cFileSel.GetFile(clsShared.cSpecialFolders.MyDocsFolder, "Project.yw2", "Select the YW2 project you want to import", "*.yw2")
			If ProjectFilename = "" Then Return False
		End If

		Dim YW2 As New clsYW2Project(clsShared.cLog)
		YW2.LoadProject(ProjectFilename)
		' A project with no chapters counts as a failed load, and the function returns here before
		' cProject is cleared, so the caller's project stays as it was.
		If YW2.ChapterCount = 0 Then Return False

		cProject.Clear()
		cProject.Title = YW2.ProjectTitle
		cProject.AuthorName = YW2.AuthorName
		cProject.WordTarget = YW2.WordTarget
		cProject.WordCountStart = YW2.WordCountStart
		cProject.WordTargetStartDate = YW2.WordTargetStartDate
		cProject.WordTargetEndDate = YW2.WordTargetEndDate
		' The four yWriter 2 field titles sit at indexes 0 to 3, so f - 1 must stay inside that
		' range; an empty title keeps whatever title cProject has after Clear.
		Dim FieldTitles() As String = {YW2.Field1Title, YW2.Field2Title, YW2.Field3Title, YW2.Field4Title}
		For f As Integer = 1 To MAX_FIELD_COUNT
			If FieldTitles(f - 1) <> "" Then cProject.FieldTitle(f) = FieldTitles(f - 1)
		Next

		' Characters are known by name in yWriter 2; scenes find them through this map.
		Dim CharIDs As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
		For a As Integer = 1 To YW2.ActorCount
			Dim Actor As clsYW2Actor = YW2.Actor(a)
			' Empty names are skipped, and the map ignores case, so a repeated name keeps only the
			' first actor; later actors with that name are dropped.
			If Actor.ActorName <> "" AndAlso Not CharIDs.ContainsKey(Actor.ActorName) Then
				Dim oChar As New clsCharacter
				oChar.Title = Actor.ActorName
				oChar.FullName = Actor.FullName
				oChar.Bio = Actor.Bio
				oChar.Goals = Actor.Goals
				oChar.AKA = Actor.AlternateNames
				cProject.AddChar(oChar)
				' The ID is read after AddChar, so the map holds the ID the character carries once
				' it is in the project.
				CharIDs.Add(Actor.ActorName, oChar.ID)
			End If
		Next

		' One RichTextBox is reused to turn each scene's plain text into RTF, and it is disposed
		' after every chapter is done.
		Dim rtb As New System.Windows.Forms.RichTextBox
		For c As Integer = 1 To YW2.ChapterCount
			Dim YW2Chapter As clsYW2Text = YW2.Chapter(c)
			Dim cChapter As New clsChapter
			cChapter.Title = YW2Chapter.ChapterTitle
			cChapter.DescText = YW2Chapter.Summary
			cProject.AddChapter(cChapter)
			For s As Integer = 1 To YW2Chapter.SceneCount
				Dim YW2Scene As clsYW2Scene = YW2Chapter.Scene(s)
				Dim cScene As New clsScene
				cScene.Title = YW2Scene.Desc
				cScene.DescText = YW2Scene.LongDesc
				cScene.Goal = YW2Scene.Goal
				cScene.Conflict = YW2Scene.Conflict
				cScene.Outcome = YW2Scene.Result
				cScene.Status = YW2Scene.Status
				cScene.Field(1) = YW2Scene.Field1
				cScene.Field(2) = YW2Scene.Field2
				cScene.Field(3) = YW2Scene.Field3
				cScene.Field(4) = YW2Scene.Field4
				cScene.Day_Renamed = YW2Scene.Day_Renamed
				cScene.Hour_Renamed = YW2Scene.Hour_Renamed
				cScene.Minute_Renamed = YW2Scene.Minute_Renamed
				cScene.LastsDays = YW2Scene.LastsDays
				cScene.LastsHours = YW2Scene.LastsHours
				cScene.LastsMinutes = YW2Scene.LastsMinutes
				' A scene has at most one actor here; an empty or unknown name leaves the scene
				' with no character.
				If YW2Scene.Actor <> "" AndAlso CharIDs.ContainsKey(YW2Scene.Actor) Then cScene.AddCharByID(CharIDs(YW2Scene.Actor))
				rtb.Text = YW2Scene.Content
				cScene.TextRTF = rtb.Rtf
				' The chapter was added before its scenes, so cChapter.ID already identifies it in
				' the project when the scene is attached.
				cProject.AddSceneToProjectAndChapter(cScene, cChapter.ID)
			Next
		Next
		rtb.Dispose()

		' The new file sits beside the old one with only the extension changed; the import's
		' result is the result of the save.
		cProject.FileWithPath = clsShared.cFile.FileWithoutExt(ProjectFilename) & ".yw5"
		Return cProject.FullSaveYW5()

	End Function

End Class
