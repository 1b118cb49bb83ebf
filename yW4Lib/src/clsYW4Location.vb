' Holds one location record and fills it from an XML fragment: ImportYW4 clears the object, then
' reads the ID, unused flag, title, description and tags through the shared cHtml helpers.
' clsYW4Locations creates one instance per fragment, sets its SortOrder from its position and
' marks AddedToProject once it is accepted.
Option Strict On
Imports Lorbeto
Imports SJVars

Public Class clsYW4Location
    Implements yW4Lib.clsGenericYW4Iface

    Public AddedToProject As Boolean

    Private mvarUnused As Boolean
    Private mvarID As Integer
    Private mvarTITLE As String = ""
    Private mvarSortOrder As Integer
    Private mvarTags As String = ""
    Private mvarImageFile As String = ""
    ''' <summary>
    ''' Unlike the other strings, this field starts as Nothing, so DescText returns Nothing until
    ''' Clear, ImportYW4 or the setter assigns it.
    ''' </summary>
    Private mvarDesc As String

    Public Property ID() As Integer Implements clsGenericYW4Iface.ID
        Get
            ID = mvarID
        End Get
        Set(value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Title() As String Implements clsGenericYW4Iface.Title
        Get
            Title = mvarTITLE
        End Get
        Set(value As String)
            mvarTITLE = value
        End Set
    End Property

    Public Property Unused() As Boolean
        Get
            Unused = mvarUnused
        End Get
        Set(value As Boolean)
            mvarUnused = value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            SortOrder = mvarSortOrder
        End Get

        Set(value As Integer)
            mvarSortOrder = value
        End Set
    End Property

    Public Property Tags() As String
        Get
            Tags = mvarTags
        End Get
        Set(value As String)
            mvarTags = value
        End Set
    End Property

    Public Property DescText() As String
        Get
            DescText = mvarDesc
        End Get
        Set(value As String)
            mvarDesc = value
        End Set
    End Property

    Public Property ImageFile() As String
        Get
            ImageFile = mvarImageFile
        End Get
        Set(value As String)
            mvarImageFile = value
        End Set
    End Property

    ''' <summary>
    ''' SortOrder and ImageFile are not read, so a new location keeps SortOrder 0. Each extraction
    ''' or conversion that raises an error is logged and skipped by Resume Next, leaving that field
    ''' as Clear left it.
    ''' </summary>
    Public Sub ImportYW4(ByVal XMLData As String)
        On Error GoTo trap
        Clear()
        mvarID = CInt(clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>"))
        mvarUnused = clsShared.cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>")
        mvarTITLE = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        mvarDesc = clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
        mvarTags = clsShared.cHtml.ExtractString(XMLData, "<Tags>", "</Tags>")
        Exit Sub
trap:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Resets only title, description and ID; SortOrder, Tags, Unused and ImageFile keep their
    ''' earlier values.
    ''' </summary>
    Public Sub Clear()
        mvarTITLE = ""
        mvarDesc = ""
        mvarID = 0
    End Sub

    ' this is here just for backward compatibility
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As clsSettings)
        Dim strDescFile As String
        ' Loads the description from the project's Data folder joined with the DescFile setting,
        ' and only when no description is held; in VB a Nothing description also equals "" here.
        ' An empty file is erased, and the setting is dropped only when InIDE is true.
        If cData.sGet("DescFile", "") <> "" Then
            strDescFile = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), cData.sGet("DescFile", ""))
            If mvarDesc = "" Then
                clsShared.cFile.LoadTextFile(strDescFile, mvarDesc, False)
            End If
            If clsShared.cFile.FileSize(strDescFile) = 0 Then
                clsShared.cFile.EraseFile(strDescFile)
            End If
            If clsShared.cSubs.InIDE Then
                cData.DeleteSettingByName("DescFile")
            End If
        End If
    End Sub

End Class
