' Holds the fields common to derived record classes (ID, title, tags, aliases, image file,
' description, notes, unused flag and sort order) and turns them to and from a tab-indented XML
' fragment. BaseClear resets every field, and BaseCreateFromXML calls it first before reading each
' field back from the tags that BaseDataAsXML writes. The alias string and its split array are
' kept in step by the AKA setter and by the XML reader. Save and TriggerSaveEvent only raise Saved
' with the current ID for listeners.
Imports SJVars.clsShared

Public MustInherit Class clsBase
    Implements clsBaseIface

    ''' <summary>
    ''' Handlers receive the ID value at the moment of raising, not the object itself.
    ''' </summary>
    Public Event Saved(ByVal ID As Integer)

    ''' <summary>
    ''' Friend fields can be set directly by other code in the assembly, which skips the property
    ''' setters.
    ''' </summary>
    Friend mvarTags As String = ""
    Friend mvarUnused As Boolean
    Friend mvarID As Integer
    Friend mvarTITLE As String = ""
    Friend mvarSortOrder As Integer

    Friend mvarImageFile As String = ""
    Friend mvarDesc As String = ""
    Friend mvarNotes As String = ""

    ''' <summary>
    ''' Semicolon-separated aliases; writing mvarAKA directly instead of through AKA leaves
    ''' mvarAKAArray describing the old list.
    ''' </summary>
    Friend mvarAKA As String = ""
    Friend mvarAKAArray() As String

    Public Sub BaseClear() Implements clsBaseIface.BaseClear
        mvarTags = ""
        ' Assigning Nothing to the value-type fields gives their defaults, so ID and SortOrder
        ' become 0 and Unused False; mvarAKAArray goes back to Nothing.
        mvarUnused = Nothing
        mvarID = Nothing
        mvarTITLE = ""
        mvarSortOrder = Nothing
        mvarImageFile = ""
        mvarDesc = ""
        mvarNotes = ""
        mvarAKA = ""
        mvarAKAArray = Nothing
    End Sub

    Public Property ID As Integer Implements clsBaseIface.ID
        Get
            Return mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Title As String Implements clsBaseIface.Title
        Get
            Return mvarTITLE
        End Get
        Set(ByVal value As String)
            mvarTITLE = value
        End Set
    End Property

    Public Property Unused As Boolean Implements clsBaseIface.Unused
        Get
            Return mvarUnused
        End Get
        Set(ByVal value As Boolean)
            mvarUnused = value
        End Set
    End Property

    Public ReadOnly Property SplitTags As String() Implements clsBaseIface.SplitTags
        Get
            ' Without a semicolon the whole tag string comes back as one element; with one, pieces
            ' keep surrounding spaces, so "a; b" gives "a" and " b".
            If mvarTags.Contains(";") Then
                Return Split(mvarTags, ";")
            Else
                Return {mvarTags}
            End If
        End Get
    End Property

    Public Property Tags As String Implements clsBaseIface.Tags
        Get
            Return mvarTags
        End Get
        Set(ByVal value As String)
            mvarTags = value
        End Set
    End Property

    Public Property SortOrder As Integer Implements clsBaseIface.SortOrder
        Get
            Return mvarSortOrder
        End Get
        Set(ByVal value As Integer)
            mvarSortOrder = value
        End Set
    End Property

    Public Property AKA() As String Implements clsBaseIface.AKA
        Get
            Return mvarAKA
        End Get
        Set(ByVal value As String)
            mvarAKA = value
            ' Re-split on every set so AKAArray matches the string; "x;y" gives two elements, "x"
            ' and "y".
            mvarAKAArray = Split(mvarAKA, ";")
        End Set
    End Property

    Public ReadOnly Property AKAArray() As String() Implements clsBaseIface.AKAArray
        Get
            ' Never returns Nothing: until AKA is set or XML is read, callers get a one-element
            ' array holding an empty string.
            If mvarAKAArray Is Nothing Then
                Return New String() {""}
            Else
                Return mvarAKAArray
            End If
        End Get
    End Property

    Public Property ImageFile() As String Implements clsBaseIface.ImageFile
        Get
            Return mvarImageFile
        End Get
        Set(ByVal value As String)
            mvarImageFile = value
        End Set
    End Property

    Public Property DescText() As String Implements clsBaseIface.DescText
        Get
            Return mvarDesc
        End Get
        Set(ByVal value As String)
            mvarDesc = value
        End Set
    End Property

    Public Property Notes() As String Implements clsBaseIface.Notes
        Get
            Return mvarNotes
        End Get
        Set(ByVal value As String)
            mvarNotes = value
        End Set
    End Property

    Public Function HasNote() As Boolean Implements clsBaseIface.HasNote
        ' Notes made only of spaces count as no note.
        If Trim(mvarNotes) = "" Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function PassesTagFilter(ByVal TagFilter As String) As Boolean Implements clsBaseIface.PassesTagFilter
        ' A blank or whitespace-only filter lets every object through.
        If TagFilter.Trim = "" Then
            Return True
        Else
            ' Case-insensitive substring search over the whole tag string, not per tag: filter
            ' "art" matches tags "Party;Home", and the untrimmed filter is searched, so " art"
            ' needs that leading space in the tags.
            If InStr(mvarTags, TagFilter, CompareMethod.Text) <> 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Function BaseDataAsXML() As String Implements clsBaseIface.BaseDataAsXML
        Dim strLine As String = ""
        Dim sb As New System.Text.StringBuilder
        BaseDataAsXML = ""

        ' Each element sits in its own Try so a failure is logged and the remaining elements are
        ' still written; every line is indented by two tabs and is a child element only, with no
        ' enclosing root.
        Try
            strLine = vbTab & vbTab & "<ID>" & mvarID & "</ID>"
            sb.AppendLine(strLine)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' The version element always carries the constant 5.
            strLine = vbTab & vbTab & cHtml.EncloseInt(5, "<Ver>", "</Ver>")
            sb.AppendLine(strLine)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            strLine = vbTab & vbTab & cHtml.EncloseCData(mvarTITLE, "<Title>", "</Title>")
            sb.AppendLine(strLine)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' Only Desc is guarded against Nothing; Desc, Tags, ImageFile and Notes are left out
            ' when blank after trimming, while ID, Ver, Title, Unused and SortOrder are always
            ' emitted.
            If mvarDesc Is Nothing Then mvarDesc = ""
            If mvarDesc.Trim <> "" Then
                strLine = vbTab & vbTab & cHtml.EncloseCData(mvarDesc, "<Desc>", "</Desc>")
                sb.AppendLine(strLine)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            If mvarTags.Trim <> "" Then
                strLine = vbTab & vbTab & cHtml.EncloseCData(mvarTags, "<Tags>", "</Tags>")
                sb.AppendLine(strLine)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            If mvarImageFile.Trim <> "" Then
                strLine = vbTab & vbTab & cHtml.EncloseCData(mvarImageFile, "<ImageFile>", "</ImageFile>")
                sb.AppendLine(strLine)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            If mvarNotes.Trim <> "" Then
                strLine = vbTab & vbTab & cHtml.EncloseCData(mvarNotes, "<Notes>", "</Notes>")
                sb.AppendLine(strLine)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            strLine = vbTab & vbTab & cHtml.EncloseBool(mvarUnused, "<Unused>", "</Unused>")
            sb.AppendLine(strLine)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            strLine = vbTab & vbTab & cHtml.EncloseInt(mvarSortOrder, "<SortOrder>", "</SortOrder>")
            sb.AppendLine(strLine)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' Unlike the fields above, AKA is not trimmed first, so an alias string of spaces is
            ' still written.
            If mvarAKA <> "" Then
                strLine = vbTab & vbTab & cHtml.EncloseCData(mvarAKA, "<AKA>", "</AKA>")
                sb.AppendLine(strLine)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return sb.ToString

    End Function

    Public Function BaseCreateFromXML(ByVal XMLData As String) As Boolean Implements clsBaseIface.BaseCreateFromXML
        BaseCreateFromXML = False

        ' Clearing first means that if an extraction throws partway, fields already read keep
        ' their new values, the rest stay at cleared defaults, and the method returns False.
        Call BaseClear()

        Try
            Dim Ver As Integer = cHtml.ExtractInt(XMLData, "<Ver>", "</Ver>")
            mvarUnused = cHtml.ExtractBool(XMLData, "<Unused>", "</Unused>")
            mvarID = cHtml.ExtractInt(XMLData, "<ID>", "</ID>")
            mvarTITLE = cHtml.ExtractCData(XMLData, "<Title>", "</Title>")
            mvarDesc = cHtml.ExtractCData(XMLData, "<Desc>", "</Desc>")
            mvarTags = cHtml.ExtractCData(XMLData, "<Tags>", "</Tags>")
            mvarAKA = cHtml.ExtractCData(XMLData, "<AKA>", "</AKA>")
            ' A Split failure is swallowed so the remaining fields still load.
            Try
                mvarAKAArray = Split(mvarAKA, ";")
            Catch ex As Exception
            End Try
            ' Stores what cFile.FileOnly returns for the extracted text, not the raw element
            ' content.
            mvarImageFile = cFile.FileOnly(cHtml.ExtractCData(XMLData, "<ImageFile>", "</ImageFile>"))
            mvarNotes = cHtml.ExtractCData(XMLData, "<Notes>", "</Notes>")
            mvarSortOrder = cHtml.ExtractInt(XMLData, "<SortOrder>", "</SortOrder>")

            ' Reached only when every extraction above completed without throwing.
            BaseCreateFromXML = True

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Sub TriggerSaveEvent() Implements clsBaseIface.TriggerSaveEvent
        RaiseEvent Saved(mvarID)
    End Sub

    ''' <summary>
    ''' Same as TriggerSaveEvent: only raises Saved; nothing is written to storage by this class.
    ''' </summary>
    Public Sub Save() Implements clsBaseIface.Save
        RaiseEvent Saved(mvarID)
    End Sub
End Class
