' Loads one character from a settings file under the project's Data folder into plain fields: ID,
' title, names, image file and four text fields. Bio, Desc, Goals and Notes pass through
' cHtml.HtmlDecode on the way in. After the settings are read, LoadBackwardCompatData fills Bio,
' Desc or Goals from separate files named by the older BioFile, DescFile and GoalFile keys. It
' does so only where the settings left that field empty and the file name resolves inside the Data
' folder. The character takes part in the generic ID-keyed collection through its ID and Title
' properties.
Imports SJVars
Imports SJVars.clsShared
Public Class clsYW3Character
    Implements clsGenericYW3Iface
    Private mvarUnused As Boolean   'local copy
    Private mvarID As Integer  'local copy
    Private mvarTITLE As String = ""  'local copy
    Private mvarAlternateNames As String = "" 'String 2.1
    Private mvarFullName As String = "" ' 2.2
    Private mvarImageFile As String = "" 'Added for YW5
    Private mvarMajor As Boolean  'local copy
    Private mvarSortOrder As Integer  'local copy
    Private mvarTags As String = "" 'String 2.1
    Private mvarBio As String = "" 'Changed to string, see below
    Private mvarDesc As String = "" 'changed to string, see below
    Private mvarGoals As String = "" 'changed to string, see below
    Private mvarNotes As String = "" 'changed to string, see below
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
    Public Property DescText() As String
        'was a Float up to YW1
        'String from YW2 on
        Get
            Return mvarDesc
        End Get
        Set(value As String)
            mvarDesc = value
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
    Public Property Major() As Boolean
        Get
            Major = mvarMajor
        End Get
        Set(ByVal Value As Boolean)
            mvarMajor = Value
        End Set
    End Property
    Public Property SortOrder() As Integer
        Get
            SortOrder = mvarSortOrder
        End Get
        Set(ByVal Value As Integer)
            mvarSortOrder = Value
        End Set
    End Property
    Public Property Bio() As String
        'CHANGE: Float up to YW1
        'CHANGE: String from YW2 on ONLY for 3DWP
        'CHANGE: Stays Float for Scrivener
        Get
            Bio = mvarBio
        End Get
        Set(ByVal Value As String)
            mvarBio = Value         'CHANGE: No cHTML to preserve formatting alignment PLUS Scrivener use
        End Set
    End Property
    Public Property Goals() As String
        'CHANGE: Float up to YW1
        'CHANGE: String from YW2 on
        Get
            Goals = mvarGoals
        End Get
        Set(ByVal Value As String)
            mvarGoals = Value
        End Set
    End Property
    Public Property Notes() As String
        'CHANGE: Float up to YW1
        'CHANGE: String from YW2 on
        Get
            Notes = mvarNotes
        End Get
        Set(ByVal Value As String)
            mvarNotes = Value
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
    Public Property AlternateNames() As String 'Property added 2.1
        Get
            AlternateNames = mvarAlternateNames
        End Get
        Set(ByVal Value As String)
            mvarAlternateNames = Value
        End Set
    End Property
    Public Property FullName() As String 'Property added 2.2
        Get
            FullName = mvarFullName
        End Get
        Set(ByVal Value As String)
            mvarFullName = Value
        End Set
    End Property
    Public Property ImageFile() As String 'Property added for YW5
        Get
            Return mvarImageFile
        End Get
        Set(ByVal Value As String)
            mvarImageFile = Value
        End Set
    End Property
    ''' <summary>
    ''' The settings file is looked up under ProjectPath\Data using the name returned by
    ''' cFile.FileOnly. Major, Tags and SortOrder are not read here. Any error sets False and is
    ''' raised again to the caller, so a call that returns at all returns True.
    ''' </summary>
    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo ErrorHandler
        Dim xFile As String = cFile.FileOnly(IniFilename)
        Dim xFilename As String = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), xFile)
        Dim cData As New Lorbeto.clsSettings(clsShared.cLog)
        cData.LoadSettings(xFilename)

        mvarID = cData.sGet("ID", 0)
        mvarUnused = cData.sGet("Unused", False)
        ' Missing keys fall back to the second argument of sGet, e.g. 0 for ID and an empty string
        ' for the text fields.
        mvarTITLE = cData.sGet("Title", "")
        mvarFullName = cData.sGet("FullName", "") 'Added Ch 2.2
        mvarImageFile = cData.sGet("ImageFile", "") 'Added for YW5
        mvarAlternateNames = cData.sGet("AlternateNames", "") 'Added Ch 2.1
        mvarBio = cHtml.HtmlDecode(cData.sGet("Bio", "")) 'Changed Up to YW1 never loaded, not changed for Ch 2.0
        mvarDesc = cHtml.HtmlDecode(cData.sGet("Desc", "")) 'Added Float Ch 2.0
        mvarGoals = cHtml.HtmlDecode(cData.sGet("Goals", ""))
        mvarNotes = cHtml.HtmlDecode(cData.sGet("Notes", ""))
        ' Must run after the HtmlDecode lines, since it checks whether those fields came back
        ' empty.
        LoadBackwardCompatData(ProjectPath, cData)
        Return True
ErrorHandler:
        ImportYW3 = False
        Err.Raise(Err.Number, Description:=Err.Description)
    End Function
    ''' <summary>
    ''' Resets the title, the ID and the four text fields; Unused, Major, SortOrder, Tags,
    ''' AlternateNames, FullName and ImageFile keep their values.
    ''' </summary>
    Public Sub Clear()


        mvarTITLE = ""
        mvarID = 0
        mvarBio = ""
        mvarDesc = ""
        mvarGoals = ""
        mvarNotes = ""
    End Sub
    ''' <summary>
    ''' Each of the three old keys is handled the same way: a name that DataFilePath rejects is
    ''' ignored, a field value already loaded wins over the file, and a zero-length file is handed
    ''' to cFile.EraseFile.
    ''' </summary>
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As Lorbeto.clsSettings)
        Dim xFilename As String
        If cData.sGet("BioFile", "") <> "" Then
            xFilename = DataFilePath(ProjectPath, cData.sGet("BioFile", ""))
            If xFilename <> "" Then
                If mvarBio = "" Then cFile.LoadTextFile(xFilename, mvarBio, False)
                If cFile.FileSize(xFilename) = 0 Then cFile.EraseFile(xFilename)
            End If
        End If
        If cData.sGet("DescFile", "") <> "" Then
            xFilename = DataFilePath(ProjectPath, cData.sGet("DescFile", ""))
            If xFilename <> "" Then
                If mvarDesc = "" Then cFile.LoadTextFile(xFilename, mvarDesc, False)
                If cFile.FileSize(xFilename) = 0 Then cFile.EraseFile(xFilename)
            End If
            ' When cSubs.InIDE is true the DescFile key is removed from cData, and GoalFile
            ' likewise below; the BioFile key is never removed this way.
            If cSubs.InIDE Then cData.DeleteSettingByName("DescFile")
        End If
        If cData.sGet("GoalFile", "") <> "" Then
            xFilename = DataFilePath(ProjectPath, cData.sGet("GoalFile", ""))
            If xFilename <> "" Then
                If mvarGoals = "" Then cFile.LoadTextFile(xFilename, mvarGoals, False)
                If cFile.FileSize(xFilename) = 0 Then cFile.EraseFile(xFilename)
            End If
            If cSubs.InIDE Then cData.DeleteSettingByName("GoalFile")
        End If
    End Sub
    ''' <summary>
    ''' The name is combined with ProjectPath\Data, normalised with GetFullPath and accepted only if
    ''' it still starts with that folder plus a separator, compared without regard to case;
    ''' otherwise "" is returned, e.g. for "..\bio.txt".
    ''' </summary>
    Private Shared Function DataFilePath(ByVal ProjectPath As String, ByVal FileName As String) As String
        Dim xFolder As String = IO.Path.GetFullPath(IO.Path.Combine(ProjectPath, "Data"))
        Dim xFilename As String = IO.Path.GetFullPath(IO.Path.Combine(xFolder, FileName))
        If Not xFolder.EndsWith(IO.Path.DirectorySeparatorChar) Then xFolder &= IO.Path.DirectorySeparatorChar
        If xFilename.StartsWith(xFolder, StringComparison.OrdinalIgnoreCase) Then Return xFilename
        Return ""
    End Function

End Class
