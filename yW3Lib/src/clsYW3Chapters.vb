' Loads a project's chapters from its Data folder. The collection's ImportYW3 reads a list of
' chapter settings files. For each one it builds a new chapter that reads its own ID, title, scene
' ID list and description, then takes its place in the list as SortOrder before being added. Each
' chapter keeps its scenes as an ordered collection of scene IDs keyed by the ID's string form,
' which the scene methods add to, insert into and search by 1-based position. Older projects that
' kept the description in a separate file are read through LoadBackwardCompatData, which follows
' only names that resolve inside the Data folder.
Imports SJVars
Imports SJVars.clsShared
Public Class clsYW3Chapter
    Implements clsGenericYW3Iface
    ''' <summary>
    ''' Scene IDs in chapter order, each stored under its own ID converted to a string key, so a
    ''' given ID can appear only once.
    ''' </summary>
    Dim SceneIDs As New Collection
    Private mvarUnused As Boolean 'local copy
    Private mvarID As Integer  'local copy
    Private mvarTITLE As String = ""  'local copy
    Private mvarDesc As String = "" 'Float 2.0
    Private mvarTags As String = "" 'String 2.1
    Private mvarType As Integer ''Warning! Unused!! Remove in YW4
    Private mvarSortOrder As Integer  'local copy
    Public AddedToProject As Boolean
    Public Property ID() As Integer Implements clsGenericYW3Iface.ID
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Title() As String Implements clsGenericYW3Iface.Title
        Get
            Title = mvarTITLE
        End Get
        Set(ByVal Value As String)
            mvarTITLE = Value
        End Set
    End Property
    Public Property Unused() As Boolean
        Get
            Unused = mvarUnused
        End Get
        Set(ByVal Value As Boolean)
            mvarUnused = Value
        End Set
    End Property
    Public Property Tags() As String 'Property added 2.1
        Get
            Tags = mvarTags
        End Get
        Set(ByVal Value As String)
            mvarTags = Value
        End Set
    End Property
    Public ReadOnly Property SceneCount() As Integer
        Get
            SceneCount = SceneIDs.Count
        End Get
    End Property
    Public Property SortOrder() As Integer
        Get
            SortOrder = mvarSortOrder
        End Get
        Set(ByVal Value As Integer)
            mvarSortOrder = Value
        End Set
    End Property

    Public Property DescText() As String
        Get
            Return mvarDesc
        End Get
        Set(value As String)
            mvarDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Index is 1-based; any lookup failure, such as an index past SceneCount, returns -1.
    ''' </summary>
    Public Function SceneIDByIndex(Index As Integer) As Integer
        Try
            SceneIDByIndex = SceneIDs(Index)
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' The settings file is looked up under ProjectPath\Data using the name returned by
    ''' cFile.FileOnly. Tags and SortOrder are not read here; SortOrder is set by the collection's
    ''' ImportYW3.
    ''' </summary>
    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo ErrorHandler
        Dim xFile As String = cFile.FileOnly(IniFilename)
        Dim xFilename As String = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), xFile)
        Dim cData As New Lorbeto.clsSettings(clsShared.cLog)
        cData.LoadSettings(xFilename)
        ' Emptied before reading so a repeated import does not keep earlier scene IDs.
        SceneIDs.Clear()
        mvarID = cData.sGet("ID", 0)
        mvarTITLE = cData.sGet("Title", "Chapter")
        mvarUnused = cData.sGet("Unused", False)
        Dim I, ID As Integer
        ' Scene entries run from Scenes_1 up to the count reported for "Scenes"; IDs of zero or
        ' less are skipped.
        For I = 1 To cData.SetCount("Scenes")
            ID = cData.sGet("Scenes_" & I, 0)
            If ID > 0 Then SceneIDs.Add(ID, ID)
        Next
        mvarDesc = cHtml.HtmlDecode(cData.sGet("Desc", "")) 'Added Float 2.0 for YW2
        LoadBackwardCompatData(ProjectPath, cData)
        Return True
ErrorHandler:
        ' VB error 457 is the duplicate-key error from Collection.Add, so a scene ID listed twice
        ' is skipped and reading continues with the next statement. Any other error sets False and
        ' is raised again to the caller.
        If Err.Number = 457 Then Resume Next
        ImportYW3 = False
        Err.Raise(Err.Number, Description:=Err.Description)
        Resume
    End Function
    Public Sub AddSceneID(ByVal ScID As Integer)
        ' Removing first and then appending moves an ID that is already present to the end instead
        ' of raising a duplicate-key error.
        If SceneIDs.Contains(ScID) Then SceneIDs.Remove(CStr(ScID))
        SceneIDs.Add(ScID, ScID)
    End Sub
    Public Sub ClearScenes()
        SceneIDs.Clear()
    End Sub
    Public Sub InsertSceneID(ByRef ScID As Integer, ByVal BeforeSceneIndex As Integer)
        On Error GoTo ErrHandler
        ' A BeforeSceneIndex of 0, or one above SceneCount, appends; e.g. with 3 scenes, 2 places
        ' the ID second and 5 places it last.
        If SceneCount = 0 Or BeforeSceneIndex = 0 Then
            SceneIDs.Add(ScID, ScID)
        ElseIf BeforeSceneIndex <= SceneCount Then
            SceneIDs.Add(ScID, ScID, BeforeSceneIndex)
        Else
            SceneIDs.Add(ScID, ScID)
        End If
        Exit Sub
' Errors such as a duplicate ID are logged and execution resumes after the failed Add, so the ID
' is simply not inserted.
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Only the scene list, title and ID are reset; Unused, Desc, Tags and SortOrder keep their
    ''' values.
    ''' </summary>
    Public Sub Clear()
        On Error GoTo ErrHandler
        SceneIDs.Clear()
        mvarTITLE = ""
        mvarID = 0
        Exit Sub
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns 0 when the scene ID is not in the list, unlike the collection's IndexFromID, which
    ''' returns -1.
    ''' </summary>
    Public Function SceneIndex(ByVal ScID As Integer) As Integer
        Dim I As Integer
        For I = 1 To SceneCount
            If SceneIDs(I) = ScID Then SceneIndex = I : Exit For
        Next I
    End Function
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As Lorbeto.clsSettings)
        ' The description file is read only when the settings left Desc empty, and only if
        ' DataFilePath accepts the name.
        If cData.sGet("DescFile", "") <> "" Then
            Dim xFilename As String = DataFilePath(ProjectPath, cData.sGet("DescFile", ""))
            If xFilename <> "" Then
                If mvarDesc = "" Then cFile.LoadTextFile(xFilename, mvarDesc, False)
                ' A zero-length description file is handed to cFile.EraseFile.
                If cFile.FileSize(xFilename) = 0 Then cFile.EraseFile(xFilename)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the full path only if it resolves inside ProjectPath\Data, otherwise an empty
    ''' string; e.g. "..\x.txt" resolves outside the folder and gives "".
    ''' </summary>
    Private Shared Function DataFilePath(ByVal ProjectPath As String, ByVal FileName As String) As String
        Dim xFolder As String = IO.Path.GetFullPath(IO.Path.Combine(ProjectPath, "Data"))
        Dim xFilename As String = IO.Path.GetFullPath(IO.Path.Combine(xFolder, FileName))
        ' The trailing separator stops a sibling folder such as Data2 from passing the prefix
        ' test.
        If Not xFolder.EndsWith(IO.Path.DirectorySeparatorChar) Then xFolder &= IO.Path.DirectorySeparatorChar
        If xFilename.StartsWith(xFolder, StringComparison.OrdinalIgnoreCase) Then Return xFilename
        Return ""
    End Function
End Class
Public Class clsYW3Chapters
    Inherits clsGenericYW3Base(Of clsYW3Chapter)
    Public Sub RemoveChapterByIndex(ByVal Index As Integer)
        Try
            RemoveByIndex(Index)
        Catch E As Exception
            clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
            Throw
        End Try

    End Sub

    Public Function ChapterID(ByVal Index As Integer) As Integer
        ChapterID = IDFromIndex(Index)
    End Function
    Public Function ChapterByID(ByVal ID As Integer) As clsYW3Chapter
        Return ByID(ID)
    End Function

    Public Function ChapterByIndex(ByVal Index As Integer) As clsYW3Chapter
        Return ByIndex(Index)
    End Function
    ''' <summary>
    ''' AddedToProject is set only when Added succeeded; the chapter's ID may have been assigned by
    ''' Added along the way.
    ''' </summary>
    Public Function AddChapter(ByRef Chapter As clsYW3Chapter) As Boolean
        If Added(Chapter) Then
            Chapter.AddedToProject = True
            AddChapter = True
        Else
            Return False
        End If

    End Function
    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo ErrorHandler
        ' Existing chapters are dropped so the collection holds only what this file lists.
        Clear()
        Dim cChapter As clsYW3Chapter
        Dim xFile As String = cFile.FileOnly(IniFilename)
        Dim xFilename As String = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), xFile)
        Dim cData As New Lorbeto.clsSettings(clsShared.cLog)
        Dim ChapterName As String
        cData.LoadSettings(xFilename)
        Dim I As Integer
        ' Chapter file names run from Chapters_1 up to the count for "Chapters". A blank name or a
        ' failed chapter import raises 23000, which the handler passes on, so loading stops at the
        ' first bad chapter with the earlier ones already added.
        For I = 1 To cData.SetCount("Chapters")
            cChapter = New clsYW3Chapter
            ChapterName = cData.sGet("Chapters_" & CStr(I), "")
            If ChapterName = "" Then
                Err.Raise(23000, Description:="Error loading chapter " & I & " - filename is blank! Project load cancelled")
            ElseIf cChapter.ImportYW3(ProjectPath, ChapterName) = False Then
                Err.Raise(23000, Description:="Error loading chapter file " & ChapterName & ". Project load cancelled")
            End If

            ' SortOrder follows the 1-based position in the chapters list.
            cChapter.SortOrder = I
            AddChapter(cChapter)
        Next
        Return True
ErrorHandler:
        ImportYW3 = False
        Err.Raise(Err.Number, Description:=Err.Description)
        Resume Next
    End Function
    Public Function ChapterIndex(ByVal ChID As Integer) As Integer
        ChapterIndex = IndexFromID(ChID)
    End Function

End Class
