' Models one scene of a writing project: planning fields, start time and duration, export flags,
' ordered character, location and item ID lists, and the formatted story text. The RTF text lives
' in its own file under RTFPathV5 of the project folder. SaveRTF writes that file only when the
' text changed or no file name exists yet, and LoadRTF reads it back; both remember the project
' folder, which EraseScene and FileIsClosed later use. Plain-text and markup copies and the word
' and letter counts are cached and rebuilt on demand, driven by a change timestamp and the
' UpdateCount flag. DataAsXML writes the metadata as tagged XML. CreateFromXML clears the scene,
' reads the export flags and stored counts, and passes the rest to UpdateFromXML; LoadRTF must
' come after it, since it needs the RTF file name from the XML.
Imports System.Windows.Forms
Imports SJVars

''' <summary>
''' Members such as ID, Title and mvarID come from clsBase, whose fields are handled through
''' BaseClear, BaseCreateFromXML and BaseDataAsXML.
''' </summary>
Public Class clsScene
    Inherits clsBase

#Region "Constants"
    Public Const ObjectName As String = "Scene"
#End Region

#Region "Variables"
    Public AddedToProject As Boolean       ' Whether the scene has been added to the project (only used while adding scenes)
    ''' <summary>
    ''' Set when the cached word and letter counts may be stale; Wordcount and Lettercount recount
    ''' on their next read and then reset it.
    ''' </summary>
    Private UpdateCount As Boolean
    Private mvarPlainText As String = ""    ' Plain-text version of RTF content
    ''' <summary>
    ''' ConvertToMarkupIfNec fills this from RichTextBox.Text, the same way mvarPlainText is filled.
    ''' </summary>
    Private mvarMarkupText As String = ""   ' Plain-text version of RTF content, with formatting indicated by markup
    ''' <summary>
    ''' These stamps drive the cached conversions: a copy is rebuilt only when its conversion stamp
    ''' differs from LastChangedRTF. All three start at the same default Date, so nothing is
    ''' converted until the text is changed or loaded.
    ''' </summary>
    Private LastChangedRTF As Date
    Private LastConvertedToPlain As Date
    Private LastConvertedToMarkup As Date
    ''' <summary>
    ''' Set by the TextRTF setter and ForceNewRTFFile, cleared after a successful write in SaveRTF;
    ''' while it is False and a file name exists, SaveRTF skips the file write.
    ''' </summary>
    Private RTFNeedsSaving As Boolean
    Private mvarLastUpdated As Date
    'Version#
    Private mvarVersion As Integer
    Private mvarEditingExternal As Boolean  ' true if this scene is being edited in an external app
    'Reference IDs
    Private mvarBelongsToChID As Integer
    'Properties
    Private mvarConflict As String = ""
    Private mvarGoal As String = ""
    Private mvarOutcome As String = ""
    Private mvarMinute As Integer
    Private mvarHour As Integer
    Private mvarDay As Integer
    Private mvarLastsMinutes As Integer
    Private mvarLastsHours As Integer
    Private mvarLastsDays As Integer
    Private mvarExportCondSpecific As Boolean    ' Whether only to export certain types of file
    Private mvarExportWhenRTF As Boolean
    Private mvarExportWhenRTFChapters As Boolean
    Private mvarExportWhenHTML As Boolean
    Private mvarExportWhenText As Boolean
    Private mvarExportWhenLaTeX As Boolean
    ''' <summary>
    ''' Holds indices 0 to 5, but only 1 to 4 are read from and written to XML, where a 0 is turned
    ''' into 1.
    ''' </summary>
    Private mvarField(5) As Integer
    Private mvarReactionScene As Boolean
    Private mvarSubplot As Boolean
    ''' <summary>
    ''' A new scene starts at status 1; UpdateFromXML overwrites it with the value in the XML.
    ''' </summary>
    Private mvarStatus As Integer = 1
    Private mvarWordCount As Integer
    Private mvarLetterCount As Integer
    Private mvarRTFFile As String = ""
    Private mvarProjectPath As String = ""   ' Project folder of the last LoadRTF/SaveRTF, whose RTF5 folder holds the file
    Private mvarTextRTF As String = ""   ' Story text with formatting
    Private mvarLocked As Boolean
    ''' <summary>
    ''' SpecificDateTime is written to and read from XML only while SpecificDateMode is True.
    ''' </summary>
    Public SpecificDateMode As Boolean
    Public SpecificDateTime As Date
    Private mvarAppendToPrevious As Boolean
    ''' <summary>
    ''' Each ID list stores an ID as an Integer under its string form as key, which the Contains and
    ''' Remove calls with CStr(ID) rely on; the first entry of CharIDs is the viewpoint character.
    ''' </summary>
    Private CharIDs As New Collection
    Private LocIDs As New Collection
    Private ItemIDs As New Collection
    Public ContainsYW2Code As Boolean    ' yWriter2 code was found in the text
#End Region

#Region "Properties"
    Public Property AppendToPrevious() As Boolean
        Get
            AppendToPrevious = mvarAppendToPrevious
        End Get
        Set(ByVal Value As Boolean)
            mvarAppendToPrevious = Value
        End Set
    End Property

    Public Property ReactionScene() As Boolean
        Get
            ReactionScene = mvarReactionScene
        End Get
        Set(ByVal Value As Boolean)
            mvarReactionScene = Value
        End Set
    End Property

    Public Property SubPlot() As Boolean
        Get
            SubPlot = mvarSubplot
        End Get
        Set(ByVal Value As Boolean)
            mvarSubplot = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds only the file name; the folder is always derived from a project path through
    ''' RTFPathV5. Empty until the XML supplies a name or SaveRTF generates one.
    ''' </summary>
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

    Public ReadOnly Property EditingExternal() As Boolean
        Get
            EditingExternal = mvarEditingExternal
        End Get
    End Property

    ''' <summary>
    ''' Entering external editing also sets the local lock, and MarkNotExternalEditing clears it
    ''' again; neither touches the collaboration lock that Lock and Unlock manage.
    ''' </summary>
    Public Sub MarkExternalEditing()
        mvarEditingExternal = True
        mvarLocked = True
    End Sub

    Public Sub MarkNotExternalEditing()
        mvarEditingExternal = False
        mvarLocked = False
    End Sub

    Public ReadOnly Property StartDate() As Date
        Get
            ' Adds the OLE Automation number of a date built from the day count to that of the
            ' hour-and-minute time, then converts the sum back to a Date; seconds are always zero.
            StartDate = Date.FromOADate(DateSerial(0, 0, Day_Renamed).ToOADate + TimeSerial(Hour_Renamed, Minute_Renamed, 0).ToOADate)
        End Get
    End Property

    ''' <summary>
    ''' Minute, hour and day form the start offset that StartDate combines; DataAsXML leaves out
    ''' each one that is zero.
    ''' </summary>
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

    ''' <summary>
    ''' The duration is kept as three separate parts, each left out of the XML when zero.
    ''' </summary>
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

    Public Property ExportCondSpecific() As Boolean
        Get
            ExportCondSpecific = mvarExportCondSpecific
        End Get
        Set(ByVal Value As Boolean)
            mvarExportCondSpecific = Value
        End Set
    End Property

    Public Property ExportWhenRTF() As Boolean
        Get
            ExportWhenRTF = mvarExportWhenRTF
        End Get
        Set(ByVal Value As Boolean)
            mvarExportWhenRTF = Value
        End Set
    End Property

    Public Property ExportWhenRTFChapters() As Boolean
        Get
            ExportWhenRTFChapters = mvarExportWhenRTFChapters
        End Get
        Set(ByVal Value As Boolean)
            mvarExportWhenRTFChapters = Value
        End Set
    End Property

    Public Property ExportWhenHTML() As Boolean
        Get
            ExportWhenHTML = mvarExportWhenHTML
        End Get
        Set(ByVal Value As Boolean)
            mvarExportWhenHTML = Value
        End Set
    End Property

    Public Property ExportWhenText() As Boolean
        Get
            ExportWhenText = mvarExportWhenText
        End Get
        Set(ByVal Value As Boolean)
            mvarExportWhenText = Value
        End Set
    End Property

    Public Property ExportWhenLaTeX() As Boolean
        Get
            ExportWhenLaTeX = mvarExportWhenLaTeX
        End Get
        Set(ByVal Value As Boolean)
            mvarExportWhenLaTeX = Value
        End Set
    End Property

    Public Property Outcome() As String
        Get
            Outcome = mvarOutcome
        End Get
        Set(ByVal Value As String)
            mvarOutcome = Value
        End Set
    End Property

    Public Property Conflict() As String
        Get
            Conflict = mvarConflict
        End Get
        Set(ByVal Value As String)
            mvarConflict = Value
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
    ''' Default indexed property over mvarField; an Index outside 0 to 5 raises an array bounds
    ''' error instead of returning a default.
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
            Status = mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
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

    Public ReadOnly Property Wordcount() As Integer
        Get
            ' DoCount runs only while UpdateCount is set, so many reads after one text change
            ' convert and count just once. With On Error Resume Next, a failed count still clears
            ' the flag and the last stored value is returned.
            On Error Resume Next
            If UpdateCount Then
                DoCount()
                UpdateCount = False
            End If
            Return mvarWordCount
        End Get
    End Property

    ''' <summary>
    ''' Both counts get the same number, and UpdateCount is left as it is, so a recount that is
    ''' already pending replaces this value on the next Wordcount or Lettercount read.
    ''' </summary>
    Public Sub OverrideWordcount(ByVal NewCount As Integer)
        mvarWordCount = NewCount
        mvarLetterCount = NewCount
    End Sub

    Public ReadOnly Property Lettercount() As Integer
        Get
            ' Shares the UpdateCount flag with Wordcount, so whichever is read first recounts both
            ' values.
            On Error Resume Next
            If UpdateCount Then
                DoCount()
                UpdateCount = False
            End If
            Return mvarLetterCount
        End Get
    End Property

    ' Provided for legacy compatibility
    Public ReadOnly Property CharCount() As Integer
        Get
            On Error Resume Next
            CharCount = CharIDs.Count
        End Get
    End Property

    ' Return the ID of the viewpoint character or 0 if not available
    Public ReadOnly Property ViewPointID() As Integer
        Get
            Try
                ' An empty list gives 0; any other error is logged and the function's default of 0
                ' is returned.
                If CharCount = 0 Then Return 0
                ViewPointID = CharIDs.Item(1)
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            End Try
        End Get
    End Property

    ' Scene has been updated
    Public Sub MarkUpdated(ByVal UpdateTime As System.DateTime)
        ' Only records the time given; LoadRTF passes the RTF file's date here.
        mvarLastUpdated = UpdateTime
    End Sub

    Public ReadOnly Property Lastupdated() As Date
        Get
            Lastupdated = mvarLastUpdated
        End Get
    End Property

    Public ReadOnly Property CharIDByIndex(ByVal Index As Integer) As Integer
        Get
            ' With On Error Resume Next, an Index outside 1 to Count leaves the result at 0 rather
            ' than raising, unlike CharID, which returns -1 for an Index above Count.
            On Error Resume Next
            CharIDByIndex = CInt(CharIDs.Item(Index))
        End Get
    End Property

    Public ReadOnly Property LocationCount() As Integer
        Get
            LocationCount = LocIDs.Count
        End Get
    End Property

    Public ReadOnly Property LocationID(ByVal Index As Integer) As Integer
        Get
            ' Collection positions start at 1: an Index above Count gives -1, while an Index below
            ' 1 reaches Collection.Item, which raises an error.
            If Index <= LocIDs.Count Then
                LocationID = CInt(LocIDs.Item(Index))
            Else
                LocationID = -1
            End If
        End Get
    End Property

    Public ReadOnly Property ItemID(ByVal Index As Integer) As Integer
        Get
            If Index <= ItemIDs.Count Then
                ItemID = CInt(ItemIDs.Item(Index))
            Else
                ItemID = -1
            End If
        End Get
    End Property

    Public ReadOnly Property CharID(ByVal Index As Integer) As Integer
        Get
            If Index <= CharIDs.Count Then
                CharID = CInt(CharIDs.Item(Index))
            Else
                CharID = -1
            End If
        End Get
    End Property

    Public ReadOnly Property LocationIDByIndex(ByVal Index As Integer) As Integer
        Get
            LocationIDByIndex = LocationID(Index)
        End Get
    End Property

    Public ReadOnly Property ItemCount() As Integer
        Get
            ItemCount = ItemIDs.Count
        End Get
    End Property

    Public ReadOnly Property ItemIDByIndex(ByVal Index As Integer) As Integer
        Get
            ItemIDByIndex = ItemID(Index)
        End Get
    End Property

    Public Property TextRTF() As String
        Get
            TextRTF = mvarTextRTF
        End Get
        Set(ByVal Value As String)
            ' Assigning identical text does nothing, so it neither marks the file for saving nor
            ' schedules a recount.
            If mvarTextRTF <> Value Then
                mvarTextRTF = Value
                UpdateCount = True
                ' LastChangedRTF must differ from both conversion stamps after every change, so
                ' when the clock has not moved past the last stamp it is pushed one tick forward.
                ' For example, two edits in the same clock tick T get stamps T and T plus one
                ' tick, and a copy converted at T is still rebuilt.
                LastChangedRTF = If(Now > LastChangedRTF, Now, LastChangedRTF.AddTicks(1))
                RTFNeedsSaving = True
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    ' Public Methods
    Public Function ForceWordcount() As Integer    ' Update wordcount when called
        ' Forces a recount even when the text has not changed, for instance after
        ' OverrideWordcount.
        UpdateCount = True
        Return Wordcount
    End Function

    Public Function ConvertedToPlainText() As String
        ConvertToPlainIfNec()
        ConvertedToPlainText = mvarPlainText
    End Function

    Public Function ConvertedToMarkupText() As String
        ConvertToMarkupIfNec()
        ConvertedToMarkupText = mvarMarkupText
    End Function

    Public Sub RemoveCharByID(ByVal ID As Integer)
        ' Keys are strings, so the ID is converted before the lookup; removing an ID that is not
        ' present does nothing.
        If CharIDs.Contains(CStr(ID)) Then
            CharIDs.Remove(CStr(ID))
        End If
    End Sub

    Public Sub AddCharByID(ByVal ID As Integer)
        If CharIDs.Contains(CStr(ID)) = False Then
            ' Add converts the second ID to its string form as the key, which matches the CStr
            ' lookups; an ID already present is skipped, so no duplicates are stored.
            CharIDs.Add(ID, ID)
        End If
    End Sub

    Public Sub AddLocationByID(ByVal ID As Integer)
        If LocIDs.Contains(CStr(ID)) = False Then
            LocIDs.Add(ID, ID)
        End If
    End Sub

    Public Sub RemoveLocationByID(ByVal ID As Integer)
        If LocIDs.Contains(CStr(ID)) Then
            LocIDs.Remove(CStr(ID))
        End If
    End Sub

    Public Sub AddItemByID(ByVal ID As Integer)
        If ItemIDs.Contains(CStr(ID)) = False Then
            ItemIDs.Add(ID, ID)
        End If
    End Sub

    Public Sub RemoveItemByID(ByVal ID As Integer)
        If ItemIDs.Contains(CStr(ID)) Then
            ItemIDs.Remove(CStr(ID))
        Else
            ' Unlike the character and location lists, an absent item ID is logged here instead of
            ' being ignored silently.
            clsShared.cLog.AddAction("Tried to remove item ID " & ID & " but it's not in the project.")
        End If
    End Sub

    Public Function EraseScene() As Boolean
        On Error GoTo ErrHand

        ' Without a file name there is nothing to delete, and the result is still True. The folder
        ' comes from mvarProjectPath, which the last LoadRTF or SaveRTF set; if PathWithinFolder
        ' or EraseFile raises, ErrHand returns False.
        If RTFFilename() <> "" Then
            clsShared.cFile.EraseFile(PathWithinFolder(RTFPathV5(mvarProjectPath), RTFFilename()))
        End If

        Return True
ErrHand:
        Return False
    End Function

    ''' <summary>
    ''' Resets the ID lists, text, file name and flags, and sets UpdateCount so the next count read
    ''' recounts. Fields such as Outcome, Goal and the timing values are not reset here;
    ''' UpdateFromXML overwrites them.
    ''' </summary>
    Public Sub Clear()
        ' Reset variables
        BaseClear()
        mvarLocked = False
        CharIDs.Clear()
        LocIDs.Clear()
        ItemIDs.Clear()
        mvarTextRTF = ""
        mvarRTFFile = ""
        RTFNeedsSaving = False
        mvarPlainText = ""
        ContainsYW2Code = False
        UpdateCount = True
    End Sub

    Public Sub ClearRTFFilename()
        ' Used when we create a new file for merging - don't confuse changes with the "main" project
        mvarRTFFile = ""
    End Sub

    Public Sub Unlock()
        Try
            ' Failures in the collaboration layer are ignored and the local flag is set either
            ' way, so Locked reports only this object's state.
            cCollab.RemoveSceneLock(ID)
        Catch ex As Exception
            ' Don't worry...
        End Try
        mvarLocked = False
    End Sub

    Public Sub Lock()
        Try
            cCollab.CreateSceneLock(ID)
        Catch ex As Exception
            ' Don't worry...
        End Try
        mvarLocked = True
    End Sub

    Public Sub ChangeViewpointByID(ByVal NewViewpointID As Integer)
        On Error Resume Next
        ' Moves an ID to the front of CharIDs and keeps the old viewpoint in the list. Trace: [3,
        ' 7, 9] with 9 becomes [3, 7] after the removal and [9, 3, 7] after the insert before
        ' position 1. The ID is removed first because adding an existing key would fail.
        If CharIDs.Count > 0 Then
            If NewViewpointID > 0 Then
                RemoveCharByID(NewViewpointID)
            End If
        End If

        If CharIDs.Count = 0 Then
            If NewViewpointID > 0 Then
                CharIDs.Add(NewViewpointID, NewViewpointID)
            End If
        Else
            CharIDs.Add(NewViewpointID, NewViewpointID, 1)
        End If
        TriggerSaveEvent()
    End Sub

    Public Sub SetViewpointByID(ByVal NewViewpointID As Integer)
        On Error Resume Next
        ' Replaces the viewpoint rather than demoting it: Remove(1) with an Integer removes by
        ' position, dropping the current first character. Trace: [3, 7, 9] with 9 loses 3, then 9,
        ' leaving [7], and ends as [9, 7]. Unlike ChangeViewpointByID, it does not call
        ' TriggerSaveEvent.
        If CharIDs.Count > 0 Then
            CharIDs.Remove(1)
        End If

        If CharIDs.Count > 0 Then
            RemoveCharByID(NewViewpointID)
        End If

        If CharIDs.Count = 0 Then
            If NewViewpointID > 0 Then
                CharIDs.Add(NewViewpointID, NewViewpointID)
            End If
        Else
            CharIDs.Add(NewViewpointID, NewViewpointID, 1)
        End If
    End Sub

    Public Sub DoCount()
        ' Counts from the cached plain text, converting the RTF first if it changed since the last
        ' conversion; the letter count is the plain text's length, including spaces and line
        ' breaks.
        ConvertToPlainIfNec()
        mvarWordCount = clsShared.cText.Wordcount(mvarPlainText)
        mvarLetterCount = mvarPlainText.Length
    End Sub

    ' Private Methods
    Private Sub ConvertToPlainIfNec()
        ' A temporary RichTextBox parses the RTF; if the text is not valid RTF, the Rtf setter
        ' throws and the raw string is used as plain text. The <@@@> check runs on the converted
        ' text, and the stamp is copied so later calls skip this work until the text changes.
        If LastChangedRTF <> LastConvertedToPlain Then
            Dim tmpRTB As New RichTextBox
            Try
                tmpRTB.Rtf = mvarTextRTF
            Catch ex As Exception
                tmpRTB.Text = mvarTextRTF
            End Try
            mvarPlainText = tmpRTB.Text
            tmpRTB.Dispose()
            ContainsYW2Code = mvarPlainText.Contains("<@@@>")
            LastConvertedToPlain = LastChangedRTF
        End If
    End Sub

    Private Sub ConvertToMarkupIfNec()
        ' Performs the same conversion as ConvertToPlainIfNec but keeps its own stamp, so the
        ' markup copy is rebuilt independently of the plain copy.
        If LastChangedRTF <> LastConvertedToMarkup Then
            Dim tmpRTB As New RichTextBox
            Try
                tmpRTB.Rtf = mvarTextRTF
            Catch ex As Exception
                tmpRTB.Text = mvarTextRTF
            End Try
            mvarMarkupText = tmpRTB.Text
            tmpRTB.Dispose()
            LastConvertedToMarkup = LastChangedRTF
        End If
    End Sub

    Public Function DataAsXML(ByVal IncludingRTF As Boolean) As String
        ' Return the scene properties as an XML string
        ' Only include RTF text if requested (slow)

        On Error GoTo ErrHand

        ' Optional tags are written only when set, so empty strings, zero integers and False flags
        ' are left out; BelongsToChID, Field1 to Field4, Status and the two counts always appear.
        Dim tmpStr As New System.Text.StringBuilder
        tmpStr.AppendLine(vbTab & "<SCENE>")
        tmpStr.Append(BaseDataAsXML())
        Dim OneTag As String
        If mvarOutcome.Length > 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarOutcome, "<Outcome>", "</Outcome>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarGoal.Length > 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarGoal, "<Goal>", "</Goal>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarConflict.Length > 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarConflict, "<Conflict>", "</Conflict>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarRTFFile.Length > 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarRTFFile, "<RTFFile>", "</RTFFile>")
            tmpStr.AppendLine(OneTag)
        End If

        OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarBelongsToChID, "<BelongsToChID>", "</BelongsToChID>")
        tmpStr.AppendLine(OneTag)

        If mvarMinute <> 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarMinute, "<Minute>", "</Minute>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarHour <> 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarHour, "<Hour>", "</Hour>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarDay <> 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarDay, "<Day>", "</Day>")
            tmpStr.AppendLine(OneTag)
        End If

        ' Specific date support
        If SpecificDateMode Then
            tmpStr.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseBool(SpecificDateMode, "<SpecificDateMode>", "</SpecificDateMode>"))
        End If

        If SpecificDateMode Then
            tmpStr.AppendLine(vbTab & vbTab & clsShared.cHtml.EncloseDate(SpecificDateTime, "<SpecificDateTime>", "</SpecificDateTime>"))
        End If

        If mvarLastsMinutes <> 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarLastsMinutes, "<LastsMinutes>", "</LastsMinutes>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarLastsHours <> 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarLastsHours, "<LastsHours>", "</LastsHours>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarLastsDays <> 0 Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarLastsDays, "<LastsDays>", "</LastsDays>")
            tmpStr.AppendLine(OneTag)
        End If

        If mvarExportCondSpecific Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarExportCondSpecific, "<ExportCondSpecific>", "</ExportCondSpecific>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarExportWhenRTF Then
            ' These two flags use the single-name overload of EncloseBool, and CreateFromXML reads
            ' them with the matching single-name ExtractBool, so both sides must change together.
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarExportWhenRTF, "ExportWhenRTF")    ' For legacy compatibility
            tmpStr.AppendLine(OneTag)
        End If
        If mvarExportWhenRTFChapters Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarExportWhenRTFChapters, "ExportWhenRTFChapters")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarExportWhenHTML Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarExportWhenHTML, "<ExportWhenHTML>", "</ExportWhenHTML>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarExportWhenText Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarExportWhenText, "<ExportWhenText>", "</ExportWhenText>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarExportWhenLaTeX Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarExportWhenLaTeX, "<ExportWhenLaTeX>", "</ExportWhenLaTeX>")
            tmpStr.AppendLine(OneTag)
        End If

        Dim Cnt As Integer
        For Cnt = 1 To 4
            ' Writing also alters the object: a zero field is set to 1 in mvarField itself, not
            ' only in the output.
            If mvarField(Cnt) = 0 Then mvarField(Cnt) = 1    ' Update legacy projects
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarField(Cnt), "<Field" & Cnt & ">", "</Field" & Cnt & ">")
            tmpStr.AppendLine(OneTag)
        Next Cnt

        If mvarReactionScene Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarReactionScene, "<ReactionScene>", "</ReactionScene>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarSubplot Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarSubplot, "<SubPlot>", "</SubPlot>")
            tmpStr.AppendLine(OneTag)
        End If
        If mvarAppendToPrevious Then
            OneTag = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarAppendToPrevious, "<AppendToPrev>", "</AppendToPrev>")
            tmpStr.AppendLine(OneTag)
        End If

        OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(mvarStatus, "<Status>", "</Status>")
        tmpStr.AppendLine(OneTag)

        ' The counts are read through their properties, so a recount pending after a text change
        ' runs first.
        OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(Wordcount, "<WordCount>", "</WordCount>")
        tmpStr.AppendLine(OneTag)

        OneTag = vbTab & vbTab & clsShared.cHtml.EncloseInt(Lettercount, "<LetterCount>", "</LetterCount>")
        tmpStr.AppendLine(OneTag)

        ' Characters, locations & items
        OneTag = vbTab & vbTab & "<Characters>"
        tmpStr.AppendLine(OneTag)
        For Cnt = 1 To CharIDs.Count()
            ' IDs are written in list order, so the viewpoint is still first when UpdateFromXML
            ' adds them back.
            OneTag = vbTab & vbTab & vbTab & clsShared.cHtml.EncloseInt(CType(CharIDs.Item(Cnt), Long), "<CharID>", "</CharID>")
            tmpStr.AppendLine(OneTag)
        Next Cnt
        OneTag = vbTab & vbTab & "</Characters>"
        tmpStr.AppendLine(OneTag)

        OneTag = vbTab & vbTab & "<Locations>"
        tmpStr.AppendLine(OneTag)
        For Cnt = 1 To LocIDs.Count()
            OneTag = vbTab & vbTab & vbTab & clsShared.cHtml.EncloseInt(CType(LocIDs.Item(Cnt), Long), "<LocID>", "</LocID>")
            tmpStr.AppendLine(OneTag)
        Next Cnt
        OneTag = vbTab & vbTab & "</Locations>"
        tmpStr.AppendLine(OneTag)

        tmpStr.AppendLine(vbTab & vbTab & "<Items>")
        For Cnt = 1 To ItemIDs.Count()
            tmpStr.Append(vbTab & vbTab & vbTab)
            tmpStr.AppendLine(clsShared.cHtml.EncloseInt(CType(ItemIDs.Item(Cnt), Long), "<ItemID>", "</ItemID>"))
        Next Cnt
        tmpStr.AppendLine(vbTab & vbTab & "</Items>")

        ' RTF file, if required
        If IncludingRTF Then
            tmpStr.AppendLine(vbTab & vbTab & "<EMBEDDEDRTF>")
            ' The RTF is placed unescaped inside a CDATA section; UpdateFromXML takes it back out
            ' between the CDATA markers.
            tmpStr.AppendLine(vbTab & vbTab & vbTab & "<" & "![CDATA[" + mvarTextRTF + "]]" & ">")
            tmpStr.AppendLine(vbTab & vbTab & "</EMBEDDEDRTF>")
        End If

        tmpStr.Append(vbTab & "</SCENE>")
        Return tmpStr.ToString

ErrHand:
        ' Resume Next logs the error and carries on with the statement after the one that failed,
        ' so one bad tag does not stop the rest of the XML from being built.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Function

    Public Function SaveRTF(ByVal ProjectPath As String) As Boolean
        ' A Static local in an instance method keeps one flag per scene across calls; a nested
        ' SaveRTF on the same scene returns True at once without writing.
        Static TagSave As Boolean
        Dim Filename As String
        Dim Success As Boolean = True

        If TagSave = True Then
            clsShared.cLog.AddAction("Already saving", System.Reflection.MethodInfo.GetCurrentMethod)
            Return Success
        End If

        TagSave = True
        mvarProjectPath = ProjectPath
        ' Save the RTF data
        Try
            ' The file is written only when the text changed or no file exists yet; a scene
            ' without a file name gets the next free RTF_ number here.
            If RTFNeedsSaving Or mvarRTFFile = "" Then
                If mvarRTFFile = "" Then
                    mvarRTFFile = GenerateRTFFilename(ProjectPath)
                End If
                Filename = PathWithinFolder(RTFPathV5(ProjectPath), mvarRTFFile)
                clsShared.cLog.AddAction("Writing scene " & mvarID & " to " & Filename)
                ' Collaboration saving runs only after the local write succeeded, and its failures
                ' are ignored.
                If clsShared.cFile.SaveTextFile(Filename, mvarTextRTF) Then
                    Try
                        If cCollab.CollabProject Then
                            cCollab.SaveScene(Me, Filename)
                        End If
                    Catch ex As Exception

                    End Try

                    RTFNeedsSaving = False
                Else
                    clsShared.cLog.AddAction("Could not save " & Filename)
                    clsShared.cShowError.ShowErr("Could not save " & Filename, System.Reflection.MethodInfo.GetCurrentMethod)
                    ' A failed write of an empty scene still counts as success. Otherwise
                    ' RTFNeedsSaving stays True so the next SaveRTF tries again, and the caller
                    ' gets False.
                    If ConvertedToPlainText().Trim() = "" Then
                        clsShared.cLog.AddAction("Not a critical problem - the scene has no content")
                    Else
                        Success = False
                        RTFNeedsSaving = True
                    End If
                End If
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
            Success = False
        End Try
        ' The flag is reset after the Try, so the guard is released even when the RTF part throws.
        TagSave = False
        ' Save plaintext data
        Try
            ' The plain copy is written on every call while the setting is on, even when the RTF
            ' write was skipped. Its name comes from the RTF name with a .txt ending and RTF_
            ' replaced, case-sensitively, by Plain_, so RTF_00012.rtf gives Plain_00012.txt in the
            ' project's Data folder.
            If clsShared.cSettings.sGet("CreateTextToo", False) Then
                Dim PlainFileName As String = clsShared.cFile.FileWithoutExt(mvarRTFFile) & ".txt"
                PlainFileName = Replace(PlainFileName, "RTF_", "Plain_")
                PlainFileName = PathWithinFolder(IO.Path.Combine(ProjectPath, "Data"), PlainFileName)
                clsShared.cFile.MkMissingDir(IO.Path.Combine(ProjectPath, "Data"))
                If Not clsShared.cFile.WriteTextFile(PlainFileName, Me.ConvertedToPlainText()) Then
                    clsShared.cLog.AddAction("Could not save plain text to " & PlainFileName)
                End If
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

        ' Save markup data
        Try
            ' Uses the same naming as the plain copy, with Markup_ in place of RTF_, so both files
            ' sit side by side in Data.
            If clsShared.cSettings.sGet("CreateMarkupToo", False) Then
                Dim MarkupFileName As String = clsShared.cFile.FileWithoutExt(mvarRTFFile) & ".txt"
                MarkupFileName = Replace(MarkupFileName, "RTF_", "Markup_")
                MarkupFileName = PathWithinFolder(IO.Path.Combine(ProjectPath, "Data"), MarkupFileName)
                clsShared.cFile.MkMissingDir(IO.Path.Combine(ProjectPath, "Data"))
                If Not clsShared.cFile.WriteTextFile(MarkupFileName, Me.ConvertedToMarkupText()) Then
                    clsShared.cLog.AddAction("Could not save markup text to " & MarkupFileName)
                End If
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

        SaveRTF = Success
    End Function

    ' Load properties from XML
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        ' Try to read wordcount information, ignore any errors if value not present
        Clear()

        ' The export flags and stored counts are read only here, so UpdateFromXML on an existing
        ' scene keeps their current values; an error in this block is ignored and loading
        ' continues.
        Try
            mvarAppendToPrevious = clsShared.cHtml.ExtractBool(XMLData, "<AppendToPrev>", "</AppendToPrev>")
            mvarExportCondSpecific = clsShared.cHtml.ExtractBool(XMLData, "<ExportCondSpecific>", "</ExportCondSpecific>")
            mvarExportWhenRTF = clsShared.cHtml.ExtractBool(XMLData, "ExportWhenRTF")
            mvarExportWhenRTFChapters = clsShared.cHtml.ExtractBool(XMLData, "ExportWhenRTFChapters")
            mvarExportWhenHTML = clsShared.cHtml.ExtractBool(XMLData, "<ExportWhenHTML>", "</ExportWhenHTML>")
            mvarExportWhenText = clsShared.cHtml.ExtractBool(XMLData, "<ExportWhenText>", "</ExportWhenText>")
            mvarExportWhenLaTeX = clsShared.cHtml.ExtractBool(XMLData, "<ExportWhenLaTeX>", "</ExportWhenLaTeX>")
            mvarWordCount = clsShared.cHtml.ExtractInt(XMLData, "<WordCount>", "</WordCount>")
            mvarLetterCount = clsShared.cHtml.ExtractInt(XMLData, "<LetterCount>", "</LetterCount>")

        Catch

        End Try
        ' The result is the result of UpdateFromXML, which is False when the base fields cannot be
        ' read.
        Return UpdateFromXML(XMLData, False, False)

    End Function

    Public Function UpdateFromXML(ByVal XMLData As String, ByVal ResetID As Boolean, ByVal TriggerSaveEvent As Boolean) As Boolean
        Dim RTFContents As String
        Dim Cnt As Integer
        Dim CharID As Integer
        Dim LocID As Integer
        Dim ItemID As Integer
        Dim XMLArray() As String
        Dim UpdateSuccess As Boolean = False

        Try
            ' Dimension the array we'll use for retrieving subordinate items of XML
            ReDim XMLArray(1)
            ' Nothing else is read unless the base fields parse; the scene then keeps what it had,
            ' and the function returns False.
            If BaseCreateFromXML(XMLData) Then
                SpecificDateMode = clsShared.cHtml.ExtractBool(XMLData, "<SpecificDateMode>", "</SpecificDateMode>")
                If SpecificDateMode Then
                    SpecificDateTime = clsShared.cHtml.ExtractDate(XMLData, "<SpecificDateTime>", "</SpecificDateTime>")
                End If
                mvarOutcome = clsShared.cHtml.ExtractCData(XMLData, "<Outcome>", "</Outcome>")
                mvarGoal = clsShared.cHtml.ExtractCData(XMLData, "<Goal>", "</Goal>")
                mvarConflict = clsShared.cHtml.ExtractCData(XMLData, "<Conflict>", "</Conflict>")
                mvarRTFFile = clsShared.cHtml.ExtractCData(XMLData, "<RTFFile>", "</RTFFile>")
                mvarBelongsToChID = clsShared.cHtml.ExtractInt(XMLData, "<BelongsToChID>", "</BelongsToChID>")
                mvarMinute = clsShared.cHtml.ExtractInt(XMLData, "<Minute>", "</Minute>")
                mvarHour = clsShared.cHtml.ExtractInt(XMLData, "<Hour>", "</Hour>")
                mvarDay = clsShared.cHtml.ExtractInt(XMLData, "<Day>", "</Day>")
                mvarLastsMinutes = clsShared.cHtml.ExtractInt(XMLData, "<LastsMinutes>", "</LastsMinutes>")
                mvarLastsHours = clsShared.cHtml.ExtractInt(XMLData, "<LastsHours>", "</LastsHours>")
                mvarLastsDays = clsShared.cHtml.ExtractInt(XMLData, "<LastsDays>", "</LastsDays>")

                mvarReactionScene = clsShared.cHtml.ExtractBool(XMLData, "<ReactionScene>", "</ReactionScene>")
                mvarSubplot = clsShared.cHtml.ExtractBool(XMLData, "<SubPlot>", "</SubPlot>")
                mvarStatus = clsShared.cHtml.ExtractInt(XMLData, "<Status>", "</Status>")
                ' A stored word count of 0 is taken to mean no count was saved, so a recount is
                ' scheduled; otherwise the stored counts are used. The TextRTF assignment further
                ' down sets UpdateCount again when the embedded text differs from the current
                ' text.
                If mvarWordCount = 0 Then
                    UpdateCount = True
                Else
                    UpdateCount = False
                End If

                For Cnt = 1 To 4
                    mvarField(Cnt) = clsShared.cHtml.ExtractInt(XMLData, "<Field" & Cnt & ">", "</Field" & Cnt & ">")
                    ' Applies the same legacy repair as DataAsXML: a missing or zero field becomes
                    ' 1.
                    If mvarField(Cnt) = 0 Then mvarField(Cnt) = 1    ' Update legacy projects
                Next Cnt

                ' Characters, locations & items

                clsShared.cHtml.ExtractXMLArray(XMLData, "<Characters>", "</Characters>", "</CharID>", XMLArray)

                ' Only array entries that contain the opening tag are used; anything else in the
                ' array is skipped.
                For Cnt = 0 To UBound(XMLArray)
                    If InStr(1, XMLArray(Cnt), "<CharID>", vbTextCompare) > 0 Then
                        CharID = clsShared.cHtml.ExtractInt(XMLArray(Cnt), "<CharID>", "</CharID>")
                        ' AddCharByID skips an ID already in the list, from a repeated tag or
                        ' from before this call.
                        AddCharByID(CharID)
                    End If
                Next Cnt

                clsShared.cHtml.ExtractXMLArray(XMLData, "<Locations>", "</Locations>", "</LocID>", XMLArray)

                For Cnt = 0 To UBound(XMLArray)
                    If InStr(1, XMLArray(Cnt), "<LocID>", vbTextCompare) > 0 Then
                        LocID = clsShared.cHtml.ExtractInt(XMLArray(Cnt), "<LocID>", "</LocID>")
                        AddLocationByID(LocID)
                    End If
                Next Cnt

                clsShared.cHtml.ExtractXMLArray(XMLData, "<Items>", "</Items>", "</ItemID>", XMLArray)

                For Cnt = 0 To UBound(XMLArray)
                    If InStr(1, XMLArray(Cnt), "<ItemID>", vbTextCompare) > 0 Then
                        ItemID = clsShared.cHtml.ExtractInt(XMLArray(Cnt), "<ItemID>", "</ItemID>")
                        AddItemByID(ItemID)
                    End If
                Next Cnt

                ' Extract contents of embedded RTF file
                RTFContents = clsShared.cHtml.ExtractBetweenTags(XMLData, "<EMBEDDEDRTF>", "</EMBEDDEDRTF>")
                ' Embedded RTF is unwrapped in two steps, first the EMBEDDEDRTF block and then its
                ' CDATA section. Assigning through the TextRTF setter marks differing text as
                ' changed and unsaved, so SaveRTF later writes it to a file; a missing block sets
                ' the text to empty.
                If RTFContents <> "" Then
                    TextRTF = clsShared.cHtml.ExtractBetweenTags(RTFContents, "<![CDATA[", "]]>")
                Else
                    TextRTF = ""
                End If
                UpdateSuccess = True
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try

        Return UpdateSuccess

    End Function

    Public Function LoadRTF(ByVal Projectpath As String) As Boolean
        Dim Filename As String
        Dim Success As Boolean = False

        Try
            ' The exception is caught below, so a scene without a file name is logged and LoadRTF
            ' returns False.
            If mvarRTFFile = "" Then Throw New Exception("No RTF filename in scene " & Title)
            mvarProjectPath = Projectpath
            Filename = PathWithinFolder(RTFPathV5(Projectpath), mvarRTFFile)
            If clsShared.cFile.FileExists(Filename) = False Then
                ' A missing file sets both counts to zero before the user chooses; choosing No
                ' throws, the Catch below logs it, and the False result lets the caller stop the
                ' load.
                OverrideWordcount(0)
                clsShared.cLog.AddAction("Scene file " & Filename & " is missing.")
                If MsgBox("Scene file " & Filename & " is missing. Do you want to continue loading the project?" & ControlChars.NewLine & _
                "(This is only recommended if you know the scene was blank, or contained nothing really important)", _
                MsgBoxStyle.YesNo + MsgBoxStyle.Critical) = MsgBoxResult.No Then
                    MsgBox("Project load cancelled.")
                    Throw New Exception("Scene file " & Filename & " is missing. Project load cancelled")
                Else
                    ' Create a new, empty file so we don't run into this problem again for the duration of the project
                    If clsShared.cFile.WriteTextFile(Filename, "") = False Then
                        MsgBox("Unable to create new, empty scene file " & Filename)
                        Throw New Exception("Unable to create new, empty scene file " & Filename)
                    End If
                End If
            End If

            ' The text goes straight into mvarTextRTF, bypassing TextRTF, so RTFNeedsSaving and
            ' UpdateCount keep their values; the stamp is still advanced so the plain and markup
            ' copies are rebuilt from the loaded text.
            If clsShared.cFile.LoadTextFile(Filename, mvarTextRTF) Then
                ' Successful load
                Success = True
                LastChangedRTF = If(Now > LastChangedRTF, Now, LastChangedRTF.AddTicks(1))
                MarkUpdated(clsShared.cFile.FileDate(Filename))
                ' Here the marker is checked in the raw RTF, not in the converted text as
                ' ConvertToPlainIfNec does.
                ContainsYW2Code = mvarTextRTF.Contains("<@@@>")
                ' Counts taken from the XML are kept; only a zero word count leads to a recount
                ' from the loaded text.
                If mvarWordCount = 0 Then
                    DoCount()
                End If
            Else
                Throw New Exception("An error occurred while trying to load " & Filename)
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
        Return Success
    End Function

    ' Combine a folder and a file name, making sure the result lies inside the folder
    Private Function PathWithinFolder(ByVal Folder As String, ByVal Name As String) As String
        ' The base gets a trailing separator so that a sibling folder sharing its prefix fails the
        ' test. For example, with base C:\P\RTF5, the name ..\RTF5x\a.rtf resolves to
        ' C:\P\RTF5x\a.rtf, which does not start with C:\P\RTF5\ and throws. The comparison
        ' ignores case, an empty folder means the current directory, and the unnormalised combined
        ' path is returned.
        Dim Combined As String = IO.Path.Combine(Folder, Name)
        Dim BaseFull As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(Folder), ".", Folder))
        If Not BaseFull.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then
            BaseFull &= IO.Path.DirectorySeparatorChar.ToString()
        End If
        If Not IO.Path.GetFullPath(Combined).StartsWith(BaseFull, StringComparison.OrdinalIgnoreCase) Then
            Throw New Exception("Scene file " & Name & " is not inside " & Folder)
        End If
        Return Combined
    End Function

    ' Create a new RTF filename
    Private Function GenerateRTFFilename(ByVal ProjectPath As String) As String
        On Error GoTo ErrHand
        'Get available filename

        Dim SearchCol As New Collection
        Dim Pathname As String
        Dim Clxns As Lorbeto.clsCollections
        Dim HighestCh As Integer
        Dim NewNumber As Integer
        Dim NewFileFound As Boolean
        Dim RTFLongName As String

        ' The new name is one above the highest number among the existing RTF files. If the last
        ' entry after sorting is RTF_00012.rtf, removing RTF_ leaves 00012.rtf, Val reads 12, and
        ' the candidate becomes RTF_00013.rtf; with no files the candidate is RTF_00001.rtf.
        Pathname = RTFPathV5(ProjectPath)

        clsShared.cFile.FillFiles(Pathname, "*.RTF", SearchCol)

        Clxns = New Lorbeto.clsCollections(clsShared.cLog)
        Clxns.SortSimpleCollection_DeletesKeys(SearchCol)

        If SearchCol.Count = 0 Then
            HighestCh = 0
        Else
            HighestCh = Val(Replace(SearchCol.Item(SearchCol.Count), "RTF_", "", 1, -1, CompareMethod.Text))
        End If
        NewNumber = HighestCh + 1

        ' Make sure we're not duplicating a file
        Do
            NewFileFound = False
            ' The existence check catches any name the sort-based guess missed: each taken name
            ' raises the number by one until a free name is found.
            RTFLongName = "RTF_" & Format(NewNumber, "00000") & ".rtf"
            If clsShared.cFile.FileExists(IO.Path.Combine(Pathname, RTFLongName)) Then
                NewFileFound = True
                NewNumber = NewNumber + 1
            End If
        Loop Until NewFileFound = False

        GenerateRTFFilename = RTFLongName
        Exit Function
ErrHand:
        ' Errors are logged and execution resumes with the following statement instead of leaving
        ' the function.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' The ID is used as a string key, so callers pass the string form of the number.
    ''' </summary>
    Public Function ContainsCharID(ByVal ID As String) As Boolean
        ContainsCharID = CharIDs.Contains(ID)
    End Function

    Public Function ContainsItemID(ByVal ID As String) As Boolean
        ContainsItemID = ItemIDs.Contains(ID)
    End Function

    Public Function ContainsLocID(ByVal ID As String) As Boolean
        ContainsLocID = LocIDs.Contains(ID)
    End Function

    ' Checks whether an RTF file is in use by another process
    Public Function FileIsClosed() As Boolean
        ' Warning doesn't work if the scene file is still held open by a word processor
        ' (Seems to work if the word processor has the file open read-only)
        Try

            ' A missing file counts as closed. Opening for append with FileShare.None fails while
            ' another process holds the file open in a conflicting way, and that exception gives
            ' False; the stream is closed straight away without writing.
            Dim Filename As String = PathWithinFolder(RTFPathV5(mvarProjectPath), mvarRTFFile)
            If clsShared.cFile.FileExists(Filename) = False Then Return True
            Dim Writer As System.IO.FileStream = System.IO.File.Open(Filename, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.None)
            If Writer.CanWrite Then
                FileIsClosed = True
            Else
                FileIsClosed = False
            End If

            Writer.Close()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' This procedure removes all characters
    Public Sub RemoveAllChar()
        ' Clears the whole list, including the viewpoint, so ViewPointID returns 0 afterwards.
        CharIDs.Clear()
    End Sub

    Public Sub RemoveAllLoc()
        LocIDs.Clear()
    End Sub

    Public Sub RemoveAllItems()
        ItemIDs.Clear()
    End Sub

    ''' <summary>
    ''' The next SaveRTF picks a fresh RTF_ file name and writes the text there, leaving the old
    ''' file untouched.
    ''' </summary>
    Public Sub ForceNewRTFFile()
        ' Used when information is split into a new file rather than sharing between 2 files
        RTFNeedsSaving = True
        mvarRTFFile = ""
    End Sub

    Public Function CloneTo(ByRef NewScene As clsScene) As Boolean
        Try
            ' MemberwiseClone copies field references, so the CharIDs, LocIDs and ItemIDs
            ' collections and the mvarField array are copied again below to keep the two scenes
            ' apart.
            NewScene = Me.MemberwiseClone
            NewScene.CharIDs = CopyIDs(CharIDs)
            NewScene.LocIDs = CopyIDs(LocIDs)
            NewScene.ItemIDs = CopyIDs(ItemIDs)
            NewScene.mvarField = CType(mvarField.Clone(), Integer())
            ' The copy has no file name, so its first save writes a new file instead of
            ' overwriting the source scene's file. On failure NewScene is Nothing and the function
            ' returns its default of False.
            NewScene.ForceNewRTFFile()

            Return True
        Catch ex As Exception
            NewScene = Nothing
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod)
        End Try
    End Function

    ' Copy an ID collection, keeping order and string keys
    Private Shared Function CopyIDs(ByVal Source As Collection) As Collection
        ' Each ID is added again under its CStr key, the same scheme AddCharByID uses, so Contains
        ' and Remove work on the copy.
        Dim Result As New Collection
        For Each OneID As Object In Source
            Result.Add(OneID, CStr(OneID))
        Next
        Return Result
    End Function
#End Region

End Class
