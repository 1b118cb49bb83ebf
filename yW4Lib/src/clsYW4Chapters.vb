Imports SJVars

''' <summary>
''' A chapter record. Its scene list holds only scene IDs, keyed by the ID as a string, so each
''' scene appears at most once.
''' </summary>
Public Class clsYW4Chapter
    Implements clsGenericYW4Iface
    Private SceneIDs As New Collection
    Dim mvarUnused As Boolean 'local copy
    Dim mvarID As Integer 'local copy
    Dim mvarTITLE As String = "" 'local copy
    Dim mvarDesc As String = ""
    Dim mvarTags As String = ""
    Dim mvarType As Integer
    Dim mvarSortOrder As Integer 'local copy
    Public AddedToProject As Boolean
    Public Property ID() As Integer Implements clsGenericYW4Iface.ID
        Get
            'used when loading a value, on the right side of the = sign
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            'used when assigning a value to the property, on the left side of the = sign
            mvarID = Value
        End Set
    End Property
    Public Property Title() As String Implements clsGenericYW4Iface.Title
        Get
            'used when loading a value, on the right side of the = sign
            Title = mvarTITLE
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of the = sign
            mvarTITLE = Value
        End Set
    End Property
    Public Property Unused() As Boolean
        Get
            'used when loading a value, on the right side of the = sign
            Unused = mvarUnused
        End Get
        Set(ByVal Value As Boolean)
            'used when assigning a value to the property, on the left side of the = sign
            mvarUnused = Value
        End Set
    End Property
    Public Property Tags() As String
        Get
            'used when loading a value, on the right side of the = sign
            Tags = mvarTags
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of the = sign
            mvarTags = Value
        End Set
    End Property
    Public ReadOnly Property SceneCount() As Integer
        Get
            'used when loading a value, on the right side of the = sign
            SceneCount = SceneIDs.Count
        End Get
    End Property

    Public Property SortOrder() As Integer
        Get
            'used when loading a value, on the right side of the = sign
            SortOrder = mvarSortOrder
        End Get
        Set(ByVal Value As Integer)
            'used when assigning a value to the property, on the left side of the = sign
            mvarSortOrder = Value
        End Set
    End Property
    Public Property DescText() As String
        Get
            'used when loading a value, on the right side of the = sign
            DescText = mvarDesc
        End Get
        Set(ByVal Value As String)
            'used when assigning a value to the property, on the left side of the = sign
            mvarDesc = Value
        End Set
    End Property
    Public Function SceneIDByIndex(ByVal Index As Integer) As Integer
        Try
            ' Index is 1-based. Any index the list cannot return gives -1.
            SceneIDByIndex = SceneIDs.Item(Index)
        Catch ex As Exception
            SceneIDByIndex = -1
        End Try
    End Function
    Public Sub ImportYW4(ByVal XMLData As String)
        ' Each failing step is logged and skipped by Resume Next, so a bad field leaves a partial
        ' import instead of stopping it.
        On Error GoTo Proc_Err
        Dim i As Integer
        ' Clear resets only scenes, title and ID. The reads below overwrite every other field.
        Clear()
        Dim SceneArr(1) As String
        Dim ThisScID As Integer
        Dim Ver As Integer = clsShared.cHtml.ExtractInt(XMLData, "<Ver>", "</Ver>")
        mvarID = clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>")
        mvarUnused = clsShared.cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>")
        mvarType = clsShared.cHtml.ExtractInt(XMLData, "<Type>", "</Type>")
        mvarSortOrder = clsShared.cHtml.ExtractInt(XMLData, "<SortOrder>", "</SortOrder>")
        mvarTITLE = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        mvarDesc = clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
        mvarTags = clsShared.cHtml.ExtractString(XMLData, "<Tags>", "</Tags>")
        clsShared.cHtml.ExtractXMLArray(XMLData, "<SCENES>", "</SCENES>", "</SCID>", SceneArr)
        For i = 0 To UBound(SceneArr)
            ' Only pieces holding an opening SCID tag, in any case, are read. Other pieces are
            ' skipped.
            If InStr(1, SceneArr(i), "<SCID>", vbTextCompare) > 0 Then
                ThisScID = clsShared.cHtml.ExtractInt(SceneArr(i), "<SCID>", "</SCID>")
                ' A repeated scene ID makes Add throw. The error is logged and the first position
                ' is kept.
                SceneIDs.Add(ThisScID, ThisScID)
            End If
        Next i
        Exit Sub
Proc_Err:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    Public Sub AddSceneID(ByVal ScID As Integer)
        ' Adding an ID that is already present moves it to the end of the list.
        If SceneIDs.Contains(ScID) Then
            SceneIDs.Remove(CStr(ScID))
        End If
        SceneIDs.Add(ScID, ScID)
    End Sub
    Public Sub ClearScenes()
        SceneIDs.Clear()
    End Sub
    Public Sub InsertSceneID(ByRef ScID As Integer, ByVal BeforeSceneIndex As Integer)
        On Error GoTo Proc_Err
        ' An empty list or an index of 0 appends, and so does an index past the end. Otherwise the
        ' ID goes before that 1-based position. A duplicate ID is logged and not added.
        If SceneCount = 0 Or BeforeSceneIndex = 0 Then
            SceneIDs.Add(ScID, ScID)
            Exit Sub
        End If
        If BeforeSceneIndex <= SceneCount Then
            SceneIDs.Add(ScID, ScID, BeforeSceneIndex)
        Else
            SceneIDs.Add(ScID, ScID)
        End If
        Exit Sub
Proc_Err:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    Public Sub Clear()
        On Error GoTo Proc_Err
        ' Description, tags, type, sort order and the unused flag keep their values.
        SceneIDs.Clear()
        mvarTITLE = ""
        mvarID = 0
        Exit Sub
Proc_Err:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    Public Function SceneIndex(ByVal ScID As Integer) As Integer
        Dim i As Integer
        ' Returns 0, not -1, when the scene ID is not in the list.
        For i = 1 To SceneCount
            If SceneIDs.Item(i) = ScID Then
                SceneIndex = i
                Exit For
            End If
        Next
    End Function
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As Lorbeto.clsSettings)
        Dim DataFileName As String
        'load info from text files if found, then delete empty text files
        If cData.sGet("DescFile", "") <> "" Then
            ' The file sits in the Data folder under the project path. Text already in the record
            ' wins, so the file is read only when the description is empty.
            DataFileName = System.IO.Path.Combine(System.IO.Path.Combine(ProjectPath, "Data"), cData.sGet("DescFile", ""))
            If mvarDesc = "" Then clsShared.cFile.LoadTextFile(DataFileName, mvarDesc, False)
            ' Only empty files are erased. A file with content stays on disk, and the DescFile
            ' setting is kept.
            If clsShared.cFile.FileSize(DataFileName) = 0 Then
                clsShared.cFile.EraseFile(DataFileName)
            End If
        End If
    End Sub
End Class
Public Class clsYW4Chapters
    Inherits clsGenericYW4Base(Of clsYW4Chapter)
    Public Sub RemoveChapterByIndex(ByVal Index As Integer)
        Try
            MyBase.RemoveByIndex(Index)
        Catch ex As Exception
            clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
            Throw
        End Try
    End Sub
    Public Function ChapterID(ByVal Index As Integer) As Integer
        Return MyBase.IDFromIndex(Index)
    End Function
    Public Function ChapterByID(ByVal ID As Integer) As clsYW4Chapter
        Return MyBase.ByID(ID)
    End Function
    Public Function ChapterByIndex(ByVal Index As Integer) As clsYW4Chapter
        Return MyBase.ByIndex(Index)
    End Function
    Public Function AddChapter(ByRef Chapter As clsYW4Chapter) As Boolean
        ' AddedToProject is set only when the chapter actually went into the collection.
        If MyBase.Added(Chapter) Then
            Chapter.AddedToProject = True
            AddChapter = True
        Else
            AddChapter = False
        End If
    End Function
    Public Function ImportYW4(ByVal XMLData As String) As Boolean
        On Error GoTo Proc_Err
        Dim i As Integer
        Dim Success As Boolean = True
        Dim ThisChapter As clsYW4Chapter
        ' Clear also calls Clear on each chapter already held, then empties the collection.
        MyBase.Clear()
        Dim ChArr(1) As String
        clsShared.cHtml.ExtractXMLArray(XMLData, "<CHAPTERS>", "</CHAPTERS>", "</CHAPTER>", ChArr)
        For i = 0 To UBound(ChArr)
            ' Pieces without an opening CHAPTER tag, in any case, are skipped but still count
            ' toward i.
            If InStr(1, ChArr(i), "<CHAPTER>", vbTextCompare) > 0 Then
                ThisChapter = New clsYW4Chapter
                ThisChapter.ImportYW4(ChArr(i))
                ' A missing or non-positive sort order becomes the piece's 1-based position, so
                ' the third piece, i = 2, gets 3.
                If ThisChapter.SortOrder <= 0 Then ThisChapter.SortOrder = i + 1
                ' A chapter with ID 0 gets a new ID, and one reusing an earlier ID replaces it at
                ' the end. A failed add is logged and the loop goes on, with the result False.
                If Not AddChapter(ThisChapter) Then
                    clsShared.cLog.AddAction("Unable to add chapter " & ThisChapter.Title & " to project.", "", "")
                    Success = False
                End If
            End If
        Next i
        ChArr = Nothing
        Return Success
Proc_Err:
        ' A runtime error ends the loop. Chapters read so far stay in the collection.
        Success = False
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Return Success
    End Function
    Public Function ChapterIndex(ByVal ChID As Integer) As Integer
        ' -1 when no chapter has this ID.
        Return MyBase.IndexFromID(ChID)
    End Function
End Class
