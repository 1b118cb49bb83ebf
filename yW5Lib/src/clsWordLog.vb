' Keeps a daily word-count history. clsWordLog holds one day's two counts; the UpdateCount
' arguments name them as counts excluding and including unused text. clsWordLogs keys entries by
' their date written as yyyy-MM-dd, so there is at most one entry per day. UpdateCount replaces
' today's entry and puts it last, and LatestDiff relies on that order when it compares the last
' two entries. The history goes to and from XML as a <WCLog> block of <WC> elements.
Option Explicit On
Imports System.Text
Imports SJVars.clsShared
Imports TalbeFen

Public Class clsWordLog
    Private mvarDate As Date
    Private mvarWordCount As Integer
    Private mvarTotalWordCount As Integer

    Public Property LogDate() As Date
        Get
            Return mvarDate
        End Get
        Set(ByVal value As Date)
            mvarDate = value
        End Set
    End Property

    Public Property WordCount() As Integer

        Get
            Return mvarWordCount
        End Get
        Set(ByVal value As Integer)
            mvarWordCount = value
        End Set
    End Property

    Public Property TotalWordCount() As Integer
        Get
            Return mvarTotalWordCount
        End Get
        Set(ByVal value As Integer)
            mvarTotalWordCount = value
        End Set
    End Property

    ''' <summary>
    ''' The closing tag has no trailing line break because clsWordLogs.WriteXML uses AppendLine. The
    ''' handler resumes at the next statement, so one failing field is skipped and the rest are
    ''' still written.
    ''' </summary>
    Public Function DataAsXML() As String
        On Error GoTo Handler
        Dim SBP As New StringBuilder
        Dim sData As String

        SBP.AppendLine(vbTab & "<WC>")

        sData = vbTab & vbTab & cHtml.EncloseDate(mvarDate, "<Date>", "</Date>")
        SBP.AppendLine(sData)

        sData = vbTab & vbTab & cHtml.EncloseInt(mvarWordCount, "<Count>", "</Count>")
        SBP.AppendLine(sData)

        sData = vbTab & vbTab & cHtml.EncloseInt(mvarTotalWordCount, "<TotalCount>", "</TotalCount>")
        SBP.AppendLine(sData)

        SBP.Append(vbTab & "</WC>")
        DataAsXML = SBP.ToString
        Exit Function
Handler:
        cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    Public Sub CreateFromXML(ByVal XMLData As String)
        On Error GoTo Handler
        Clear()

        mvarDate = cHtml.ExtractDate(XMLData, "<Date>", "</Date>")
        ' Dropping the time of day lets this date match the collection key and the Now.Date
        ' comparisons in LatestDiff.
        mvarDate = mvarDate.Date
        mvarWordCount = cHtml.ExtractInt(XMLData, "<Count>", "</Count>")
        mvarTotalWordCount = cHtml.ExtractInt(XMLData, "<TotalCount>", "</TotalCount>")

        Exit Sub
Handler:
        cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike a parsed entry, the date keeps the current time of day here.
    ''' </summary>
    Public Sub Clear()
        mvarDate = Now()
        mvarWordCount = 0
        mvarTotalWordCount = 0
    End Sub
End Class

''' <summary>
'''Collection of wordcount entries, one per date
''' </summary>
''' <remarks></remarks>
Public Class clsWordLogs
    Implements IEnumerable

    Private mvarCol As Collection

    Public Sub New()
        mvarCol = New Collection
    End Sub

    Public Sub Clear()
        Dim objWordLog As clsWordLog

        ' Entries are reset before removal, so any caller still holding one sees zeros.
        For Each objWordLog In mvarCol
            objWordLog.Clear()
        Next

        mvarCol.Clear()
    End Sub

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        On Error GoTo Handler
        CreateFromXML = True

        Dim XMLAry() As String
        Dim objWordLog As clsWordLog

        Clear()

        'Empty WordLogs okay
        If InStr(XMLData, "<WCLog>", CompareMethod.Text) = 0 Then Exit Function

        ReDim XMLAry(1)
        cHtml.ExtractXMLArray(XMLData, "<WCLog>", "</WCLog>", "</WC>", XMLAry)


        'Iterate through items
        For n = 0 To UBound(XMLAry)
            'only process if any <WC> items found
            If InStr(1, XMLAry(n), "<WC>", CompareMethod.Text) > 0 Then
                objWordLog = New clsWordLog
                objWordLog.CreateFromXML(XMLAry(n))
                ' A second <WC> with the same date repeats the key. Add then throws, the handler
                ' logs the error and returns False without resuming, and no later entries are
                ' loaded.
                mvarCol.Add(objWordLog, Format(objWordLog.LogDate, "yyyy-MM-dd"))
            End If

        Next n
        XMLAry = Nothing
        Exit Function
Handler:
        cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        CreateFromXML = False
    End Function

    Public Function WriteXML(ByRef SBP As System.Text.StringBuilder) As Boolean
        On Error GoTo Handler
        WriteXML = True

        SBP.AppendLine(vbTab & "<WCLog>")

        'Iterate through wordcounts
        Dim objWordLog As clsWordLog

        For Each objWordLog In mvarCol
            SBP.AppendLine(objWordLog.DataAsXML)
        Next

        SBP.AppendLine(vbTab & "</WCLog>")
        Exit Function
Handler:
        WriteXML = False
        cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Removing today's key and adding it again moves today's entry to the end of the collection,
    ''' even when it already existed.
    ''' </summary>
    Public Sub UpdateCount(ByVal WordCountExclUnused As Integer, ByVal WordCountWithUnused As Integer)
        Dim sKey As String
        Dim objWordLog As clsWordLog

        sKey = Format(Now.Date, "yyyy-MM-dd")
        objWordLog = New clsWordLog

        If mvarCol.Contains(sKey) Then mvarCol.Remove(sKey)
        objWordLog.LogDate = Now.Date
        objWordLog.WordCount = WordCountExclUnused
        objWordLog.TotalWordCount = WordCountWithUnused
        mvarCol.Add(objWordLog, sKey)
    End Sub

    Public ReadOnly Property Col() As Collection
        Get
            Return mvarCol
        End Get
    End Property

    ''' <summary>
    ''' The time of day is ignored, and a day with no entry gives 0.
    ''' </summary>
    Public Function CountonDate(ByVal LogDate As Date, ByVal WithUnused As Boolean) As Integer
        Dim objWT As clsWordLog
        Dim sKey As String

        sKey = Format(LogDate.Date, "yyyy-MM-dd")
        If mvarCol.Contains(sKey) Then
            objWT = mvarCol.Item(sKey)
            If WithUnused Then
                CountonDate = objWT.TotalWordCount
            Else
                CountonDate = objWT.WordCount
            End If
        Else
            CountonDate = 0
        End If
    End Function

    ''' <summary>
    ''' Collection indexes start at 1, and the last two entries are compared in insertion order. For
    ''' example, if yesterday's WordCount was 1200 and today's is 1500, the result is 300. The
    ''' result is 0 when the last entry is not from today. With a single entry, its whole count is
    ''' returned if it is from today.
    ''' </summary>
    Public Function LatestDiff(ByVal WithUnused As Boolean) As Integer
        On Error GoTo Handler
        Dim objWT1 As clsWordLog, objWT2 As clsWordLog

        If mvarCol.Count = 0 Then
            LatestDiff = 0
            Exit Function
        End If

        If mvarCol.Count = 1 Then
            objWT1 = mvarCol.Item(1)
            If WithUnused Then
                LatestDiff = objWT1.TotalWordCount
            Else
                LatestDiff = objWT1.WordCount
            End If

            If objWT1.LogDate < Now.Date Then LatestDiff = 0
            Exit Function
        End If

        objWT1 = mvarCol.Item(mvarCol.Count)
        objWT2 = mvarCol.Item(mvarCol.Count - 1)
        If WithUnused Then
            LatestDiff = objWT1.TotalWordCount - objWT2.TotalWordCount
        Else
            LatestDiff = objWT1.WordCount - objWT2.WordCount
        End If

        If objWT1.LogDate < Now.Date Then LatestDiff = 0
        Exit Function
Handler:
        cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function


    ''' <summary>
    ''' Entries are enumerated in the order they were added.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        'Allows what IEnumerator class object is actually used, hides Ienumerator
        GetEnumerator = mvarCol.GetEnumerator
    End Function

End Class
