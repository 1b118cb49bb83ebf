' Holds one writing project: collections of scenes, chapters, locations, items, characters and
' notes, plus project text, word targets and deadline dates. ImportYW4 is the entry point. It
' clears everything and reads the whole project file as text. It then cuts out one tagged section
' per collection and hands each to that collection's own importer in a fixed order, stopping at
' the first failure. CreateFromXML fills the scalar fields from the PROJECT section, and
' ProjectIsSane then checks that IDs referenced across collections resolve to existing records.
' The index and ID lookups here pass straight through to the collections.
Imports System.IO
Imports Lorbeto
Imports SJVars.clsShared

Public Class clsYW4Project
    ''' <summary>
    ''' The collections are created with the project object. Only cNotes is ever replaced, by Clear;
    ''' the others are emptied in place.
    ''' </summary>
    Private cChapters As New clsYW4Chapters
    Private cLocations As New clsYW4Locations
    Private cItems As New clsYW4Items
    Private cChars As New clsYW4Characters
    Private cNotes As New clsYW4Notes
    Private cScenes As New clsYW4Scenes
    Private mvarTITLE As String = ""
    Private mvarBio As String = ""
    Private mvarAuthorname As String = ""
    Private mvarDesc As String = ""
    Private mvarWordTargetStartDate As Date
    Private mvarWordTargetEndDate As Date
    Private mvarWordTarget As Integer
    Private mvarEndMiddleChID As Integer
    Private mvarEndBeginningChID As Integer
    Private mvarWordCountStart As Integer
    ''' <summary>
    ''' The deadline arrays span indices 0 to 6, but CreateFromXML fills only 1 to 5. Indices 0 and
    ''' 6 keep the default Date unless set through the indexed properties.
    ''' </summary>
    Private mvarDeadlineDate(6) As Date
    Private mvarDeadlineStartDate(6) As Date
    ''' <summary>
    ''' Indices 0 to 5 exist, but CreateFromXML fills only 1 to 4 from the FieldTitle1 to
    ''' FieldTitle4 elements.
    ''' </summary>
    Private mvarFieldTitle(5) As String
    Private mvarLocationfile As String
    Private mvarItemfile As String
    Private mvarCharfile As String
    Private mvarScenefile As String
    Private mvarChapterfile As String
    ''' <summary>
    ''' Set from the LastFullBackup element during import but not exposed by any property of this
    ''' class.
    ''' </summary>
    Private mvarLastFullBackup As Date
    Private mvarProjectFile As String ' Name of saved yW5 project.
    Private mvarProjectPath As String ' Path of yW5 project.

    Public Sub New()
        ' Logs the version of the executing library assembly each time a project object is
        ' constructed.
        SJVars.clsShared.cLog.AddAction(
        "YW4Lib.dll: " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version().ToString(), "", "")
    End Sub

    Public ReadOnly Property Scenes() As clsYW4Scenes
        Get
            Return cScenes
        End Get
    End Property

    Public ReadOnly Property Chapters() As clsYW4Chapters
        Get
            Return cChapters
        End Get
    End Property

    Public ReadOnly Property Locations() As clsYW4Locations
        Get
            Return cLocations
        End Get
    End Property

    Public ReadOnly Property Items() As clsYW4Items
        Get
            Return cItems
        End Get
    End Property

    Public ReadOnly Property Chars() As clsYW4Characters
        Get
            Return cChars
        End Get
    End Property

    Public ReadOnly Property Notes() As clsYW4Notes
        Get
            Return cNotes
        End Get
    End Property

    Public Property WordTargetStartDate() As Date
        Get
            Return mvarWordTargetStartDate
        End Get
        Set(value As Date)
            mvarWordTargetStartDate = value
        End Set
    End Property

    Public Property WordTargetEndDate() As Date
        Get
            Return mvarWordTargetEndDate
        End Get
        Set(value As Date)
            mvarWordTargetEndDate = value
        End Set
    End Property

    Public Property WordTarget() As Integer
        Get
            Return mvarWordTarget
        End Get
        Set(value As Integer)
            mvarWordTarget = value
        End Set
    End Property

    Public Property WordCountStart() As Integer
        Get
            Return mvarWordCountStart
        End Get
        Set(value As Integer)
            mvarWordCountStart = value
        End Set
    End Property

    ''' <summary>
    ''' As the default property, project(3) reads deadline 3. Under On Error Resume Next, an index
    ''' outside 0 to 6 makes the getter return the default Date and makes the setter drop the value
    ''' without raising an error.
    ''' </summary>
    Default Public Property DeadlineDate(Index As Integer) As Date
        Get
            On Error Resume Next
            Return mvarDeadlineDate(Index)
        End Get
        Set(value As Date)
            On Error Resume Next
            mvarDeadlineDate(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' Same bounds and error behaviour as DeadlineDate: an index outside 0 to 6 reads the default
    ''' Date, and a write to it is ignored.
    ''' </summary>
    Public Property DeadlineStartDate(Index As Integer) As Date
        Get
            On Error Resume Next
            Return mvarDeadlineStartDate(Index)
        End Get
        Set(value As Date)
            On Error Resume Next
            mvarDeadlineStartDate(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' An index outside 0 to 5 returns Nothing on read and is ignored on write, because errors
    ''' resume past the array access.
    ''' </summary>
    Public Property FieldTitle(Index As Integer) As String
        Get
            On Error Resume Next
            Return mvarFieldTitle(Index)
        End Get
        Set(value As String)
            On Error Resume Next
            mvarFieldTitle(Index) = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mvarTITLE
        End Get
        Set(value As String)
            mvarTITLE = value
        End Set
    End Property

    Public Property AuthorName() As String
        Get
            Return mvarAuthorname
        End Get
        Set(value As String)
            mvarAuthorname = value
        End Set
    End Property

    ''' <summary>
    ''' Chapter IDs read from the EndBeginningChID and EndMiddleChID elements. Nothing here checks
    ''' that they name an existing chapter.
    ''' </summary>
    Public Property EndBeginningChID() As Integer
        Get
            Return mvarEndBeginningChID
        End Get
        Set(value As Integer)
            mvarEndBeginningChID = value
        End Set
    End Property

    Public Property EndMiddleChID() As Integer
        Get
            Return mvarEndMiddleChID
        End Get
        Set(value As Integer)
            mvarEndMiddleChID = value
        End Set
    End Property

    ''' <summary>
    ''' The count properties read live from the collections, so they change as soon as Clear or an
    ''' import runs.
    ''' </summary>
    Public ReadOnly Property ChapterCount() As Integer
        Get
            Return cChapters.Count
        End Get
    End Property

    Public ReadOnly Property SceneCount() As Integer
        Get
            Return cScenes.Count
        End Get
    End Property

    Public ReadOnly Property LocationCount() As Integer
        Get
            ' If Count raises, execution resumes past the Return, so the getter yields 0.
            On Error Resume Next
            Return cLocations.Count
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            Return cItems.Count
        End Get
    End Property

    Public ReadOnly Property ChapterByIndex(Index As Integer) As clsYW4Chapter
        Get
            Return cChapters.ChapterByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property ChapterByID(ID As Integer) As clsYW4Chapter
        Get
            Return cChapters.ChapterByID(ID)
        End Get
    End Property

    Public ReadOnly Property LocationByIndex(Index As Integer) As clsYW4Location
        Get
            Return cLocations.LocationByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property LocationByID(ID As Integer) As clsYW4Location
        Get
            Return cLocations.LocationByID(ID)
        End Get
    End Property

    Public ReadOnly Property ItemByIndex(Index As Integer) As clsYW4Item
        Get
            Return cItems.ItemByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property ItemByID(ID As Integer) As clsYW4Item
        Get
            ' If the lookup raises, the getter falls through and returns Nothing. A caller that
            ' reads .ID on the result then gets an exception.
            On Error Resume Next
            Return cItems.ItemByID(ID)

        End Get
    End Property

    Public ReadOnly Property SceneByIndex(Index As Integer) As clsYW4Scene
        Get
            Return cScenes.SceneByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property SceneByID(ID As Integer) As clsYW4Scene
        Get
            Return cScenes.SceneByID(ID)
        End Get
    End Property

    ''' <summary>
    ''' Resolves a scene in two steps: chapter by ID, then that chapter's scene ID at position IDX,
    ''' then the scene with that ID. For example, SceneByChID(4, 2) finds chapter 4, takes its
    ''' second scene ID, say 17, and returns SceneByID(17).
    ''' </summary>
    Public ReadOnly Property SceneByChID(ChID As Integer, IDX As Integer) As clsYW4Scene
        Get
            Return SceneByID(ChapterByID(ChID).SceneIDByIndex(IDX))
        End Get
    End Property

    Public ReadOnly Property CharByID(ID As Integer) As clsYW4Character
        Get
            ' ID 0 is treated as "no character". Instead of a collection lookup it returns a new
            ' character object titled "N/A", so callers still get an object with a readable title.
            If ID = 0 Then
                CharByID = New clsYW4Character
                CharByID.Title = "N/A"

            Else
                CharByID = cChars.CharByID(ID)

            End If
        End Get
    End Property

    Public ReadOnly Property CharCount() As Integer
        Get
            Return cChars.Count
        End Get
    End Property

    Public ReadOnly Property CharByIndex(Index As Integer) As clsYW4Character
        Get
            Return cChars.CharByIndex(Index)
        End Get
    End Property

    Public Property DescText() As String
        Get
            Return mvarDesc
        End Get
        Set(value As String)
            mvarDesc = value
        End Set
    End Property

    Public Property AuthorBio() As String
        Get
            Return mvarBio
        End Get
        Set(value As String)
            mvarBio = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only if every section imports. On failure it shows an error and empties the
    ''' project again. A failed sanity check after a successful load is only reported.
    ''' </summary>
    Public Function ImportYW4(ProjectFilename As String) As Boolean
        On Error GoTo ERROR_HANDLER

        ' Clearing first keeps collections from a previously loaded project out of this one.
        Clear()

        cSubs.BusyMouse()

        Dim blnSuccess As Boolean
        Dim strPath As String
        Dim strRTFPath As String
        Dim strData As String = ""
        Dim strSection As String
        Dim blnV3ScenesFile As Boolean

        strPath = cFile.PathOnly(ProjectFilename)
        strRTFPath = modSubs.RTFPathV4(strPath)

        cLog.AddAction("Loading from " & strPath, "", "")

        ' The entire file is read into one string; every section below is cut from this same text.
        cFile.LoadTextFile(ProjectFilename, strData, False)

        blnSuccess = True

        ' The extension is compared after LCase, so "Novel.YWC4" and "Novel.ywc4" both set the
        ' flag that is passed to the scene importer.
        If LCase(cFile.ExtOnly(ProjectFilename)) = "ywc4" Then
            blnV3ScenesFile = True
        End If

        ' Each section is extracted with its surrounding tags and handed to the matching importer
        ' as one string.
        strSection = cHtml.ExtractWithTags(strData, "<PROJECT>", "</PROJECT>")

        If CreateFromXML(strSection) = False Then
            cLog.AddAction("Load failed ... unable to extract project data from " & ProjectFilename, "", "")
            blnSuccess = False
        End If

        ' Each later section is attempted only while blnSuccess is still True. The order is
        ' project, chapters, scenes, locations, characters, items, notes, and the first failure
        ' skips the rest.
        If blnSuccess Then
            strSection = cHtml.ExtractWithTags(strData, "<CHAPTERS>", "</CHAPTERS>")
            If cChapters.ImportYW4(strSection) = False Then
                cLog.AddAction("Load failed ... unable to extract chapter data from " & ProjectFilename, "", "")
                blnSuccess = False
            End If
        End If

        If blnSuccess Then
            strSection = cHtml.ExtractWithTags(strData, "<SCENES>", "</SCENES>")
            ' Unlike the other importers, the scene importer also receives the project folder and
            ' the extension flag.
            If cScenes.ImportYW4(strPath, strSection, blnV3ScenesFile) = False Then
                cLog.AddAction(
                    "Load failed ... unable to extract scene data / load scenes from " & ProjectFilename, "", "")
                blnSuccess = False
            End If
        End If

        If blnSuccess Then
            strSection = cHtml.ExtractWithTags(strData, "<LOCATIONS>", "</LOCATIONS>")
            If cLocations.ImportYW4(strSection) = False Then
                cLog.AddAction(
                    "Load failed ... unable to extract location data from " & ProjectFilename, "", "")
                blnSuccess = False
            End If
        End If

        If blnSuccess Then
            strSection = cHtml.ExtractWithTags(strData, "<CHARACTERS>", "</CHARACTERS>")
            If cChars.ImportYW4(strSection) = False Then
                cLog.AddAction(
                    "Load failed ... unable to extract character data from " & ProjectFilename, "", "")
                blnSuccess = False
            End If
        End If

        If blnSuccess Then
            strSection = cHtml.ExtractWithTags(strData, "<ITEMS>", "</ITEMS>")
            If cItems.ImportYW4(strSection) = False Then
                cLog.AddAction(
                    "Load failed ... unable to extract items data from " & ProjectFilename, "", "")
                blnSuccess = False
            End If
        End If

        If blnSuccess Then
            strSection = cHtml.ExtractWithTags(strData, "<PROJECTNOTES>", "</PROJECTNOTES>")
            If cNotes.ImportYW4(strSection) = False Then
                cLog.AddAction("Load failed ... unable to extract notes data from " & ProjectFilename, "", "")
                blnSuccess = False
            End If
        End If

        ' On failure the project is cleared again, so partly imported collections are not left
        ' behind.
        If blnSuccess = False Then
            cSubs.NormalMouse()
            cShowError.ShowErr("There was an error loading this project. Please submit an error report - and if possible, email your YW5 project file to support @ mail.example", System.Reflection.MethodBase.GetCurrentMethod(), "")
            Clear()
        Else
            ' Broken cross-references are only reported here. blnSuccess stays True, so the caller
            ' still receives a loaded project.
            If Not ProjectIsSane() Then
                cShowError.ShowErr("Indexing error in project file", System.Reflection.MethodBase.GetCurrentMethod(), "")
            End If
        End If

        cSubs.NormalMouse()

        Return blnSuccess

' The handler logs the error and resumes at the statement after the one that failed, so a runtime
' error does not end the import early.
ERROR_HANDLER:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
        Return False
    End Function

    ''' <summary>
    ''' Reads the project-level fields from the PROJECT section. The result stays True unless a
    ''' runtime error jumps to the handler.
    ''' </summary>
    Private Function CreateFromXML(XMLData As String) As Boolean
        On Error GoTo ERROR_HANDLER
        Dim lngCount As Integer
        Dim vntWords(1) As String

        CreateFromXML = True

        ' Title, Desc and Bio are read with ExtractString, while the counts and chapter IDs below
        ' go through ExtractInt and CInt.
        mvarTITLE = cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        mvarDesc = cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
        mvarBio = cHtml.ExtractString(XMLData, "<Bio>", "</Bio>")

        mvarAuthorname = cHtml.ExtractString(XMLData, "<AuthorName>", "</AuthorName>")
        ' Builds numbered tag pairs: for lngCount = 3 it reads between "<FieldTitle3>" and
        ' "</FieldTitle3>". Slots 1 to 4 are written, and slots 0 and 5 are untouched.
        For lngCount = 1 To 4
            mvarFieldTitle(lngCount) = cHtml.ExtractString(XMLData, "<FieldTitle" & CStr(lngCount) & ">",
                                                           "</FieldTitle" & CStr(lngCount) & ">")
        Next
        ' CInt converts ExtractInt's result; a value outside the Integer range raises and sends
        ' control to the handler.
        mvarWordTarget = CInt(cHtml.ExtractInt(XMLData, "<WordTarget>", "</WordTarget>"))
        mvarWordCountStart = CInt(cHtml.ExtractInt(XMLData, "<WordCountStart>", "</WordCountStart>"))

        mvarEndMiddleChID = CInt(cHtml.ExtractInt(XMLData, "<EndMiddleChID>", "</EndMiddleChID>"))
        mvarEndBeginningChID = CInt(cHtml.ExtractInt(XMLData, "<EndBeginningChID>", "</EndBeginningChID>"))
        mvarWordTargetStartDate = cHtml.ExtractDate(XMLData, "<WordTargetStartDate>", "</WordTargetStartDate>")
        mvarWordTargetEndDate = cHtml.ExtractDate(XMLData, "<WordTargetEndDate>", "</WordTargetEndDate>")
        mvarLastFullBackup = cHtml.ExtractDate(XMLData, "<LastFullBackup>", "</LastFullBackup>")

        ' Reads DeadlineDate1..5 and DeadlineStartDate1..5 as pairs at the same index, so deadline
        ' n and its start date share slot n.
        For lngCount = 1 To 5
            mvarDeadlineDate(lngCount) = cHtml.ExtractDate(XMLData, "<DeadlineDate" & CStr(lngCount) & ">",
                                                           "</DeadlineDate" & CStr(lngCount) & ">")
            mvarDeadlineStartDate(lngCount) = cHtml.ExtractDate(XMLData, "<DeadlineStartDate" & CStr(lngCount) & ">",
                                                                "</DeadlineStartDate" & CStr(lngCount) & ">")

        Next

        Exit Function
' Any error leaves the fields read before it set and the later ones unchanged, and the function
' returns False.
ERROR_HANDLER:
        CreateFromXML = False
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod())

    End Function

    ''' <summary>
    ''' Empties the five collections and replaces the notes object. Title, author, targets, dates
    ''' and field titles are not reset here; the next CreateFromXML overwrites them.
    ''' </summary>
    Public Sub Clear()
        On Error GoTo ERROR_HANDLER

        cChapters.Clear()
        cChars.Clear()
        cLocations.Clear()
        cScenes.Clear()
        cItems.Clear()
        ' Notes gets a new instance rather than a Clear call. A reference obtained earlier through
        ' Notes still points to the old object and its contents.
        cNotes = New clsYW4Notes

        Exit Sub
' Errors are logged and execution resumes at the next statement, so one failing Clear does not
' stop the remaining ones.
ERROR_HANDLER:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub


    Private Sub LoadBackwardCompatData(cData As clsSettings)
        Dim strFile As String

        If cData.sGet("DescFile", "") <> "" Then
            strFile = Path.Combine(Path.Combine(mvarProjectPath, "Data"), cData.sGet("DescFile", ""))
            If mvarDesc = "" Then
                cFile.LoadTextFile(strFile, mvarDesc, False)
            End If
            If cFile.FileSize(strFile) = 0 Then
                cFile.EraseFile(strFile)
            End If
            If cSubs.InIDE() Then
                cData.DeleteSettingByName("DescFile")
            End If
        End If

        If cData.sGet("BioFile", "") <> "" Then
            strFile = Path.Combine(Path.Combine(mvarProjectPath, "Data"), cData.sGet("BioFile", ""))
            If mvarBio = "" Then
                cFile.LoadTextFile(strFile, mvarBio, False)
            End If
            If cFile.FileSize(strFile) = 0 Then
                cFile.EraseFile(strFile)
            End If
            If cSubs.InIDE() Then
                cData.DeleteSettingByName("BioFile")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Counts scenes whose viewpoint character matches. With three scenes whose ViewPointID values
    ''' are 2, 5 and 2, VPUsedCount(2) returns 2 and VPUsedCount(7) returns 0.
    ''' </summary>
    Public Function VPUsedCount(CharID As Integer) As Integer
        Dim lngTempSceneCount As Integer
        Dim lngSceneCounter As Integer
        lngTempSceneCount = 0
        For lngSceneCounter = 1 To SceneCount
            If SceneByIndex(lngSceneCounter).ViewPointID = CharID Then
                lngTempSceneCount = lngTempSceneCount + 1
            End If
        Next
        Return lngTempSceneCount
    End Function

    ''' <summary>
    ''' Stops at the first scene whose viewpoint matches. With no match, or no scenes at all, the
    ''' function keeps its default value of False.
    ''' </summary>
    Public Function IsViewpointSomewhere(CharID As Integer) As Boolean
        Dim lngSceneCounter As Integer


        For lngSceneCounter = 1 To SceneCount
            If SceneByIndex(lngSceneCounter).ViewPointID = CharID Then
                IsViewpointSomewhere = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Checks that every scene ID listed by a chapter, and every character, location and item ID
    ''' listed by a scene, resolves in its collection. Each problem is logged with the referring
    ''' title.
    ''' </summary>
    Private Function ProjectIsSane() As Boolean
        Dim lngSceneIndex As Integer
        Dim lngRefCount As Integer
        Dim lngRefID As Integer
        Dim blnAllOK As Boolean

        blnAllOK = True

        ' Each category is checked inside its own Try. An exception partway through one category
        ' is logged and ends only that category; the next still runs.
        Try
            ' Validate chapters
            For lngSceneIndex = 1 To cChapters.Count
                For lngRefCount = 1 To ChapterByIndex(lngSceneIndex).SceneCount
                    lngRefID = ChapterByIndex(lngSceneIndex).SceneIDByIndex(lngRefCount)
                    ' A reference counts as missing when the looked-up object has ID 0, so the
                    ' check relies on the collection lookup returning such an object rather than
                    ' raising.
                    If SceneByID(lngRefID).ID = 0 Then
                        cLog.AddAction(
                            "Scene ID " & lngRefID & " is referenced by '" & ChapterByIndex(lngSceneIndex).Title &
                            "', but doesn't exist in the project", "", "")
                        blnAllOK = False
                    End If
                Next
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' Validate scenes
            ' --- Validate Characters
            For lngSceneIndex = 1 To cScenes.Count
                ' Scene references are walked from the last position down to 1. The check logs
                ' each ID whose CharByID result has ID 0.
                For lngRefCount = SceneByIndex(lngSceneIndex).CharCount To 1 Step -1
                    lngRefID = SceneByIndex(lngSceneIndex).CharID(lngRefCount)
                    If CharByID(lngRefID).ID = 0 Then
                        cLog.AddAction(
                            "Character ID " & lngRefID & " is referenced by '" & SceneByIndex(lngSceneIndex).Title &
                            "', but doesn't exist in the project", "", "")
                    End If
                Next
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' Validate scenes (cont.)
            ' --- Validate Locations
            For lngSceneIndex = 1 To cScenes.Count
                For lngRefCount = SceneByIndex(lngSceneIndex).LocationCount To 1 Step -1
                    lngRefID = SceneByIndex(lngSceneIndex).LocationID(lngRefCount)
                    ' A location ID that does not resolve is logged, and the project is marked as
                    ' not sane.
                    If LocationByID(lngRefID).ID = 0 Then
                        cLog.AddAction(
                            "Location ID " & lngRefID & " is referenced by '" & SceneByIndex(lngSceneIndex).Title &
                            "', but doesn't exist in the project", "", "")
                        blnAllOK = False
                    End If
                Next
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' Validate scenes (cont.)
            ' --- validate items
            For lngSceneIndex = 1 To cScenes.Count
                For lngRefCount = SceneByIndex(lngSceneIndex).ItemCount To 1 Step -1
                    lngRefID = SceneByIndex(lngSceneIndex).ItemID(lngRefCount)
                    ' If ItemByID yields Nothing, reading .ID raises. The Catch below then logs
                    ' the exception and ends the item check.
                    If ItemByID(lngRefID).ID = 0 Then
                        cLog.AddAction(
                            "Item ID " & lngRefID & " is referenced by '" & SceneByIndex(lngSceneIndex).Title &
                            "', but doesn't exist in the project", "", "")
                        blnAllOK = False
                    End If
                Next
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
        ' True only if no failed check in the chapter, location or item loops cleared the flag.
        Return blnAllOK
    End Function
End Class
