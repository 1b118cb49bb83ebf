' Holds one scene of a project: its title and texts, story time and duration, rating fields,
' status, the IDs of linked characters, locations and items, and the scene's RTF text. ImportYW4
' fills the object from one scene's XML fragment. It calls Clear first and then copies each tag it
' knows into the backing fields. The RTF either arrives inside that XML or is read afterwards from
' the project's RTF folder by ImportV4RTF or ImportYW4RTF. Linked IDs live in three keyed
' Collections read back through 1-based accessors, and the first character ID doubles as the
' viewpoint character. A real change of the RTF raises flags asking for a word recount and a save.
Option Strict On
Option Explicit On

Public Class clsYW4Scene
    Implements yW4Lib.clsGenericYW4Iface
    ''' <summary>
    ''' Set to True by clsYW4Scenes.AddScene once the project's collection has accepted the scene.
    ''' </summary>
    Public AddedToProject As Boolean
    ''' <summary>
    ''' Recount flag: raised by Clear and by a real change to TextRTF, and set by ImportYW4 from
    ''' whether the stored word count is zero.
    ''' </summary>
    Private UpdateCount As Boolean
    Private mvarBodyText As String = ""
    ''' <summary>
    ''' Time of the last RTF change or load, stamped with Now by the TextRTF setter and by both RTF
    ''' file imports.
    ''' </summary>
    Private LastChangedRTF As Date
    Private LastConvertedToPlain As Date
    ''' <summary>
    ''' Set when the RTF changes through TextRTF or is loaded by ImportV4RTF; Clear resets it.
    ''' </summary>
    Private RTFNeedsSaving As Boolean
    Private mvarLastUpdated As Date 'local copy
    Private mvarEditingScene As Boolean 'local copy
    Private mvarVersion As Integer 'local copy
    Private mvarUnused As Boolean 'local copy
    Private mvarBelongsToChID As Integer 'local copy
    Private mvarCONFLICT As String = "" 'local copy
    Private mvarGoal As String = ""
    Private mvarOUTCOME As String = ""
    Private mvarMinute As Integer 'local copy
    Private mvarHour As Integer 'local copy
    Private mvarDay As Integer 'local copy
    Private mvarLastsMinutes As Integer 'local copy
    Private mvarLastsHours As Integer 'local copy
    Private mvarLastsDays As Integer 'local copy
    ''' <summary>
    ''' Rating slots; ImportYW4 writes only slots 1 to 4, so slots 0 and 5 keep their starting value
    ''' of 0 unless set through Field.
    ''' </summary>
    Private mvarField(0 To 5) As Integer 'local copy
    Private mvarREACTIONSCENE As Boolean 'local copy
    Private mvarSUBPLOT As Boolean 'local copy
    ''' <summary>
    ''' Starts at 1 and is overwritten by ImportYW4 from the &lt;Status&gt; tag.
    ''' </summary>
    Private mvarSTATUS As Integer = 1 'local copy
    Private mvarWordCount As Integer 'local copy
    Private mvarLetterCount As Integer 'local copy
    Private mvarRTFFile As String = "" 'local copy
    Private mvarTextRTF As String = ""
    Private mvarDesc As String = ""
    Private mvarNotes As String = ""
    Private mvarTags As String = ""
    Private mvarLocked As Boolean 'local copy
    Private mvarImageFile As String = "" 'local copy
    ''' <summary>
    ''' Linked IDs keyed by the ID's string form, so each ID is stored once and a second Add of the
    ''' same key raises an error; positions are 1-based.
    ''' </summary>
    Private CharIDs As New Collection
    Private LocIDs As New Collection
    Private ItemIDs As New Collection
    Private mvarTITLE As String    'local copy
    Public Property ID() As Integer Implements yW4Lib.clsGenericYW4Iface.ID
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Private mvarID As Integer    'local copy
    Public Property Title() As String Implements yW4Lib.clsGenericYW4Iface.Title
        Get
            Title = mvarTITLE
        End Get
        Set(ByVal value As String)

            mvarTITLE = value
        End Set
    End Property
    ''' <summary>
    ''' Notes made only of spaces count as no note, since Trim strips the spaces before the empty
    ''' test.
    ''' </summary>
    Function HasNote() As Boolean
        If Trim(mvarNotes) = "" Then
            HasNote = False
        Else
            HasNote = True
        End If
    End Function
    Public Property EditingScene() As Boolean
        Get
            EditingScene = mvarEditingScene
        End Get
        Set(ByVal value As Boolean)
            mvarEditingScene = value
        End Set
    End Property
    Public Property Unused() As Boolean
        Get
            Unused = mvarUnused
        End Get
        Set(ByVal value As Boolean)
            mvarUnused = value
        End Set
    End Property
    Public Property ReactionScene() As Boolean
        Get
            ReactionScene = mvarREACTIONSCENE
        End Get
        Set(ByVal value As Boolean)
            mvarREACTIONSCENE = value
        End Set
    End Property
    Public Property SubPlot() As Boolean
        Get
            SubPlot = mvarSUBPLOT
        End Get
        Set(ByVal value As Boolean)
            mvarSUBPLOT = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by ImportYW4 from &lt;RTFFile&gt; and emptied by Clear; it names a file inside the
    ''' project's RTF folder.
    ''' </summary>
    Public ReadOnly Property RTFFilename() As String
        Get
            RTFFilename = mvarRTFFile
        End Get
    End Property

    ''' <summary>
    ''' In the shown code only Clear writes the backing field, setting it to False.
    ''' </summary>
    Public ReadOnly Property Locked() As Boolean
        Get
            Locked = mvarLocked
        End Get
    End Property
    ''' <summary>
    ''' Adds the OLE Automation value of DateSerial(0, 0, Day) to the time-of-day fraction from
    ''' TimeSerial, e.g. 12:00 contributes 0.5 of a day on top of the day's serial.
    ''' </summary>
    Public ReadOnly Property StartDate() As Date
        Get
            StartDate = Date.FromOADate(DateSerial(0, 0, Day_Renamed).ToOADate + TimeSerial(Hour_Renamed, Minute_Renamed, 0).ToOADate)
        End Get
    End Property
    ''' <summary>
    ''' Story-time parts used by StartDate; no range check is made, and TimeSerial carries overflow
    ''' forward, e.g. hour 10 with minute 90 gives 11:30.
    ''' </summary>
    Public Property Minute_Renamed() As Integer
        Get
            Minute_Renamed = mvarMinute
        End Get
        Set(ByVal value As Integer)
            mvarMinute = value
        End Set
    End Property
    Public Property Hour_Renamed() As Integer
        Get
            Hour_Renamed = mvarHour
        End Get
        Set(ByVal value As Integer)
            mvarHour = value
        End Set
    End Property
    Public Property Day_Renamed() As Integer
        Get
            Day_Renamed = mvarDay
        End Get
        Set(ByVal value As Integer)
            mvarDay = value
        End Set
    End Property
    ''' <summary>
    ''' Duration parts, stored as given and not combined into a date anywhere in this class.
    ''' </summary>
    Public Property LastsMinutes() As Integer
        Get
            LastsMinutes = mvarLastsMinutes
        End Get
        Set(ByVal value As Integer)
            mvarLastsMinutes = value
        End Set
    End Property
    Public Property LastsHours() As Integer
        Get
            LastsHours = mvarLastsHours
        End Get
        Set(ByVal value As Integer)
            mvarLastsHours = value
        End Set
    End Property
    Public Property LastsDays() As Integer
        Get
            LastsDays = mvarLastsDays
        End Get
        Set(ByVal value As Integer)
            mvarLastsDays = value
        End Set
    End Property
    Public Property Outcome() As String
        Get
            Outcome = mvarOUTCOME
        End Get
        Set(ByVal value As String)
            mvarOUTCOME = value
        End Set
    End Property
    Public Property Conflict() As String
        Get
            Conflict = mvarCONFLICT
        End Get
        Set(ByVal value As String)
            mvarCONFLICT = value
        End Set
    End Property
    Public Property Goal() As String
        Get
            Goal = mvarGoal
        End Get
        Set(ByVal value As String)
            mvarGoal = value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so scene(n) reads rating slot n; n must lie in 0 to 5 or the array access
    ''' throws.
    ''' </summary>
    Default Public Property Field(ByVal Index As Integer) As Integer
        Get
            Field = mvarField(Index)
        End Get
        Set(ByVal value As Integer)
            mvarField(Index) = value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Status = mvarSTATUS
        End Get
        Set(ByVal value As Integer)
            mvarSTATUS = value
        End Set
    End Property
    Public Property BelongsToChID() As Integer
        Get
            BelongsToChID = mvarBelongsToChID
        End Get
        Set(ByVal value As Integer)
            mvarBelongsToChID = value
        End Set
    End Property
    Public Property Tags() As String
        Get
            Tags = mvarTags
        End Get
        Set(ByVal value As String)
            mvarTags = value
        End Set
    End Property
    Public ReadOnly Property ViewPointID() As Integer
        Get
            ' By convention, the first linked character in the Characters collection is the 
            ' viewpoint character for the scene.
            Try
                ' An empty collection yields 0; an error while reading or converting the first
                ' entry is swallowed by the Catch, also leaving the default result 0.
                If CharIDs.Count = 0 Then
                    ViewPointID = 0
                    Exit Property
                End If
                ViewPointID = CInt(CharIDs.Item(1))
            Catch ex As Exception

            End Try

        End Get
    End Property
    ''' <summary>
    ''' Stores exactly the time the caller passes, which is read back through Lastupdated.
    ''' </summary>
    Public Sub MarkUpdated(ByVal UpdateTime As Date)
        mvarLastUpdated = UpdateTime
    End Sub
    Public ReadOnly Property Lastupdated() As Date
        Get
            Lastupdated = mvarLastUpdated
        End Get
    End Property

    Public Property ImageFile() As String
        Get
            ImageFile = mvarImageFile
        End Get
        Set(ByVal value As String)
            mvarImageFile = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike CharID, any lookup or conversion error is ignored by On Error Resume Next, so an
    ''' index past the end returns 0 rather than -1.
    ''' </summary>
    Public Function CharIDByIndex(ByVal Index As Integer) As Integer
        On Error Resume Next
        CharIDByIndex = CInt(CharIDs.Item(Index))
    End Function
    Public Function LocationCount() As Integer
        LocationCount = LocIDs.Count
    End Function
    ''' <summary>
    ''' Positions run from 1; an index above the count returns -1 instead of raising, e.g. with two
    ''' locations LocationID(3) gives -1.
    ''' </summary>
    Public Function LocationID(ByVal Index As Integer) As Integer
        If Index <= LocIDs.Count Then
            LocationID = CInt(LocIDs.Item(Index))
        Else
            LocationID = -1
        End If
    End Function
    Public Function ItemID(ByVal Index As Integer) As Integer
        If Index <= ItemIDs.Count Then
            ItemID = CInt(ItemIDs.Item(Index))
        Else
            ItemID = -1
        End If
    End Function

    ''' <summary>
    ''' Same rule as LocationID: -1 past the end; position 1 holds the viewpoint character.
    ''' </summary>
    Public Function CharID(ByVal Index As Integer) As Integer
        If Index <= CharIDs.Count Then
            CharID = CInt(CharIDs.Item(Index))
        Else
            CharID = -1
        End If
    End Function
    ''' <summary>
    ''' Alias of LocationID, with the same -1 result past the end.
    ''' </summary>
    Public Function LocationIDByIndex(ByVal Index As Integer) As Integer
        LocationIDByIndex = LocationID(Index)
    End Function
    ''' <summary>
    ''' Number of linked characters, counting the viewpoint at position 1.
    ''' </summary>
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

    ''' <summary>
    ''' Alias of ItemID, with the same -1 result past the end.
    ''' </summary>
    Function ItemIDByIndex(ByVal Index As Integer) As Integer
        ItemIDByIndex = ItemID(Index)
    End Function
    Public Property DescText() As String
        Get
            DescText = mvarDesc
        End Get
        Set(ByVal value As String)
            mvarDesc = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Notes = mvarNotes
        End Get
        Set(ByVal value As String)
            mvarNotes = value
        End Set
    End Property

    Public Property TextRTF() As String
        Get
            TextRTF = mvarTextRTF
        End Get
        Set(ByVal value As String)
            ' Only a real change flags the scene; assigning identical text leaves the recount and
            ' save flags and the change time untouched.
            If mvarTextRTF <> value Then
                mvarTextRTF = value
                UpdateCount = True
                LastChangedRTF = Now
                RTFNeedsSaving = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replaces this scene's contents from one &lt;Scene&gt; XML fragment. A step that raises an
    ''' error, such as a duplicate linked ID, is logged by the handler, and Resume Next carries on
    ''' with the following statement, so one bad value does not stop the import.
    ''' </summary>
    Public Sub ImportYW4(ByVal XMLData As String)
        On Error GoTo Err_Handler

        Dim SceneRTF As String
        ' Clear empties the ID collections and text state so IDs from an earlier import are not
        ' merged with the new ones; it leaves the scalar fields alone, and the lines below
        ' overwrite them.
        Clear()
        Dim XMLArray(1) As String
        mvarVersion = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<Ver>", "</Ver>"))

        mvarID = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>"))
        mvarUnused = SJVars.clsShared.cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>")

        mvarTITLE = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")


        mvarDesc = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Desc>", "</Desc>")

        mvarTags = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Tags>", "</Tags>")

        mvarNotes = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Notes>", "</Notes>")
        mvarOUTCOME = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Outcome>", "</Outcome>")
        mvarGoal = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Goal>", "</Goal>")
        mvarCONFLICT = SJVars.clsShared.cHtml.ExtractString(XMLData, "<Conflict>", "</Conflict>")
        mvarRTFFile = SJVars.clsShared.cHtml.ExtractString(XMLData, "<RTFFile>", "</RTFFile>")

        mvarBelongsToChID = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<BelongsToChID>", "</BelongsToChID>"))

        mvarMinute = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<Minute>", "</Minute>"))
        mvarHour = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<Hour>", "</Hour>"))
        mvarDay = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<Day>", "</Day>"))


        mvarLastsMinutes = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<LastsMinutes>", "</LastsMinutes>"))
        mvarLastsHours = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<LastsHours>", "</LastsHours>"))
        mvarLastsDays = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<LastsDays>", "</LastsDays>"))
        mvarREACTIONSCENE = SJVars.clsShared.cHtml.ExtractBool(XMLData, "<ReactionScene>", "</ReactionScene>")


        mvarSUBPLOT = SJVars.clsShared.cHtml.ExtractBool(XMLData, "<SubPlot>", "</SubPlot>")
        mvarSTATUS = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<Status>", "</Status>"))

        mvarWordCount = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<WordCount>", "</WordCount>"))
        mvarLetterCount = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<LetterCount>", "</LetterCount>"))
        ' A zero word count raises the recount flag; a non-zero count lowers the flag that Clear
        ' raised.
        If mvarWordCount = 0 Then
            UpdateCount = True
        Else
            UpdateCount = False
        End If
        Dim n As Integer
        ' Only slots 1 to 4 are read, and a value of 0 is stored as 1, e.g. <Field2>0</Field2>
        ' gives Field(2) = 1.
        For n = 1 To 4

            mvarField(n) = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLData, "<Field" & CStr(n) & ">", "</Field" & CStr(n) & ">"))
            If mvarField(n) = 0 Then
                mvarField(n) = 1
            End If
        Next

        Dim ArrayItems As Integer
        Dim CharIDinteger As Integer
        Dim LocIDinteger As Integer
        Dim ItemIDinteger As Integer
        ' The CHARACTERS block is split at each </CHARID>; pieces without an opening <CHARID>
        ' (matched case-insensitively) are skipped, and IDs are added in document order, so the
        ' first listed character becomes ViewPointID.
        SJVars.clsShared.cHtml.ExtractXMLArray(XMLData, "<CHARACTERS>", "</CHARACTERS>", "</CHARID>", XMLArray)
        ArrayItems = 0
        For n = ArrayItems To UBound(XMLArray)
            If InStr(1, XMLArray(n), "<CHARID>", CompareMethod.Text) > 0 Then
                CharIDinteger = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLArray(n), "<CHARID>", "</CHARID>"))
                ' A repeated ID raises on the duplicate key; the handler logs it and Resume Next
                ' skips the Add, keeping the first occurrence.
                CharIDs.Add(CharIDinteger, CStr(CharIDinteger))
            End If
        Next
        ' Locations and then items follow the same pattern as characters, reusing XMLArray.
        SJVars.clsShared.cHtml.ExtractXMLArray(XMLData, "<LOCATIONS>", "</LOCATIONS>", "</LocID>", XMLArray)
        ArrayItems = 0
        For n = ArrayItems To UBound(XMLArray)
            If InStr(1, XMLArray(n), "<LocID>", CompareMethod.Text) > 0 Then

                LocIDinteger = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLArray(n), "<LocID>", "</LocID>"))
                LocIDs.Add(LocIDinteger, CStr(LocIDinteger))
            End If
        Next
        SJVars.clsShared.cHtml.ExtractXMLArray(XMLData, "<ITEMS>", "</ITEMS>", "</ITEMID>", XMLArray)
        ArrayItems = 0
        For n = ArrayItems To UBound(XMLArray)
            If InStr(1, XMLArray(n), "<ITEMID>", CompareMethod.Text) > 0 Then

                ItemIDinteger = CInt(SJVars.clsShared.cHtml.ExtractInt(XMLArray(n), "<ITEMID>", "</ITEMID>"))
                ItemIDs.Add(ItemIDinteger, CStr(ItemIDinteger))
            End If
        Next
        ' The RTF sits in a CDATA section inside <SCENERTF> and is decoded by DecodeMime64String,
        ' then assigned through TextRTF so the change time, save flag and recount flag are set.
        ' Without a SCENERTF block the text stays empty from Clear, and the caller can load it
        ' from file.
        SceneRTF = SJVars.clsShared.cHtml.ExtractBetweenTags(XMLData, "<SCENERTF>", "</SCENERTF>")
        If SceneRTF <> "" Then
            SceneRTF = SJVars.clsShared.cHtml.ExtractBetweenTags(SceneRTF, "<![CDATA[", "]]>")
            TextRTF = SJVars.clsShared.cHtml.DecodeMime64String(SceneRTF)
        End If

        Exit Sub
Err_Handler:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Loads the RTF file named by &lt;RTFFile&gt; from the folder given by RTFPathV4 (ProjectPath
    ''' plus "RTF"), passing mvarTextRTF as the load target and so bypassing the TextRTF setter. It
    ''' therefore stamps the change time and save flag itself and leaves UpdateCount as it was. It
    ''' logs and returns False when no filename is set or the load fails.
    ''' </summary>
    Public Function ImportV4RTF(ByVal Projectpath As String) As Boolean
        If mvarRTFFile = "" Then
            SJVars.clsShared.cLog.AddAction("No RTF filename in scene " & Title, "", "")
            ImportV4RTF = False
            Exit Function
        End If
        If SJVars.clsShared.cFile.LoadTextFile(System.IO.Path.Combine(RTFPathV4(Projectpath), mvarRTFFile), mvarTextRTF, False) = False Then
            SJVars.clsShared.cLog.AddAction("Could not find or load " & System.IO.Path.Combine(RTFPathV4(Projectpath), mvarRTFFile), "", "")
            ImportV4RTF = False
        Else
            ImportV4RTF = True
            LastChangedRTF = Now
            RTFNeedsSaving = True
        End If
    End Function
    ''' <summary>
    ''' Resets only the lock, the linked IDs and the text state; title, texts, timing, status and
    ''' rating slots keep their values.
    ''' </summary>
    Public Sub Clear()
        On Error GoTo Err_Handler

        mvarLocked = False
        CharIDs.Clear()
        LocIDs.Clear()
        ItemIDs.Clear()
        mvarTextRTF = ""
        mvarRTFFile = ""
        RTFNeedsSaving = False

        mvarBodyText = ""
        UpdateCount = True ' Tell project to recount everyone so other totals can be updated at end.
        Exit Sub
Err_Handler:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds CharIDs from settings: a positive ViewpointID goes first, then Characters_1 to
    ''' Characters_n, where n is SetCount("Characters"). Values of 0 or below are dropped. Other
    ''' repeats are refused by the Collection key, and On Error Resume Next ignores that error. E.g.
    ''' ViewpointID 7 with Characters 3, 7, 5 gives CharIDs 7, 3, 5.
    ''' </summary>
    Private Sub ReadCharacterIDs(ByRef sData As Lorbeto.clsSettings)
        On Error Resume Next
        Dim i As Integer
        Dim TempInt As Integer
        CharIDs.Clear()
        TempInt = CInt(sData.sGet("ViewpointID", 0))
        If TempInt > 0 Then
            ' First in the character ID collection identified by ID, so that the first can always be used as the viewpoint character.
            CharIDs.Add(TempInt, CStr(TempInt)) ' Use same idx as key
        End If
        For i = 1 To sData.SetCount("Characters")
            TempInt = CInt(sData.sGet("Characters_" & CStr(i), 0))
            If TempInt > 0 Then
                ' Don't duplicate viewpoint character.
                If CharIDs.Count = 0 Then
                    CharIDs.Add(TempInt, CStr(TempInt))
                Else
                    If TempInt <> CInt(CharIDs.Item(1)) Then
                        CharIDs.Add(TempInt, CStr(TempInt))
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for the Locations_1..n entries, with no viewpoint slot; non-positive and
    ''' repeated IDs are dropped.
    ''' </summary>
    Private Sub ReadLocationIDs(ByRef sData As Lorbeto.clsSettings)
        On Error Resume Next
        Dim i As Integer
        Dim TempInt As Integer
        LocIDs.Clear()

        For i = 1 To sData.SetCount("Locations")
            TempInt = CInt(sData.sGet("Locations_" & CStr(i), 0))
            If TempInt > 0 Then
                LocIDs.Add(TempInt, CStr(TempInt))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern for the Items_1..n entries; non-positive and repeated IDs are dropped.
    ''' </summary>
    Private Sub ReadItemIDs(ByRef sData As Lorbeto.clsSettings)
        On Error Resume Next
        Dim i As Integer
        Dim TempInt As Integer

        ItemIDs.Clear()

        For i = 1 To sData.SetCount("Items")
            TempInt = CInt(sData.sGet("Items_" & CStr(i), 0))
            If TempInt > 0 Then
                ItemIDs.Add(TempInt, CStr(TempInt))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Handles a description kept in its own file under ProjectPath\Data, named by the DescFile
    ''' setting; an empty setting ends the routine with nothing done. Errors are logged, and
    ''' execution resumes with the next statement.
    ''' </summary>
    Private Sub LoadBackwardCompatData(ByVal ProjectPath As String, ByVal cData As Lorbeto.clsSettings)
        On Error GoTo Err_Handler
        Dim DataFile As String
        ' Older scene might have Desc as separate file
DescFile:
        If cData.sGet("DescFile", "") = "" Then
            GoTo Done
        End If
        DataFile = cData.sGet("DescFile", "")
        If DataFile = "" Then
            GoTo Done
        End If
        DataFile = System.IO.Path.Combine(System.IO.Path.Combine(ProjectPath, "Data"), DataFile)
        ' The file is read only when the scene has no description yet, so text already present
        ' wins.
        If mvarDesc = "" Then
            SJVars.clsShared.cFile.LoadTextFile(DataFile, mvarDesc, False)
        End If
        ' Runs whether or not the description was loaded, so an empty leftover file is erased
        ' either way.
        If SJVars.clsShared.cFile.FileSize(DataFile) = 0 Then SJVars.clsShared.cFile.EraseFile(DataFile)
Done:
        Exit Sub
Err_Handler:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ' Import RTF for YW v3
    Public Function ImportYW4RTF(ByVal Projectpath As String) As Boolean
        ' Get  the raw RTF from file - need to convert to plain text later.
        If mvarRTFFile = "" Then
            SJVars.clsShared.cLog.AddAction("No RTF filename in scene " & Title, "", "")
            ImportYW4RTF = False
            Exit Function
        End If
        ' RTFPathV3 yields the same ProjectPath\RTF folder as RTFPathV4; unlike ImportV4RTF, this
        ' path stamps the change time but does not set RTFNeedsSaving.
        If SJVars.clsShared.cFile.LoadTextFile(System.IO.Path.Combine(RTFPathV3(Projectpath), mvarRTFFile), mvarTextRTF, False) = False Then
            SJVars.clsShared.cLog.AddAction("Could not find or load " & System.IO.Path.Combine(RTFPathV3(Projectpath), mvarRTFFile), "", "")
            ImportYW4RTF = False
        Else
            ImportYW4RTF = True
            LastChangedRTF = Now
        End If
    End Function
    ''' <summary>
    ''' Appends the "RTF" sub-folder to the project path, e.g. Proj gives Proj\RTF.
    ''' </summary>
    Public Function RTFPathV3(ByVal ProjectPath As String) As String
        Return System.IO.Path.Combine(ProjectPath, "RTF")
    End Function
End Class
