''' <summary>
''' Parses one chapter's stored text into a summary and a collection of clsYW2Scene objects.
''' LoadText reads a file and SetText takes a string; both reset the counters, call SplitText to cut
''' the summary off at the first "&lt;@@@&gt;" marker, and then call ExtractScenes to break BodyText
''' at each "[SCENE]" marker. For each scene, ExtractScenes moves the bracketed tag values into
''' scene properties and keeps the rest as content. SplitText must run first because ExtractScenes
''' reads and consumes BodyText. Most errors are logged through the shared clsLog, and the method
''' then resumes at the next statement.
''' </summary>
Public Class clsYW2Text
	Const Modulename As String = "clsYW2Text"
	Public ChapterTitle As String
	''' <summary>
	''' Working buffer filled by SplitText; ExtractScenes cuts markers, tags and finished scenes out
	''' of it as it goes.
	''' </summary>
	Private BodyText As String
	Public Summary As String
	Private mvarRawText As String
	''' <summary>
	''' VB Collection of clsYW2Scene, so indexes are 1-based; cleared at the start of every
	''' ExtractScenes run.
	''' </summary>
	Public Scenes As New Collection
	''' <summary>
	''' Sum of per-scene word counts when CountWords is True, otherwise set by the fallback in
	''' LoadText or SetText.
	''' </summary>
	Public TotalWordCount As Integer
	Private cLog As Lorbeto.clsLog
	Private cFile As Lorbeto.clsFile
	Private cHtml As Lorbeto.clsHtml
	Const SUMMARY_SEPARATOR As String = "<@@@>"
	Const SCENE_SEPARATOR As String = "[SCENE]"

	''' <summary>
	''' The caller's log is handed on to the file and HTML helpers created here.
	''' </summary>
	Public Sub New(ByRef LoggingClass As Lorbeto.clsLog)
		cLog = LoggingClass
		cFile = New Lorbeto.clsFile(cLog)
		cHtml = New Lorbeto.clsHtml(cLog)
	End Sub

	Public ReadOnly Property SceneCount() As Integer
		Get
			SceneCount = Scenes.Count
		End Get
	End Property
	''' <summary>
	''' Default property, so an instance can be indexed directly; Index starts at 1 as in the
	''' underlying Collection.
	''' </summary>
	Default Public ReadOnly Property Scene(ByVal Index As Integer) As clsYW2Scene
		Get
			Scene = Scenes(Index)
		End Get
	End Property

	Public Sub LoadText(ByVal Filename As String, ByVal CountWords As Boolean)
		On Error GoTo LoadText_Error

		Dim FullText As String = ""
		TotalWordCount = 0
		Summary = ""
		BodyText = ""

		cFile.LoadTextFile(Filename, FullText, False)
		'strip sections
		Call SplitText(FullText)
		Call ExtractScenes(CountWords)
		' When CountWords is False the loop adds nothing, and the single-scene path never counts,
		' so this fallback then counts the raw text after the first summary marker, tags included.
		If TotalWordCount = 0 Then
			Dim i As Integer = InStr(FullText, SUMMARY_SEPARATOR)
			' Needs text after the marker: with the marker at position 4 in a 12-character text, 4
			' + 5 < 12 holds and counting starts at position 9.
			If i > 0 And i + Len(SUMMARY_SEPARATOR) < Len(FullText) Then
				'possibly old file
				FullText = Mid(FullText, i + Len(SUMMARY_SEPARATOR))
				TotalWordCount = cHtml.CalcWordCount(FullText)
			End If
		End If
		FullText = ""
		Exit Sub
LoadText_Error:
		cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod.Name, "")
		Resume Next
	End Sub
	''' <summary>
	''' Same steps as LoadText but from text already in memory; LoadedText is ByVal, so changing and
	''' clearing it here leaves the caller's string untouched.
	''' </summary>
	Public Sub SetText(ByVal LoadedText As String, ByVal CountWords As Boolean)
		On Error GoTo SetText_Error
		TotalWordCount = 0
		Summary = ""
		BodyText = ""

		Call SplitText(LoadedText)
		Call ExtractScenes(CountWords)
		If TotalWordCount = 0 Then
			Dim i As Integer = InStr(LoadedText, SUMMARY_SEPARATOR)
			If i > 0 And i + Len(SUMMARY_SEPARATOR) < Len(LoadedText) Then
				'possibly old file
				LoadedText = Mid(LoadedText, i + Len(SUMMARY_SEPARATOR))
				TotalWordCount = cHtml.CalcWordCount(LoadedText)
			End If
		End If
		LoadedText = ""
		Exit Sub
SetText_Error:
		cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod.Name, "")
		Resume Next
	End Sub

	''' <summary>
	''' Example: "Intro&lt;@@@&gt;Body" gives SecStart 6, Summary "Intro" and BodyText "Body".
	''' Replace with start 1 and the default count removes every marker, not just the first, so none
	''' reach the scene parser.
	''' </summary>
	Private Sub SplitText(ByRef LoadedText As String)
		On Error GoTo SplitText_Error
		Dim SecStart As Integer
		'Strip sections
		'first section is summary
		SecStart = InStr(LoadedText, SUMMARY_SEPARATOR)
		If SecStart = 0 Then
			Summary = ""
			BodyText = LoadedText
		ElseIf SecStart = 1 Then
			Summary = ""
			BodyText = Replace(LoadedText, SUMMARY_SEPARATOR, "", 1)
		Else
			Summary = Left(LoadedText, SecStart - 1)
			BodyText = Replace(Mid(LoadedText, SecStart), SUMMARY_SEPARATOR, "", 1)
		End If
		Exit Sub
SplitText_Error:
		cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod.Name, "")
		Resume Next
	End Sub
	''' <summary>
	''' Rebuilds Scenes from BodyText: each pass removes one "[SCENE]" marker, isolates that scene's
	''' text, removes each known tag while storing its value, then restores the later scenes and
	''' takes everything up to the next marker as content.
	''' </summary>
	Private Sub ExtractScenes(ByVal CountWords As Boolean)
		On Error GoTo ExtractScenes_Error
		'split whole text by scene
		'each scene should be formatted like this   (or descending or a missing one)
		'[COL]
        '[ACTOR]
        '[DESC]
        '[LONGDESC]
		'[SCENE]
		'all parts removed during extract
		Dim ThisScene As clsYW2Scene
		Dim ColStart As Integer
		Dim ObjStart As Integer
		Dim LocStart As Integer
		Dim ActorStart As Integer
		Dim SceneStart As Integer
		Dim EndOfCommand As Integer

		' Clearing first stops repeated LoadText or SetText calls from appending to an earlier
		' chapter's scenes.
		Scenes.Clear()
		SceneStart = InStr(BodyText, SCENE_SEPARATOR)
		' With no marker the whole body becomes one scene with placeholder values and no word
		' count; the loop is skipped because SceneStart stays 0.
		If SceneStart = 0 Then
			'only one scene
			ThisScene = New clsYW2Scene
			With ThisScene
				.Actor = "NONE"
				.Col = 0
                .Content = Trim(BodyText)
				.Desc = "N/A"
				.LongDesc = "N/A"

			End With
			Me.Scenes.Add(ThisScene)
		End If
		Do While SceneStart
			ThisScene = New clsYW2Scene
			SceneStart = InStr(BodyText, SCENE_SEPARATOR)
			' 7 is the length of "[SCENE]"; afterwards SceneStart points at this scene's first
			' character, where the COL and ACTOR searches begin. Text before the first marker
			' stays and becomes part of the first scene.
			BodyText = Left(BodyText, SceneStart - 1) & Mid(BodyText, SceneStart + 7)
			' Tags are looked for only up to the next marker; the later scenes are put back before the content is cut.
			Dim NextScenes As String = "" : Dim NextStart As Integer = InStr(BodyText, SCENE_SEPARATOR)
			If NextStart > 0 Then NextScenes = Mid(BodyText, NextStart) : BodyText = Left(BodyText, NextStart - 1)
			'Colour
			ColStart = InStr(SceneStart, BodyText, "[COL:")
			If ColStart > 0 Then
				'get colour and remove line
				EndOfCommand = InStr(ColStart, BodyText, "]")
				' Val reads leading digits and stops at the "]", so "[COL:3]" yields 3;
				' EndOfCommand is only needed to cut the tag out.
				ThisScene.Col = Val(Mid(BodyText, ColStart + 5))
				BodyText = Left(BodyText, ColStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				ColStart = 1
			End If
			'Actor
			ActorStart = InStr(SceneStart, BodyText, "[ACTOR:")
			If ActorStart > 0 Then
				'get actor and remove line
				EndOfCommand = InStr(ActorStart, BodyText, "]")
				' Length is the span between colon and "]": "[ACTOR: bob ]" at position 1 has "]"
				' at 13, so Mid takes 5 characters and gives "BOB" after trimming and
				' upper-casing.
				ThisScene.Actor = UCase(Trim(Mid(BodyText, ActorStart + 7, EndOfCommand - (ActorStart + 7))))
				BodyText = Left(BodyText, ActorStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				ActorStart = 1
			End If
			'Desc
			ObjStart = InStr(ActorStart, BodyText, "[DESC:")
			If ObjStart > 0 Then
				'get desc and remove line
				EndOfCommand = InStr(ObjStart, BodyText, "]")
				ThisScene.Desc = Mid(BodyText, ObjStart + 6, EndOfCommand - (ObjStart + 6))
				BodyText = Left(BodyText, ObjStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				ObjStart = 1
			End If
			'LongDesc
			LocStart = InStr(ObjStart, BodyText, "[LONGDESC:")
			If LocStart > 0 Then
				'Get LongDesc and remove line
				EndOfCommand = InStr(LocStart, BodyText, "]")
				ThisScene.LongDesc = Mid(BodyText, LocStart + 10, EndOfCommand - (LocStart + 10))
				BodyText = Left(BodyText, LocStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				LocStart = 1
			End If
			'Goal
			Dim GoalStart As Integer = InStr(LocStart, BodyText, "[GOAL:")
			If GoalStart > 0 Then
				'Get Goal and remove line
				EndOfCommand = InStr(GoalStart, BodyText, "]")
				ThisScene.Goal = Mid(BodyText, GoalStart + 6, EndOfCommand - (GoalStart + 6))
				BodyText = Left(BodyText, GoalStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				GoalStart = 1
			End If
			'Conflict
			Dim ConflictStart As Integer = InStr(GoalStart, BodyText, "[CONFLICT:")
			If ConflictStart > 0 Then
				'Get Conflict and remove line
				EndOfCommand = InStr(ConflictStart, BodyText, "]")
				ThisScene.Conflict = Mid(BodyText, ConflictStart + 10, EndOfCommand - (ConflictStart + 10))
				BodyText = Left(BodyText, ConflictStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				ConflictStart = 1
			End If
			'Result
			Dim ResultStart As Integer = InStr(ConflictStart, BodyText, "[RESULT:")
			If ResultStart > 0 Then
				'Get Result and remove line
				EndOfCommand = InStr(ResultStart, BodyText, "]")
				ThisScene.Result = Mid(BodyText, ResultStart + 8, EndOfCommand - (ResultStart + 8))
				BodyText = Left(BodyText, ResultStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				ResultStart = 1
			End If
			'Status
			Dim StatusStart As Integer = InStr(ResultStart, BodyText, "[STATUS:")
			If StatusStart > 0 Then
				'Get Status and remove line
				EndOfCommand = InStr(StatusStart, BodyText, "]")
				ThisScene.status = Val(Mid(BodyText, StatusStart + 8, EndOfCommand - (StatusStart + 8)))
				BodyText = Left(BodyText, StatusStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				StatusStart = 1
			End If
			' A missing or zero status defaults to 2.
			If ThisScene.Status = 0 Then ThisScene.Status = 2
			Dim FieldStart As Integer
			'Field1
			FieldStart = InStr(BodyText, "[F1:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.Field1 = CInt(Val(Mid(BodyText, FieldStart + 4, EndOfCommand - (FieldStart + 4))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
            ' Field1 to Field4 become 1 when absent or zero; the day, hour, minute and duration
            ' values below get no such default here.
            If ThisScene.Field1 = 0 Then
                ThisScene.Field1 = 1
            End If
            'Field2
            FieldStart = InStr(BodyText, "[F2:")
            If FieldStart > 0 Then
                EndOfCommand = InStr(FieldStart, BodyText, "]")
                ThisScene.Field2 = CInt(Val(Mid(BodyText, FieldStart + 4, EndOfCommand - (FieldStart + 4))))
                BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
            Else
                FieldStart = 1
            End If
            If ThisScene.Field2 = 0 Then
                ThisScene.Field2 = 1
            End If
            'Field3
			FieldStart = InStr(BodyText, "[F3:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.Field3 = CInt(Val(Mid(BodyText, FieldStart + 4, EndOfCommand - (FieldStart + 4))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
            If ThisScene.Field3 = 0 Then
                ThisScene.Field3 = 1
            End If
            'Field4
            FieldStart = InStr(BodyText, "[F4:")
            If FieldStart > 0 Then
                EndOfCommand = InStr(FieldStart, BodyText, "]")
                ThisScene.Field4 = CInt(Val(Mid(BodyText, FieldStart + 4, EndOfCommand - (FieldStart + 4))))
                BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
            Else
                FieldStart = 1
            End If
            If ThisScene.Field4 = 0 Then
                ThisScene.Field4 = 1
            End If
            'Day
            FieldStart = InStr(BodyText, "[DAY:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.Day_Renamed = CInt(Val(Mid(BodyText, FieldStart + 5, EndOfCommand - (FieldStart + 5))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
			'Hour
			FieldStart = InStr(BodyText, "[HOUR:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.Hour_Renamed = CInt(Val(Mid(BodyText, FieldStart + 6, EndOfCommand - (FieldStart + 6))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
			'Minute
			FieldStart = InStr(BodyText, "[MIN:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.Minute_Renamed = CInt(Val(Mid(BodyText, FieldStart + 5, EndOfCommand - (FieldStart + 5))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
			'LastsDays
			FieldStart = InStr(BodyText, "[LDAY:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.LastsDays = CInt(Val(Mid(BodyText, FieldStart + 6, EndOfCommand - (FieldStart + 6))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
			'LastsHours
			FieldStart = InStr(BodyText, "[LHOUR:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.LastsHours = CInt(Val(Mid(BodyText, FieldStart + 7, EndOfCommand - (FieldStart + 7))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
			'LastsMinutes
			FieldStart = InStr(BodyText, "[LMIN:")
			If FieldStart > 0 Then
				EndOfCommand = InStr(FieldStart, BodyText, "]")
				ThisScene.LastsMinutes = CInt(Val(Mid(BodyText, FieldStart + 6, EndOfCommand - (FieldStart + 6))))
				BodyText = Left(BodyText, FieldStart - 1) & Mid(BodyText, EndOfCommand + 1)
			Else
				FieldStart = 1
			End If
			' Restoring the later scenes lets the search below find the next marker; content is
			' the text before it, and BodyText then starts with that marker, so the next pass
			' finds it at position 1.
			BodyText = BodyText & NextScenes
			'Remainder = content
			SceneStart = InStr(BodyText, SCENE_SEPARATOR)
			If SceneStart = 0 Then
				'last scene
				ThisScene.Content = Trim(BodyText)
			Else
				ThisScene.Content = Trim(Left(BodyText, SceneStart - 1))
				BodyText = Mid(BodyText, SceneStart)
			End If
			If CountWords Then
				ThisScene.WordCount = cHtml.CalcWordCount(ThisScene.Content)
				TotalWordCount = TotalWordCount + ThisScene.WordCount
			End If
			' The collection keeps the scene, so clearing the local only drops this variable's
			' reference before the next pass.
			Me.Scenes.Add(ThisScene)
			ThisScene = Nothing
		Loop
		Exit Sub
ExtractScenes_Error:
        ' Error 5 comes from Left or Mid given an invalid start or length, as when a tag lacks its
        ' closing "]" and EndOfCommand is 0; it resumes at the next statement without logging,
        ' skipping the failed assignment.
        If Err.Number = 5 Then
            'if last chapter scenestart is 0 so causes err
            EndOfCommand = 0
            Resume Next
        End If
		cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod.Name, "")
		Resume Next
	End Sub
End Class
