' Holds one project note and fills it from an XML fragment. Unlike items and locations, it reads
' SortOrder from the XML, so clsYW4Notes replaces only a zero value with the fragment's position.
Option Strict On
Imports Lorbeto
Imports SJVars

Public Class clsYW4Note
    Implements yW4Lib.clsGenericYW4Iface

    Private mvarID As Integer
    ''' <summary>
    ''' The string fields have no initializer and stay Nothing until Clear, ImportYW4 or a setter
    ''' assigns them.
    ''' </summary>
    Private mvarTITLE As String
    Private mvarTags As String
    Private mvarDesc As String
    Private mvarSortOrder As Integer
    Public AddedToProject As Boolean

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

    Public Property SortOrder() As Integer
        Get
            SortOrder = mvarSortOrder
        End Get

        Set(value As Integer)
            mvarSortOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Resets sort order, description, title and ID; Tags keeps its earlier value until ImportYW4
    ''' reads it again.
    ''' </summary>
    Public Sub Clear()
        mvarSortOrder = 0
        mvarDesc = ""
        mvarTITLE = ""
        mvarID = 0
    End Sub

    ''' <summary>
    ''' Each extraction or CInt conversion that raises an error is logged and skipped by Resume
    ''' Next, so a bad SortOrder leaves 0 and the collection assigns the position instead.
    ''' </summary>
    Public Sub ImportYW4(ByVal XMLData As String)
        On Error GoTo trap
        Dim iVer As Integer
        Clear()
        mvarID = CInt(clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>"))
        mvarSortOrder = CInt(clsShared.cHtml.ExtractInt(XMLData, "<SortOrder>", "</SortOrder>"))
        iVer = CInt(clsShared.cHtml.ExtractInt(XMLData, "<Ver>", "</Ver>"))
        mvarTITLE = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        mvarDesc = clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
        mvarTags = clsShared.cHtml.ExtractString(XMLData, "<Tags>", "</Tags>")
        Exit Sub
trap:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
End Class
