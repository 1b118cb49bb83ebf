' Loads a project from a text file: the title, keyword-and-value settings, and chapter records
' that each name a chapter file. Each chapter is loaded through clsYW2Text. Each of its scenes
' adds a clsYW2Actor, whose details come from the Characters folder next to the project file. An
' optional Charlist.dat then adds any remaining characters. The collections stay Nothing until
' LoadProject runs, so the count and item properties need a loaded project.
Option Strict Off
Option Explicit On
Imports Lorbeto
Public Class clsYW2Project
    Const Modulename As String = "clsYW2Project"
    ''' <summary>
    ''' Both are VB Collections, so the Chapter and Actor indexes start at 1; Actors is keyed by
    ''' actor name.
    ''' </summary>
    Dim Chapters As Collection
    Dim Actors As Collection
    Public ProjectTitle As String
    Public AuthorName As String
    Public Field1Title As String
    Public Field2Title As String
    Public Field3Title As String
    Public Field4Title As String

    Dim cLog As Lorbeto.clsLog
    Dim cFile As Lorbeto.clsFile
    Dim cText As Lorbeto.clsText

    ''' <summary>
    ''' Slots 0 to 6 exist, but LoadProject fills only 1 to 5, so the others keep the default Date.
    ''' </summary>
    Dim mvarDeadlineDate(6) As Date
    Dim mvarDeadlineStartDate(6) As Date
    Public WordTargetEndDate As Date
    Public WordTargetStartDate As Date
    Public WordTarget As Integer
    Public WordCountStart As Integer

    Public Sub New(ByRef LoggingClass As Lorbeto.clsLog)
        cLog = LoggingClass
        cFile = New clsFile(cLog)
        cText = New clsText(cLog)
        cLog.AddAction("yW2Lib.dll: " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString(), "", "")
    End Sub
    ''' <summary>
    ''' A linear search that returns the 1-based position of the first name StringsEqual accepts, or
    ''' -1 when nothing matches.
    ''' </summary>
    Public Function ActorNum(ByVal ActorToFind As String) As Integer
        On Error GoTo PROC_ERR
        Dim i As Integer : ActorNum = -1
        For i = 1 To Actors.Count
            If cText.StringsEqual(Actor(i).ActorName, ActorToFind) Then ActorNum = i : Exit Function
        Next
PROC_EXIT:
        Exit Function
PROC_ERR:
        cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        Resume Next
    End Function
    ''' <summary>
    ''' As the default property, project(2) gives the same value as project.DeadlineDate(2).
    ''' </summary>
    Default Public ReadOnly Property DeadlineDate(ByVal Index As Integer) As Date
        Get
            DeadlineDate = mvarDeadlineDate(Index)
        End Get
    End Property
    Public ReadOnly Property DeadlineStartDate(ByVal Index As Integer) As Date
        Get
            DeadlineStartDate = mvarDeadlineStartDate(Index)
        End Get
    End Property
    Public ReadOnly Property ChapterCount() As Integer
        Get
            ChapterCount = Chapters.Count
        End Get
    End Property
    Public ReadOnly Property Chapter(ByVal Index As Integer) As clsYW2Text
        Get
            Chapter = Chapters(Index)
        End Get
    End Property
    Public ReadOnly Property ActorCount() As Integer
        Get
            ActorCount = Actors.Count
        End Get
    End Property
    Public ReadOnly Property Actor(ByVal Index As Integer) As clsYW2Actor
        Get
            Actor = Actors(Index)
        End Get
    End Property

    ''' <summary>
    ''' New collections are made on every call, so loading again replaces the earlier chapters and
    ''' actors rather than adding to them.
    ''' </summary>
    Public Sub LoadProject(ByVal Filename As String)
        On Error GoTo PROC_ERR
        Dim tempText As clsYW2Text
        Dim tempActor As clsYW2Actor
        SJVars.clsShared.cSubs.BusyMouse()
        Chapters = New Collection
        Actors = New Collection

        Dim line As String
        Dim i As Integer
        Dim iFileNum As Integer
        Dim j As Integer

        'make sure no quotes in the filename
        Filename = Replace(Filename, """", "", , , vbBinaryCompare)

        ' Quote characters are removed first, so a path pasted with surrounding quotes still
        ' passes the FileExists check.
        cLog.AddAction("Attempting to load " & Filename, "", "")

        ' When the file is missing, the cursor is restored and the method returns with empty
        ' collections.
        If Not cFile.FileExists(Filename) Then
            SJVars.clsShared.cSubs.NormalMouse()
            MsgBox("'" & Filename & "' not found.  Load cancelled.")
            Exit Sub
        End If
        cLog.AddAction("Filename: " & Filename, "", "")
        iFileNum = FreeFile()
        FileOpen(iFileNum, Filename, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
        cLog.AddAction("File opened", "", "")

        'get title from first line
        ProjectTitle = LineInput(iFileNum)

        line = ""
        ' Each keyword is followed by its value on the rest of the line, which LineInput takes so
        ' the next Input starts at the next record.
        While Not EOF(iFileNum)
            Input(iFileNum, line)
            ' The value is still read, only to keep the reader in step with the file.
            If line = "ACTOR" Then
                'not currently saved...
                line = LineInput(iFileNum)
            ElseIf line = "AUTHOR" Then
                line = LineInput(iFileNum)
                AuthorName = line
            ElseIf line = "FIELD1" Then
                line = LineInput(iFileNum)
                Field1Title = line
            ElseIf line = "FIELD2" Then
                line = LineInput(iFileNum)
                Field2Title = line
            ElseIf line = "FIELD3" Then
                line = LineInput(iFileNum)
                Field3Title = line
            ElseIf line = "FIELD4" Then
                line = LineInput(iFileNum)
                Field4Title = line
            ElseIf line = "DEADLINE1" Then
                line = LineInput(iFileNum)
                mvarDeadlineDate(1) = DateValue(line)
            ElseIf line = "DEADLINE2" Then
                line = LineInput(iFileNum)
                mvarDeadlineDate(2) = DateValue(line)
            ElseIf line = "DEADLINE3" Then
                line = LineInput(iFileNum)
                mvarDeadlineDate(3) = DateValue(line)
            ElseIf line = "DEADLINE4" Then
                line = LineInput(iFileNum)
                mvarDeadlineDate(4) = DateValue(line)
            ElseIf line = "DEADLINE5" Then
                line = LineInput(iFileNum)
                mvarDeadlineDate(5) = DateValue(line)
            ElseIf line = "DEADLINESTART1" Then
                line = LineInput(iFileNum)
                mvarDeadlineStartDate(1) = DateValue(line)
            ElseIf line = "DEADLINESTART2" Then
                line = LineInput(iFileNum)
                mvarDeadlineStartDate(2) = DateValue(line)
            ElseIf line = "DEADLINESTART3" Then
                line = LineInput(iFileNum)
                mvarDeadlineStartDate(3) = DateValue(line)
            ElseIf line = "DEADLINESTART4" Then
                line = LineInput(iFileNum)
                mvarDeadlineStartDate(4) = DateValue(line)
            ElseIf line = "DEADLINESTART5" Then
                line = LineInput(iFileNum)
                mvarDeadlineStartDate(5) = DateValue(line)
            ElseIf line = "WORDTARGETENDDATE" Then
                line = LineInput(iFileNum)
                WordTargetEndDate = DateValue(line)
            ElseIf line = "WORDTARGETSTARTDATE" Then
                line = LineInput(iFileNum)
                WordTargetStartDate = DateValue(line)
            ElseIf line = "WORDTARGET" Then
                line = LineInput(iFileNum)
                ' Option Strict Off lets the text convert to Integer here; text that will not
                ' convert raises an error, and the handler skips this assignment.
                WordTarget = line
            ElseIf line = "WORDCOUNTSTART" Then
                line = LineInput(iFileNum)
                WordCountStart = line
            Else
                'NB: the object has already read the filename
                tempText = New clsYW2Text(cLog)
                ' Any field that is not a keyword starts a chapter record, and that field is the
                ' title.
                tempText.ChapterTitle = cText.RemoveQuotes(line) 'remove the quotes

                ' Of the two fields read next, the first is overwritten, so only the second, the
                ' chapter file name, is used. It is joined to the project's folder.
                Input(iFileNum, line)
                Input(iFileNum, line)
                tempText.LoadText(cFile.PathOnly(Filename) & cFile.FileOnly(line), False) 'load the full path

                Chapters.Add(tempText)

                'we now need to read in the actors for this chapter
                For i = 1 To tempText.SceneCount
                    'create an actor object
                    tempActor = New clsYW2Actor(cLog)

                    'set the name
                    tempActor.ActorName = tempText.Scene(i).Actor

                    'load the actor details from file
                    tempActor.LoadActorDetails(cFile.PathOnly(Filename))

                    'add it to the collection
                    Actors.Add(tempActor, tempActor.ActorName)
                Next

            End If
        End While
        'close the file
        FileClose(iFileNum)
        cLog.AddAction("Finished loading yW2 project", "", "")

        'if a character file exists, read it in so we have a list of all char
        'titles.  Just in case there are characters that aren't in a scene!
        Dim tempBuffer As String = ""
        Dim tempArray() As String
        ' Charlist.dat holds one name per line. Blank lines are skipped, and names already added
        ' by a scene raise 457 and are ignored the same way.
        If cFile.FileExists(cFile.PathOnly(Filename) & "Characters\Charlist.dat") Then
            cFile.LoadTextFile(cFile.PathOnly(Filename) & "Characters\Charlist.dat", tempBuffer, False)
            tempArray = Split(tempBuffer, vbNewLine)
            For j = 0 To UBound(tempArray)
                If Trim(tempArray(j)) <> "" Then
                    tempActor = New clsYW2Actor(cLog)
                    tempActor.ActorName = Trim(tempArray(j))
                    tempActor.LoadActorDetails(cFile.PathOnly(Filename))
                    Actors.Add(tempActor, tempActor.ActorName)
                End If
            Next
        End If
        SJVars.clsShared.cSubs.NormalMouse()
        cDelay.DoEvents()
PROC_EXIT:
        Exit Sub
PROC_ERR:
        ' Error 457 is the Collection error for a key that already exists, the expected case when
        ' an actor name repeats.
        If (Err.Number = 457) Then
            'if the key already exists, keep going
            Resume Next
        End If
        ' Other errors are logged and loading continues, so a date that will not parse leaves that
        ' deadline unset rather than ending the load.
        cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        Resume Next

    End Sub
End Class
