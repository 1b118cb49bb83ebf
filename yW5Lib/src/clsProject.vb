Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Lorbeto
Imports SJVars

''' <summary>
''' Owns every collection of a project and holds its project-level settings. Reads and writes the
''' project XML file with its lock file, makes zip backups, and packages or pastes chapters and
''' scenes together with their characters, locations and items. UI code listens to this class's
''' events, because the collections are private and their events are relayed through the Handles
''' subs and the Add, Remove and Import methods.
''' </summary>
Public Class clsProject
    ''' <summary>
    ''' Raised with a readable status text at each stage of loading, saving and backing up, and once
    ''' for each scene number while scenes load or save.
    ''' </summary>
    Public Event Progress(ByVal ProgressString As String)
    ''' <summary>
    ''' cVars and cExports are read from PROJECTVARS and PROJECTEXPS in LoadYW5, written by
    ''' SaveProject and emptied by Clear. The custom-export methods at the end of the class work on
    ''' cExports.
    ''' </summary>
    Public cVars As New clsVars
    Public cExports As New clsExports
#Region "Redraws"
    ''' <summary>
    ''' Raised with the object's ID after it is handed to its collection, from the Add, Insert,
    ''' Import and Paste paths.
    ''' </summary>
    Public Event AddedNewScene(ByVal ID As Integer)
    Public Event AddedNewChar(ByVal ID As Integer)
    Public Event AddedNewChapter(ByVal ID As Integer)
    Public Event AddedNewItem(ByVal ID As Integer)
    Public Event AddedNewLocation(ByVal ID As Integer)

    ''' <summary>
    ''' Raised after the object has left its collection. For scenes, characters, locations and
    ''' items, references in chapters or scenes are stripped before that. RemoveNoteByID raises
    ''' nothing.
    ''' </summary>
    Public Event RemovedScene(ByVal ID As Integer)
    Public Event RemovedChar(ByVal ID As Integer)
    Public Event RemovedChapter(ByVal ID As Integer)
    Public Event RemovedItem(ByVal ID As Integer)
    Public Event RemovedLocation(ByVal ID As Integer)

    Public Event HideSplash()

    ''' <summary>
    ''' Each of these passes on the matching collection's Saved event through a Handles sub near the
    ''' end of the class. The note and scene relays swallow any exception a listener throws.
    ''' </summary>
    Public Event SavedNote(ByVal ID As Integer)
    Public Event SavedScene(ByVal ID As Integer)
    Public Event SavedChar(ByVal ID As Integer)
    Public Event SavedChapter(ByVal ID As Integer)
    Public Event SavedItem(ByVal ID As Integer)
    Public Event SavedLocation(ByVal ID As Integer)
#End Region

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses receive Saved and scene progress events. cBooks
    ''' and cParts below are plain fields, so nothing of theirs is relayed.
    ''' </summary>
    Private WithEvents cChapters As New clsChapters
    Private WithEvents cLocations As New clsLocations
    Private WithEvents cItems As New clsItems
    Private WithEvents cChars As New clsCharacters
    Private WithEvents cNotes As New clsNotes
    Private WithEvents cScenes As New clsScenes

    Private cBooks As New clsBooks
    Private cParts As New clsParts

    ''' <summary>
    ''' Full path of the project file. An empty string marks a project that has no file yet, which
    ''' IsEmpty, NotBlank and SaveProject all test. The save methods rewrite its extension before
    ''' saving.
    ''' </summary>
    Private mvarXMLFilename As String = "" 'local copy
    ''' <summary>
    ''' Written as XMLFileVersion on every save. mvarXMLFileVersion receives the value read back,
    ''' and LoadYW5 parses the file a second time when that value is below 3.
    ''' </summary>
    Private Const SystemXMLFileVersion As Integer = 4
    Private mvarXMLFileVersion As Integer 'Set at OpenXML - XML file version read in
    'YW5 Form
    Private mvarTITLE As String = "" 'local copy
    Private mvarBio As String = "" 'local copy
    Private mvarAuthorname As String = "" 'local copy
    Private mvarDesc As String = "" 'local copy
    Private mvarLatexHeaderFile As String = "" 'local copy

    ''' <summary>
    ''' The word target and its two dates are saved inside PROJECT and restored by UpdateFromXML.
    ''' </summary>
    Private mvarWordTargetStartDate As Date
    Private mvarWordTargetEndDate As Date
    Private mvarWordTarget As Integer

    Private mvarLatexSingleQuotes As Boolean
    Private mvarLatexSuppressChapterTitles As Boolean
    Private mvarLatexSceneDividerStyle As Integer
    Private mvarHtmlSceneDivider As String
    Private mvarHTMLEncoding As String
    Private mvarHTMLUnicode As Boolean

    'Only used by Visual Client :
    Private mvarEndFrontMatterChID As Integer
    Private mvarEndMiddleChID As Integer
    Private mvarEndBeginningChID As Integer
    Private mvarWordCountStart As Integer
    ''' <summary>
    ''' Both deadline arrays have slots 0 to 6, but DataAsXML and UpdateFromXML use only 1 to 5.
    ''' mvarFieldTitle has slots 0 to 5, and only 1 to 4 are saved. Values kept in other slots exist
    ''' only in memory.
    ''' </summary>
    Private mvarDeadlineDate(6) As Date
    Private mvarDeadlineStartDate(6) As Date
    Private mvarFieldTitle(5) As String 'local copy
    ''' <summary>
    ''' Written Base64-encoded, and only while UsePassword is True. CreateFromXML reads it back only
    ''' when UsePassword is True, so a password set with UsePassword off does not survive a save and
    ''' reload.
    ''' </summary>
    Private mvarPassword As String = "" 'local copy
    Private mvarUsePassword As Boolean
    Private mvarCollab As Boolean
    Private mvarCollabFolder As String = ""

    'Not saved in Project file (backup only):
    Private mvarLastViewedScID As Integer
    ''' <summary>
    ''' DataAsXML writes only the date part. BackupProject sets this, together with the file name
    ''' below, after a backup that includes scene content succeeds.
    ''' </summary>
    Private mvarLastFullBackup As Date
    Private mvarLastFullBackupFilename As String = ""
    Private mvarMRUSpecificDate As Date
    Private mvarMRUSpecificTime As Date
    Private mvarWordLogs As New clsWordLogs

    ''' <summary>
    ''' VB runtime file number of the lock file held open while a project is loaded. 0 means no
    ''' handle is open, which UnlockProject checks before calling FileClose.
    ''' </summary>
    Private ProjectLockFileNum As Integer 'File number to be locked while project is in use

    ''' <summary>
    ''' Keeps SaveProject from starting a second save while one is running. It is set when a save
    ''' starts and cleared on success, on user cancel and on exception.
    ''' </summary>
    Private mvarSaving As Boolean
    Public ReadOnly Property Saving() As Boolean
        Get
            Saving = mvarSaving
        End Get
    End Property
    ''' <summary>
    ''' True from just before LoadYW5 reads the file until it finishes, on the success and failure
    ''' paths alike.
    ''' </summary>
    Private mvarLoading As Boolean
    Public ReadOnly Property Loading() As Boolean
        Get
            Loading = mvarLoading
        End Get
    End Property
    Public ReadOnly Property WordLogs() As clsWordLogs
        Get
            WordLogs = mvarWordLogs
        End Get
    End Property
    Public Sub New()
        ' The library's assembly version is logged once for each project object created.
        clsShared.cLog.AddAction("YW5Lib.dll: " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString, "", "")
    End Sub
    ''' <summary>
    ''' Each ID is stored as a string under itself as the key, in chapter collection order. Since
    ''' keys must be unique, Collection.Add would throw if two chapters shared an ID.
    ''' </summary>
    Public Function AllChapterIDs() As Collection
        Dim col As New Collection
        Dim ID As String
        Dim i As Integer
        For i = 1 To ChapterCount
            ID = CStr(Chapters.ByIndex(i).ID)
            col.Add(ID, ID)
        Next i
        AllChapterIDs = col
    End Function

    Public Property LastFullBackup() As Date
        Get
            LastFullBackup = mvarLastFullBackup
        End Get
        Set(ByVal Value As Date)
            mvarLastFullBackup = Value
        End Set
    End Property
    Public ReadOnly Property LastFullBackupFilename() As String
        Get
            LastFullBackupFilename = mvarLastFullBackupFilename
        End Get
    End Property
    ''' <summary>
    ''' The inverse of IsEmpty: True once a load or save has set a project file name.
    ''' </summary>
    Public Function NotBlank() As Boolean
        If mvarXMLFilename <> "" Then NotBlank = True Else NotBlank = False
    End Function
    Public ReadOnly Property Books() As clsBooks
        Get
            Books = cBooks
        End Get
    End Property
    Public ReadOnly Property Parts() As clsParts
        Get
            Parts = cParts
        End Get
    End Property
    Public ReadOnly Property Scenes() As clsScenes
        Get
            Scenes = cScenes
        End Get
    End Property
    Public ReadOnly Property Chapters() As clsChapters
        Get
            Chapters = cChapters
        End Get
    End Property
    Public ReadOnly Property Locations() As clsLocations
        Get
            Locations = cLocations
        End Get
    End Property

    Public ReadOnly Property Items() As clsItems
        Get
            Items = cItems
        End Get
    End Property

    Public ReadOnly Property Chars() As clsCharacters
        Get
            Chars = cChars
        End Get
    End Property

    Public ReadOnly Property Notes() As clsNotes
        Get
            Notes = cNotes
        End Get
    End Property
    Public Property WordTargetStartDate() As Date
        Get
            WordTargetStartDate = mvarWordTargetStartDate
        End Get
        Set(ByVal Value As Date)
            mvarWordTargetStartDate = Value
        End Set
    End Property
    Public Property LastViewedScID() As Integer
        Get
            LastViewedScID = mvarLastViewedScID
        End Get
        Set(ByVal ScID As Integer)
            mvarLastViewedScID = ScID
        End Set
    End Property
    Public Property UsePassword() As Boolean
        Get
            UsePassword = mvarUsePassword
        End Get
        Set(ByVal vNewValue As Boolean)
            mvarUsePassword = vNewValue
        End Set
    End Property

    Public Property Collab() As Boolean
        Get
            Collab = mvarCollab
        End Get
        Set(ByVal vNewValue As Boolean)
            mvarCollab = vNewValue
        End Set
    End Property
    Public Property CollabFolder() As String
        Get
            CollabFolder = mvarCollabFolder
        End Get
        Set(ByVal Value As String)
            mvarCollabFolder = Value
        End Set
    End Property
    Public Property LatexSingleQuotes() As Boolean
        Get
            LatexSingleQuotes = mvarLatexSingleQuotes
        End Get
        Set(ByVal Value As Boolean)
            mvarLatexSingleQuotes = Value
        End Set
    End Property
    Public Property LatexSuppressChapterTitles() As Boolean
        Get
            LatexSuppressChapterTitles = mvarLatexSuppressChapterTitles
        End Get
        Set(ByVal Value As Boolean)
            mvarLatexSuppressChapterTitles = Value
        End Set
    End Property

    Public Property LatexSceneDividerStyle() As Integer
        Get
            LatexSceneDividerStyle = mvarLatexSceneDividerStyle
        End Get
        Set(ByVal Value As Integer)
            mvarLatexSceneDividerStyle = Value
        End Set
    End Property
    Public Property HtmlSceneDivider() As String
        Get
            HtmlSceneDivider = mvarHtmlSceneDivider
        End Get
        Set(ByVal Value As String)
            mvarHtmlSceneDivider = Value
        End Set
    End Property
    Public Property HtmlEncoding() As String
        Get
            HtmlEncoding = mvarHTMLEncoding
        End Get
        Set(ByVal Value As String)
            mvarHTMLEncoding = Value
        End Set
    End Property
    Public Property HtmlUnicode() As Boolean
        Get
            HtmlUnicode = mvarHTMLUnicode
        End Get
        Set(ByVal Value As Boolean)
            mvarHTMLUnicode = Value
        End Set
    End Property
    Public Property WordTargetEndDate() As Date
        Get
            WordTargetEndDate = mvarWordTargetEndDate
        End Get
        Set(ByVal Value As Date)
            mvarWordTargetEndDate = Value
        End Set
    End Property
    Public Property WordTarget() As Integer
        Get
            WordTarget = mvarWordTarget
        End Get
        Set(ByVal Value As Integer)
            mvarWordTarget = Value
        End Set
    End Property
    Public Property WordCountStart() As Integer
        Get
            WordCountStart = mvarWordCountStart
        End Get
        Set(ByVal Value As Integer)
            mvarWordCountStart = Value
        End Set
    End Property
    Public Property MRUSpecificDate() As Date
        Get
            MRUSpecificDate = mvarMRUSpecificDate
        End Get
        Set(ByVal vNewValue As Date)
            mvarMRUSpecificDate = vNewValue
        End Set
    End Property
    Public Property MRUSpecificTime() As Date
        Get
            MRUSpecificTime = mvarMRUSpecificTime
        End Get
        Set(ByVal vNewValue As Date)
            mvarMRUSpecificTime = vNewValue
        End Set
    End Property
    ''' <summary>
    ''' As the class's default property, project(i) reads or writes deadline i. With On Error Resume
    ''' Next, reading an index outside 0 to 6 returns the default Date, and writing one is ignored.
    ''' Only slots 1 to 5 are saved.
    ''' </summary>
    Default Public Property DeadlineDate(ByVal Index As Integer) As Date
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print Books(index).DeadlineDate
            On Error Resume Next
            DeadlineDate = mvarDeadlineDate(Index)
        End Get
        Set(ByVal Value As Date)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: Books(index).DeadlineDate = X Date
            On Error Resume Next
            mvarDeadlineDate(Index) = Value
        End Set
    End Property
    Public Property DeadlineStartDate(ByVal Index As Integer) As Date
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print Books(index).DeadlineStartDate
            On Error Resume Next
            DeadlineStartDate = mvarDeadlineStartDate(Index)
        End Get
        Set(ByVal Value As Date)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: Books(index).DeadlineStartDate = X Date
            On Error Resume Next
            mvarDeadlineStartDate(Index) = Value
        End Set
    End Property
    ''' <summary>
    ''' An empty slot reads back as the translation of FieldDefault(Index), while the setter stores
    ''' the raw text. Assigning an empty string therefore brings back the default on read, and
    ''' DataAsXML saves the raw slots, never the defaults.
    ''' </summary>
    Public Property FieldTitle(ByVal Index As Integer) As String
        Get
            'used when retrieving value of a property, on the right side of an assignment.
            'Syntax: Debug.Print Books(index).FieldTitle
            On Error Resume Next
            Dim strText As String
            strText = mvarFieldTitle(Index)
            If strText = "" Then strText = clsShared.cLang.GetTranslation(FieldDefault(Index))
            FieldTitle = strText
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of an assignment.
            'Syntax: Books(index).FieldTitle = X String
            On Error Resume Next
            mvarFieldTitle(Index) = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Title = mvarTITLE
        End Get
        Set(ByVal vNewValue As String)
            mvarTITLE = vNewValue
        End Set
    End Property
    Public Property AuthorName() As String
        Get
            AuthorName = mvarAuthorname
        End Get
        Set(ByVal vNewValue As String)
            mvarAuthorname = vNewValue
        End Set
    End Property
    Public Property Password() As String
        Get
            Password = mvarPassword
        End Get
        Set(ByVal vNewValue As String)
            mvarPassword = vNewValue
        End Set
    End Property

    Public Property EndFrontmatterChID() As Integer
        Get
            EndFrontmatterChID = mvarEndFrontMatterChID
        End Get
        Set(ByVal Value As Integer)
            mvarEndFrontMatterChID = Value
        End Set
    End Property
    Public Property EndBeginningChID() As Integer
        Get
            EndBeginningChID = mvarEndBeginningChID
        End Get
        Set(ByVal Value As Integer)
            mvarEndBeginningChID = Value
        End Set
    End Property
    Public Property EndMiddleChID() As Integer
        Get
            EndMiddleChID = mvarEndMiddleChID
        End Get
        Set(ByVal Value As Integer)
            mvarEndMiddleChID = Value
        End Set
    End Property
    ''' <summary>
    ''' Sums ChapterWordcount with unused excluded, so unused scenes and all scenes in unused or
    ''' notes-type chapters do not count. WordcountWithUnused below counts every scene of every
    ''' chapter.
    ''' </summary>
    Public Function Wordcount() As Integer
        Dim cChapter As clsChapter
        Wordcount = 0
        For Each cChapter In cChapters
            Wordcount = Wordcount + ChapterWordcount(cChapter.ID, False)
        Next
    End Function
    Public Function WordcountWithUnused() As Integer
        Dim cChapter As clsChapter
        WordcountWithUnused = 0
        For Each cChapter In cChapters
            WordcountWithUnused = WordcountWithUnused + ChapterWordcount(cChapter.ID, True)
        Next
    End Function
    ''' <summary>
    ''' Takes a string such as "7;3;;12", skips empty pieces, and drops unused chapters unless
    ''' WithUnused is set. The IDs come back in the project's chapter order, not the string's: if
    ''' chapters are ordered 3, 7, 12, the example gives 3, 7, 12. Values are integer IDs keyed by
    ''' their string form.
    ''' </summary>
    Public Function SelectedChapterIDs(ByVal ChIDsSemiColonSeparated As String, ByVal WithUnused As Boolean) As Collection
        Dim colNewChapIDs As Collection 'Working collection holding the IDs
        Dim strSplit() As String
        Dim strID As String
        Dim cChapter As clsChapter
        colNewChapIDs = New Collection
        SelectedChapterIDs = New Collection
        strSplit = Split(ChIDsSemiColonSeparated, ";")
        For Each strID In strSplit
            'Construct a collection of strID values
            If strID.Length > 0 Then
                If WithUnused = True Or ChapterByID(CInt(strID)).Unused = False Then
                    colNewChapIDs.Add(strID, strID) 'Strings so I can re-use the same collection object as with Scenes
                End If
            End If
        Next
        'Sort by chapter sort order...
        For Each cChapter In Chapters
            If colNewChapIDs.Contains(CType(cChapter.ID, String)) Then
                'cChapter is in the list
                SelectedChapterIDs.Add(cChapter.ID, CType(cChapter.ID, String))
            End If
        Next
    End Function
    ''' <summary>
    ''' With WithUnused False, only each scene's own Unused flag is tested. Unlike ChapterWordcount,
    ''' the chapter's Unused flag and Type do not change the count.
    ''' </summary>
    Public ReadOnly Property ChapterSceneCount(ByVal ChID As Integer, ByVal WithUnused As Boolean) As Integer
        Get
            Dim cChapter As clsChapter
            Dim i, ScID, SCount As Integer
            Dim cScene As clsScene
            cChapter = ChapterByID(ChID)
            If WithUnused = True Then
                ChapterSceneCount = cChapter.SceneCount
            Else
                SCount = 0
                For i = 1 To cChapter.SceneCount
                    ScID = cChapter.SceneID(i)
                    cScene = SceneByID(ScID)
                    If cScene.Unused = False Then
                        SCount = SCount + 1
                    End If
                Next
                ChapterSceneCount = SCount
            End If
        End Get
    End Property
    ''' <summary>
    ''' With WithUnused False, a chapter that is unused or not ChapterNormal counts 0; otherwise
    ''' only scenes marked unused are skipped. For example, a normal chapter with a used 500-word
    ''' scene and an unused 200-word scene gives 500, or 700 with WithUnused. The same chapter typed
    ''' as notes gives 0, or 700 with WithUnused.
    ''' </summary>
    Public ReadOnly Property ChapterWordcount(ByVal ChID As Integer, ByVal WithUnused As Boolean) As Long
        Get
            'Returns the word count (not letter count) of a chapter
            Dim cChapter As clsChapter
            Dim i As Integer
            Dim cScene As clsScene
            cChapter = ChapterByID(ChID)
            ChapterWordcount = 0
            For i = 1 To cChapter.SceneCount
                cScene = SceneByChID(ChID, i)
                If WithUnused = True Then
                    ChapterWordcount = ChapterWordcount + cScene.Wordcount
                Else
                    'Get UNUSED excluded wordcounts
                    If cChapter.Unused = False AndAlso _
                       (cChapter.Type = ChapterTypes.ChapterNormal) AndAlso _
                       cScene.Unused = False Then
                        ChapterWordcount = ChapterWordcount + cScene.Wordcount
                    End If
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Same as the first overload with WithUnused True: every scene counts.
    ''' </summary>
    Public ReadOnly Property ChapterWordcount(ByVal ChID As Integer) As Long
        Get
            'Returns the word count (not letter count) of a chapter
            Dim cChapter As clsChapter
            Dim i As Integer
            Dim cScene As clsScene
            cChapter = ChapterByID(ChID)
            ChapterWordcount = 0
            For i = 1 To cChapter.SceneCount
                cScene = SceneByChID(ChID, i)
                'Get ALL wordcounts, including unused
                ChapterWordcount = ChapterWordcount + cScene.Wordcount
            Next
        End Get
    End Property

    ''' <summary>
    ''' Takes the chapter object itself and reads scene IDs straight from its list, so no chapter
    ''' lookup by ID is needed. RecalcProgressive uses this overload.
    ''' </summary>
    Public ReadOnly Property ChapterWordcount(ByVal Chapter As clsChapter, ByVal WithUnused As Boolean) As Long
        Get
            'Returns the word count (not letter count) of a chapter
            Dim cScene As clsScene
            Dim i As Integer
            ChapterWordcount = 0
            For i = 1 To Chapter.SceneCount
                cScene = SceneByID(Chapter.SceneID(i))
                If WithUnused = True Then
                    ChapterWordcount = ChapterWordcount + cScene.Wordcount
                Else
                    'Get UNUSED excluded wordcounts
                    If Chapter.Unused = False AndAlso _
                       (Chapter.Type = ChapterTypes.ChapterNormal) AndAlso _
                       cScene.Unused = False Then
                        ChapterWordcount = ChapterWordcount + cScene.Wordcount
                    End If
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Adds up Lettercount for every scene in the chapter, with no unused filtering.
    ''' </summary>
    Public ReadOnly Property ChapterLetterCount(ByVal ChID As Integer) As Long
        Get
            Dim cChapter As clsChapter
            Dim i As Integer
            Dim cScene As clsScene
            cChapter = ChapterByID(ChID)
            ChapterLetterCount = 0
            For i = 1 To cChapter.SceneCount
                cScene = SceneByChID(ChID, i)
                ChapterLetterCount = ChapterLetterCount + cScene.Lettercount
            Next
        End Get
    End Property
    Public ReadOnly Property ChapterCount() As Integer
        Get
            ChapterCount = cChapters.Count
        End Get
    End Property
    Public ReadOnly Property SceneCount() As Integer
        Get
            SceneCount = cScenes.Count
        End Get
    End Property
    ''' <summary>
    ''' A scene is skipped when it is unused, or when its chapter is unused or notes-type. The
    ''' chapter is found through the scene's BelongsToChID, which LoadYW5 brings into line with the
    ''' chapters' scene lists.
    ''' </summary>
    Public ReadOnly Property UsedSceneCount() As Integer
        Get
            Dim cScene As clsScene
            UsedSceneCount = 0
            For Each cScene In Scenes
                If cScene.Unused = True Or _
                    ChapterByID(cScene.BelongsToChID).Unused = True Or _
                    ChapterByID(cScene.BelongsToChID).Type = ChapterTypes.ChapterNotes Then
                    'Ignore this one
                Else
                    UsedSceneCount = UsedSceneCount + 1
                End If
            Next
        End Get

    End Property
    Public ReadOnly Property LocationCount() As Integer
        Get
            ' If reading the count raises an error, the property returns 0.
            On Error Resume Next
            LocationCount = cLocations.Count
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            ItemCount = cItems.Count
        End Get
    End Property

    Public ReadOnly Property NoteCount() As Integer
        Get
            NoteCount = cNotes.Count
        End Get
    End Property

    Private ReadOnly Property ChapterByIndex(ByVal Index As Integer) As clsChapter
        Get 'Must always return something, so can't use IDX
            ChapterByIndex = cChapters.ChapterByIndex(Index)
        End Get
    End Property
    Public ReadOnly Property ChapterByID(ByVal ID As Integer) As clsChapter
        Get 'Must always return something, so can't use IDX
            ChapterByID = cChapters.ChapterByID(ID)
        End Get
    End Property

    Public ReadOnly Property LocationByIndex(ByVal Index As Integer) As clsLocation
        Get
            LocationByIndex = cLocations.LocationByIndex(Index)
        End Get
    End Property
    Public ReadOnly Property LocationByID(ByVal ID As Integer) As clsLocation
        Get
            LocationByID = cLocations.LocationByID(ID)
        End Get
    End Property

    Private ReadOnly Property ItemByIndex(ByVal Index As Integer) As clsItem
        Get
            ItemByIndex = cItems.ItemByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property ItemByID(ByVal ID As Integer) As clsItem
        Get
            ItemByID = cItems.ItemByID(ID)
        End Get
    End Property

    Private ReadOnly Property SceneByIndex(ByVal Index As Integer) As clsScene
        Get
            SceneByIndex = cScenes.SceneByIndex(Index)
        End Get
    End Property
    Public ReadOnly Property SceneByID(ByVal ID As Integer) As clsScene
        Get
            SceneByID = cScenes.SceneByID(ID)
        End Get
    End Property
    ''' <summary>
    ''' IDX is a 1-based position within the chapter. An out-of-range position gives scene ID 0 from
    ''' clsChapter.SceneID, and that 0 is then looked up like any other ID.
    ''' </summary>
    Public ReadOnly Property SceneByChID(ByVal ChID As Integer, ByVal IDX As Integer) As clsScene
        Get
            Return SceneByID(ChapterByID(ChID).SceneID(IDX))
        End Get
    End Property
    Public ReadOnly Property NoteByID(ByVal ID As Integer) As clsNote
        Get
            NoteByID = cNotes.NoteByID(ID)
        End Get
    End Property
    ''' <summary>
    ''' ID 0 returns a new, stand-alone character titled "N/A" instead of doing a lookup, so list
    ''' builders print a placeholder. That object is not added to the project.
    ''' </summary>
    Public ReadOnly Property CharByID(ByVal ID As Integer) As clsCharacter
        Get
            If ID = 0 Then
                CharByID = New clsCharacter
                CharByID.Title = "N/A"
            Else
                CharByID = cChars.CharByID(ID)
            End If
        End Get
    End Property
    Public ReadOnly Property CharCount() As Integer
        Get
            CharCount = cChars.Count
        End Get
    End Property
    Private ReadOnly Property CharByIndex(ByVal Index As Integer) As clsCharacter
        Get
            CharByIndex = cChars.CharByIndex(Index)
        End Get
    End Property

    Private ReadOnly Property BookByIndex(ByVal Index As Integer) As clsBook
        Get
            BookByIndex = cBooks.BookByIndex(Index)
        End Get
    End Property
    Public ReadOnly Property BookByID(ByVal ID As Integer) As clsBook
        Get
            BookByID = cBooks.BookByID(ID)
        End Get
    End Property

    Private ReadOnly Property PartByIndex(ByVal Index As Integer) As clsPart
        Get
            PartByIndex = cParts.PartByIndex(Index)
        End Get
    End Property
    Public ReadOnly Property PartByID(ByVal ID As Integer) As clsPart
        Get
            PartByID = cParts.PartByID(ID)
        End Get
    End Property

    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' True until a load or save sets the file name; Clear empties it again.
            If FileWithPath = "" Then IsEmpty = True Else IsEmpty = False
        End Get
    End Property
    Public Property FileWithPath() As String
        Get
            FileWithPath = mvarXMLFilename
        End Get
        Set(ByVal value As String)
            mvarXMLFilename = value
        End Set
    End Property
    Public Property DescText() As String
        Get
            DescText = mvarDesc
        End Get
        Set(ByVal Value As String)
            mvarDesc = Value
        End Set
    End Property
    Public Property LatexHeaderFile() As String
        Get
            LatexHeaderFile = mvarLatexHeaderFile
        End Get
        Set(ByVal Value As String)
            mvarLatexHeaderFile = Value
        End Set
    End Property
    Public Property AuthorBio() As String
        Get
            AuthorBio = mvarBio
        End Get
        Set(ByVal Value As String)
            mvarBio = Value
        End Set
    End Property
    ''' <summary>
    ''' Only the chapter is removed. Its scenes stay in the scene collection with BelongsToChID
    ''' still holding the removed ID, and no chapter list refers to them any more.
    ''' </summary>
    Public Sub RemoveChapterOnlyByID(ByVal ID As Integer)
        cChapters.RemoveChapterByID(ID)
        RaiseEvent RemovedChapter(ID)
    End Sub
    Public Sub RemoveChapterANDScenesByID(ByVal ChapterID As Integer)
        Dim i As Integer
        ' Positions run from last to first, because each RemoveSceneByID also takes the ID out of
        ' this chapter's list; counting down keeps the positions not yet visited valid. With three
        ' scenes, positions 3, 2 and 1 are removed in turn.
        For i = cChapters.ChapterByID(ChapterID).SceneCount To 1 Step -1
            RemoveSceneByID(cChapters.ChapterByID(ChapterID).SceneID(i))
        Next
        cChapters.RemoveChapterByID(ChapterID)
        RaiseEvent RemovedChapter(ChapterID)
    End Sub

    Public Sub RemoveCharByID(ByVal ID As Integer)
        Dim i As Integer
        ' Every scene drops the character first, so no scene keeps a reference to the removed ID.
        ' If any step throws, the error is logged and RemovedChar is not raised.
        Try
            'Remove a character from all scenes that have that character
            For i = 1 To SceneCount
                SceneByIndex(i).RemoveCharByID(ID)
            Next
            cChars.RemoveCharByID(ID)
            RaiseEvent RemovedChar(ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Sub RemoveSceneByID(ByVal ID As Integer)
        Try
            Dim cChapter As clsChapter
            ' Every chapter is asked to drop the ID, not only the one named in BelongsToChID, so
            ' no chapter list keeps the removed scene.
            For Each cChapter In Chapters
                cChapter.RemoveSceneByID(ID)
            Next
            cScenes.RemoveSceneByID(ID)
            RaiseEvent RemovedScene(ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Same order as RemoveCharByID: references in scenes first, then the location itself, then the
    ''' event.
    ''' </summary>
    Public Sub RemoveLocationByID(ByVal ID As Integer)
        Dim i As Integer
        Try
            'Remove a Location from all scenes that have that Location
            For i = 1 To SceneCount
                SceneByIndex(i).RemoveLocationByID(ID)
            Next
            cLocations.RemoveLocationByID(ID)
            RaiseEvent RemovedLocation(ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Same order as characters and locations: scene references first, then the item, then the
    ''' event.
    ''' </summary>
    Public Sub RemoveItemByID(ByVal ID As Integer)
        Dim i As Integer
        Try
            'Remove a item from all scenes that have that item
            For i = 1 To SceneCount
                SceneByIndex(i).RemoveItemByID(ID)
            Next
            cItems.RemoveByID(ID)
            RaiseEvent RemovedItem(ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Only the notes collection changes, and no event is raised.
    ''' </summary>
    Public Sub RemoveNoteByID(ByVal ID As Integer)
        cNotes.RemoveNoteByID(ID)
    End Sub
    ''' <summary>
    ''' Folder of the project file. The Logs, Images, Autobackups and Export paths are built on it,
    ''' so they all follow FileWithPath.
    ''' </summary>
    Public Function ProjectPath() As String
        ProjectPath = clsShared.cFile.PathOnly(mvarXMLFilename)
    End Function
    Public Function ExportFolder() As String
        ExportFolder = Path.Combine(clsShared.cFile.PathOnly(mvarXMLFilename), "Export")
    End Function
    ''' <summary>
    ''' Chooses by extension, checking in this order: yw3, yw4 and ywc4 are refused with a message;
    ''' any path containing ".zip\" is refused; a yw5 needs its RTF5 folder; yw5 and ywc5 go to
    ''' LoadYW5; and .bak gets advice. So "C:\a.zip\p.yw5" gets the zip message. Only the LoadYW5
    ''' branch can make the result True.
    ''' </summary>
    Public Function Load(ByVal ProjectFilename As String, ByVal IgnoreLock As Boolean) As Boolean
        Dim strExt As String
        Dim strAltFn As String
        Try
            ' Lower-cased so that "Novel.YW5" is handled like "novel.yw5".
            strExt = clsShared.cFile.ExtOnly(ProjectFilename).ToLower
            If strExt = "yw3" Then
                MsgBox("Can't load YW3 files directly - please use the Import YW3 routine instead.")
            ElseIf strExt = "yw4" Or strExt = "ywc4" Then
                MsgBox("Can't load YW4 files directly - please use the Import YW4 routine instead.")
            ElseIf InStr(ProjectFilename, ".zip\", CompareMethod.Text) > 0 Then
                'Filename path contains the zip filename and an internal folder
                MsgBox("You can't load a yWriter project from a zip archive. Please extract the zip contents first.")
            ElseIf strExt = "yw5" And _
                   Not clsShared.cFile.FolderExists(RTFPathV5(clsShared.cFile.PathOnly(ProjectFilename))) Then
                'Error - No RTF5 folder
                clsShared.cLog.AddAction("Cannot load project " & ProjectFilename & ": There is no RTF5 folder in the project path.", "", "")
                MsgBox("Cannot load your project: There is no RTF5 folder in the project path." & vbNewLine & _
                             "(This vital folder holds all the files with your scene content, and must be in the same location as your YW5 project file.)" & _
                             vbNewLine & "If you're trying to load a project from a Zip archive, you must extract the entire archive first.", _
                             MsgBoxStyle.Exclamation)
            ElseIf strExt = "yw5" Or strExt = "ywc5" Then
                Load = LoadYW5(ProjectFilename, IgnoreLock)
                If Load = True Then
                    ' The ywc5 notice is shown only when the lock is not being ignored.
                    If strExt = "ywc5" And Not IgnoreLock Then
                        'Save As YW5
                        clsShared.cLog.AddAction("Loaded a yWC5 file", "", "")
                        MsgBox("IMPORTANT!" & vbNewLine & _
                         "You've loaded an all-in-one 'ywc' project file. When it saves, you'll need to specify a new project folder to save it init'll be saved as a regular 'yw5' file with separate scene RTF files. If you want to update the ywc5 file instead, you need to click 'Tools' then 'Backups' then 'Save project content to single file'")
                    End If
                End If

            ElseIf clsShared.cFile.ExtOnly(ProjectFilename).ToLower = "bak" Then
                'Looks like the user is trying to open a backup copy
                'Check to see if there is an original version
                strAltFn = Replace(clsShared.cFile.FileOnly(ProjectFilename), ".bak", "", , , CompareMethod.Text)
                MsgBox("The file you're trying to load is a backup copy (.yw5.bak) of an original project (.yw5)" & vbNewLine & _
                       "I strongly recommend you open the project folder and compare the file dates of " & _
                       strAltFn & " and " & clsShared.cFile.FileOnly(ProjectFilename) & vbNewLine & _
                       "If the file '" & clsShared.cFile.FileOnly(ProjectFilename) & "' is newer, you need to rename it and remove the .bak file extension before loading it again.")
            Else
                'Not a recognised extension
                clsShared.cLog.ShowMinorError(clsShared.cFile.FileOnly(ProjectFilename) & " is not a valid project file. Load cancelled.")
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    Private Function LoadYW5(ByVal ProjectFilename As String, ByVal IgnoreLock As Boolean) As Boolean
        ' With On Error GoTo and Resume Next, any runtime error is logged, sets the result False,
        ' and carries on at the next statement. Because every stage below checks LoadYW5, later
        ' stages then skip, and the failure block releases the lock and clears the project.
        On Error GoTo [Catch]
        Dim strProjData As String
        Dim strProjPath As String
        Dim strRTFPath As String
        Dim bUserCancel As Boolean
        Dim blnLocked As Boolean
        Dim bWCLog As Boolean
        ' Clearing first unlocks any project opened earlier and empties every collection, so none
        ' of its data mixes with the new load.
        Clear()
        LoadYW5 = True
        bUserCancel = False
        'Busy mouse
        clsShared.cSubs.BusyMouse()
        If IgnoreLock = False Then
            If ProjectIsLocked(ProjectFilename) = True Then
                ' blnLocked is kept apart from the result so the failure block can show the
                ' already-open message instead of an error report.
                blnLocked = True
                clsShared.cLog.AddAction("Project " & ProjectFilename & " is already locked. Cannot load it.", "", "")
                LoadYW5 = False
            End If
        End If
        Dim strBuffer As String = ""
        Dim strData As String
        mvarLoading = True
        If LoadYW5 = True Then
            RaiseEvent Progress("Loading Project")
        End If
        If LoadYW5 = True Then
            ' FileWithPath reads this field, so it has to be set before the file is read below.
            mvarXMLFilename = ProjectFilename 'May have been changed by the user
        End If
        If IgnoreLock = False Then
            If LoadYW5 = True Then
                ' A failed lock is only logged, and loading goes on without it.
                If LockProject(ProjectFilename) = False Then
                    clsShared.cLog.AddAction("Unable to lock project " & ProjectFilename & " - already open elsewhere?", "", "")
                Else
                    'Lock signalled
                End If
            End If
        End If
        'Extract data folder+filename
        strProjPath = clsShared.cFile.PathOnly(ProjectFilename)
        strRTFPath = RTFPathV5(strProjPath) 'For if folder was changed by user
        If LoadYW5 = True Then
            clsShared.cLog.AddAction("Loading from " & strProjPath, "", "")
            ' The whole file is read once into strBuffer, and each section below is cut out of
            ' this buffer.
            clsShared.cFile.ReadTextAuto(FileWithPath, strBuffer, True)
            If mvarXMLFilename.ToLower.EndsWith("ywc5") Then
                bWCLog = True
            End If
        End If
        If LoadYW5 = True Then
            'If there's no rtf path but we have an RTF folder - looks like a previous incomplete save, so rename RTF folder to RTF5
            If clsShared.cFile.FolderExists(strRTFPath) = False And clsShared.cFile.FolderExists(Path.Combine(strProjPath, "RTF")) = True Then
                clsShared.cLog.AddAction("Renaming RTF folder to RTF5", "", "")
                clsShared.cFile.MoveFolder(Path.Combine(strProjPath, "RTF"), strRTFPath)
            End If
        End If
        If LoadYW5 = True Then
            ' Takes the encoding from the XML declaration. From version="1.0" encoding="utf-8",
            ' the text after the last "=" is "utf-8" with quotes, and removing the quotes leaves
            ' utf-8. That value, lower-cased, is compared with the system default encoding's
            ' BodyName, and if they differ the user can cancel. If the declaration has no "=",
            ' InStrRev gives 0 and the whole declaration text is compared.
            strData = clsShared.cHtml.Extract(strBuffer, "<?xml", "?>")
            strData = Mid(strData, InStrRev(strData, "=") + 1)
            strData = Replace(strData, """", "")
            'file is saved with correct encoding
            If strData.ToLower <> System.Text.Encoding.Default.BodyName Then
                If MsgBox("WARNING! File was saved with encoding '" & strData.ToLower & "' but your version of windows is using encoding '" & System.Text.Encoding.Default.BodyName & "'" & vbNewLine & _
                          "If you continue, your data might get corrupted. Are you sure you want to open this file?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    'Cancel
                    clsShared.cLog.AddError("User cancelled loading - File was saved with encoding '" & strData.ToLower & _
                        "' but this version of windows is using encoding '" & System.Text.Encoding.Default.BodyName & "'", MethodBase.GetCurrentMethod())
                    LoadYW5 = False
                End If
            End If
            If LoadYW5 = True Then
                'PROJECT
                strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECT>", "</PROJECT>")
                ' The PROJECT section fills the project-level fields. If the file version it holds
                ' is below 3, the file is read and PROJECT parsed a second time.
                If CreateFromXML(strProjData) = False Then
                    clsShared.cLog.AddError("Load failed ... unable to extract project data from " & FileWithPath, MethodBase.GetCurrentMethod())
                    LoadYW5 = False
                ElseIf mvarXMLFileVersion < 3 Then
                    'BROKEN - IF XPARSE COULD NOT READ, THEN REPARSE UNICODE
                    clsShared.cFile.ReadTextAuto(FileWithPath, strBuffer, True)
                    strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECT>", "</PROJECT>")
                    If CreateFromXML(strProjData) = False Then
                        clsShared.cLog.AddError("Load failed ... unable to extract project data from unicode file " & FileWithPath, MethodBase.GetCurrentMethod())
                        LoadYW5 = False
                    End If
                End If
            End If
        End If

        If LoadYW5 = True Then
            ' A failed or cancelled password dialog sets bUserCancel, which suppresses the error
            ' report in the failure block.
            If UsePassword = True Then
                Dim frmPass As New frmPasswordEntry(Password)
                frmPass.ShowDialog()
                If frmPass.PasswordOk = False Then
                    LoadYW5 = False
                    bUserCancel = True
                    clsShared.cLog.AddAction("Project load cancelled - password protected, user did not enter the password.", "", "")
                    MsgBox("Project load cancelled.")
                End If
            End If
        End If

        If LoadYW5 = True Then
            'BOOKS
            RaiseEvent Progress("Loading Books")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECTBOOKS>", "</PROJECTBOOKS>")
            If cBooks.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Unable to extract book data from " & FileWithPath, "", "")
            End If
        End If

        If LoadYW5 = True Then
            'PARTS
            RaiseEvent Progress("Loading Parts")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECTPARTS>", "</PROJECTPARTS>")
            If cParts.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Unable to extract book data from " & FileWithPath, "", "")
            End If
        End If
        If LoadYW5 = True Then
            'CHAPTERS
            RaiseEvent Progress("Loading Chapters")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<CHAPTERS>", "</CHAPTERS>")
            If cChapters.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Load failed ... unable to extract chapter data from " & FileWithPath, "", "")
                LoadYW5 = False
            End If
        End If

        If LoadYW5 = True Then
            'SCENES
            RaiseEvent Progress("Loading Scenes")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<SCENES>", "</SCENES>")
            ' Scenes receive the project folder as well as their XML. bWCLog is True only when the
            ' file name ends in ywc5.
            If cScenes.CreateFromXML(strProjPath, strProjData, bWCLog) = False Then
                clsShared.cLog.AddAction("Load failed ... unable to extract scene data / load scenes from " & FileWithPath, "", "")
                LoadYW5 = False
            End If
        End If

        If LoadYW5 = True Then
            'LOCATIONS
            RaiseEvent Progress("Loading Locations")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<LOCATIONS>", "</LOCATIONS>")
            If cLocations.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Load failed ... unable to extract location data from " & FileWithPath, "", "")
                LoadYW5 = False
            End If
        End If

        If LoadYW5 = True Then
            'CHARACTERS
            RaiseEvent Progress("Loading Characters")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<CHARACTERS>", "</CHARACTERS>")
            If cChars.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Load failed ... unable to extract character data from " & FileWithPath, "", "")
                LoadYW5 = False
            End If
        End If

        If LoadYW5 = True Then
            'ITEMS
            RaiseEvent Progress("Loading Items")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<ITEMS>", "</ITEMS>")
            If cItems.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Load failed ... unable to extract items data from " & FileWithPath, "", "")
                LoadYW5 = False
            End If
        End If

        If LoadYW5 = True Then
            'NOTES
            RaiseEvent Progress("Loading Notes")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECTNOTES>", "</PROJECTNOTES>")
            If cNotes.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Unable to extract notes data from " & FileWithPath, "", "")
            End If
        End If

        If LoadYW5 = True Then
            'VARIABLES
            RaiseEvent Progress("Loading Variables")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECTVARS>", "</PROJECTVARS>")
            If cVars.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Unable to extract variables from " & FileWithPath, "", "")
            End If
        End If

        If LoadYW5 = True Then
            'CUSTOM EXPORTS
            RaiseEvent Progress("Loading Custom Exports")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<PROJECTEXPS>", "</PROJECTEXPS>")
            If cExports.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Unable to extract Custom Exports from " & FileWithPath, "", "")
            End If
        End If

        If LoadYW5 = True Then
            'WORDCOUNT LOGS
            RaiseEvent Progress("Loading Wordcount Logs")
            strProjData = clsShared.cHtml.ExtractWithTags(strBuffer, "<WCLog>", "</WCLog>")
            If mvarWordLogs.CreateFromXML(strProjData) = False Then
                clsShared.cLog.AddAction("Unable to extract wordcount log data from " & FileWithPath, "", "")
            End If

        End If

        ' The failure path releases the lock and clears the project before telling the user, so no
        ' half-loaded project stays in memory.
        If LoadYW5 = False Then
            UnlockProject(ProjectFilename)
            Clear()
            clsShared.cSubs.NormalMouse()
            If blnLocked Then
                MsgBox("This project is already open in another copy of yWriter." & vbNewLine & _
                       "If you don't think this is the case, please close ALL instances of yWriter and try again.", MsgBoxStyle.Exclamation, "Unable to load " & ProjectFilename)
            Else
                RaiseEvent HideSplash()
                If bUserCancel = False Then
                    clsShared.cShowError.ShowErr("There was an error loading this project. Please submit an error report - and if possible, email your YW5 project file to support @ mail.example", MethodBase.GetCurrentMethod(), "")
                End If
            End If
        Else
            Dim cChapter As clsChapter
            Dim cScene As clsScene
            Dim i As Integer
            'Now set the BelongsToID for all scenes from the Chapters collection...
            For Each cChapter In Chapters
                For i = 1 To cChapter.SceneCount
                    cScene = SceneByID(cChapter.SceneID(i))
                    If cScene.BelongsToChID <> cChapter.ID Then
                        clsShared.cLog.AddAction("Scene ID " & cScene.ID & " says it belongs to chapter ID " & cScene.BelongsToChID & " but should be " & cChapter.ID & ". Fixed", "", "")
                        cScene.BelongsToChID = cChapter.ID
                    End If
                Next
            Next
            RaiseEvent Progress("Loading Complete")
            'After load complete and mouse reset, display an error message if we hit an indexing error
            If ProjectIsSane() = False Then
                clsShared.cShowError.ShowErr("Indexing error in project file", MethodBase.GetCurrentMethod(), "")
            Else
                MakeSubFolders()
                RaiseEvent Progress("Creating autobackups")
                ' With False, the backup zip gets the project file but not the scene RTF files.
                BackupProject(False) 'Make a save run with scene text
            End If
        End If

        ' Reached on the success and failure paths alike, so the loading flag and the mouse cursor
        ' are reset either way.
        mvarLoading = False
        clsShared.cSubs.NormalMouse()
        Exit Function

[Catch]:
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        LoadYW5 = False
        Resume Next
    End Function
    Public Function QuickSaveYW5(Optional ByVal SkipCollabSave As Boolean = False) As Boolean
        'Standard save
        QuickSaveYW5 = SaveYW5(False)
        ' Collab work runs only after a successful save, and SkipCollabSave lets the caller leave
        ' it out.
        If QuickSaveYW5 = True Then
            If Collab = True And SkipCollabSave = False Then
                cCollab.CreateDiff(Me, FileWithPath)
            End If
        End If
    End Function

    Public Function FullSaveYW5() As Boolean
        'Save with RTF
        FullSaveYW5 = SaveYW5(True)
        If FullSaveYW5 = True Then
            If Collab = True Then
                cCollab.CreateDiff(Me, FileWithPath)
            End If
        End If
    End Function

    Private Function SaveYW5(ByVal ForceSaveRTF As Boolean) As Boolean
        If mvarXMLFilename = "" Then
            SaveYW5 = SaveProject(ForceSaveRTF, False)
        Else
            ' Forces the .yw5 extension, so a project loaded from "Novel.ywc5" is saved as
            ' "Novel.yw5" with separate scene files. An empty name stays empty, and SaveProject
            ' then asks for one.
            mvarXMLFilename = clsShared.cFile.FileWithoutExt(mvarXMLFilename) & ".yw5"
            SaveYW5 = SaveProject(ForceSaveRTF, False)
        End If
    End Function
    Public Function QuickSaveYWCompacted5() As Boolean
        'Standard save
        mvarXMLFilename = clsShared.cFile.FileWithoutExt(mvarXMLFilename) & ".ywc5"
        QuickSaveYWCompacted5 = SaveProject(False, True)
    End Function
    Public Function FullSaveYWCompacted5() As Boolean
        'Save with RTF
        mvarXMLFilename = clsShared.cFile.FileWithoutExt(mvarXMLFilename) & ".ywc5"
        FullSaveYWCompacted5 = SaveProject(True, True)
    End Function
    Public Function ExportCharacters(ByVal Filename As String) As Boolean
        ' Any runtime error sets the result False and resumes at the next line, so the user still
        ' sees the failure message.
        On Error GoTo [Catch]
        ExportCharacters = True
        Dim sb As New StringBuilder()
        sb.AppendLine(clsShared.cHtml.XMLHeader)
        If cChars.WriteXML(sb) = False Then
            ExportCharacters = False
        Else
            ExportCharacters = clsShared.cFile.WriteFileSysEncoded(Filename, sb.ToString)
        End If
        If ExportCharacters Then
            MsgBox("Your data was saved to " & Filename)
        Else
            MsgBox("Unable to save file.")
        End If
        Exit Function
[Catch]:
        ExportCharacters = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function
    Public Function ExportItems(ByVal Filename As String) As Boolean
        On Error GoTo [Catch]
        ExportItems = True
        Dim sb As New StringBuilder()
        sb.AppendLine(clsShared.cHtml.XMLHeader)
        If cItems.WriteXML(sb) = False Then
            ExportItems = False
        Else
            ExportItems = clsShared.cFile.WriteFileSysEncoded(Filename, sb.ToString)
        End If
        If ExportItems Then
            MsgBox("Your data was saved to " & Filename)
        Else
            MsgBox("Unable to save file.")
        End If
        Exit Function
[Catch]:
        ExportItems = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function
    Public Function ExportLocations(ByVal Filename As String) As Boolean
        On Error GoTo [Catch]
        ExportLocations = True
        Dim sb As New StringBuilder()
        sb.AppendLine(clsShared.cHtml.XMLHeader)
        If cLocations.WriteXML(sb) = False Then
            ExportLocations = False
        Else
            ' Locations are written with WriteTextFile, while characters and items use
            ' WriteFileSysEncoded.
            ExportLocations = clsShared.cFile.WriteTextFile(Filename, sb.ToString, False)
        End If
        If ExportLocations Then
            MsgBox("Your data was saved to " & Filename)
        Else
            MsgBox("Unable to save file.")
        End If
        Exit Function
[Catch]:
        ExportLocations = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function
    Public Function ImportCharacters(ByVal Filename As String) As Boolean
        On Error GoTo [Catch]
        Dim intStartCount As Integer
        Dim i As Integer
        Dim strBuffer As String

        ' The count is taken before importing, so events are raised only for indexes beyond it;
        ' with 10 characters and 3 added, that is indexes 11 to 13. These events name the new
        ' records only if UpdateFromXML appends new records after the existing ones.
        intStartCount = cChars.Count
        ImportCharacters = True
        strBuffer = ""
        clsShared.cFile.ReadTextAuto(Filename, strBuffer, True)
        ' The UpdateFromXML result is not used; this function gives False only on a runtime error.
        cChars.UpdateFromXML(strBuffer, True, True)
        For i = intStartCount + 1 To cChars.Count
            RaiseEvent AddedNewChar(cChars.IDFromIndex(i))
        Next
        Exit Function
[Catch]:
        ImportCharacters = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    Public Function ImportLocations(ByVal Filename As String) As Boolean
        On Error GoTo [Catch]
        Dim intStartCount As Integer
        Dim i As Integer
        Dim strBuffer As String

        ' Same pattern as ImportCharacters, applied to locations.
        intStartCount = cLocations.Count
        ImportLocations = True
        strBuffer = ""
        clsShared.cFile.ReadTextAuto(Filename, strBuffer, True)
        cLocations.UpdateFromXML(strBuffer, True, True)
        For i = intStartCount + 1 To cLocations.Count
            RaiseEvent AddedNewLocation(cLocations.IDFromIndex(i))
        Next
        Exit Function
[Catch]:
        ImportLocations = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function
    Public Function ImportItems(ByVal Filename As String) As Boolean
        On Error GoTo [Catch]
        Dim intStartCount As Integer
        Dim i As Integer
        Dim strBuffer As String

        ' Same pattern as ImportCharacters, applied to items.
        intStartCount = cItems.Count
        ImportItems = True
        strBuffer = ""
        clsShared.cFile.ReadTextAuto(Filename, strBuffer, True)
        cItems.UpdateFromXML(strBuffer, True, True)
        For i = intStartCount + 1 To cItems.Count
            RaiseEvent AddedNewItem(cItems.IDFromIndex(i))
        Next
        Exit Function
[Catch]:
        ImportItems = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    ''' <summary>
    ''' Builds the whole project file in memory and writes it only at the end, inside a retry loop.
    ''' Each problem jumps to Continue_Do, which blanks the file name so the next pass asks for a
    ''' new location, whereas Retry on the error form loops with the same name. The loop ends on
    ''' success, on an exception, or when the user confirms cancelling with no file name.
    ''' </summary>
    Private Function SaveProject(ByVal ForceSaveRTF As Boolean, ByVal AllInOneFile As Boolean) As Boolean
        Dim strEndProjPath As String
        Dim strMsg As String
        Dim strTestFile As String

        Dim blnRepeat As Boolean
        Dim intRetries As Integer
        Dim blnSaveFileChanged As Boolean
        ' A call made while a save is running returns False at once and touches no files.
        If mvarSaving = True Then
            'Might happen if autosave fires
            clsShared.cLog.AddAction("Project save cancelled - another save is already in progress", MethodBase.GetCurrentMethod())
            SaveProject = False
        Else
            mvarSaving = True
            intRetries = 0
            'Default project folder
            strEndProjPath = clsShared.cSpecialFolders.MyDocsFolder
            If Not clsShared.cFile.FolderExists(strEndProjPath) Then
                strEndProjPath = "C:\yWriter Project\"
                clsShared.cFile.MkMissingDir(strEndProjPath)
            End If
            ' The word count log is updated before the XML is built, so the saved WCLog holds the
            ' current counts.
            UpdateWCLog()

            Do 'Repeats if the folder specified is unavailable or if there are disk errors (eg disk full)
                Try
                    blnSaveFileChanged = False
                    If FileWithPath = "" Then
                        FileWithPath = clsShared.cFileSel.GetOutputFilename("Specify your new yWriter 5 project file", strEndProjPath, "MyProject.yw5", "*.yw5", True)
                        blnSaveFileChanged = True
                        If FileWithPath = "" Then
                            strMsg = "No project file specified. Save will be cancelled. Are you sure?"
                            ' blnRepeat is set after a failed attempt and makes the warning
                            ' stronger. Answering No loops back to the file dialog.
                            If blnRepeat Then
                                strMsg = "No project file specified. Save will be cancelled and YOU WILL LOSE DATA. Are you sure?"
                            End If
                            clsShared.cLog.AddAction(strMsg, MethodBase.GetCurrentMethod())
                            If MsgBox(strMsg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                clsShared.cLog.AddAction("User cancelled save. Project NOT saved.", MethodBase.GetCurrentMethod())
                                mvarSaving = False
                                SaveProject = False
                                Exit Do
                            End If
                            Continue Do
                        End If
                        mvarXMLFilename = FileWithPath
                    End If
                    If Not AllInOneFile Then
                        ' When the user has just picked a new file for a folder-based project and
                        ' an RTF5 folder already exists there, another project is in that place,
                        ' so the pass is abandoned and a new location asked for.
                        If blnSaveFileChanged AndAlso clsShared.cFile.FolderExists(RTFPathV5(ProjectPath)) Then
                            strMsg = "There's already a project in that location. Please choose a different folder."
                            clsShared.cLog.AddAction(strMsg, MethodBase.GetCurrentMethod())
                            MsgBox(strMsg)
                            GoTo Continue_Do
                        End If
                    End If
                    clsShared.cFile.MkMissingDir(ProjectPath)
                    If Not AllInOneFile Then
                        clsShared.cFile.MkMissingDir(RTFPathV5(ProjectPath))
                        If Not clsShared.cFile.FolderExists(RTFPathV5(ProjectPath)) Then
                            strMsg = "Unable to create the project RTF folder. You must save to a different location or you will lose your work."
                            clsShared.cShowError.ShowErr(strMsg, MethodBase.GetCurrentMethod(), "")
                            GoTo Continue_Do
                        End If
                    End If
                    MakeSubFolders()

                    'Check folder is not read-only
                    strTestFile = Path.Combine(ProjectPath, "TestYW5Write.dat")
                    ' Writing and then erasing a small test file is how a read-only folder is
                    ' detected before any real data is written.
                    If clsShared.cFile.WriteTextFile(strTestFile, "Test data", False) = False Then
                        strMsg = "The folder you have chosen appears to be read-only. Please specify a new folder."
                        clsShared.cLog.AddAction(strMsg, MethodBase.GetCurrentMethod())
                        MsgBox(strMsg)
                        GoTo Continue_Do
                    End If
                    clsShared.cFile.EraseFile(strTestFile)

                    RaiseEvent Progress("Saving project")
                    clsShared.cLog.AddAction("Saving project to " & FileWithPath, "", "")
                    clsShared.cLog.AddAction("Disk type is: " & clsShared.cFile.DriveTypeString(FileWithPath), "", "")
                    If clsShared.cFile.DriveType(FileWithPath) <> IO.DriveType.Fixed Then clsShared.cLog.AddAction("Project folder is NOT stored on a fixed disk", "", "")

                    ' Sections go into the file in this order: header, YWRITER5 root, PROJECT,
                    ' locations, items, characters, notes, variables, custom exports, books,
                    ' parts, scenes, chapters and the word log.
                    Dim sb As New StringBuilder()
                    sb.AppendLine(clsShared.cHtml.XMLHeader)
                    sb.AppendLine("<YWRITER5>")
                    sb.AppendLine(DataAsXML())

                    If cLocations.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write location details. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    If cItems.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write item details. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    If cChars.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write character details. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    If cNotes.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write notes. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    If cVars.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write variables. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    If cExports.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write custom exports. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If
                    If cBooks.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write books. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If
                    If cParts.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write parts. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    ' In all-in-one mode no scene files are written; the scene XML below is
                    ' requested with the AllInOneFile flag instead.
                    If AllInOneFile = True Then
                        clsShared.cLog.AddAction("AllInOneFile is true - Saving scene RTFs inside the project file", "", "")
                    Else
                        RaiseEvent Progress("Saving Scene files")
                        ' If scene files fail to save, Yes abandons this pass for a new location,
                        ' and No carries on and writes the project file anyway.
                        If Not SaveSceneRTFFiles() Then
                            'No point in making backup if we couldn't write the scene content
                            If MsgBox("Failed to save one or more scene content files." & vbNewLine & "Do you want to save your project to a different location?" & vbNewLine & "(I recommend YES or you may lose your work)", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                                GoTo Continue_Do
                            End If
                        End If
                    End If

                    If cScenes.WriteXML(sb, AllInOneFile) = False Then
                        clsShared.cShowError.ShowErr("Unable to write scene details. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    If cChapters.WriteXML(sb) = False Then
                        clsShared.cShowError.ShowErr("Unable to write chapter details. You must specify a new project file.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    ' A word log failure is logged, and the rest of the save goes on.
                    If mvarWordLogs.WriteXML(sb) = False Then
                        clsShared.cLog.AddAction("Unable to write wordcount log (clsProject.Save)", MethodBase.GetCurrentMethod())
                        'DO NOT EXIT - let the rest of the file be saved
                    End If

                    sb.Append("</YWRITER5>")

                    'Save as new backup
                    ZipCurrentProject()

                    'Copy prev to bak prior to saving main project file
                    If CopyCurrentProjectFile() = True Then
                    End If

                    'Write the project file
                    If (clsShared.cFile.WriteTextFile(FileWithPath, sb.ToString, True)) Then
                        clsShared.cLog.AddAction("Project saved: " & FileWithPath & " with encoding " & Encoding.Default.ToString, "", "")

                    Else
                        'Failed to write the project file, possibly because of some locked file issue. Ask the user if they want to retry or save elsewhere
                        'Just incase there are disk errors (eg disk full):
                        Dim frmSaveError As New frmProjSaveError
                        frmSaveError.lblErrorMessage.Text = "Unable to save your project."
                        frmSaveError.ShowDialog()
                        If frmSaveError.DialogResult = DialogResult.Retry Then
                            clsShared.cLog.AddAction("Unable to save project. User selected retry.", "", "")
                            Continue Do
                        End If
                        clsShared.cShowError.ShowErr("Unable to save project. Saving to new location.", MethodBase.GetCurrentMethod(), "")
                        GoTo Continue_Do
                    End If

                    clsShared.cLog.AddAction("Project save complete", MethodBase.GetCurrentMethod())
                    ' On success the result is set, the flag cleared, a progress log written, and
                    ' the file stored in the settings as the last project.
                    SaveProject = True
                    mvarSaving = False
                    WriteProgressLog(Me)
                    clsShared.cSettings.sSet("LastProjectFile", FileWithPath)
                    clsShared.cSettings.sSet("LastProjectLoaded", FileWithPath)
                Catch ex As Exception
                    ' An exception ends the loop without a retry, leaving the result False and the
                    ' flag cleared.
                    clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                    SaveProject = False
                    mvarSaving = False
                End Try ' End of Try/catch block
                ' Reached after success or after an exception; Exit Do skips the Continue_Do
                ' block.
                clsShared.cLog.WriteActionsToLog()
                Exit Do
Continue_Do:
                'Try another location
                strEndProjPath = ProjectPath()
                FileWithPath = ""
                mvarXMLFilename = "" 'Should force a new directory change on the next attempt
                blnRepeat = True
            Loop
        End If
    End Function

    Private Function SaveSceneRTFFiles() As Boolean
        'Returns TRUE if there were no errors
        'Abstracted from main save routine, so that we can do retries
        SaveSceneRTFFiles = True
        Try
            clsShared.cLog.AddAction("Saving scene RTF files to " & RTFPathV5(ProjectPath), "", "")
            If cScenes.SaveScenesText(ProjectPath) = False Then
                'One or more of the scene RTFs could not be saved.
                'Try again
                Dim blnRetrySuccessful As Boolean
                Dim i As Integer
                blnRetrySuccessful = False
                For i = 1 To 5
                    clsShared.cLog.AddAction("Failed to save one or more scene content files. Retry #" & CStr(i), MethodBase.GetCurrentMethod())
                    cDelay.Sleep(1000)
                    If cScenes.SaveScenesText(ProjectPath) = True Then
                        blnRetrySuccessful = True
                        clsShared.cLog.AddAction("Retry successful. Scenes saved after " & CStr(i) & " attempt(s)", MethodBase.GetCurrentMethod())
                        Exit For
                    End If
                Next
                If blnRetrySuccessful = False Then
                    'Did not fix the error. Warn the user.
                    SaveSceneRTFFiles = False
                    ' Even when this last attempt works, the result stays False, so SaveProject
                    ' still offers the user a new location.
                    If cScenes.SaveScenesText(ProjectPath) = True Then
                        clsShared.cLog.AddAction("Saved with ForceRTF off. One or more of the scene files may have been in use.", "", "")
                    Else
                        clsShared.cLog.AddAction("Failed to save one or more scene content files. That was the last attempt.", "", "")
                        'Write an emergency backup copy of the scene data
                        Dim strEmergencyFilename As String
                        Dim sb As New StringBuilder
                        strEmergencyFilename = Path.Combine(TodaysBackupFolder(), "Emergency Scene Backup.xml")
                        clsShared.cFile.MkMissingDir(TodaysBackupFolder)

                        ' Passing True requests the same scene XML that an all-in-one save writes.
                        If (Scenes.WriteXML(sb, True) = True) Then
                            If clsShared.cFile.WriteFileSysEncoded(strEmergencyFilename, sb.ToString) = False Then
                                'Failed to save to the backup folder
                                'Try the My Documents folder
                                strEmergencyFilename = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Emergency Scene Backup.xml")
                                If clsShared.cFile.WriteFileSysEncoded(strEmergencyFilename, sb.ToString) = False Then
                                    'Failed to save to My Docs
                                    strEmergencyFilename = ""
                                End If
                            End If
                        End If
                        sb = Nothing
                        If strEmergencyFilename <> "" Then
                            MsgBox("Repeated attempts to save your scene data have failed. Therefore, the contents have been written to an emergency backup file:" & vbNewLine & strEmergencyFilename)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' The character goes through the collection's AddChar, and AddedNewChar carries the ID
    ''' assigned there. An exception is logged, and no event is raised.
    ''' </summary>
    Public Sub AddChar(ByRef cChr As clsCharacter)
        Try
            cChars.AddChar(cChr)
            RaiseEvent AddedNewChar(cChr.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub
    ''' <summary>
    ''' The returned ID is whatever the collection assigned while adding.
    ''' </summary>
    Public Function AddNewChar() As Integer
        Dim cChr As clsCharacter
        cChr = New clsCharacter
        cChr.Title = "New Character"
        'When doing By Title autoupdates, the Update module will map it to its real ID
        AddChar(cChr)
        AddNewChar = cChr.ID
    End Function
    Public Function AddNewScene(ByVal BelongsToChID As Integer) As Integer
        Dim cScene As clsScene
        cScene = New clsScene
        cScene.Title = "New Scene"
        AddSceneToProjectAndChapter(cScene, BelongsToChID)
        AddNewScene = cScene.ID
    End Function
    Public Function AddNewScene(ByVal BelongsToChID As Integer, ByVal BeforeSceneIndex As Integer) As Integer
        Dim cScene As clsScene
        cScene = New clsScene
        cScene.Title = "New Scene"
        AddSceneToProjectAndChapter(cScene, BelongsToChID, BeforeSceneIndex)
        AddNewScene = cScene.ID
    End Function

    ''' <summary>
    ''' The new chapter gets the highest number found in existing titles, plus one. Replace removes
    ''' "Chapter" (case-sensitive) and Val reads the leading number, so "Chapter 12" gives 12,
    ''' "Chapter 3: Fire" gives 3, "Prologue" gives 0 and a lower-case "chapter 9" gives 0. With
    ''' titles Chapter 1, Chapter 4 and Epilogue the new one is "Chapter 5"; with no chapters it is
    ''' "Chapter 1".
    ''' </summary>
    Public Function AddNewChapter() As Integer
        Dim intChapterNum As Integer

        'We need a Chapter detail - e.g. Chapter 3
        Dim intMaxExistingChapterNum As Integer
        Dim i As Integer
        intMaxExistingChapterNum = 0
        For i = ChapterCount To 1 Step -1 'Count down, keeping the highest number found
            intChapterNum = CInt(Val(Replace(ChapterByIndex(i).Title, "Chapter", "")))
            If intChapterNum > intMaxExistingChapterNum Then
                intMaxExistingChapterNum = intChapterNum
            End If
        Next
        intChapterNum = intMaxExistingChapterNum + 1 'New Chapter number
        Dim cChapter As New clsChapter
        cChapter.Title = "Chapter " & CStr(intChapterNum)
        ' Goes through this class's AddChapter, so AddedNewChapter is raised and SortOrder is set
        ' to the next free value by clsChapters.AddChapter.
        AddChapter(cChapter)
        AddNewChapter = cChapter.ID
    End Function

    Public Function AddNewItem() As Integer
        Dim cItem As clsItem
        cItem = New clsItem
        cItem.Title = "New Item"
        AddItem(cItem)
        AddNewItem = cItem.ID
    End Function

    Public Function AddNewLocation() As Integer
        Dim cLoc As clsLocation
        cLoc = New clsLocation
        cLoc.Title = "New Location"
        AddLocation(cLoc)
        AddNewLocation = cLoc.ID
    End Function
    ''' <summary>
    ''' Same as AddChar, for chapters. SortOrder 0 is replaced by the next free value before the
    ''' event fires.
    ''' </summary>
    Public Sub AddChapter(ByRef cChapter As clsChapter)
        Try
            cChapters.AddChapter(cChapter)
            RaiseEvent AddedNewChapter(cChapter.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' The lock is released using the current file name, before that name is cleared. The
    ''' collections are then emptied, and CreateFromXML("") resets the project-level fields to
    ''' whatever the extractors return for missing tags. Any error is logged, and clearing continues
    ''' with the next step.
    ''' </summary>
    Public Sub Clear()
        On Error GoTo [Catch]
        UnlockProject(FileWithPath)
        mvarXMLFilename = "" 'Clears the Project filename
        'Don't delete the contents of the Contents folder, as we'll want to be able to move these back
        cChapters.Clear()
        cChars.Clear()
        cLocations.Clear()
        cScenes.Clear()
        cItems.Clear()
        cNotes.Clear()
        cBooks.Clear()
        cParts.Clear()
        cVars.Clear()
        cExports.Clear()
        ClearWordLogs()
        CreateFromXML("")

        Exit Sub
[Catch]:
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Public Sub ClearWordLogs()
        mvarWordLogs.Clear()

    End Sub
    ''' <summary>
    ''' Has the same effect as AddChar: the character is appended, not placed at a position.
    ''' </summary>
    Public Sub InsertCharacter(ByRef Character As clsCharacter)
        Try
            cChars.AddChar(Character)
            RaiseEvent AddedNewChar(Character.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try

    End Sub

    ''' <summary>
    ''' Before is handed to clsChapters.InsertChapter, and the chapter's SortOrder is left as the
    ''' caller set it.
    ''' </summary>
    Public Sub InsertChapter(ByRef Chapter As clsChapter, ByVal Before As Integer)
        Try
            cChapters.InsertChapter(Chapter, Before)
            RaiseEvent AddedNewChapter(Chapter.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub AddSceneToProjectAndChapter(ByRef Scene As clsScene, ByVal BelongsToChID As Integer)
        Try
            ' BelongsToChID is set before the scene is added, and the scene is then appended to
            ' the chapter's list, where AddSceneID ignores an ID already present.
            Scene.BelongsToChID = BelongsToChID
            cScenes.AddScene(Scene)
            ChapterByID(BelongsToChID).AddSceneID((Scene.ID))
            clsShared.cLog.AddAction("Added scene ID: " & Scene.ID & " Title: " & Scene.Title, "", "")
            RaiseEvent AddedNewScene(Scene.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
        'Add to end when editing chapter
    End Sub
    Public Sub AddSceneToProjectAndChapter(ByRef Scene As clsScene, ByVal BelongsToChID As Integer, ByVal BeforeSceneIndex As Integer)
        'Used when pasting
        Try
            ' BeforeSceneIndex 0 appends. Any other value is a 1-based position for InsertSceneID,
            ' which treats values below 1 as 1 and values past the end as an append.
            Scene.BelongsToChID = BelongsToChID
            cScenes.AddScene(Scene)
            If BeforeSceneIndex = 0 Then
                ChapterByID(BelongsToChID).AddSceneID((Scene.ID))
            Else
                'Add to mid of chapter when editing it
                ChapterByID(BelongsToChID).InsertSceneID(Scene.ID, BeforeSceneIndex) 'Insert at this position in the scenes collection
            End If
            RaiseEvent AddedNewScene(Scene.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub AddLocation(ByRef Location As clsLocation)
        Try
            cLocations.AddLocation(Location)
            RaiseEvent AddedNewLocation(Location.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Public Sub AddItem(ByRef Item As clsItem)
        Try
            cItems.AddItem(Item)
            RaiseEvent AddedNewItem(Item.ID)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Notes, books and parts are added without any event.
    ''' </summary>
    Public Sub AddNote(ByRef cNote As clsNote)
        Try
            cNotes.AddNote(cNote)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Sub AddBook(ByRef cBook As clsBook)
        Try
            cBooks.AddBook(cBook)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Sub AddPart(ByRef cPart As clsPart)
        Try
            cParts.AddPart(cPart)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub cNotes_SavedNote(ByVal ID As Integer) Handles cNotes.Saved
        Try
            ' Exceptions thrown by listeners are swallowed here so they do not reach the notes
            ' collection.
            RaiseEvent SavedNote(ID)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cScenes_SavedScene(ByVal ID As Integer) Handles cScenes.Saved
        Try
            RaiseEvent SavedScene(ID)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cScenes_LoadingNum(ByVal Scenenum As Integer) Handles cScenes.LoadingNum
        ' Turns the scene collection's numeric progress into the text Progress event.
        RaiseEvent Progress("Loading Scene " & Scenenum)
    End Sub
    Private Sub cScenes_SavingNum(ByVal Scenenum As Integer) Handles cScenes.SavingNum
        RaiseEvent Progress("Saving Scene " & Scenenum)
    End Sub

    ''' <summary>
    ''' For each of the DescFile and BioFile settings, loads the named file from the Data folder
    ''' into the description or the biography, but only when that field is empty. A zero-size file
    ''' is deleted, and the setting itself is removed only when running in the IDE.
    ''' </summary>
    Private Sub LoadBackwardCompatData(ByVal cData As clsSettings)
        Dim strPath As String
        Try

            If cData.sGet("DescFile", "") <> "" Then
                strPath = Path.Combine(Path.Combine(ProjectPath, "Data"), _
                                    cData.sGet("DescFile", ""))
                If mvarDesc = "" Then
                    clsShared.cFile.LoadTextFile(strPath, mvarDesc, False)
                End If
                If clsShared.cFile.FileSize(strPath) = 0 Then
                    clsShared.cFile.EraseFile(strPath)
                End If
                If clsShared.cSubs.InIDE() Then
                    cData.DeleteSettingByName("DescFile")
                End If
            End If

            If cData.sGet("BioFile", "") <> "" Then
                strPath = Path.Combine(Path.Combine(ProjectPath, "Data"), _
                       cData.sGet("BioFile", ""))
                If mvarBio = "" Then
                    clsShared.cFile.LoadTextFile(strPath, mvarBio, False)
                End If
                If clsShared.cFile.FileSize(strPath) = 0 Then
                    clsShared.cFile.EraseFile(strPath)
                End If
                If clsShared.cSubs.InIDE() Then
                    cData.DeleteSettingByName("BioFile")
                End If
            End If

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' Ver is always written as 5, and UpdateFromXML uses it to choose CDATA parsing over plain
    ''' strings. Password, UsePassword and Collab appear only when set. Errors are logged and
    ''' skipped, so a failed value is left out while the rest is still written.
    ''' </summary>
    Public Function DataAsXML() As String
        On Error GoTo [Catch]
        Dim s As String
        Dim sb As New StringBuilder()
        sb.Append(vbTab & "<PROJECT>" & vbNewLine)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(5, "<Ver>", "</Ver>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarTITLE, "<Title>", "</Title>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarLatexHeaderFile, "<LaTeXHeaderFile>", "</LaTeXHeaderFile>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarDesc, "<Desc>", "</Desc>")
        sb.AppendLine(s)
        For i As Integer = 1 To 4 'FIELDS_COUNT
            ' The raw slots are saved rather than FieldTitle, so default titles are never written.
            s = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarFieldTitle(i), "<FieldTitle" & i & ">", "</FieldTitle" & i & ">")
            sb.AppendLine(s)
        Next
        s = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarBio, "<Bio>", "</Bio>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarAuthorname, "<AuthorName>", "</AuthorName>")
        sb.AppendLine(s)
        If mvarUsePassword = True Then
            s = vbTab & vbTab & clsShared.cHtml.EncloseBase64(mvarPassword, "<Password>", "</Password>")
            sb.AppendLine(s)
            s = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarUsePassword, "<UsePassword>", "</UsePassword>")
            sb.AppendLine(s)
        End If
        If Collab = True Then
            s = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarCollab, "Collab")
            sb.AppendLine(s)
        End If
        s = vbTab & vbTab & clsShared.cHtml.EncloseString(mvarCollabFolder, "CollabFolder")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarWordTarget, "<WordTarget>", "</WordTarget>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarEndFrontMatterChID, "<EndFrontMatterChID>", "</EndFrontMatterChID>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarEndMiddleChID, "<EndMiddleChID>", "</EndMiddleChID>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarEndBeginningChID, "<EndBeginningChID>", "</EndBeginningChID>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarWordCountStart, "<WordCountStart>", "</WordCountStart>")
        sb.AppendLine(s)
        ' The version comes from the constant, not from the value read at load, so each save
        ' stamps the current number.
        s = vbTab & vbTab & clsShared.cHtml.EncloseFloat(SystemXMLFileVersion, "<XMLFileVersion>", "</XMLFileVersion>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarLatexSingleQuotes, "<LatexSingleQuotes>", "</LatexSingleQuotes>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarLatexSuppressChapterTitles, "<LatexSuppressChapterTitles>", "</LatexSuppressChapterTitles>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarLatexSceneDividerStyle, "LatexSceneDividerStyle")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseString(mvarHtmlSceneDivider, "HtmlSceneDivider")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseString(mvarHTMLEncoding, "HtmlEncoding")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarHTMLUnicode, "<HtmlUnicode>", "</HtmlUnicode>")
        sb.AppendLine(s)
        ' .Date drops the time of the last full backup.
        s = vbTab & vbTab & clsShared.cHtml.EncloseDate(mvarLastFullBackup.Date, "<LastFullBackup>", "</LastFullBackup>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseDate(mvarWordTargetStartDate, "<WordTargetStartDate>", "</WordTargetStartDate>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseDate(mvarWordTargetEndDate, "<WordTargetEndDate>", "</WordTargetEndDate>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseDate(mvarMRUSpecificDate, "<MRUSpecificDate>", "</MRUSpecificDate>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseTime(mvarMRUSpecificTime, "<MRUSpecificTime>", "</MRUSpecificTime>")
        sb.AppendLine(s)
        s = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarLastViewedScID, "<LastViewedScID>", "</LastViewedScID>")
        sb.AppendLine(s)
        For iDate As Integer = 1 To 5
            s = vbTab & vbTab & clsShared.cHtml.EncloseDate(mvarDeadlineDate(iDate), "<DeadlineDate" & iDate & ">", "</DeadlineDate" & iDate & ">")
            sb.AppendLine(s)
        Next
        For iDate As Integer = 1 To 5
            s = vbTab & vbTab & clsShared.cHtml.EncloseDate(mvarDeadlineStartDate(iDate), "<DeadlineStartDate" & iDate & ">", "</DeadlineStartDate" & iDate & ">")
            sb.AppendLine(s)
        Next
        sb.Append(vbTab & "</PROJECT>")
        DataAsXML = sb.ToString
        Exit Function
[Catch]:
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function
    ''' <summary>
    ''' Reads the shared fields through UpdateFromXML, then the fields only this method handles:
    ''' last viewed scene, password, collab, backup and MRU values, and the LaTeX and HTML settings.
    ''' The result stays True unless a runtime error happens here. The handler has no Resume, so an
    ''' error leaves the remaining fields unread. UpdateFromXML's own result is not used.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        On Error GoTo [Catch]

        CreateFromXML = True
        UpdateFromXML(XMLData)
        mvarLastViewedScID = clsShared.cHtml.ExtractInt(XMLData, "LastViewedScID")
        mvarUsePassword = clsShared.cHtml.ExtractBool(XMLData, "UsePassword")

        ' The password is read only when UsePassword is True, matching DataAsXML, which writes it
        ' only then.
        If mvarUsePassword = True Then
            mvarPassword = clsShared.cHtml.ExtractBase64(XMLData, "<Password>", "</Password>")
        End If

        mvarCollab = clsShared.cHtml.ExtractBool(XMLData, "Collab")
        mvarCollabFolder = clsShared.cHtml.ExtractString(XMLData, "CollabFolder")
        mvarLastFullBackup = clsShared.cHtml.ExtractDate(XMLData, "LastFullBackup")
        mvarMRUSpecificDate = clsShared.cHtml.ExtractDate(XMLData, "<MRUSpecificDate>", "</MRUSpecificDate>")
        mvarMRUSpecificTime = clsShared.cHtml.ExtractTime(XMLData, "<MRUSpecificTime>", "</MRUSpecificTime>")
        mvarLatexHeaderFile = clsShared.cHtml.ExtractCData(XMLData, "<LaTeXHeaderFile>", "</LaTeXHeaderFile>")
        mvarLatexSingleQuotes = clsShared.cHtml.ExtractBool(XMLData, "LatexSingleQuotes")
        mvarLatexSuppressChapterTitles = clsShared.cHtml.ExtractBool(XMLData, "LatexSuppressChapterTitles")
        mvarLatexSceneDividerStyle = clsShared.cHtml.ExtractInt(XMLData, "LatexSceneDividerStyle")
        mvarHtmlSceneDivider = clsShared.cHtml.ExtractString(XMLData, "HtmlSceneDivider")
        mvarHTMLEncoding = clsShared.cHtml.ExtractString(XMLData, "HtmlEncoding")
        mvarHTMLUnicode = clsShared.cHtml.ExtractBool(XMLData, "HtmlUnicode")


        Exit Function
[Catch]:
        CreateFromXML = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
    End Function
    ''' <summary>
    ''' With Ver 5 or above, the title, description, bio, author and field titles are read as CDATA;
    ''' older versions read them as plain strings. The file version, targets, chapter markers and
    ''' deadlines are read the same way for both. An error logs, returns False and leaves later
    ''' fields as they were.
    ''' </summary>
    Public Function UpdateFromXML(ByVal XMLData As String) As Boolean
        On Error GoTo [Catch]
        Dim i As Integer
        Dim strFT(1) As String
        Dim intXMLVer As Integer
        UpdateFromXML = True
        intXMLVer = clsShared.cHtml.ExtractInt(XMLData, "<Ver>", "</Ver>")
        If intXMLVer >= 5 Then
            mvarTITLE = clsShared.cHtml.ExtractCData(XMLData, "<Title>", "</Title>")
            mvarDesc = clsShared.cHtml.ExtractCData(XMLData, "<Desc>", "</Desc>")
            mvarBio = clsShared.cHtml.ExtractCData(XMLData, "<Bio>", "</Bio>")
            mvarAuthorname = clsShared.cHtml.ExtractCData(XMLData, "<AuthorName>", "</AuthorName>")
            For i = 1 To 4 'FIELDS_COUNT - 1
                mvarFieldTitle(i) = clsShared.cHtml.ExtractCData(XMLData, "<FieldTitle" & i & ">", "</FieldTitle" & i & ">")
            Next

        Else
            mvarTITLE = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
            mvarDesc = clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
            mvarBio = clsShared.cHtml.ExtractString(XMLData, "<Bio>", "</Bio>")
            mvarAuthorname = clsShared.cHtml.ExtractString(XMLData, "<AuthorName>", "</AuthorName>")
            For i = 1 To 4 'FIELDS_COUNT - 1
                mvarFieldTitle(i) = clsShared.cHtml.ExtractString(XMLData, "<FieldTitle" & i & ">", "</FieldTitle" & i & ">")
            Next
        End If
        mvarXMLFileVersion = clsShared.cHtml.ExtractFloat(XMLData, "<XMLFileVersion>", "</XMLFileVersion>")
        mvarWordTarget = clsShared.cHtml.ExtractInt(XMLData, "<WordTarget>", "</WordTarget>")
        mvarWordCountStart = clsShared.cHtml.ExtractInt(XMLData, "<WordCountStart>", "</WordCountStart>")
        mvarWordTargetStartDate = clsShared.cHtml.ExtractDate(XMLData, "<WordTargetStartDate>", "</WordTargetStartDate>")
        mvarWordTargetEndDate = clsShared.cHtml.ExtractDate(XMLData, "<WordTargetEndDate>", "</WordTargetEndDate>")
        mvarEndMiddleChID = clsShared.cHtml.ExtractInt(XMLData, "<EndMiddleChID>", "</EndMiddleChID>")
        mvarEndBeginningChID = clsShared.cHtml.ExtractInt(XMLData, "<EndBeginningChID>", "</EndBeginningChID>")
        mvarEndFrontMatterChID = clsShared.cHtml.ExtractInt(XMLData, "<EndFrontMatterChID>", "</EndFrontMatterChID>")
        ' Only deadlines 1 to 5 are read, matching what DataAsXML writes.
        For i = 1 To 5 'DEADLINES_COUNT
            mvarDeadlineDate(i) = clsShared.cHtml.ExtractDate(XMLData, "<DeadlineDate" & i & ">", "</DeadlineDate" & i & ">")
            mvarDeadlineStartDate(i) = clsShared.cHtml.ExtractDate(XMLData, "<DeadlineStartDate" & i & ">", "</DeadlineStartDate" & i & ">")
        Next
        Exit Function
[Catch]:
        UpdateFromXML = False
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
    End Function
    Public ReadOnly Property LogsFolder() As String
        Get
            LogsFolder = Path.Combine(ProjectPath, "Logs")
        End Get
    End Property
    Public ReadOnly Property ImagesFolder() As String
        Get
            ImagesFolder = Path.Combine(ProjectPath, "Images")
        End Get
    End Property
    Public Sub MakeImagesFolder()
        Try
            clsShared.cFile.MkMissingDir(ImagesFolder)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public ReadOnly Property AutobackupsFolder() As String
        Get
            AutobackupsFolder = Path.Combine(ProjectPath, "Autobackups")
        End Get
    End Property

    Public Sub MakeAutoBackupFolder()
        Try
            clsShared.cFile.MkMissingDir(AutobackupsFolder)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Builds Autobackups\yyyy-MM-dd from today's local date, so every backup made on the same day
    ''' shares one folder.
    ''' </summary>
    Public Function TodaysBackupFolder() As String
        'Returns the path to today's autobackup folder - used for email backup attachments
        TodaysBackupFolder = ""
        Try
            TodaysBackupFolder = Path.Combine(AutobackupsFolder, Format(Now.Date, "yyyy-MM-dd"))
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' The base folder is a per-computer setting named "AltBackupFolder_" plus the computer name.
    ''' When it is unset, Path.Combine returns just the date folder name.
    ''' </summary>
    Public Function TodaysAltBackupFolder() As String
        'Returns the path to today's alternative autobackup folder - for putting the Zip backup file in
        TodaysAltBackupFolder = ""
        Try
            TodaysAltBackupFolder = Path.Combine(clsShared.cSettings.sGet("AltBackupFolder_" & App.ComputerName, ""), Format(Now.Date, "yyyy-MM-dd"))
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Adds the file to an existing zip or creates a new zip. The result stays False when neither
    ''' succeeds, and that failure is logged.
    ''' </summary>
    Public Function BackupThisFile(ByVal Filename As String, ByVal Zipfile As String) As Boolean
        Try
            Dim cZip As New SJZip.clsZip
            If clsShared.cFile.FileExists(Zipfile) Then
                If cZip.AddFileToZip(Zipfile, Filename) = True Then
                    BackupThisFile = True
                End If
            Else
                If cZip.Zip(Zipfile, Filename) = True Then
                    BackupThisFile = True
                End If
            End If
            If BackupThisFile = False Then
                clsShared.cLog.AddAction("Error making backup of " & Filename, "", "")
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    Public Function TodaysBackupFilename(ByVal WithSceneContent As Boolean) As String
        TodaysBackupFilename = BackupFilename(WithSceneContent, TodaysBackupFolder)
    End Function
    ''' <summary>
    ''' With project "C:\Books\Novel.yw5" and WithSceneContent True, the name is "Full Backup of
    ''' Novel yyyy-MM-dd.zip" in Destfolder, using today's date; with False it is "Partial Backup of
    ''' ...". A second backup of the same kind on the same day gets the same name.
    ''' </summary>
    Public Function BackupFilename(ByVal WithSceneContent As Boolean, ByVal Destfolder As String) As String
        If WithSceneContent = True Then
            BackupFilename = Path.Combine(Destfolder, "Full Backup of " & clsShared.cFile.FileWithoutExt(clsShared.cFile.FileOnly(mvarXMLFilename)) & " " & Format(Now, "yyyy-MM-dd") & ".zip")
        Else
            BackupFilename = Path.Combine(Destfolder, "Partial Backup of " & clsShared.cFile.FileWithoutExt(clsShared.cFile.FileOnly(mvarXMLFilename)) & " " & Format(Now, "yyyy-MM-dd") & ".zip")
        End If
    End Function
    Public Function BackupProject(ByVal WithSceneContent As Boolean) As Boolean
        Dim strDestFolder As String
        Dim strBackupFile As String
        strDestFolder = TodaysBackupFolder()
        strBackupFile = BackupFilename(WithSceneContent, strDestFolder)
        BackupProject = BackupProject(WithSceneContent, strDestFolder, strBackupFile)
    End Function

    Public Function BackupProjectToAltfolder(ByVal WithSceneContent As Boolean) As Boolean
        Dim strDestFolder As String
        Dim strBackupFile As String
        ' Returns False and makes no backup when the per-computer alternative folder has not been
        ' set.
        If clsShared.cSettings.sGet("AltBackupFolder_" & App.ComputerName, "") = "" Then
            clsShared.cLog.AddAction("Cannot perform Alternate backup, as the Alt Backup Folder has not been specified", "", "")
            Exit Function
        End If

        strDestFolder = clsShared.cSettings.sGet("AltBackupFolder_" & App.ComputerName, "")
        strBackupFile = BackupFilename(WithSceneContent, strDestFolder)
        BackupProjectToAltfolder = BackupProject(WithSceneContent, strDestFolder, strBackupFile)

    End Function
    ''' <summary>
    ''' Builds a zip holding the settings file and, when it is under 5,000,000 bytes, the log. Then
    ''' adds or updates the project file and, for a full backup, every scene RTF. BackupFilename
    ''' already returns a full path, and Path.Combine returns a rooted second argument unchanged, so
    ''' for the callers here strDestFilename equals DestFile. Errors are logged, and execution
    ''' resumes.
    ''' </summary>
    Public Function BackupProject(ByVal WithSceneContent As Boolean, ByVal Destfolder As String, ByVal DestFile As String) As Boolean
        Dim blnUpdated As Boolean
        On Error GoTo [Catch]

        Dim cZip As SJZip.clsZip
        Dim cScene As clsScene
        Dim strSourceFile As String
        Dim strDestFilename As String
        Dim cUpdate As SJZip.clsUpdate 'Keeps track of what's been backed up

        RaiseEvent Progress("Creating project backup")
        'Make autobackups
        clsShared.cFile.MkMissingDir(Destfolder)

        strDestFilename = Path.Combine(Destfolder, DestFile)

        'Backup the settings file(s)
        cZip = New SJZip.clsZip
        cZip.Setup()
        cZip.ZipFilename = strDestFilename
        cZip.AddSingleFile(clsShared.cSettings.CurrentSettingsFile)

        'Backup the log file 
        clsShared.cLog.WriteActionsToLog()
        If clsShared.cFile.FileSize(clsShared.cLog.CurrentLogFilename) < 5000000 Then
            cZip.AddSingleFile(clsShared.cLog.CurrentLogFilename)
        End If
        RaiseEvent Progress("Packing scenes into backup")
        ' A return value of 0 from MakeZipFile counts as success. Otherwise nothing more is added,
        ' and the backup reports failure.
        If cZip.MakeZipFile() = 0 Then
            cUpdate = New SJZip.clsUpdate
            Dim colSourceFiles As New Collection
            colSourceFiles.Add(FileWithPath) 'Project file is added BEFORE the scene RTFs as it holds all our word counts and updates

            If WithSceneContent Then
                'Add all scene RTF files to the list of source files
                For Each cScene In Scenes
                    strSourceFile = Path.Combine(RTFPathV5(ProjectPath), cScene.RTFFilename)
                    colSourceFiles.Add(strSourceFile)
                Next
            End If
            blnUpdated = cUpdate.AddOrUpdateMultipleFiles(strDestFilename, ProjectPath, colSourceFiles)

        End If
        If blnUpdated Then
            clsShared.cLog.AddAction("Backup to " & strDestFilename & " complete", "", "")
            RaiseEvent Progress("Backup to " & clsShared.cFile.FileOnly(strDestFilename) & " complete")
            BackupProject = True
            ' Only backups that include scene content update the last full backup time and file
            ' name.
            If WithSceneContent = True Then
                mvarLastFullBackup = Now
                mvarLastFullBackupFilename = strDestFilename
            End If
        Else
            clsShared.cLog.AddAction("Backup to " & strDestFilename & " failed", "", "")
            BackupProject = False
        End If

        Exit Function

[Catch]:
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next

    End Function
    ''' <summary>
    ''' Counts the scenes whose viewpoint is this character, unused scenes included.
    ''' </summary>
    Public Function VPUsedCount(ByVal CharID As Integer) As Integer
        Dim intSceneIND As Integer
        Try
            For intSceneIND = 1 To SceneCount
                If SceneByIndex(intSceneIND).ViewPointID = CharID Then
                    VPUsedCount = VPUsedCount + 1
                End If
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Stops at the first match, and returns False when no scene has the character as viewpoint.
    ''' </summary>
    Public Function IsViewpointSomewhere(ByVal CharID As Integer) As Boolean
        Try
            For Each cScene As clsScene In Me.Scenes
                If cScene.ViewPointID = CharID Then
                    Return True
                End If
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' A lookup that finds nothing yields an object with ID 0, and that is the test used. Chapter
    ''' references to missing scenes, locations and items make the result False. Missing characters
    ''' are only logged and removed from the scene, so on their own they never fail the check. The
    ''' inner loops count down because removing an entry shifts the later positions.
    ''' </summary>
    Private Function ProjectIsSane() As Boolean
        Dim i, j, ID As Integer

        Try

            ProjectIsSane = True
            For i = 1 To cChapters.Count
                For j = 1 To ChapterByIndex(i).SceneCount
                    ID = ChapterByIndex(i).SceneID(j)
                    If SceneByID(ID).ID = 0 Then
                        clsShared.cLog.AddAction("Scene ID " & ID & " is referenced by '" & ChapterByIndex(i).Title & "', but doesn't exist in the project", "", "")
                        ProjectIsSane = False
                    End If
                Next
            Next

            For i = 1 To cScenes.Count
                For j = SceneByIndex(i).CharCount To 1 Step -1
                    ID = SceneByIndex(i).CharID(j)
                    If CharByID(ID).ID = 0 Then
                        clsShared.cLog.AddAction("Character ID " & ID & " is referenced by '" & SceneByIndex(i).Title & "', but doesn't exist in the project", "", "")
                        SceneByIndex(i).RemoveCharByID(ID)
                    End If
                Next
            Next
            For i = 1 To cScenes.Count
                For j = SceneByIndex(i).LocationCount To 1 Step -1
                    ID = SceneByIndex(i).LocationID(j)
                    If LocationByID(ID).ID = 0 Then
                        clsShared.cLog.AddAction("Location ID " & ID & " is referenced by '" & SceneByIndex(i).Title & "', but doesn't exist in the project", "", "")
                        ProjectIsSane = False
                    End If
                Next
            Next
            For i = 1 To cScenes.Count
                For j = SceneByIndex(i).ItemCount To 1 Step -1
                    ID = SceneByIndex(i).ItemID(j)
                    If ItemByID(ID).ID = 0 Then
                        clsShared.cLog.AddAction("Item ID " & ID & " is referenced by '" & SceneByIndex(i).Title & "', but doesn't exist in the project", "", "")
                        ProjectIsSane = False
                    End If
                Next
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Joins names with the separator between them and none at the end, so characters Ann and Bob
    ''' with ", " give "Ann, Bob". ID 0 shows as "N/A" through CharByID, and a scene with no
    ''' characters gives "".
    ''' </summary>
    Public Function CharacterList(ByVal ScID As Integer, ByVal Separator As String) As String
        Dim strName As String
        Dim cScene As clsScene
        Dim ID As Integer
        Dim i As Integer
        CharacterList = ""
        Try
            CharacterList = ""
            cScene = SceneByID(ScID)
            If cScene.CharCount = 0 Then Exit Function
            For i = 1 To cScene.CharCount - 1
                ID = cScene.CharID(i)
                strName = CharByID(ID).Title
                CharacterList = CharacterList & strName & Separator
            Next i
            CharacterList = CharacterList & CharByID(cScene.CharID(cScene.CharCount)).Title
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Same joining as CharacterList, for items, without error handling.
    ''' </summary>
    Public Function ItemList(ByVal ScID As Integer, ByVal Separator As String) As String
        Dim cScene As clsScene
        Dim ID As Integer
        Dim i As Integer
        ItemList = ""
        cScene = SceneByID(ScID)
        If cScene.ItemCount = 0 Then Exit Function
        For i = 1 To cScene.ItemCount - 1
            ID = cScene.ItemID(i)
            ItemList = ItemList & ItemByID(ID).Title & Separator
        Next
        ItemList = ItemList & ItemByID(cScene.ItemID(cScene.ItemCount)).Title
    End Function
    ''' <summary>
    ''' Same joining as CharacterList, for locations, without error handling.
    ''' </summary>
    Public Function LocationList(ByVal ScID As Integer, ByVal Separator As String) As String
        Dim cScene As clsScene
        Dim ID As Integer
        Dim i As Integer
        LocationList = ""
        cScene = SceneByID(ScID)
        If cScene.LocationCount = 0 Then Exit Function
        For i = 1 To cScene.LocationCount - 1
            ID = cScene.LocationID(i)
            LocationList = LocationList & LocationByID(ID).Title & Separator
        Next
        LocationList = LocationList & LocationByID(cScene.LocationID(cScene.LocationCount)).Title
    End Function

    ''' <summary>
    ''' Every character whose order is above the destination's moves up one. A source that was
    ''' before the destination then lands just after it; a source that was after the destination
    ''' takes the destination's place, pushing the destination one later. For example, with A1 B2 C3
    ''' D4, moving A onto C gives B2 C3 A4 D5, and moving D onto B gives A1 D2 B3 C4. Only the
    ''' SortOrder values change; ResortCharacters puts the collection into that order. Equal orders
    ''' leave both unchanged.
    ''' </summary>
    Public Function ChangeCharSortOrder(ByVal SourceID As Integer, ByVal DestID As Integer) As Boolean
        'Change sort order of named character by taking sort order + 1 of dest as new s.o. of sourceID
        Dim DestSortOrder As Integer
        Dim cSource As clsCharacter
        Dim SourceSortOrder As Integer
        Try

            SourceSortOrder = CharByID(SourceID).SortOrder
            DestSortOrder = CharByID(DestID).SortOrder
            For Each cSource In cChars
                'Increment sort order of all chars higher than the destination one (DestID.SortOrder + 1)
                If cSource.SortOrder > CharByID(DestID).SortOrder Then
                    cSource.SortOrder += 1
                End If
            Next

            'Set orders for the source and destination objects
            'If they moved up the list, drop it into the s.o. of the DestID ItemObject (overwritting that item)
            'If they moved down the list, drop it into the s.o. of the next Source + 1
            If CharByID(SourceID).SortOrder < CharByID(DestID).SortOrder Then
                CharByID(SourceID).SortOrder = DestSortOrder + 1
            ElseIf CharByID(SourceID).SortOrder > CharByID(DestID).SortOrder Then
                CharByID(SourceID).SortOrder = DestSortOrder
                CharByID(DestID).SortOrder = DestSortOrder + 1
            End If
            ChangeCharSortOrder = True
        Catch ex As Exception
            ChangeCharSortOrder = False
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Same scheme as ChangeCharSortOrder, applied to items.
    ''' </summary>
    Public Function ChangeItemSortOrder(ByVal SourceID As Integer, ByVal DestID As Integer) As Boolean
        'Change sort order of named item by taking sort order + 1 of dest as new s.o. of sourceID
        Dim DestSortOrder As Integer
        Dim cSource As clsItem
        Dim SourceSortOrder As Integer
        Try

            SourceSortOrder = ItemByID(SourceID).SortOrder
            DestSortOrder = ItemByID(DestID).SortOrder
            For Each cSource In cItems
                'Increment sort order of all items higher than the destination one (DestID.SortOrder + 1)
                If cSource.SortOrder > ItemByID(DestID).SortOrder Then
                    cSource.SortOrder += 1
                End If
            Next

            'Set orders for the source and destination objects
            'If they moved up the list, drop it into the s.o. of the DestID ItemObject (overwritting that item)
            'If they moved down the list, drop it into the s.o. of the next Source + 1
            If ItemByID(SourceID).SortOrder < ItemByID(DestID).SortOrder Then
                ItemByID(SourceID).SortOrder = DestSortOrder + 1
            ElseIf ItemByID(SourceID).SortOrder > ItemByID(DestID).SortOrder Then
                ItemByID(SourceID).SortOrder = DestSortOrder
                ItemByID(DestID).SortOrder = DestSortOrder + 1
            End If
            ChangeItemSortOrder = True
        Catch ex As Exception
            ChangeItemSortOrder = False
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Same scheme, but it compares the orders captured before the shift. The outcome is the same,
    ''' because the source is shifted only when it was already above the destination.
    ''' </summary>
    Public Function ChangeLocationSortOrder(ByVal SourceID As Integer, ByVal DestID As Integer) As Boolean
        'Change sort order of named Location by taking sort order + 1 of dest as new s.o. of sourceID
        Dim DestSortOrder As Integer
        Dim cSource As clsLocation
        Dim SourceSortOrder As Integer
        Try
            SourceSortOrder = LocationByID(SourceID).SortOrder
            DestSortOrder = LocationByID(DestID).SortOrder
            For Each cSource In cLocations
                'Increment sort order of all Locations higher than the destination one (DestID.SortOrder + 1)
                If cSource.SortOrder > DestSortOrder Then
                    cSource.SortOrder += 1
                End If
            Next

            'Set orders for the source and destination objects
            'If they moved up the list, drop it into the s.o. of the DestID Location (overwritting that Location)
            'If they moved down the list, drop it into the s.o. of the next Source + 1
            If SourceSortOrder < DestSortOrder Then
                LocationByID(SourceID).SortOrder = DestSortOrder + 1
            ElseIf SourceSortOrder > DestSortOrder Then
                LocationByID(SourceID).SortOrder = DestSortOrder
                LocationByID(DestID).SortOrder = DestSortOrder + 1
            End If
            ChangeLocationSortOrder = True
        Catch ex As Exception
            ChangeLocationSortOrder = False
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    ''' <summary>
    ''' Same scheme for notes, with no result returned.
    ''' </summary>
    Public Sub ChangeNoteSortOrder(ByVal SourceID As Integer, ByVal DestID As Integer)
        'Change sort order of named note by taking sort order + 1 of dest as new s.o. of sourceID
        Dim DestSortOrder As Integer
        Dim cNote As clsNote
        Dim SourceSortOrder As Integer
        Try
            SourceSortOrder = NoteByID(SourceID).SortOrder
            DestSortOrder = NoteByID(DestID).SortOrder
            For Each cNote In cNotes
                'Increment sort order of all notes higher than the destination one (DestID.SortOrder + 1)
                If cNote.SortOrder > NoteByID(DestID).SortOrder Then
                    cNote.SortOrder = cNote.SortOrder + 1
                End If
            Next
            'Set orders for the source and destination objects
            'If they moved up the list, drop it into the s.o. of the DestID NoteObject (overwritting that item)
            'If they moved down the list, drop it into the s.o. of the next Source + 1
            If NoteByID(SourceID).SortOrder < NoteByID(DestID).SortOrder Then
                NoteByID(SourceID).SortOrder = DestSortOrder + 1
            ElseIf NoteByID(SourceID).SortOrder > NoteByID(DestID).SortOrder Then
                NoteByID(SourceID).SortOrder = DestSortOrder
                NoteByID(DestID).SortOrder = DestSortOrder + 1
            End If

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' Same scheme for chapters, except that equal orders also take the last branch: the source
    ''' gets the destination's old order and the destination the next one.
    ''' </summary>
    Public Sub ChangeChapterSortOrder(ByVal SourceID As Integer, ByVal DestID As Integer)
        'Change sort order of a chapter by taking sort order + 1 of dest as new s.o. of sourceID
        Dim DestSortOrder As Integer
        Dim cDest As clsChapter
        Dim cChapter As clsChapter
        Dim cSource As clsChapter
        Dim SourceSortOrder As Integer
        Try

            cDest = ChapterByID(DestID)
            cSource = ChapterByID(SourceID)
            SourceSortOrder = cSource.SortOrder
            DestSortOrder = cDest.SortOrder
            For Each cChapter In cChapters
                'Increment sort order of all chapters higher than the destination one (DestID.SortOrder + 1)
                If cChapter.SortOrder > DestSortOrder Then
                    cChapter.SortOrder = cChapter.SortOrder + 1
                End If
            Next
            'Set orders for the source and destination objects
            'If they moved up the list, drop it into the s.o. of the DestID ItemObject (overwritting that item)
            'If they moved down the list, drop it into the s.o. of the next Source + 1
            If cSource.SortOrder < DestSortOrder Then
                cSource.SortOrder = DestSortOrder + 1
            ElseIf cSource.SortOrder > cDest.SortOrder Then
                cSource.SortOrder = DestSortOrder
                cDest.SortOrder = DestSortOrder + 1
            Else
                cSource.SortOrder = DestSortOrder
                cDest.SortOrder = DestSortOrder + 1
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Public Sub ResortCharacters()
        Chars.Resort()
    End Sub
    Public Sub ResortLocations()
        Locations.Resort()
    End Sub
    Public Sub ResortItems()
        Items.Resort()
    End Sub
    Public Sub ResortNotes()
        Notes.Resort()
    End Sub
    Public Sub ResortChapters()
        Chapters.Resort()
    End Sub

    Private Sub cChars_Saved(ByVal ID As Integer) Handles cChars.Saved
        RaiseEvent SavedChar(ID)
    End Sub

    Private Sub cChapters_Saved(ByVal ID As Integer) Handles cChapters.Saved
        RaiseEvent SavedChapter(ID)
    End Sub

    Private Sub cItems_Saved(ByVal ID As Integer) Handles cItems.Saved
        RaiseEvent SavedItem(ID)
    End Sub
    Private Sub cLocations_Saved(ByVal ID As Integer) Handles cLocations.Saved
        RaiseEvent SavedLocation(ID)
    End Sub
    Public Function LatestWCDiff(ByVal WithUnused As Boolean) As Integer
        LatestWCDiff = mvarWordLogs.LatestDiff(WithUnused)
    End Function

    Public Sub UpdateWCLog()
        'Adds a new wordcount record if significantly different from previous entry
        Try
            ' Both counts are recomputed over all chapters on each call; SaveProject and
            ' RecalcProgressive both call this.
            mvarWordLogs.UpdateCount(Wordcount, WordcountWithUnused)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' An existing lock file is tested by trying to erase it. If erasing fails, the project counts
    ''' as locked; if it succeeds, a lock file left behind is deleted as a side effect and the
    ''' project counts as free. With no lock file the result is False.
    ''' </summary>
    Public Function ProjectIsLocked(ByVal ProjectFilename As String) As Boolean
        Try
            ProjectIsLocked = False
            If clsShared.cFile.FileExists(LockFile(ProjectFilename)) Then
                If (clsShared.cFile.EraseFile(LockFile(ProjectFilename))) = False Then
                    'Lockfile is held open by another copy of the program
                    ProjectIsLocked = True
                End If
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function
    Private Function LockProject(ByVal ProjectFilename As String) As Boolean
        ' The check uses FileWithPath while the lock file uses ProjectFilename; LoadYW5 sets the
        ' file name just before calling, so both are the same there. The lock file is written,
        ' then opened for input and held under ProjectLockFileNum until UnlockProject closes it.
        If ProjectIsLocked(FileWithPath) = True Then
            LockProject = False
        Else
            Try
                clsShared.cFile.WriteTextFile(LockFile(ProjectFilename), "Project locked " & Now, False)
                ProjectLockFileNum = FreeFile()
                FileOpen(ProjectLockFileNum, LockFile(ProjectFilename), OpenMode.Input, OpenAccess.Read, OpenShare.Default)
                LockProject = True
                clsShared.cLog.AddAction("Locked project " & ProjectFilename, "", "")
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            End Try
        End If
    End Function

    ''' <summary>
    ''' Closes the held handle if there is one, then erases the lock file. Returns True only when
    ''' the erase succeeds. Clear and the failure path of LoadYW5 both call it.
    ''' </summary>
    Public Function UnlockProject(ByVal ProjectFilename As String) As Boolean
        UnlockProject = False
        Try
            If ProjectLockFileNum > 0 Then
                FileClose(ProjectLockFileNum)
                ProjectLockFileNum = 0
            End If
            If (clsShared.cFile.EraseFile(LockFile(ProjectFilename))) Then
                UnlockProject = True
                clsShared.cLog.AddAction("Unlocked project " & ProjectFilename, "", "")
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' "C:\Books\Novel.yw5" is locked by "C:\Books\Novel.yw5.lock". An empty name falls back to a
    ''' single lock file in the application folder.
    ''' </summary>
    Private Function LockFile(ByVal ProjectFilename As String) As String
        If ProjectFilename = "" Then
            LockFile = Path.Combine(My.Application.Info.DirectoryPath, "yWriter5_Lock.lock")
        Else
            LockFile = ProjectFilename & ".lock"
        End If
    End Function

    Public Function AllChapters() As Collection
        ' -1 for both book and part means no book or part filter.
        AllChapters = FilteredChapters(True, True, -1, -1)
    End Function

    Public Function AllChaptersUsedAllTypes() As Collection
        AllChaptersUsedAllTypes = FilteredChapters(False, True, -1, -1)
    End Function

    Public Function AllChaptersUsedNoInfoType() As Collection
        AllChaptersUsedNoInfoType = FilteredChapters(False, False, -1, -1)
    End Function

    ''' <summary>
    ''' NoBook ends up True exactly when BookID is positive, and only then must a chapter's BookID
    ''' match; PartID works the same way. So BookID 2 keeps the chapters of book 2, while 0 or -1
    ''' keeps every book. The result holds the clsChapter objects themselves, keyed by ID string, in
    ''' chapter order.
    ''' </summary>
    Public Function FilteredChapters(ByVal WithUnused As Boolean, ByVal WithInfoType As Boolean, ByVal BookID As Integer, ByVal PartID As Integer) As Collection
        Dim cChapter As clsChapter
        Dim NoBook As Boolean
        Dim NoPart As Boolean
        Dim colChaptersIDs As Collection 'Holds a list of the chapters we want
        colChaptersIDs = New Collection
        If BookID <= 0 Then
            NoBook = False
        Else
            NoBook = True
        End If
        If PartID <= 0 Then
            NoPart = False
        Else
            NoPart = True
        End If
        For Each cChapter In Chapters
            If (cChapter.BookID = BookID Or NoBook = False) AndAlso _
                (cChapter.PartID = PartID Or NoPart = False) AndAlso _
                (cChapter.Unused = False Or WithUnused) AndAlso _
                (cChapter.Type = ChapterTypes.ChapterNormal Or WithInfoType) Then
                colChaptersIDs.Add(cChapter, CStr(cChapter.ID))
            End If
        Next
        FilteredChapters = colChaptersIDs
    End Function
    Public Function SceneIDsInOrder(ByVal WithUnused As Boolean) As Collection
        ' The live chapter collection is passed in, so the result follows the current chapter
        ' order.
        SceneIDsInOrder = SceneIDsInOrder(Chapters.colChapters, WithUnused)
    End Function
    ''' <summary>
    ''' IDs come out in chapter order and then scene order, as unkeyed integers. Without unused,
    ''' unused chapters and unused scenes are skipped, but notes-type chapters are kept, unlike in
    ''' the word counts. With WithUnused True the scene lookups are skipped entirely.
    ''' </summary>
    Public Function SceneIDsInOrder(ByVal colChapters As Collection, ByVal WithUnused As Boolean) As Collection
        Dim colSceneIDs As Collection
        Dim cChapter As clsChapter
        Dim intSceneID As Integer
        Dim i As Integer
        colSceneIDs = New Collection

        'Separate GetIDs for WithUnused True or False as it's faster to not evalute the WithUnused status of each scene

        'this function is called a lot. Optimise for speed
        For Each cChapter In colChapters
            If WithUnused = True Then
                For i = 1 To cChapter.SceneCount
                    intSceneID = cChapter.SceneID(i)
                    colSceneIDs.Add(intSceneID)
                Next
            Else
                If cChapter.Unused = False Then
                    For i = 1 To cChapter.SceneCount
                        intSceneID = cChapter.SceneID(i)
                        If SceneByID(intSceneID).Unused = False Then
                            colSceneIDs.Add(intSceneID)
                        End If
                    Next
                End If
            End If
        Next
        SceneIDsInOrder = colSceneIDs
    End Function

    ''' <summary>
    ''' Keeps one zip a day named after the project file, such as "Novel.yw5_Latest.zip" in today's
    ''' backup folder. The old zip is erased first, so it holds only the copy taken just before the
    ''' current save overwrites the file.
    ''' </summary>
    Private Sub ZipCurrentProject()
        Try

            clsShared.cFile.MkMissingDir(TodaysBackupFolder)

            Dim cZip As New SJZip.clsZip
            Dim strZipFile As String
            strZipFile = Path.Combine(TodaysBackupFolder(), clsShared.cFile.FileOnly(FileWithPath) & "_Latest.zip")
            If clsShared.cFile.FileExists(strZipFile) Then clsShared.cFile.EraseFile(strZipFile)
            cZip.Setup()
            cZip.ZipFilename = strZipFile
            cZip.AddSingleFile(FileWithPath)
            If cZip.MakeZipFile() = 0 Then
                clsShared.cLog.AddAction("Project file zipped to " & strZipFile, "", "")
            Else
                clsShared.cLog.AddAction("Error zipping previous copy of project file to " & strZipFile, "", "")
            End If
            cZip = Nothing
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub
    ''' <summary>
    ''' "C:\Books\Novel.yw5" is copied to "C:\Books\Novel.bak" after the old .bak is erased. If the
    ''' project file already has that .bak name, the copy is skipped. With no file on disk, nothing
    ''' is copied and False is returned.
    ''' </summary>
    Private Function CopyCurrentProjectFile() As Boolean
        CopyCurrentProjectFile = False
        Try
            Dim strBackupFile As String
            strBackupFile = clsShared.cFile.FileWithoutExt(FileWithPath) & ".bak"
            If strBackupFile = FileWithPath Then
                clsShared.cLog.AddAction("User has been editing their project BAK file instead of the YW5 file", "", "")
                Exit Function
            End If
            clsShared.cFile.EraseFile(strBackupFile)
            If clsShared.cFile.FileExists(FileWithPath) Then
                If clsShared.cFile.CopyFile(FileWithPath, strBackupFile) Then
                    clsShared.cLog.AddAction("Previous project file copied to: " & strBackupFile, "", "")
                    CopyCurrentProjectFile = True
                Else
                    clsShared.cLog.AddAction("Unable to rename project to: " & strBackupFile, "", "")
                End If
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function


    ''' <summary>
    ''' Creates Autobackups, today's backup folder, Logs, Export and Images under the project
    ''' folder. Runs after a load that passes ProjectIsSane and on every save pass.
    ''' </summary>
    Private Sub MakeSubFolders()
        Try
            clsShared.cFile.MkMissingDir(AutobackupsFolder)
            clsShared.cFile.MkMissingDir(TodaysBackupFolder())
            clsShared.cFile.MkMissingDir(LogsFolder)
            clsShared.cFile.MkMissingDir(ExportFolder)
            clsShared.cFile.MkMissingDir(ImagesFolder)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Sub

    ''' <summary>
    ''' The Static flag makes a nested call return at once while a recalculation is running. Only
    ''' normal, used chapters add to the running total, but every chapter is given the total so far.
    ''' Chapter 1 with 1000 words, a notes chapter with 300 and chapter 3 with 500 get 1000, 1000
    ''' and 1500, and 1500 is returned. Errors are logged and skipped, so the flag is still reset.
    ''' </summary>
    Public Function RecalcProgressive() As Integer
        'rclick the master chapter node and choose recalc progressive counts
        'Progressive wordcount adds a running total to the previous chapters. So Chapter 1 has the WC of the scenes in chapter 1. Chapter 2 has the wordcount of scenes in chapter 1 + chapter 2. Chapter 3 has wordcount of scenes in chapter 1+2+3. Etc.
        Static Recalculating As Boolean
        If Recalculating Then Exit Function
        Recalculating = True
        Dim cChapter As clsChapter
        Dim prog As Integer 'Progressive
        Dim HeadChCount As Integer

        'Recalculate all chapter progressive count values
        HeadChCount = 0 'Keeps a running recalculated total
        On Error GoTo [Catch]

        prog = 0

        For Each cChapter In Chapters
            If cChapter.Type = ChapterTypes.ChapterNormal Then
                If cChapter.Unused = False Then prog = prog + ChapterWordcount(cChapter, False)
            End If
            cChapter.ProgressiveCount = prog
        Next
        RecalcProgressive = prog
        UpdateWCLog()
        Recalculating = False
        Exit Function
[Catch]:
        clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    Public Function CreateEmptyProject() As Boolean
        ' Clears the project and then saves with no file name, so SaveProject asks the user where
        ' to put the new project. The collab object is created only when that save succeeds.
        Clear()
        'Save as blank
        'Save as YW5 filenames always
        If FullSaveYW5() Then
            cCollab = New clsCollab(FileWithPath)
            CreateEmptyProject = True
        Else
            CreateEmptyProject = False
        End If
    End Function

    Public Sub AutoAttachItems()
        Dim i As Integer
        Dim cItem As clsItem 'item possibly mentioned in sc content
        Dim strSearch As String
        Dim cScene As clsScene
        ' One RichTextBox serves as the RTF-to-plain-text converter for every scene.
        Dim rtfScene As New RichTextBox
        Dim cChapter As clsChapter
        Try
            ' Scans scenes in chapter order, so scenes that no chapter lists are not scanned. An
            ' item not yet attached is added when its title or any non-empty AKA matches through
            ' TextContainsTitle. This scan only adds attachments and never removes them.
            For Each cChapter In Chapters
                For i = 1 To cChapter.SceneCount
                    cScene = SceneByID(cChapter.SceneID(i))
                    Try
                        rtfScene.Rtf = cScene.TextRTF
                    Catch ex As Exception
                        rtfScene.Text = cScene.TextRTF 'In case it can't convert to RTF - exported text files from word rtf 5.1 don't seem to know the format, and you can't paste into a rich textbox in VB.Net without an error
                    End Try
                    strSearch = rtfScene.Text
                    For Each cItem In Items
                        If Not cScene.ContainsItemID(CType(cItem.ID, String)) Then
                            If TextContainsTitle(strSearch, cItem.Title) Then
                                cScene.AddItemByID(cItem.ID)
                            Else
                                For Each strAKA As String In cItem.AKAArray
                                    If strAKA <> "" Then
                                        If TextContainsTitle(strSearch, strAKA) Then
                                            cScene.AddItemByID(cItem.ID)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next cItem
                Next
            Next cChapter
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            clsShared.cShowError.ShowErr(ex, MethodBase.GetCurrentMethod(), "")
        End Try
    End Sub

    ''' <summary>
    ''' Same scan as AutoAttachItems, applied to locations.
    ''' </summary>
    Public Sub AutoAttachLocations()
        Dim i As Integer
        Dim cLocation As clsLocation
        Dim strSearch As String
        Dim cScene As clsScene
        Dim rtfScene As New RichTextBox
        Dim cChapter As clsChapter
        Try
            For Each cChapter In Chapters
                For i = 1 To cChapter.SceneCount
                    cScene = SceneByID(cChapter.SceneID(i))
                    Try
                        rtfScene.Rtf = cScene.TextRTF
                    Catch ex As Exception
                        rtfScene.Text = cScene.TextRTF 'In case it can't convert to RTF - exported text files from word rtf 5.1 don't seem to know the format, and you can't paste into a rich textbox in VB.Net without an error
                    End Try
                    strSearch = rtfScene.Text
                    For Each cLocation In Locations
                        If Not cScene.ContainsLocID(CType(cLocation.ID, String)) Then
                            If TextContainsTitle(strSearch, cLocation.Title) Then
                                cScene.AddLocationByID(cLocation.ID)
                            Else
                                For Each strAKA As String In cLocation.AKAArray
                                    If strAKA <> "" Then
                                        If TextContainsTitle(strSearch, strAKA) Then
                                            cScene.AddLocationByID(cLocation.ID)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next cLocation
                Next
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            clsShared.cShowError.ShowErr(ex, MethodBase.GetCurrentMethod(), "")
        End Try
    End Sub

    ''' <summary>
    ''' Same scan as AutoAttachItems, but a character also matches by FullName before its AKAs are
    ''' tried.
    ''' </summary>
    Public Sub AutoAttachCharacters()
        Dim i As Integer
        Dim cChr As clsCharacter
        Dim strSearch As String
        Dim cScene As clsScene
        Dim rtfScene As New RichTextBox
        Dim cChapter As clsChapter
        Try
            For Each cChapter In Chapters
                For i = 1 To cChapter.SceneCount
                    cScene = SceneByID(cChapter.SceneID(i))
                    Try
                        rtfScene.Rtf = cScene.TextRTF
                    Catch ex As Exception
                        rtfScene.Text = cScene.TextRTF 'In case it can't convert to RTF - exported text files from word rtf 5.1 don't seem to know the format, and you can't paste into a rich textbox in VB.Net without an error
                    End Try
                    strSearch = rtfScene.Text
                    For Each cChr In Chars
                        If Not cScene.ContainsCharID(CType(cChr.ID, String)) Then
                            If TextContainsTitle(strSearch, cChr.Title) Then
                                cScene.AddCharByID(cChr.ID)
                            ElseIf TextContainsTitle(strSearch, cChr.FullName) Then
                                cScene.AddCharByID(cChr.ID)
                            Else
                                For Each strAKA As String In cChr.AKAArray
                                    If strAKA <> "" Then
                                        If TextContainsTitle(strSearch, strAKA) Then
                                            cScene.AddCharByID(cChr.ID)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next cChr
                Next
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
            clsShared.cShowError.ShowErr(ex, MethodBase.GetCurrentMethod(), "")
        End Try
    End Sub

    ''' <summary>
    ''' A case-sensitive substring match is tried first, and titles containing a space may also
    ''' match ignoring case. So "Sword" does not match "sword", while "Red Sword" matches "red
    ''' sword". Being a substring test, "Ann" also matches inside "Annual". Blank titles never
    ''' match.
    ''' </summary>
    Private Function TextContainsTitle(ByVal PlainText As String, ByVal Title As String) As Boolean
        'Test for an exact match
        TextContainsTitle = False
        If Title.Trim = "" Then Exit Function
        If PlainText.Contains(Title) Then
            TextContainsTitle = True
        Else
            'Test for a match if we ignore case (only for titles containing a space)
            If Title.Contains(" ") Then
                If InStr(PlainText, Title, CompareMethod.Text) <> 0 Then
                    TextContainsTitle = True
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Each entry must equal the string exactly, case included. Nothing or an empty array gives
    ''' False.
    ''' </summary>
    Public Function AKAContains(ByRef AKAArray As String(), ByVal StringToFind As String) As Boolean
        Try
            AKAContains = False
            If AKAArray Is Nothing Then Exit Function
            If AKAArray.Length = 0 Then Exit Function
            For Each strAKA As String In AKAArray
                If strAKA = StringToFind Then
                    AKAContains = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
        End Try
    End Function

    ''' <summary>
    ''' Collects distinct, non-blank tags. A scene is included unless WithUnused is False and the
    ''' scene or its chapter is unused. Collection keys ignore case, so "Fight" and "fight" are
    ''' stored once, under whichever spelling comes first.
    ''' </summary>
    Public Function SceneTags(ByVal WithUnused As Boolean) As Collection
        Dim cScene As clsScene
        SceneTags = New Collection
        For Each cScene In Scenes
            If (WithUnused = True Or ChapterByID(cScene.BelongsToChID).Unused = False) AndAlso (WithUnused = True Or cScene.Unused = False) Then
                For Each Tag As String In cScene.SplitTags
                    If Tag.Trim = "" Then
                    ElseIf SceneTags.Contains(Tag) _
                    Then
                    Else
                        SceneTags.Add(Tag, Tag)
                    End If
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Same distinct, non-blank tag gathering over all locations, with no unused filter.
    ''' </summary>
    Public Function LocationTags() As Collection
        Dim cLocation As clsLocation
        LocationTags = New Collection
        For Each cLocation In Locations
            For Each Tag As String In cLocation.SplitTags
                If Tag.Trim = "" Then
                ElseIf LocationTags.Contains(Tag) _
                Then
                Else
                    LocationTags.Add(Tag, Tag)
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Same tag gathering over all items.
    ''' </summary>
    Public Function ItemTags() As Collection
        Dim cItem As clsItem
        ItemTags = New Collection
        For Each cItem In Items
            For Each Tag As String In cItem.SplitTags
                If Tag.Trim = "" Then
                ElseIf ItemTags.Contains(Tag) _
                Then
                Else
                    ItemTags.Add(Tag, Tag)
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' Same tag gathering over all characters.
    ''' </summary>
    Public Function CharTags() As Collection
        Dim cChr As clsCharacter
        CharTags = New Collection
        For Each cChr In Chars
            For Each Tag As String In cChr.SplitTags
                If Tag.Trim = "" Then
                ElseIf CharTags.Contains(Tag) _
                Then
                Else
                    CharTags.Add(Tag, Tag)
                End If
            Next
        Next
    End Function
    Public Sub SortCharAlpha()
        cChars.AlphaSortMajorMinor()
        ' After sorting, SavedChar is raised once with the first character's ID; an empty list
        ' raises nothing.
        If cChars.Count > 0 Then
            RaiseEvent SavedChar(cChars.CharByIndex(1).ID)
        End If
    End Sub
    Public Function AnyScenesLocked() As Boolean
        For Each cScene As clsScene In Scenes
            ' True as soon as any scene is locked or being edited externally.
            If cScene.Locked Or cScene.EditingExternal Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Output is the PackageScenes block (locations, items, characters, scenes) followed by a
    ''' CHAPTERS block, which are the sections PasteChapters reads back. Scene IDs are gathered from
    ''' each chapter in order, without keys.
    ''' </summary>
    Public Function PackageChapters(colChIDs As Collection) As String
        Dim sb As New StringBuilder()
        Dim sbChLine As New StringBuilder()
        Dim s As String = ""
        Dim cCh As clsChapter
        Dim colScIDs As New Collection
        'Get the chapterdata for the selection
        sbChLine.AppendLine("<CHAPTERS>")
        For Each chID As Integer In colChIDs
            cCh = ChapterByID(chID)
            s = cCh.DataAsXML()
            'Add nested scenes
            For i As Integer = 1 To cCh.SceneCount
                colScIDs.Add(cCh.SceneID(i))
            Next
            sbChLine.AppendLine(cCh.DataAsXML())
        Next
        sbChLine.AppendLine("</CHAPTERS>")

        'Get the scene data for the nested scenes
        sb.AppendLine(PackageScenes(colScIDs))
        sb.AppendLine(sbChLine.ToString())

        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Character, item and location IDs are collected once each, keyed by string. The LOCATIONS,
    ''' ITEMS and CHARACTERS blocks are written ahead of SCENES, so a paste can build its ID maps
    ''' before reading the scenes.
    ''' </summary>
    Public Function PackageScenes(colScIDs As Collection) As String
        Dim sb As New StringBuilder()
        Dim sbCh As New StringBuilder()
        Dim ChID As Integer
        Dim ItemID As Integer
        Dim LocationID As Integer
        Dim cSc As clsScene
        Dim s As String = ""
        Dim colCharIDs As New Collection
        Dim colItemIDs As New Collection
        Dim colLocIDs As New Collection


        'Get the scene data for the selection
        sb.AppendLine("<SCENES>")
        For Each scID As Integer In colScIDs

            cSc = SceneByID(scID)
            s = cSc.DataAsXML(True)

            'Note Char / Loc / Item IDs for nested char/loc/item data 
            For CharIDX As Integer = 1 To cSc.CharCount
                ChID = cSc.CharIDByIndex(CharIDX)
                If Not colCharIDs.Contains(CStr(ChID)) Then
                    colCharIDs.Add(ChID, CStr(ChID))
                End If
            Next
            For ItemIDX As Integer = 1 To cSc.ItemCount
                ItemID = cSc.ItemIDByIndex(ItemIDX)
                If Not colItemIDs.Contains(CStr(ItemID)) Then
                    colItemIDs.Add(ItemID, CStr(ItemID))
                End If
            Next
            For LocIDX As Integer = 1 To cSc.LocationCount
                LocationID = cSc.LocationIDByIndex(LocIDX)
                If Not colLocIDs.Contains(CStr(LocationID)) Then
                    colLocIDs.Add(LocationID, CStr(LocationID))
                End If
            Next
            sb.AppendLine(s)
        Next
        sb.AppendLine("</SCENES>")

        'Get the character, location, item data
        sbCh.AppendLine(PackageLocations(colLocIDs))
        sbCh.AppendLine(PackageItems(colItemIDs))
        sbCh.AppendLine(PackageChars(colCharIDs))
        sbCh.Append(sb.ToString())

        Return sbCh.ToString()
    End Function

    Public Function PackageLocations(colLocIDs As Collection) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<LOCATIONS>")
        For Each LocID As Integer In colLocIDs
            sb.AppendLine(LocationByID(LocID).DataAsXML())
        Next
        sb.AppendLine("</LOCATIONS>")
        Return sb.ToString()
    End Function

    Public Function PackageItems(colItemIDs As Collection) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<ITEMS>")
        For Each ItemID As Integer In colItemIDs
            sb.AppendLine(ItemByID(ItemID).DataAsXML())
        Next
        sb.AppendLine("</ITEMS>")
        Return sb.ToString()
    End Function

    Public Function PackageChars(colCharIDs As Collection) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("<CHARACTERS>")
        For Each CharID As Integer In colCharIDs
            sb.AppendLine(CharByID(CharID).DataAsXML())
        Next
        sb.AppendLine("</CHARACTERS>")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Pastes the referenced items, locations and characters first to build old-to-new ID maps,
    ''' following Merge. Scenes and chapters are then parsed into scratch collections. Each chapter
    ''' is added under a new ID and its scene list rebuilt: every listed scene found in the paste
    ''' gets a new ID, the new chapter, remapped references and a fresh RTF file. If scenes or
    ''' chapters cannot be parsed, nothing further happens, though the pasted items, locations and
    ''' characters remain.
    ''' </summary>
    Public Sub PasteChapters(strData As String, Merge As Boolean)
        Dim cScs As clsScenes
        Dim cCh As clsChapter
        Dim colItemChanges As New Collection
        Dim colLocChanges As New Collection
        Dim colCharChanges As New Collection 'Holds IDs for paste changes
        Dim colChIDs As Collection 'Holds original Scene IDs for chapter
        PasteItems(strData, colItemChanges, Merge)
        PasteLocs(strData, colLocChanges, Merge)
        PasteChars(strData, colCharChanges, Merge)

        cScs = New clsScenes 'working scenes collection for paste
        If cScs.CreateFromXML(ProjectPath, strData, True) = False Then
            Exit Sub
        End If

        Dim cChaps As New clsChapters
        If cChaps.CreateFromXML(strData) = False Then
            Exit Sub
        End If

        colChIDs = New Collection 'Old scene IDs
        For Each cCh In cChaps
            'Give this chapter a new blank ID, set it in Project, and retrieve the new chapter ID
            cCh.ID = 0
            AddChapter(cCh)
            colChIDs.Clear()
            'Update the collection of scene IDs
            For i As Integer = 1 To cCh.SceneCount
                colChIDs.Add(cCh.SceneID(i))
            Next
            ' The old IDs are copied out before the list is emptied, because each scene is added
            ' back below under its newly assigned ID.
            cCh.RemoveAllScenes()
            'Now add the new, updated scenes
            Dim cSc2 As clsScene
            For Each ScID As Integer In colChIDs
                If cScs.Contains(ScID) Then
                    'The scene the chapter originally was linked to is in the paste
                    cSc2 = cScs.SceneByID(ScID)
                    'Set the scene to belong to the newly created chapter ID
                    cSc2.BelongsToChID = cCh.ID
                    'Set the scene ID to zero so it generates a new ID when added
                    cSc2.ID = 0
                    'Add the scene to the project. The new ID will be reassigned
                    cScenes.AddScene(cSc2)
                    'Update chars/loctions/items in the scene, based on the changed ID collections
                    UpdateObjectIDs(cSc2, colLocChanges, colItemChanges, colCharChanges)
                    'Update the scene RTF to have a text link to the new scene ID
                    cSc2.ClearRTFFilename()
                    cSc2.SaveRTF(ProjectPath)
                    'Update the link on the chapter to the scene
                    Dim n As Integer = cSc2.ID
                    cCh.AddSceneID(n)
                Else
                    clsShared.cLog.AddAction("Scene ID " & ScID & " not found during chapter paste", "", "")
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Appends every pasted scene to chapter ChID. References are remapped before the ID is reset,
    ''' and the RTF file is written once the scene has its new ID.
    ''' </summary>
    Public Sub PasteScenes(ChID As Integer, strData As String, Merge As Boolean)
        Dim cScs As clsScenes
        Dim cSc As clsScene
        Dim colItemChanges As New Collection
        Dim colLocChanges As New Collection
        Dim colCharChanges As New Collection 'Holds IDs for paste changes
        PasteItems(strData, colItemChanges, Merge)
        PasteLocs(strData, colLocChanges, Merge)
        PasteChars(strData, colCharChanges, Merge)

        cScs = New clsScenes 'working scenes collection for paste
        If cScs.CreateFromXML(ProjectPath, strData, True) = False Then
            Exit Sub
        End If

        'Now add scenes to project
        For Each cSc In cScs
            UpdateObjectIDs(cSc, colLocChanges, colItemChanges, colCharChanges)
            cSc.ID = 0 'Force paste as a new scene
            AddSceneToProjectAndChapter(cSc, ChID) 'Allocates an ID and adds the new scene to the chapter collection
            cSc.ClearRTFFilename() 'Forces it to drop the old, incorrect filename set up during the original paste
            cSc.SaveRTF(ProjectPath)
        Next cSc
    End Sub

    ''' <summary>
    ''' Each map is keyed by the old ID as a string and holds a clsPair. New IDs are gathered first,
    ''' then the list is emptied and refilled, so reading and rewriting never overlap. For example,
    ''' items 4 and 9 with pairs 4 to 12 and 9 to 3 become 12 and 3. An old ID with no entry in its
    ''' map makes the Collection lookup throw.
    ''' </summary>
    Private Sub UpdateObjectIDs(ByRef Sc As clsScene, colNewLocIDs As Collection, colNewItemIDs As Collection, colNewCharIDs As Collection)
        'Used in paste procedures to update the IDs on a scene. The new IDs are in the collection as a set of clsPair values, holding the original ID and new ID
        'There are three collections, one for each of locations, items and character IDs
        Dim colNew As New Collection
        Dim OldID As Integer
        Dim NewID As Integer
        Dim i As Integer

        'Step 1 - Items
        '===============

        colNew.Clear()

        'Loop through the scene items, looking up each new item ID
        For i = 1 To Sc.ItemCount
            OldID = Sc.ItemIDByIndex(i)
            colNew.Add(CType(colNewItemIDs(CType(OldID, String)), clsPair).NewID)
            'now we have a collection containing the new ID from cPair
        Next

        'Empty the old items collection
        Sc.RemoveAllItems()

        'Now loop through the collection of new item IDs, adding each one to the collection
        For Each NewID In colNew
            Sc.AddItemByID(NewID)
        Next

        'Step 2 - Characters
        '===================

        'Now repeat for chars...
        colNew.Clear()

        'Loop through the scene characters, looking up each new character ID
        For i = 1 To Sc.CharCount
            OldID = Sc.CharIDByIndex(i)
            colNew.Add(CType(colNewCharIDs(CType(OldID, String)), clsPair).NewID)
            'now we have a collection containing the new ID from cPair
        Next

        'Empty the old characters collection
        Sc.RemoveAllChar()

        'Now loop through the collection of new character IDs, adding each one to the collection
        For Each NewID In colNew
            Sc.AddCharByID(NewID)
        Next

        'Step 3 - Locations
        '===================

        'Now repeat for locations...
        colNew.Clear()

        'Loop through the scene locations, looking up each new location ID
        For i = 1 To Sc.LocationCount
            OldID = Sc.LocationIDByIndex(i)
            colNew.Add(CType(colNewLocIDs(CType(OldID, String)), clsPair).NewID)
            'now we have a collection containing the new ID from cPair
        Next

        'Empty the old locations collection
        Sc.RemoveAllLoc()

        'Now loop through the collection of new location IDs, adding each one to the collection
        For Each NewID In colNew
            Sc.AddLocationByID(NewID)
        Next
    End Sub

    ''' <summary>
    ''' With Merge, a pasted item maps to the first existing item whose title StringsEqual reports
    ''' equal; otherwise it is added under a fresh ID. Pasted item 7 "Lamp" with an existing "Lamp"
    ''' of ID 3 maps 7 to 3; without Merge it becomes a new item. With Merge, Items already holds
    ''' items added earlier in the same paste, so two pasted items with one title both map to the
    ''' first one's new ID. If parsing fails, colChanges is left unchanged.
    ''' </summary>
    Public Sub PasteItems(strData As String, ByRef colChanges As Collection, ByVal Merge As Boolean)
        Dim cNew As New clsItems
        Dim cItm As clsItem
        Dim cExisting As clsItem
        Dim cPair As clsPair
        Dim Title As String
        Dim NewID As Integer
        'Given a data string and a collection of changes, fix the string and adjust the collection to add any missing elements
        If cNew.CreateFromXML(strData) = False Then
            Exit Sub
        End If
        For Each cItm In cNew
            Title = cItm.Title 'Better than checking the ID, as this routine can be used to paste any XML of same format and data
            NewID = -1 'Flag to indicate no match if necessary
            If Merge = True Then
                For Each cExisting In Items
                    'Check title match
                    If clsShared.cText.StringsEqual(cExisting.Title, Title) Then
                        NewID = cExisting.ID
                        Exit For
                    End If
                Next
            End If
            'Now add the ID and link to the collection: We have an existing title ID, or -1 for not found and merge not requested, so need to add it to the collection.
            cPair = New clsPair
            cPair.OldID = cItm.ID
            If NewID = -1 Then
                'No match in current project - add it as a new ID
                cItm.ID = 0 'Force allocation of new ID in the AddItem Sub
                AddItem(cItm)
                cPair.NewID = cItm.ID
            Else
                'We already have it in the project. Map to it in any pasted item records
                cPair.NewID = NewID
            End If
            colChanges.Add(cPair, CType(cPair.OldID, String))
        Next

    End Sub

    ''' <summary>
    ''' Same mapping as PasteItems, applied to characters.
    ''' </summary>
    Public Sub PasteChars(strData As String, ByRef colChanges As Collection, ByVal Merge As Boolean)
        Dim cNew As New clsCharacters
        Dim cChr As clsCharacter
        Dim cExisting As clsCharacter
        Dim cPair As clsPair
        Dim Title As String
        Dim NewID As Integer
        'Given a data string and a collection of changes, fix the string and adjust the collection to add any missing elements
        If cNew.CreateFromXML(strData) = False Then
            Exit Sub
        End If
        For Each cChr In cNew
            Title = cChr.Title 'Better than checking the ID, as this routine can be used to paste any XML of same format and data
            NewID = -1 'Flag to indicate no match if necessary
            If Merge = True Then
                For Each cExisting In Chars
                    'Check title match
                    If clsShared.cText.StringsEqual(cExisting.Title, Title) Then
                        NewID = cExisting.ID
                        Exit For
                    End If
                Next
            End If
            'Now add the ID and link to the collection: We have an existing title ID, or -1 for not found and merge not requested, so need to add it to the collection.
            cPair = New clsPair
            cPair.OldID = cChr.ID
            If NewID = -1 Then
                'No match in current project - add it as a new ID
                cChr.ID = 0 'Force allocation of new ID in the AddChar Sub
                AddChar(cChr)
                cPair.NewID = cChr.ID
            Else
                'We already have it in the project. Map to it in any pasted records
                cPair.NewID = NewID
            End If
            colChanges.Add(cPair, CType(cPair.OldID, String))
        Next

    End Sub

    ''' <summary>
    ''' Same mapping as PasteItems, applied to locations.
    ''' </summary>
    Public Sub PasteLocs(strData As String, ByRef colChanges As Collection, ByVal Merge As Boolean)
        Dim cNew As New clsLocations
        Dim cLoc As clsLocation
        Dim cExisting As clsLocation
        Dim cPair As clsPair
        Dim Title As String
        Dim NewID As Integer
        'Given a data string and a collection of changes, fix the string and adjust the collection to add any missing elements
        If cNew.CreateFromXML(strData) = False Then
            Exit Sub
        End If
        For Each cLoc In cNew
            Title = cLoc.Title 'Better than checking the ID, as this routine can be used to paste any XML of same format and data
            NewID = -1 'Flag to indicate no match if necessary
            If Merge = True Then
                For Each cExisting In Locations
                    'Check title match
                    If clsShared.cText.StringsEqual(cExisting.Title, Title) Then
                        NewID = cExisting.ID
                        Exit For
                    End If
                Next
            End If
            'Now add the ID and link to the collection: We have an existing title ID, or -1 for not found and merge not requested, so need to add it to the collection.
            cPair = New clsPair
            cPair.OldID = cLoc.ID
            If NewID = -1 Then
                'No match in current project - add it as a new ID
                cLoc.ID = 0 'Force allocation of new ID in the AddLocation Sub
                AddLocation(cLoc)
                cPair.NewID = cLoc.ID
            Else
                'We already have it in the project. Map to it in any pasted records
                cPair.NewID = NewID
            End If
            colChanges.Add(cPair, CType(cPair.OldID, String))
        Next

    End Sub

    ''' <summary>
    ''' One old-to-new ID mapping, stored in the change collections under the old ID's string.
    ''' </summary>
    Private Class clsPair
        'Holds an old and new link ID
        Public OldID As Integer
        Public NewID As Integer
    End Class

    ''' <summary>
    ''' An unknown title gives an empty collection. The export's AKAArray entries are matched
    ''' against the current chapters, so the result follows the project's chapter order and drops
    ''' IDs of chapters that no longer exist.
    ''' </summary>
    Public Function ReadCustomExport(ExportTitle As String) As Collection
        'Returns a collection holding the ChIDs for the export object matching the supplied title
        Dim ExportID As Integer
        ExportID = cExports.IDByTitle(ExportTitle)
        If ExportID > 0 Then
            Dim cExport As clsExport
            cExport = cExports.ByID(ExportID)
            Dim colAKA As Collection
            Dim colChIDs As Collection 'Holds valid chIDs only
            colAKA = New Collection 'List of AKA strings parsed from the export ChIDString
            colChIDs = New Collection
            For Each strChID As String In cExport.AKAArray
                If strChID.Length > 0 Then
                    colAKA.Add(strChID, strChID)
                End If
            Next
            For Each cCh As clsChapter In Chapters
                If colAKA.Contains(CStr(cCh.ID)) Then
                    colChIDs.Add(cCh.ID, CStr(cCh.ID))
                End If
            Next
            Return colChIDs
        Else
            Return New Collection
        End If
    End Function

    Public Function ReadCustomExportFilename(ExportTitle As String) As String
        'Returns the saved filename for the supplied title
        Dim ExportID As Integer
        ExportID = cExports.IDByTitle(ExportTitle)
        ' An unknown title gives an empty string.
        If ExportID > 0 Then
            Dim cExport As clsExport
            cExport = cExports.ByID(ExportID)
            Dim strFilename As String
            strFilename = cExport.Filename
            Return strFilename
        Else
            Return ("")
        End If
    End Function

    Public Sub StoreCustomExport(ExportTitle As String, colChapterIDs As Collection, ExportFilename As String)
        ' Any export with the same title is deleted first, so storing replaces it. The IDs are
        ' joined with a trailing separator, so 3 and 7 give "3;7;".
        DeleteCustomExport(ExportTitle)

        Dim cExport As New clsExport
        Dim strChIDString As String = ""
        Dim strChID As String
        'Generate a chIDString from the supplied collection of chIDs
        For Each strChID In colChapterIDs
            If strChID.Length > 0 Then
                strChIDString = strChIDString & strChID & ";"
            End If
        Next
        cExport.Title = ExportTitle
        cExport.ChIDsSemiColonSeparated = strChIDString
        cExport.Filename = ExportFilename
        cExports.Added(cExport)
    End Sub
    ''' <summary>
    ''' True only when the title is found and removed; otherwise False.
    ''' </summary>
    Public Function DeleteCustomExport(ExportTitle As String) As Boolean
        Dim ExportID As Integer
        ExportID = cExports.IDByTitle(ExportTitle)
        If ExportID > 0 Then
            cExports.RemoveByID(ExportID)
            DeleteCustomExport = True
        End If
        Return DeleteCustomExport
    End Function


End Class
