' Holds a character's fields and a collection of characters built from tagged text.
' clsYW4Characters.ImportYW4 empties the collection and cuts the CHARACTERS block into one
' fragment per character. Each new clsYW4Character fills itself from its fragment with the shared
' extraction helpers. A missing sort order is filled in from the fragment's position, and the
' character is then added through AddChar. Storage, ID assignment and lookups come from
' clsGenericYW4Base, so each character is found by its ID or by its position.
Imports SJVars

Public Class clsYW4Character
    Implements clsGenericYW4Iface
    Dim mvarUnused As Boolean 'local copy
    Dim mvarID As Integer 'local copy
    Dim mvarTITLE As String = "" 'local copy
    Dim mvarAlternateNames As String = ""
    Dim mvarFullName As String = ""
    Dim mvarImageFile As String = ""
    Dim mvarMajor As Boolean
    Dim mvarSortOrder As Integer 'local copy
    Dim mvarTags As String = "" 'local copy
    Dim mvarBio As String = "" 'local copy
    Dim mvarDesc As String = "" 'local copy
    Dim mvarGoals As String = "" 'local copy
    Dim mvarNotes As String = "" 'local copy
    ''' <summary>
    ''' Set to True by AddChar once the character has been stored; neither Clear nor ImportYW4
    ''' resets it.
    ''' </summary>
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
    Public Property DescText() As String
        Get
            DescText = mvarDesc
        End Get
        Set(ByVal Value As String)
            mvarDesc = Value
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
            'used when loading a value, on the right side of the = sign
            SortOrder = mvarSortOrder
        End Get
        Set(ByVal Value As Integer)
            'used when assigning a value to the property, on the left side of the = sign
            mvarSortOrder = Value
        End Set
    End Property
    Public Property Bio() As String
        Get
            Bio = mvarBio
        End Get
        Set(ByVal Value As String)
            mvarBio = Value
        End Set
    End Property
    Public Property Goals() As String
        Get
            Return mvarGoals
        End Get
        Set(ByVal Value As String)
            mvarGoals = Value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(ByVal Value As String)
            mvarNotes = Value
        End Set
    End Property
    Public Property Tags() As String
        Get
            Tags = mvarTags
        End Get
        Set(ByVal Value As String)
            mvarTags = Value
        End Set
    End Property
    Public Property AlternateNames() As String
        Get
            AlternateNames = mvarAlternateNames
        End Get
        Set(ByVal Value As String)
            mvarAlternateNames = Value
        End Set
    End Property
    Public Property FullName() As String
        Get
            Return mvarFullName
        End Get
        Set(ByVal Value As String)
            mvarFullName = Value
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
    Public Sub ImportYW4(ByVal XMLData As String)
        ' With this handler, a failing extraction is logged and Resume Next carries on with the
        ' following field, so one bad tag leaves that field at the value it had before rather than
        ' stopping the import.
        On Error GoTo Proc_Err
        ' Clear runs first so the title, ID and the four long text fields start empty before
        ' extraction.
        Clear()
        ' An ID of zero or below is replaced by the collection's next free ID when the character
        ' is added.
        mvarID = clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>")
        mvarUnused = clsShared.cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>")
        mvarMajor = clsShared.cHtml.ExtractBool(XMLData, "<Major>", "</Major>")
        mvarSortOrder = clsShared.cHtml.ExtractInt(XMLData, "<SortOrder>", "</SortOrder>")
        mvarTITLE = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        mvarDesc = clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")
        mvarTags = clsShared.cHtml.ExtractString(XMLData, "<Tags>", "</Tags>")
        mvarFullName = clsShared.cHtml.ExtractString(XMLData, "<FullName>", "</FullName>")
        mvarAlternateNames = clsShared.cHtml.ExtractString(XMLData, "<AlternateNames>", "</AlternateNames>")
        mvarImageFile = clsShared.cHtml.ExtractString(XMLData, "<ImageFile>", "</ImageFile>")
        mvarBio = clsShared.cHtml.ExtractString(XMLData, "<Bio>", "</Bio>")
        mvarGoals = clsShared.cHtml.ExtractString(XMLData, "<Goals>", "</Goals>")
        mvarNotes = clsShared.cHtml.ExtractString(XMLData, "<Notes>", "</Notes>")
        Exit Sub
Proc_Err:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
    ''' <summary>
    ''' Only the title, ID, Bio, Desc, Goals and Notes are reset; Unused, Major, SortOrder, Tags,
    ''' the names and ImageFile keep their values.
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
    ''' Reads the BioFile, DescFile and GoalFile settings. For each one that is set, it loads
    ''' ProjectPath\Data\&lt;name&gt; into the matching field only when that field is still empty,
    ''' then erases the file if its size is zero.
    ''' </summary>
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As Lorbeto.clsSettings)
        Dim DataFileName As String
        'load info from text files if found, then delete empty text files
        If cData.sGet("BioFile", "") <> "" Then
            DataFileName = System.IO.Path.Combine(System.IO.Path.Combine(ProjectPath, "Data"), cData.sGet("BioFile", ""))
            If mvarBio = "" Then clsShared.cFile.LoadTextFile(DataFileName, mvarBio, False)
            If clsShared.cFile.FileSize(DataFileName) = 0 Then
                clsShared.cFile.EraseFile(DataFileName)
            End If
        End If
        If cData.sGet("DescFile", "") <> "" Then
            DataFileName = System.IO.Path.Combine(System.IO.Path.Combine(ProjectPath, "Data"), cData.sGet("DescFile", ""))
            If mvarDesc = "" Then clsShared.cFile.LoadTextFile(DataFileName, mvarDesc, False)
            If clsShared.cFile.FileSize(DataFileName) = 0 Then
                clsShared.cFile.EraseFile(DataFileName)
            End If
            ' The setting is dropped only when running in the IDE, and the BioFile setting is
            ' never dropped here.
            If clsShared.cSubs.InIDE Then cData.DeleteSettingByName("DescFile")
        End If
        If cData.sGet("GoalFile", "") <> "" Then
            DataFileName = System.IO.Path.Combine(System.IO.Path.Combine(ProjectPath, "Data"), cData.sGet("GoalFile", ""))
            If mvarGoals = "" Then clsShared.cFile.LoadTextFile(DataFileName, mvarGoals, False)
            If clsShared.cFile.FileSize(DataFileName) = 0 Then
                clsShared.cFile.EraseFile(DataFileName)
            End If
            If clsShared.cSubs.InIDE Then cData.DeleteSettingByName("GoalFile")
        End If
    End Sub

End Class
Public Class clsYW4Characters
    Inherits clsGenericYW4Base(Of clsYW4Character)
    Public Event Saved(ByVal ID As Integer)

    Public Function CharByID(ByVal ID As Integer) As clsYW4Character
        Return MyBase.ByID(ID)
    End Function
    Public Function CharByIndex(ByVal Index As Integer) As clsYW4Character
        Return MyBase.ByIndex(Index)
    End Function
    ''' <summary>
    ''' Added may give the character a new ID, which the caller sees on the same object; the flag is
    ''' set only when storing succeeds.
    ''' </summary>
    Public Function AddChar(ByRef Character As clsYW4Character) As Boolean
        If MyBase.Added(Character) Then
            Character.AddedToProject = True
            AddChar = True
        Else
            AddChar = False
        End If
    End Function
    Public Function ImportYW4(ByVal XMLData As String) As Boolean
        On Error GoTo Proc_Err
        Dim i As Integer
        Dim Success As Boolean = True
        Dim ThisChar As clsYW4Character
        ' The base Clear calls clear on every stored character and then empties the collection, so
        ' an import replaces the collection's contents rather than merging into them.
        Clear()
        Dim CharArr(1) As String
        clsShared.cHtml.ExtractXMLArray(XMLData, "<CHARACTERS>", "</CHARACTERS>", "</CHARACTER>", CharArr)
        For i = 0 To UBound(CharArr)
            ' Fragments are cut at each closing tag, and a fragment with no opening tag is
            ' skipped; the opening tag is matched case-insensitively, so <CHARACTER> also counts.
            If InStr(1, CharArr(i), "<Character>", vbTextCompare) > 0 Then
                ThisChar = New clsYW4Character
                ThisChar.ImportYW4(CharArr(i))
                ' Only exactly zero is replaced, using the fragment's 1-based position, so the
                ' fragment at i = 2 gets SortOrder 3; negative values are kept.
                If ThisChar.SortOrder = 0 Then ThisChar.SortOrder = i + 1
                If Not AddChar(ThisChar) Then
                    clsShared.cLog.AddAction("Unable to add character " & ThisChar.Title & " to project.", "", "")
                    ' The first failed add ends the import, so characters added before it stay in
                    ' the collection and later fragments are not read.
                    Return False
                End If
            End If
        Next i
        CharArr = Nothing
        Return Success
' Any runtime error here returns False without logging, and characters already added remain in the
' collection.
Proc_Err:
        Return False
    End Function
End Class
