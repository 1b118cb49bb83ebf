' Holds one scene of a project, read from a settings file in the project's Data folder, with its
' RTF text loaded from the RTF folder. ImportYW3 is the entry point. It reads the scalar fields,
' loads the RTF body, fills the character, location and item ID collections, and then pulls in a
' legacy description file. The ID collections are keyed by ID, so each ID is stored once, and the
' first character ID is reported as the viewpoint. Both file loads go through IsInsideFolder, so a
' stored name cannot resolve outside its folder.
Imports System.IO
Imports Lorbeto
Imports SJVars.clsShared

''' <summary>
''' Gives scene objects a common ID and Title contract; clsYW3Scene implements it.
''' </summary>
Public Interface clsGenericYW3Iface
    Property ID() As Integer
    Property Title() As String
End Interface

Public Class clsYW3Scene
    Implements clsGenericYW3Iface

    Public AddedToProject As Boolean

    ''' <summary>
    ''' Set to True when the RTF text changes, when Clear runs, or when an import finds a stored
    ''' WordCount of 0.
    ''' </summary>
    Private UpdateCount As Boolean

    Private mvarBodyText As String = ""

    ''' <summary>
    ''' Only the TextRTF setter raises RTFNeedsSaving; ImportYW3RTF writes the text field directly,
    ''' so a freshly loaded scene does not count as needing a save.
    ''' </summary>
    Private LastChangedRTF As Date, LastConvertedToPlain As Date, RTFNeedsSaving As Boolean

    Private mvarLastUpdated As Date
    Private mvarEditingScene As Boolean

    Private mvarVersion As Integer
    Private mvarUnused As Boolean

    Private mvarBelongsToChID As Integer

    Private mvarCONFLICT As String = ""

    Private mvarGoal As String = ""
    Private mvarOUTCOME As String = ""

    Private mvarMinute As Integer
    Private mvarHour As Integer
    Private mvarDay As Integer

    Private mvarLastsMinutes As Integer
    Private mvarLastsHours As Integer
    Private mvarLastsDays As Integer

    ''' <summary>
    ''' Sized for indices 0 through 5, but import fills only 1 through 4. Field(0) and Field(5) stay
    ''' 0, and any index outside 0 to 5 throws.
    ''' </summary>
    Private mvarField(5) As Integer

    Private mvarREACTIONSCENE As Boolean
    Private mvarSUBPLOT As Boolean

    ''' <summary>
    ''' New scenes and imports without a Status key both start at 1.
    ''' </summary>
    Private mvarSTATUS As Integer = 1

    Private mvarWordCount As Integer, mvarLetterCount As Integer


    Private mvarRTFFile As String = ""
    Private mvarTextRTF As String = ""
    Private mvarDesc As String = ""
    Private mvarNotes As String = ""
    Private mvarTags As String = ""

    Private mvarLocked As Boolean
    Private mvarImageFile As String = ""

    ''' <summary>
    ''' Each ID is added with its own value as the key, so adding an ID that is already present
    ''' raises a duplicate-key error instead of storing it twice.
    ''' </summary>
    Dim CharIDs As New Collection, LocIDs As New Collection, ItemIDs As New Collection

    Private mvarID As Integer
    Public Property ID() As Integer Implements clsGenericYW3Iface.ID
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Private mvarTITLE As String = ""
    Public Property Title() As String Implements clsGenericYW3Iface.Title
        Get
            Return mvarTITLE
        End Get
        Set(ByVal Value As String)
            mvarTITLE = Value
        End Set
    End Property

    Public Function HasNote() As Boolean
        ' Notes that are empty or hold only spaces count as having no note.
        If Trim$(mvarNotes) = "" Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Property EditingScene() As Boolean
        Get
            EditingScene = mvarEditingScene
        End Get
        Set(ByVal Value As Boolean)
            mvarEditingScene = Value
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
    Public Property ReactionScene() As Boolean
        Get
            ReactionScene = mvarREACTIONSCENE
        End Get
        Set(ByVal Value As Boolean)
            mvarREACTIONSCENE = Value
        End Set
    End Property
    Public Property SubPlot() As Boolean
        Get
            SubPlot = mvarSUBPLOT
        End Get
        Set(ByVal Value As Boolean)
            mvarSUBPLOT = Value
        End Set
    End Property

    Public ReadOnly Property RTFFilename() As String
        Get
            RTFFilename = mvarRTFFile
        End Get
    End Property
    Public ReadOnly Property Locked() As Boolean
        Get
            Locked = mvarLocked
        End Get
    End Property
    ''' <summary>
    ''' Builds a date from the day offset, then adds the time of day as a fraction of a day through
    ''' OLE Automation values. For example, Hour 14 and Minute 30 give about 0.604, placing the
    ''' result at 14:30 on the day computed from Day_Renamed.
    ''' </summary>
    Public ReadOnly Property StartDate() As Date
        Get
            Dim lTime As Date
            lTime = DateSerial(0, 0, Day_Renamed)
            StartDate = Date.FromOADate(lTime.ToOADate + TimeSerial(Hour_Renamed, Minute_Renamed, 0).ToOADate)
        End Get
    End Property

    Public Property Minute_Renamed() As Integer
        Get
            Minute_Renamed = mvarMinute
        End Get
        Set(ByVal Value As Integer)
            mvarMinute = Value
        End Set
    End Property
    Public Property Hour_Renamed() As Integer
        Get
            Hour_Renamed = mvarHour
        End Get
        Set(ByVal Value As Integer)
            mvarHour = Value
        End Set
    End Property
    Public Property Day_Renamed() As Integer
        Get
            Day_Renamed = mvarDay
        End Get
        Set(ByVal Value As Integer)
            mvarDay = Value
        End Set
    End Property

    Public Property LastsMinutes() As Integer
        Get
            LastsMinutes = mvarLastsMinutes
        End Get
        Set(ByVal Value As Integer)
            mvarLastsMinutes = Value
        End Set
    End Property
    Public Property LastsHours() As Integer
        Get
            LastsHours = mvarLastsHours
        End Get
        Set(ByVal Value As Integer)
            mvarLastsHours = Value
        End Set
    End Property
    Public Property LastsDays() As Integer
        Get
            LastsDays = mvarLastsDays
        End Get
        Set(ByVal Value As Integer)
            mvarLastsDays = Value
        End Set
    End Property
    Public Property Outcome() As String
        Get
            Outcome = mvarOUTCOME
        End Get
        Set(ByVal Value As String)
            mvarOUTCOME = Value
        End Set
    End Property
    Public Property Conflict() As String
        Get
            Conflict = mvarCONFLICT
        End Get
        Set(ByVal Value As String)
            mvarCONFLICT = Value
        End Set
    End Property

    Public Property Goal() As String
        Get
            Goal = mvarGoal
        End Get
        Set(ByVal Value As String)
            mvarGoal = Value
        End Set
    End Property
    ''' <summary>
    ''' Default indexer over mvarField with no range check, so an index below 0 or above 5 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public Property Field(ByVal Index As Integer) As Integer
        Get
            Field = mvarField(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarField(Index) = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Status = mvarSTATUS
        End Get
        Set(ByVal Value As Integer)
            mvarSTATUS = Value
        End Set
    End Property
    Public Property BelongsToChID() As Integer
        Get
            BelongsToChID = mvarBelongsToChID
        End Get
        Set(ByVal Value As Integer)
            mvarBelongsToChID = Value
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
    ''' <summary>
    ''' Returns the first character ID. ReadCharacterIDs puts the stored ViewpointID there when it
    ''' is positive; otherwise this is the first listed character. An empty list gives 0, and any
    ''' exception is logged and also gives 0.
    ''' </summary>
    Public ReadOnly Property ViewPointID() As Integer
        Get
            Try
                If CharIDs.Count = 0 Then ViewPointID = 0 : Exit Property
                ViewPointID = CharIDs.Item(1)
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Get
    End Property

    Public Sub MarkUpdated(ByVal UpdateTime As Date)
        mvarLastUpdated = UpdateTime
    End Sub

    Public ReadOnly Property Lastupdated() As Date
        Get
            Return mvarLastUpdated
        End Get
    End Property

    Public Property ImageFile() As String
        Get
            Return mvarImageFile
        End Get
        Set(ByVal Value As String)
            mvarImageFile = Value
        End Set
    End Property

    ''' <summary>
    ''' On Error Resume Next makes a bad index return 0. The CharID, LocationID and ItemID functions
    ''' below return -1 only when Index exceeds the count, and throw for Index 0 or below.
    ''' </summary>
    Public Function CharIDByIndex(ByVal Index As Integer) As Integer
        On Error Resume Next
        CharIDByIndex = CharIDs.Item(Index)
    End Function

    Public Function LocationCount() As Integer
        LocationCount = LocIDs.Count
    End Function

    Public Function LocationID(ByVal Index As Integer) As Integer
        If Index <= LocIDs.Count Then LocationID = LocIDs.Item(Index) Else LocationID = -1
    End Function

    Public Function ItemID(ByVal Index As Integer) As Integer
        If Index <= ItemIDs.Count Then ItemID = ItemIDs.Item(Index) Else ItemID = -1
    End Function

    Public Function CharID(ByVal Index As Integer) As Integer
        If Index <= CharIDs.Count Then CharID = CharIDs.Item(Index) Else CharID = -1
    End Function

    Public Function LocationIDByIndex(ByVal Index As Integer) As Integer
        LocationIDByIndex = LocationID(Index)
    End Function

    Public ReadOnly Property CharCount() As Integer
        Get
            CharCount = CharIDs.Count
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            ItemCount = ItemIDs.Count
        End Get
    End Property

    Public Function ItemIDByIndex(ByVal Index As Integer) As Integer
        ItemIDByIndex = ItemID(Index)
    End Function

    Public Property DescText() As String
        Get
            Return mvarDesc
        End Get
        Set(ByVal Value As String)
            mvarDesc = Value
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

    Public Property TextRTF() As String
        Get
            Return mvarTextRTF
        End Get
        Set(ByVal Value As String)
            ' Assigning the same text again leaves the change time and save flag untouched.
            If Not mvarTextRTF = Value Then
                mvarTextRTF = Value : UpdateCount = True : LastChangedRTF = Now : RTFNeedsSaving = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the file-name part of IniFilename is used, and it is always looked up under
    ''' ProjectPath\Data.
    ''' </summary>
    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        Dim i As Integer, ScFilename As String
        Dim sData As Lorbeto.clsSettings
        On Error GoTo bye

        ScFilename = cFile.FileOnly(IniFilename)

        Dim ScFileFull As String = Path.Combine(Path.Combine(ProjectPath, "Data"), ScFilename)

        sData = New clsSettings(cLog)
        sData.LoadSettings(ScFileFull)

        mvarTITLE = sData.sGet("Title", "Unnamed Scene")
        mvarID = sData.sGet("ID", 0)

        ' RTFFile has to be read before ImportYW3RTF, which depends on it. A missing or unreadable
        ' RTF is only logged, because this function ignores its False result.
        mvarRTFFile = sData.sGet("RTFFile", "")
        ImportYW3RTF(ProjectPath)

        ' Desc is read here so that LoadBackwardCompatData can tell whether an inline description
        ' already exists.
        mvarDesc = cHTML.HtmlDecode(sData.sGet("Desc", ""))

        mvarUnused = sData.sGet("Unused", False)

        mvarBelongsToChID = sData.sGet("BelongsToChapter", 0)

        mvarOUTCOME = sData.sGet("Outcome", "")
        mvarCONFLICT = sData.sGet("Conflict", "")
        mvarGoal = sData.sGet("Goal", "")
        mvarLastsDays = sData.sGet("Lastsdays", 0)
        mvarLastsHours = sData.sGet("LastsHours", 0)
        mvarLastsMinutes = sData.sGet("LastsMinutes", 0)

        mvarMinute = sData.sGet("Minute", 0)
        mvarHour = sData.sGet("Hour", 0)
        mvarDay = sData.sGet("Day", 0)

        For i = 1 To 4
            mvarField(i) = sData.sGet("Field" & i, 1)
        Next i

        mvarREACTIONSCENE = sData.sGet("ReactionScene", False)
        mvarSUBPLOT = sData.sGet("SubPlot", False)

        mvarSTATUS = CInt(sData.RetrieveWithDefault("Status", 1))

        mvarLetterCount = sData.sGet("LetterCount", 0)
        mvarWordCount = sData.sGet("WordCount", 0)

        ' A stored count of 0 is taken to mean the counts were never computed.
        If mvarWordCount = 0 Then UpdateCount = True Else UpdateCount = False

        ReadCharacterIDs(sData)
        ReadLocationIDs(sData)
        ReadItemIDs(sData)

        ' Runs last so the inline Desc read above takes precedence over any legacy description
        ' file.
        LoadBackwardCompatData(ProjectPath, sData)

        sData = Nothing

        ImportYW3 = True
        Exit Function
bye:
        ' Error 457 is the Collection duplicate-key error, so it resumes. Any other error is
        ' re-raised to the caller with its number and description.
        If Err.Number = 457 Then Resume Next
        ImportYW3 = False
        Err.Raise(Err.Number, , Err.Description)
        Resume
    End Function

    ''' <summary>
    ''' Resets only the lock, the ID collections and the RTF and body text. ID, title, times and
    ''' every other field keep their values.
    ''' </summary>
    Public Sub Clear()
        On Error GoTo bye
        mvarLocked = False

        CharIDs.Clear() : LocIDs.Clear() : ItemIDs.Clear()
        mvarTextRTF = "" : mvarRTFFile = "" : RTFNeedsSaving = False
        mvarBodyText = "" : UpdateCount = True : Exit Sub
bye:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ReadCharacterIDs(ByRef sData As clsSettings)
        Dim i As Integer, TempID As Integer

        On Error Resume Next

        CharIDs.Clear()
        TempID = sData.sGet("ViewpointID", 0)
        If TempID > 0 Then
            ' The viewpoint is added first so it becomes item 1, which ViewPointID reads.
            CharIDs.Add(item:=TempID, key:=TempID)
        End If
        For i = 1 To sData.SetCount("Characters")
            TempID = sData.sGet("Characters_" & i, 0)
            'Do not allow a blank ID to end up in the character IDs list
            If TempID > 0 Then
                If CharIDs.Count = 0 Then
                    CharIDs.Add(item:=TempID, key:=TempID)
                ElseIf (TempID <> CharIDs.Item(1)) Then
                    CharIDs.Add(item:=TempID, key:=TempID)
                End If
            End If
        Next i
    End Sub

    Private Sub ReadLocationIDs(ByRef sData As clsSettings)
        Dim i As Integer, TempID As Integer
        On Error Resume Next
        LocIDs.Clear()
        For i = 1 To sData.SetCount("Locations")
            TempID = sData.sGet("Locations_" & i, 0)
            ' IDs of 0 or below are skipped, and duplicates are silently dropped because the Add
            ' fails on the key.
            If TempID > 0 Then LocIDs.Add(item:=TempID, key:=TempID)
        Next i
    End Sub

    Private Sub ReadItemIDs(ByRef sData As clsSettings)
        Dim i As Integer, TempID As Integer
        On Error Resume Next
        ItemIDs.Clear()
        For i = 1 To sData.SetCount("Items")
            TempID = sData.sGet("Items_" & i, 0)
            If TempID > 0 Then ItemIDs.Add(item:=TempID, key:=TempID)
        Next i
    End Sub

    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As clsSettings)
        Dim DescFile As String
        On Error GoTo bye

        ' Legacy projects can keep the description in a separate file under the Data folder.
        If cData.sGet("DescFile", "") <> "" Then
            DescFile = cData.sGet("DescFile", "")
            Dim DataFolder As String = Path.Combine(ProjectPath, "Data")
            If DescFile <> "" AndAlso IsInsideFolder(DataFolder, Path.Combine(DataFolder, DescFile)) Then
                Dim DescFPath As String = Path.Combine(DataFolder, DescFile)
                ' Fills the description only when the settings held no Desc, so an existing
                ' description is never overwritten.
                If mvarDesc = "" Then
                    cFile.LoadTextFile(DescFPath, mvarDesc, False)
                End If
                ' A zero-length legacy file is deleted whether or not it was read.
                If (cFile.FileSize(DescFPath) = 0) Then cFile.EraseFile(DescFPath)
            End If
        End If
        Exit Sub
bye:
        ' Errors are logged and execution continues at the next statement, so a bad legacy file
        ' never aborts the import.
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Public Function ImportYW3RTF(ByVal Projectpath As String) As Boolean

        If mvarRTFFile = "" Then
            cLog.AddAction("No RTF filename in scene " & Title, "", "")
            Return False
        End If
        ' The file is loaded only if the containment check passes, because OrElse stops evaluating
        ' as soon as that check fails.
        If Not IsInsideFolder(RTFPathV3(Projectpath), Path.Combine(RTFPathV3(Projectpath), mvarRTFFile)) OrElse Not cFile.LoadTextFile(Path.Combine(RTFPathV3(Projectpath), mvarRTFFile), mvarTextRTF, False) Then
            cLog.AddAction("Could not find or load " & Path.Combine(RTFPathV3(Projectpath), mvarRTFFile), "", "")
            Return False
        Else
            ImportYW3RTF = True
            ' Records the load time as the last RTF change but leaves RTFNeedsSaving unset.
            LastChangedRTF = Now
        End If
    End Function

    Public Function RTFPathV3(ByVal ProjectPath As String) As String
        Return Path.Combine(ProjectPath, "RTF")
    End Function

    ''' <summary>
    ''' Resolves both paths to full form so that ".." segments cannot escape. The trailing separator
    ''' on the base keeps a sibling folder from matching by prefix: with base C:\P\Data,
    ''' C:\P\Data2\x fails, and so does C:\P\Data\..\x, which resolves to C:\P\x. The comparison
    ''' ignores case, and any path exception returns False.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal BaseFolder As String, ByVal FullName As String) As Boolean
        Try
            Dim BaseFull As String = Path.GetFullPath(BaseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim TargetFull As String = Path.GetFullPath(FullName)
            Return TargetFull.StartsWith(BaseFull, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
End Class
