' Holds one project's settings and its five collections (chapters, scenes, locations, characters
' and items), and loads them all from a settings file plus one data file per collection. ImportYW3
' clears the collections, copies the settings into the private fields, pulls in legacy description
' and bio files, and then imports chapters, scenes, locations, characters and items in that order,
' skipping the rest after the first import that returns False. After the scenes are imported, each
' scene's owning chapter ID is reset from the chapters' own scene lists. The remaining members
' either pass lookups through to the collections or scan the scenes for viewpoint use.
Option Strict Off
Option Explicit On

Imports Lorbeto
Imports System.Reflection
Imports SJVars
Imports SJVars.clsShared

Public Class clsYW3Project

    Sub New()
        ' Each new project logs the version of this library's assembly.
        cLog.AddAction("yW3Lib.dll: " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString, "", "")
    End Sub

    ''' <summary>
    ''' The collections are created once per project and only emptied by Clear, never replaced, so a
    ''' reference taken from Scenes, Chapters and the like stays current across later imports.
    ''' </summary>
    Private WithEvents cChapters As New yW3Lib.clsYW3Chapters
    Private WithEvents cLocations As New yW3Lib.clsYW3Locations
    Private WithEvents cItems As New yW3Lib.clsYW3Items
    Private WithEvents cChars As New yW3Lib.clsYW3Characters
    Private WithEvents cScenes As New yW3Lib.clsYW3Scenes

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
    ''' VB array bounds are upper indexes, so these hold slots 0 to 6, but CopySettingsToVariables
    ''' fills only slots 1 to 5; slots 0 and 6 keep the default Date.
    ''' </summary>
    Private mvarDeadlineDate(6) As Date
    Private mvarDeadlineStartDate(6) As Date
    ''' <summary>
    ''' Holds slots 0 to 5, of which only 1 to 4 are loaded from settings.
    ''' </summary>
    Private mvarFieldTitle(5) As String
    ''' <summary>
    ''' These file names come from settings and are read relative to mvarProjectPath by each
    ''' collection's ImportYW3.
    ''' </summary>
    Private mvarLocationfile As String = ""
    Private mvarItemfile As String = ""
    Private mvarCharfile As String = ""
    Private mvarScenefile As String = ""
    Private mvarChapterfile As String = ""
    Private mvarLastFullBackup As Date

    ''' <summary>
    ''' Set by ImportYW3; the path is the folder of the project file and is the base for every data
    ''' file and the legacy Data folder.
    ''' </summary>
    Private mvarProjectFile As String = ""
    Private mvarProjectPath As String = ""

    Public ReadOnly Property Scenes() As yW3Lib.clsYW3Scenes
        Get
            Scenes = cScenes
        End Get
    End Property

    Public ReadOnly Property Chapters() As yW3Lib.clsYW3Chapters
        Get
            Chapters = cChapters
        End Get
    End Property

    Public ReadOnly Property Locations() As yW3Lib.clsYW3Locations
        Get
            Locations = cLocations
        End Get
    End Property

    Public ReadOnly Property Items() As yW3Lib.clsYW3Items
        Get
            Items = cItems
        End Get
    End Property

    Public ReadOnly Property Chars() As yW3Lib.clsYW3Characters
        Get
            Chars = cChars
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

    ''' <summary>
    ''' Default property, so project(3) reads DeadlineDate(3). An index outside 0 to 6 raises an
    ''' error that is swallowed: the getter then returns the default Date and the setter changes
    ''' nothing.
    ''' </summary>
    Default Public Property DeadlineDate(ByVal Index As Integer) As Date
        Get
            On Error Resume Next
            DeadlineDate = mvarDeadlineDate(Index)
        End Get
        Set(ByVal Value As Date)
            On Error Resume Next
            mvarDeadlineDate(Index) = Value
        End Set
    End Property

    Public Property DeadlineStartDate(ByVal Index As Integer) As Date
        Get
            On Error Resume Next
            DeadlineStartDate = mvarDeadlineStartDate(Index)
        End Get
        Set(ByVal Value As Date)
            On Error Resume Next
            mvarDeadlineStartDate(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Same silent handling as DeadlineDate, for indexes outside 0 to 5.
    ''' </summary>
    Public Property FieldTitle(ByVal Index As Integer) As String
        Get
            On Error Resume Next
            FieldTitle = mvarFieldTitle(Index)
        End Get
        Set(ByVal Value As String)
            On Error Resume Next
            mvarFieldTitle(Index) = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Title = mvarTITLE
        End Get
        Set(ByVal Value As String)
            mvarTITLE = Value
        End Set
    End Property

    Public Property AuthorName() As String
        Get
            AuthorName = mvarAuthorname
        End Get
        Set(ByVal Value As String)
            mvarAuthorname = Value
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

    Public ReadOnly Property LocationCount() As Integer
        Get
            ' Unlike the other counts, an error here is swallowed and gives 0.
            On Error Resume Next
            LocationCount = cLocations.Count
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            ItemCount = cItems.Count
        End Get
    End Property

    Public ReadOnly Property ChapterByIndex(ByVal Index As Integer) As clsYW3Chapter
        Get
            ChapterByIndex = cChapters.ChapterByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property ChapterByID(ByVal ID As Integer) As clsYW3Chapter
        Get
            ChapterByID = cChapters.ChapterByID(ID)
        End Get
    End Property

    Public ReadOnly Property LocationByIndex(ByVal Index As Integer) As clsYW3Location
        Get
            LocationByIndex = cLocations.LocationByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property LocationByID(ByVal ID As Integer) As clsYW3Location
        Get
            LocationByID = cLocations.LocationByID(ID)
        End Get
    End Property

    Public ReadOnly Property ItemByIndex(ByVal Index As Integer) As clsYW3Item
        Get
            ItemByIndex = cItems.ItemByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property ItemByID(ByVal ID As Integer) As clsYW3Item
        Get
            ' If the lookup raises, the error is swallowed and Nothing is returned.
            On Error Resume Next
            ItemByID = cItems.ItemByID(ID)
        End Get
    End Property

    Public ReadOnly Property SceneByIndex(ByVal Index As Integer) As clsYW3Scene
        Get
            SceneByIndex = cScenes.SceneByIndex(Index)
        End Get
    End Property

    Public ReadOnly Property SceneByID(ByVal ID As Integer) As clsYW3Scene
        Get
            SceneByID = cScenes.SceneByID(ID)
        End Get
    End Property

    Public ReadOnly Property SceneByChID(ByVal ChID As Integer, ByVal IDX As Integer) As clsYW3Scene
        Get
            ' IDX is a position in the chapter's own scene list, not a scene ID; it is mapped to a
            ' scene ID and then resolved through the scenes collection, using the same 1-based
            ' positions YW3UpdateBelongsToChapter walks.
            SceneByChID = SceneByID(ChapterByID(ChID).SceneIDByIndex(IDX))
        End Get
    End Property

    Public ReadOnly Property CharByID(ByVal ID As Integer) As clsYW3Character
        Get
            ' ID 0 stands for no character, so a new placeholder titled "N/A" is returned; it is
            ' not in cChars, so changes made to it are not kept.
            If ID = 0 Then
                CharByID = New clsYW3Character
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

    Public ReadOnly Property CharByIndex(ByVal Index As Integer) As clsYW3Character
        Get
            CharByIndex = cChars.CharByIndex(Index)
        End Get
    End Property

    Public Property DescText() As String
        Get
            DescText = mvarDesc
        End Get
        Set(ByVal Value As String)
            mvarDesc = Value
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

    Public Function ImportYW3(ByVal ProjectFilename As String, Optional ByVal WithSplash As Boolean = False) As Boolean
        On Error GoTo errout

        ' Starts True and is combined with bResults at the end; the error handler sets it False,
        ' and because it resumes at the next statement the remaining steps still run, cursor
        ' restore included.
        ImportYW3 = True
        ' Emptying the collections first keeps data from an earlier project from mixing with this
        ' one.
        Call Me.Clear()
        cSubs.BusyMouse()

        Dim cChap As clsYW3Chapter
        Dim bResults As Boolean
        Dim cData As New clsSettings(cLog)
        bResults = True

        mvarProjectFile = ProjectFilename
        mvarProjectPath = cFile.PathOnly(ProjectFilename)

        cData.LoadSettings(mvarProjectFile)

        ' Must run before the imports below, because it sets the data file names they read.
        Call Me.CopySettingsToVariables(cData)

        ' Runs after the settings copy so the legacy files only fill a description or bio the
        ' settings left empty.
        Call LoadBackwardCompatData(cData)

        bResults = cChapters.ImportYW3(mvarProjectPath, mvarChapterfile)

        If bResults = True Then
            bResults = cScenes.ImportYW3(mvarProjectPath, mvarScenefile)

            ' The chapters' scene lists are treated as authoritative. This runs whenever chapters
            ' loaded, even if the scene import returned False.
            For Each cChap In Chapters
                YW3UpdateBelongsToChapter(cChap.ID)
            Next
        End If

        ' Each later import runs only if every earlier one returned True.
        If bResults = True Then bResults = cLocations.ImportYW3(mvarProjectPath, mvarLocationfile)
        If bResults = True Then bResults = cChars.ImportYW3(mvarProjectPath, mvarCharfile)
        If bResults = True Then bResults = cItems.ImportYW3(mvarProjectPath, mvarItemfile)

        cSubs.NormalMouse()

        ImportYW3 = ImportYW3 And bResults

        Exit Function
errout:
        ImportYW3 = False
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Makes every scene listed by the chapter point back to it. For example, if chapter 4 lists a
    ''' scene whose BelongsToChID is 2, the change is logged and the scene is set to 4. A scene
    ''' listed by two chapters ends up with whichever chapter is processed last.
    ''' </summary>
    Private Sub YW3UpdateBelongsToChapter(ByVal ChID As Integer)
        Dim cChap As clsYW3Chapter
        Dim cScen As clsYW3Scene
        Dim lTemp As Integer
        Dim X As Integer

        cChap = ChapterByID(ChID)
        For X = 1 To cChap.SceneCount
            cScen = SceneByID(cChap.SceneIDByIndex(X))
            lTemp = cScen.BelongsToChID
            If lTemp <> ChID Then
                cLog.AddAction("Changing scene '" & cScen.Title & "' from " & lTemp & " to " & ChID, "", "")
                cScen.BelongsToChID = ChID
            End If
        Next
    End Sub

    ''' <summary>
    ''' An error on one collection is logged and execution resumes, so the remaining collections are
    ''' still cleared. Scalar fields are not reset here; an import overwrites them from settings.
    ''' </summary>
    Sub Clear()
        On Error GoTo errout

        Call cChapters.Clear()
        Call cChars.Clear()
        Call cLocations.Clear()
        Call cScenes.Clear()
        Call cItems.Clear()

        Exit Sub
errout:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Description and bio could be kept in separate files in the Data folder, named by the
    ''' DescFile and BioFile settings. A file is read only if its resolved path stays inside Data,
    ''' and only when the field is still empty. A zero-length file is erased. The setting itself is
    ''' removed only when running in the IDE.
    ''' </summary>
    Private Sub LoadBackwardCompatData(ByVal cData As clsSettings)
        Dim s As String

        If cData.sGet("DescFile", "") <> "" Then 'backward compat til 2.2.7
            s = System.IO.Path.Combine(System.IO.Path.Combine(mvarProjectPath, "Data"), cData.sGet("DescFile", ""))
            If IsInsideFolder(System.IO.Path.Combine(mvarProjectPath, "Data"), s) Then
                If mvarDesc = "" Then Call cFile.LoadTextFile(s, mvarDesc, False)
                If cFile.FileSize(s) = 0 Then Call cFile.EraseFile(s)
            End If
            If cSubs.InIDE Then cData.DeleteSettingByName("DescFile")
        End If

        If cData.sGet("BioFile", "") <> "" Then 'backward compat til 2.2.7
            s = System.IO.Path.Combine(System.IO.Path.Combine(mvarProjectPath, "Data"), cData.sGet("BioFile", ""))
            If IsInsideFolder(System.IO.Path.Combine(mvarProjectPath, "Data"), s) Then
                If mvarBio = "" Then Call cFile.LoadTextFile(s, mvarBio, False)
                If cFile.FileSize(s) = 0 Then Call cFile.EraseFile(s)
            End If

            If cSubs.InIDE Then cData.DeleteSettingByName("BioFile")
        End If
    End Sub

    ''' <summary>
    ''' Both paths are resolved with GetFullPath, so ".." segments are applied before the prefix
    ''' test. The trailing separator stops a sibling such as "Data2" from matching "Data". Any
    ''' exception, such as invalid path characters, gives False, and the comparison ignores case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal folder As String, ByVal path As String) As Boolean
        Try
            Dim baseFull As String = System.IO.Path.GetFullPath(folder)
            If Not baseFull.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString) Then baseFull &= System.IO.Path.DirectorySeparatorChar
            Dim full As String = System.IO.Path.GetFullPath(path)
            Return full.StartsWith(baseFull, System.StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Values are converted implicitly under Option Strict Off. A value that fails to convert is
    ''' logged and skipped by Resume Next, leaving that field with whatever it held before.
    ''' </summary>
    Private Sub CopySettingsToVariables(ByRef pData As clsSettings)
        Dim X As Integer

        On Error GoTo errout

        mvarTITLE = pData.sGet("Title", "Project Title Here")

        ' Bio and description are stored HTML-encoded in settings and decoded here.
        mvarBio = cHtml.HtmlDecode(pData.sGet("AuthorBio", ""))
        mvarAuthorname = pData.sGet("Author", "Author Name Here")
        mvarDesc = cHtml.HtmlDecode(pData.sGet("Desc", ""))

        ' Missing date keys default to the current time, not to an empty date.
        mvarWordTargetStartDate = pData.sGet("WordTargetStartDate", Now)
        mvarWordTargetEndDate = pData.sGet("WordTargetEndDate", Now)
        mvarWordTarget = CInt(pData.sGet("WordTarget", 0))
        mvarWordCountStart = CInt(pData.sGet("WordCountStart", 0))

        ' These go through the property setters, which simply store the value.
        EndMiddleChID = CInt(pData.sGet("EndMiddleChID", 0))
        EndBeginningChID = CInt(pData.sGet("EndBeginningChID", 0))

        ' Keys are DeadlineDate1 to DeadlineDate5 and DeadlineStartDate1 to DeadlineStartDate5,
        ' filling array slots 1 to 5.
        For X = 1 To 5
            mvarDeadlineDate(X) = pData.sGet("DeadlineDate" & X, Now)
            mvarDeadlineStartDate(X) = pData.sGet("DeadlineStartDate" & X, Now)
        Next X

        For X = 1 To 4
            ' Keys Field1 to Field4 fall back to modConst.FieldDefault for the same index.
            mvarFieldTitle(X) = pData.sGet("Field" & X, modConst.FieldDefault(X))
        Next X

        mvarLocationfile = pData.sGet("LocationFile", "")
        mvarItemfile = pData.sGet("ItemFile", "")
        mvarCharfile = pData.sGet("CharacterFile", "")
        mvarScenefile = pData.sGet("SceneFile", "")
        mvarChapterfile = pData.sGet("ChapterFile", "")

        Exit Sub
errout:
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Walks scenes by 1-based index and counts those whose viewpoint is CharID. For example,
    ''' scenes with viewpoints 5, 2 and 5 give 2 for CharID 5; no scenes gives 0.
    ''' </summary>
    Function VPUsedCount(ByVal CharID As Integer) As Integer
        Dim X As Integer
        Dim count As Integer

        For X = 1 To SceneCount
            If SceneByIndex(X).ViewPointID = CharID Then count = count + 1
        Next
        VPUsedCount = count
    End Function

    ''' <summary>
    ''' Same scan as VPUsedCount, but it stops at the first match and returns False when no scene
    ''' uses the character.
    ''' </summary>
    Function IsViewpointSomewhere(ByVal CharID As Integer) As Boolean
        Dim X As Integer
        Dim bResults As Boolean

        For X = 1 To SceneCount
            If SceneByIndex(X).ViewPointID = CharID Then
                bResults = True
                Exit For
            End If
        Next
        IsViewpointSomewhere = bResults
    End Function

End Class
