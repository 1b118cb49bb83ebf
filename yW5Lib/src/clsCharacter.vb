' Represents one story character and turns it to and from an XML fragment wrapped in a CHARACTER
' element. The base class handles the shared fields through BaseDataAsXML, BaseCreateFromXML and
' BaseClear, and this class adds the bio, goals, full name and major flag. The scene and word
' counts and AddedToProject are kept in memory only and never written to the XML. CreateFromXML
' clears the object first, so the object can be reused to load another fragment.
Imports System.Text
Imports TalbeFen
Imports SJVars

Public Class clsCharacter
    Inherits clsBase

    Public Const ObjectName As String = "Character"

    Private mvarFullName As String
    Private mvarMajor As Boolean
    Private mvarBio As String
    Private mvarGoals As String
    Private mvarVPSceneCount As Integer
    Private mvarSceneCount As Integer
    Private mvarWordCount As Integer

    Public AddedToProject As Boolean
    Private mvarVPSceneCountUnused As Integer

    ''' <summary>
    ''' The text fields start as empty strings rather than Nothing because DataAsXML reads their
    ''' Length.
    ''' </summary>
    Public Sub New()
        mvarFullName = ""
        mvarBio = ""
        mvarGoals = ""
    End Sub

    Public Property Major() As Boolean
        Get
            Major = mvarMajor
        End Get
        Set(ByVal value As Boolean)
            mvarMajor = value
        End Set
    End Property

    Public Property SceneCount() As Integer
        Get
            SceneCount = mvarSceneCount
        End Get
        Set(ByVal value As Integer)
            mvarSceneCount = value
        End Set
    End Property

    Public Property VPSceneCount() As Integer
        Get
            VPSceneCount = mvarVPSceneCount
        End Get
        Set(ByVal value As Integer)
            mvarVPSceneCount = value
        End Set
    End Property

    Public Property VPSceneCountUnused() As Integer
        Get
            VPSceneCountUnused = mvarVPSceneCountUnused
        End Get
        Set(ByVal value As Integer)
            mvarVPSceneCountUnused = value
        End Set
    End Property

    Public Property WordCount() As Integer
        Get
            WordCount = mvarWordCount
        End Get
        Set(ByVal value As Integer)
            mvarWordCount = value
        End Set
    End Property


    Public Property Bio() As String
        Get
            Bio = mvarBio
        End Get
        Set(ByVal value As String)
            mvarBio = value
        End Set
    End Property

    Public Property Goals() As String
        Get
            Goals = mvarGoals
        End Get
        Set(ByVal value As String)
            mvarGoals = value
        End Set
    End Property

    Public Property FullName() As String
        Get
            FullName = mvarFullName
        End Get
        Set(ByVal value As String)
            mvarFullName = value
        End Set
    End Property

    ''' <summary>
    ''' Clear resets only the fields that are written to XML. The scene counts, word count and
    ''' AddedToProject keep their values.
    ''' </summary>
    Public Sub Clear()
        BaseClear()
        mvarBio = ""
        mvarGoals = ""
        mvarMajor = False
        mvarFullName = ""
    End Sub

    ''' <summary>
    ''' Empty text fields are left out, and Major is written only when True. A missing element
    ''' therefore reads back as empty or False, which are the same values Clear sets. The result has
    ''' no trailing line break, so callers add one with AppendLine.
    ''' </summary>
    Public Overloads Function DataAsXML() As String
        On Error GoTo ErrHandler
        Dim sTmp As String
        Dim sbTemp As New StringBuilder
        sbTemp.Append("	<CHARACTER>" & vbCrLf)
        sbTemp.Append(BaseDataAsXML)
        If mvarBio.Length > 0 Then
            sTmp = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarBio, "<Bio>", "</Bio>")
            sbTemp.AppendLine(sTmp)
        End If
        If mvarGoals.Length > 0 Then
            sTmp = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarGoals, "<Goals>", "</Goals>")
            sbTemp.AppendLine(sTmp)
        End If
        If mvarFullName.Length > 0 Then
            sTmp = vbTab & vbTab & clsShared.cHtml.EncloseCData(mvarFullName, "<FullName>", "</FullName>")
            sbTemp.AppendLine(sTmp)
        End If
        If mvarMajor Then
            sTmp = vbTab & vbTab & clsShared.cHtml.EncloseBool(mvarMajor, "<Major>", "</Major>")
            sbTemp.AppendLine(sTmp)
        End If

        sbTemp.Append(vbTab & "</CHARACTER>")

        DataAsXML = sbTemp.ToString

        Exit Function

' Any error is logged, and Resume Next continues with the next statement. The method still builds
' and returns as much of the element as it can.
ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    ''' <summary>
    ''' The method returns False if the base fields cannot be parsed or if anything throws. In that
    ''' case the object may be left cleared or partly filled.
    ''' </summary>
    Public Overloads Function CreateFromXML(ByVal XMLData As String) As Boolean
        CreateFromXML = False
        Try

            ' Clearing first means fields that are absent from XMLData end up empty and do not
            ' keep values from an earlier load.
            Clear()
            If BaseCreateFromXML(XMLData) = False Then Exit Function

            mvarMajor = clsShared.cHtml.ExtractBool(XMLData, "<Major>", "</Major>")
            mvarFullName = clsShared.cHtml.ExtractCData(XMLData, "<FullName>", "</FullName>")
            mvarBio = clsShared.cHtml.ExtractCData(XMLData, "<Bio>", "</Bio>")
            mvarGoals = clsShared.cHtml.ExtractCData(XMLData, "<Goals>", "</Goals>")

            ' Change AlternateNames to AKA
            If mvarAKA.Trim = "" Then
                AKA = clsShared.cHtml.ExtractCData(XMLData, "<AlternateNames>", "</AlternateNames>")
            End If

            CreateFromXML = True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

End Class
