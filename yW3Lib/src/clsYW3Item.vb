''' <summary>
''' Holds one project item's ID, title, description and display fields, and fills the stored ones
''' from that item's own settings file in the project's Data folder. ImportYW3 reads the ID, title,
''' unused flag and an HTML-encoded description, then LoadBackwardCompatData takes the description
''' from a separate text file when the settings still name one. SortOrder, Tags, ImageFile and
''' AddedToProject are not read from the file; clsYW3Items sets SortOrder and AddedToProject after
''' the import.
''' </summary>
Public Class clsYW3Item
    Implements clsGenericYW3Iface

    Public AddedToProject As Boolean
    Private mvarUnused As Boolean
    Private mvarID As Integer
    Private mvarTITLE As String = ""
    Private mvarSortOrder As Integer
    Private mvarTags As String = ""
    Private mvarDesc As String = ""
    Private mvarImageFile As String = ""

    Public Property ID() As Integer Implements clsGenericYW3Iface.ID
        Get
            Return mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Title() As String Implements clsGenericYW3Iface.Title
        Get
            Return mvarTITLE
        End Get
        Set(ByVal value As String)
            mvarTITLE = value
        End Set
    End Property

    Public Property Unused() As Boolean
        Get
            Return mvarUnused
        End Get
        Set(ByVal value As Boolean)
            mvarUnused = value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            Return mvarSortOrder
        End Get
        Set(ByVal value As Integer)
            mvarSortOrder = value
        End Set
    End Property

    Public Property Tags() As String
        Get
            Return mvarTags
        End Get
        Set(ByVal value As String)
            mvarTags = value
        End Set
    End Property

    Public Property DescText() As String
        Get
            Return mvarDesc
        End Get
        Set(ByVal value As String)
            mvarDesc = value
        End Set
    End Property

    Public Property ImageFile() As String
        Get
            Return mvarImageFile
        End Get
        Set(ByVal Value As String)
            mvarImageFile = Value
        End Set
    End Property

    Public Function ImportYW3(ByVal Projectpath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo Err_Handler

        Dim sPathandFile As String
        Dim sCleanFilename As String
        Dim cData As Lorbeto.clsSettings

        ' Only the file name part is kept, so the settings file is looked up in ProjectPath\Data
        ' whatever folder IniFilename carries.
        sCleanFilename = SJVars.clsShared.cFile.FileOnly(IniFilename)
        sPathandFile = IO.Path.Combine(IO.Path.Combine(Projectpath, "Data"), sCleanFilename)

        cData = New Lorbeto.clsSettings(SJVars.clsShared.cLog)
        cData.LoadSettings(sPathandFile)

        ' Missing keys fall back to ID 0, title "Item" and Unused False.
        mvarID = CInt(cData.sGet("ID", 0))
        mvarTITLE = cData.sGet("Title", "Item")
        mvarUnused = cData.sGet("Unused", False)
        ' HtmlDecode turns entities such as &amp; back into their characters before the text is
        ' stored.
        mvarDesc = SJVars.clsShared.cHtml.HtmlDecode(cData.sGet("Desc", ""))

        ' Must run after Desc is read, because the helper loads the old text file only when Desc
        ' came back empty.
        LoadBackwardCompatData(Projectpath, cData)

        Return True

' Any error is re-raised with its number and text, so an error reaches the caller instead of a
' False result.
Err_Handler:
        ImportYW3 = False
        Err.Raise(Err.Number, , Err.Description)

    End Function

    ''' <summary>
    ''' Resets only description, title and ID; Unused, SortOrder, Tags, ImageFile and AddedToProject
    ''' keep their values.
    ''' </summary>
    Public Sub Clear()
        mvarDesc = ""
        mvarTITLE = ""
        mvarID = 0
    End Sub

    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As Lorbeto.clsSettings)
        'used to load desc from additional txt file
        Dim sDescPath As String

        ' Older projects kept the description in a separate file named by the DescFile key;
        ' nothing happens when that key is absent or blank.
        If cData.sGet("DescFile", "") <> "" Then
            sDescPath = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), SJVars.clsShared.cFile.FileOnly(cData.sGet("DescFile", "")))
            ' An inline Desc value wins, so the text file is read only when Desc was empty.
            If mvarDesc = "" Then
                SJVars.clsShared.cFile.LoadTextFile(sDescPath, mvarDesc, False)
            End If
            ' A zero-byte description file is erased whether or not it was read, for example one
            ' left beside an inline Desc.
            If SJVars.clsShared.cFile.FileSize(sDescPath) = 0 Then SJVars.clsShared.cFile.EraseFile(sDescPath)

            If SJVars.clsShared.cSubs.InIDE Then cData.DeleteSettingByName("DescFile")
        End If
    End Sub

End Class
