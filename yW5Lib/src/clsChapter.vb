' A chapter record (base fields, type, book, part and its ordered scene IDs) and the ChapterTypes enum.
Option Explicit On
Imports System.Text
Imports SJVars

''' <summary>
''' In clsProject, chapters of type ChapterNotes are left out of unused-aware word counts,
''' UsedSceneCount and the progressive total, and out of FilteredChapters unless info types are
''' asked for.
''' </summary>
Public Enum ChapterTypes
    ChapterNormal = 0
    ChapterNotes = 1
End Enum

''' <summary>
''' A chapter keeps its scene membership as an ordered list of scene IDs, not scene objects, and
''' clsProject resolves those IDs through its scene collection.
''' </summary>
Public Class clsChapter
    Inherits clsBase

    ''' <summary>
    ''' Set by clsChapters.AddChapter or InsertChapter once the collection accepts the chapter.
    ''' </summary>
    Public AddedToProject As Boolean
    Public Const ObjectName As String = "Chapter"

    Private mvarType As ChapterTypes
    Private mvarBookID As Integer
    Private mvarPartID As Integer
    Private mvarSectionStart As Boolean
    ''' <summary>
    ''' Filled by clsProject.RecalcProgressive. DataAsXML does not write it, so it lives only in
    ''' memory.
    ''' </summary>
    Private mvarProgressiveCount As Integer
    ''' <summary>
    ''' The list order is the chapter's reading order. AddSceneID and InsertSceneID keep any ID from
    ''' appearing twice.
    ''' </summary>
    Private SceneIDs As New List(Of Integer)

    ''' <summary>
    ''' Resets every chapter field and empties the scene list. CreateFromXML calls it first, so tags
    ''' missing from a record fall back to these defaults.
    ''' </summary>
    Public Sub Clear()
        BaseClear()
        mvarType = ChapterTypes.ChapterNormal
        mvarBookID = 0
        mvarPartID = 0
        mvarSectionStart = False
        mvarProgressiveCount = 0
        SceneIDs.Clear()
    End Sub

#Region " Properties "

    Public Property Type() As ChapterTypes
        Get
            Return mvarType
        End Get
        Set(ByVal value As ChapterTypes)
            mvarType = value
        End Set
    End Property

    Public Property BookID() As Integer
        Get
            Return mvarBookID
        End Get
        Set(ByVal value As Integer)
            mvarBookID = value
        End Set
    End Property

    Public Property PartID() As Integer
        Get
            Return mvarPartID
        End Get
        Set(ByVal value As Integer)
            mvarPartID = value
        End Set
    End Property

    Public Property SectionStart() As Boolean
        Get
            Return mvarSectionStart
        End Get
        Set(ByVal value As Boolean)
            mvarSectionStart = value
        End Set
    End Property

    Public Property ProgressiveCount() As Integer
        Get
            Return mvarProgressiveCount
        End Get
        Set(ByVal value As Integer)
            mvarProgressiveCount = value
        End Set
    End Property

    ''' <summary>
    ''' The title with a leading "Chapter" shortened to "Ch", for narrow report columns.
    ''' </summary>
    Public ReadOnly Property ShortTitle() As String
        Get
            ' "Chapter 12" becomes "Ch 12" because the first seven characters are replaced and the
            ' space is kept. The match ignores case, so "chapters" becomes "Chs".
            If Title.StartsWith("Chapter", StringComparison.OrdinalIgnoreCase) Then Return "Ch" & Title.Substring(7)
            Return Title
        End Get
    End Property

    Public ReadOnly Property SceneCount() As Integer
        Get
            Return SceneIDs.Count
        End Get
    End Property

    ''' <summary>
    ''' 1-based; an index out of range gives 0.
    ''' </summary>
    Default Public ReadOnly Property SceneID(ByVal Index As Integer) As Integer
        Get
            If Index < 1 Or Index > SceneIDs.Count Then Return 0
            ' The list is 0-based, so SceneID(1) reads element 0.
            Return SceneIDs(Index - 1)
        End Get
    End Property

    Public ReadOnly Property SceneIDByIndex(ByVal Index As Integer) As Integer
        Get
            Return SceneID(Index)
        End Get
    End Property

    ''' <summary>
    ''' 1-based position of the scene in this chapter, 0 if it is not here.
    ''' </summary>
    Public Function SceneIndex(ByVal ScID As Integer) As Integer
        ' IndexOf gives -1 for a missing ID, and the +1 turns that into 0. A scene at list slot 2
        ' returns 3.
        Return SceneIDs.IndexOf(ScID) + 1
    End Function

#End Region

#Region " Scene list "

    Public Sub AddSceneID(ByVal ScID As Integer)
        ' Adding an ID that is already present does nothing, so this never moves an existing
        ' scene; InsertSceneID is the way to move one.
        If Not SceneIDs.Contains(ScID) Then SceneIDs.Add(ScID)
    End Sub

    ''' <summary>
    ''' Puts the scene before the 1-based position BeforeIndex; past the end it is appended.
    ''' </summary>
    Public Sub InsertSceneID(ByVal ScID As Integer, ByVal BeforeIndex As Integer)
        ' Removing first turns inserting an existing ID into a move, and positions are then
        ' counted after the removal. For example, with 10, 20, 30, moving 10 to position 3 leaves
        ' 20, 30; since 3 exceeds the count of 2, 10 is appended, giving 20, 30, 10.
        SceneIDs.Remove(ScID)
        ' Zero or negative positions become 1, which puts the scene first.
        If BeforeIndex < 1 Then BeforeIndex = 1
        ' A BeforeIndex equal to Count inserts before the last scene; only values above Count
        ' append.
        If BeforeIndex > SceneIDs.Count Then
            SceneIDs.Add(ScID)
        Else
            SceneIDs.Insert(BeforeIndex - 1, ScID)
        End If
    End Sub

    Public Sub InsertSceneBeforeID(ByVal ScID As Integer, ByVal BeforeScID As Integer)
        Dim idx As Integer = SceneIndex(BeforeScID)
        ' When BeforeScID is not in this chapter, the scene is appended rather than refused. If
        ' the scene is already here in that case, AddSceneID leaves it where it is.
        If idx = 0 Then AddSceneID(ScID) Else InsertSceneID(ScID, idx)
    End Sub

    Public Sub AppendSceneIDAfter(ByVal ScID As Integer, ByVal AfterIndex As Integer)
        ' AfterIndex 0 puts the scene first, and AfterIndex equal to SceneCount appends it.
        InsertSceneID(ScID, AfterIndex + 1)
    End Sub

    Public Sub RemoveSceneByID(ByVal ScID As Integer)
        SceneIDs.Remove(ScID)
    End Sub

    ''' <summary>
    ''' Same effect as ClearScenes. Both drop only the IDs; the scene objects themselves are
    ''' untouched.
    ''' </summary>
    Public Sub RemoveAllScenes()
        SceneIDs.Clear()
    End Sub

    Public Sub ClearScenes()
        SceneIDs.Clear()
    End Sub

#End Region

#Region " XML "

    ''' <summary>
    ''' Type is always written, while BookID, PartID and SectionStart are written only when positive
    ''' or True. Scene IDs follow in list order. An exception is logged, and the text built so far
    ''' is returned.
    ''' </summary>
    Public Function DataAsXML() As String
        Dim SBT As New StringBuilder
        Try
            SBT.AppendLine(vbTab & "<CHAPTER>")
            SBT.Append(BaseDataAsXML())
            SBT.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseInt(CInt(mvarType), "<Type>", "</Type>"))
            If mvarBookID > 0 Then SBT.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarBookID, "<BookID>", "</BookID>"))
            If mvarPartID > 0 Then SBT.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarPartID, "<PartID>", "</PartID>"))
            If mvarSectionStart Then SBT.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarSectionStart, "<SectionStart>", "</SectionStart>"))
            ' The Scenes element is written even when the list is empty, with one ScID per scene
            ' in order; CreateFromXML rebuilds the list in that order.
            SBT.AppendLine(vbTab & vbTab & "<Scenes>")
            For Each ScID As Integer In SceneIDs
                SBT.AppendLine(vbTab & vbTab & vbTab & clsShared.cHtml.EncloseInt(ScID, "<ScID>", "</ScID>"))
            Next
            SBT.AppendLine(vbTab & vbTab & "</Scenes>")
            ' The closing tag gets no newline here, because callers such as clsChapters.WriteXML
            ' add one with AppendLine.
            SBT.Append(vbTab & "</CHAPTER>")
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return SBT.ToString
    End Function

    ''' <summary>
    ''' Returns False when the base fields cannot be read, and also after a logged exception. Clear
    ''' runs inside the Try, before any parsing.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Dim Retval As Boolean = False
        Try
            Clear()
            If BaseCreateFromXML(XMLData) = True Then
                ' There is no range check, so any integer stored in Type becomes a ChapterTypes
                ' value.
                mvarType = CType(clsShared.cHtml.ExtractInt(XMLData, "<Type>", "</Type>"), ChapterTypes)
                mvarBookID = clsShared.cHtml.ExtractInt(XMLData, "<BookID>", "</BookID>")
                mvarPartID = clsShared.cHtml.ExtractInt(XMLData, "<PartID>", "</PartID>")
                mvarSectionStart = clsShared.cHtml.ExtractBool(XMLData, "<SectionStart>", "</SectionStart>")
                Dim Arr(1) As String
                ' The Scenes block is split at each closing ScID tag, and chunks without an
                ' opening ScID are skipped.
                clsShared.cHtml.ExtractXMLArray(XMLData, "<Scenes>", "</Scenes>", "</ScID>", Arr)
                For idx As Integer = 0 To UBound(Arr)
                    If InStr(1, Arr(idx), "<ScID>", CompareMethod.Text) > 0 Then
                        ' Going through AddSceneID drops a repeated ID in the file, keeping the
                        ' position of its first occurrence.
                        AddSceneID(clsShared.cHtml.ExtractInt(Arr(idx), "<ScID>", "</ScID>"))
                    End If
                Next
                Retval = True
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return Retval
    End Function

#End Region

End Class '/clsChapter
