' Holds one item record and fills it from an XML fragment: ImportYW4 clears the object, then reads
' each tag through the shared cHtml helpers. clsYW4Items creates one instance per fragment, sets
' its SortOrder and sets AddedToProject once the collection accepts it.
Option Strict On
Imports Lorbeto
Imports SJVars

Public Class clsYW4Item
    Implements yW4Lib.clsGenericYW4Iface

    Private mvarUnused As Boolean
    Private mvarID As Integer
    Private mvarTITLE As String = ""
    Private mvarSortOrder As Integer
    Private mvarTags As String = ""
    Private mvarDesc As String = ""
    Private mvarImageFile As String = ""

    ''' <summary>
    ''' Set to True by clsYW4Items.AddItem once the collection accepts this object; nothing in this
    ''' class reads or clears it.
    ''' </summary>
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
    ''' SortOrder and ImageFile are not read here, so a new item keeps SortOrder 0 for the
    ''' collection to replace. An extraction or CInt conversion that raises an error is logged and
    ''' skipped by Resume Next, so an ID outside the Integer range leaves ID at 0.
    ''' </summary>
    Public Sub ImportYW4(ByVal XMLData As String)
        On Error GoTo trap
        Clear()
        mvarUnused = clsShared.cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>")
        mvarID = CInt(clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>"))
        mvarTITLE = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        mvarDesc = clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
        mvarTags = clsShared.cHtml.ExtractString(XMLData, "<Tags>", "</Tags>")
        Exit Sub
trap:
        clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Resets only description, title and ID, so an instance imported twice keeps its earlier
    ''' SortOrder and ImageFile.
    ''' </summary>
    Public Sub Clear()
        mvarDesc = ""
        mvarTITLE = ""
        mvarID = 0
    End Sub

    ' this is here just for backward compatibility
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As clsSettings)
        Dim strDescFile As String
        ' Reads a description from the file named by the DescFile setting under the project's Data
        ' folder, loading it only when no description is already held. For example, ProjectPath
        ' "Proj" and DescFile "d1.txt" give Proj\Data\d1.txt.
        If cData.sGet("DescFile", "") <> "" Then
            strDescFile = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), cData.sGet("DescFile", ""))
            If mvarDesc = "" Then
                clsShared.cFile.LoadTextFile(strDescFile, mvarDesc, False)
            End If
            ' An empty file is erased even when its text was not loaded.
            If clsShared.cFile.FileSize(strDescFile) = 0 Then
                clsShared.cFile.EraseFile(strDescFile)
            End If
            ' The setting is removed only when InIDE is true; otherwise this path runs again on
            ' each call.
            If clsShared.cSubs.InIDE Then
                cData.DeleteSettingByName("DescFile")
            End If
        End If
    End Sub

End Class
