' A book record and the project's books: the <PROJECTBOOKS> section of <PROJECTBOOK> records.
Option Explicit On
Imports System.Text
Imports SJVars

Public Class clsBook
    Inherits clsBase

    ''' <summary>
    ''' Set to True by clsBooks.AddBook once the collection accepts the book.
    ''' </summary>
    Public AddedToProject As Boolean
    Public Const ObjectName As String = "Book"

    Public Sub Clear()
        BaseClear()
    End Sub

    Public Function DataAsXML() As String
        Return vbTab & "<PROJECTBOOK>" & vbNewLine & BaseDataAsXML() & vbTab & "</PROJECTBOOK>"
    End Function

    ''' <summary>
    ''' Clear runs first so that a record missing some fields does not keep values from an earlier
    ''' load. The result is whatever the base parser returns.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Clear()
        Return BaseCreateFromXML(XMLData)
    End Function

End Class '/clsBook

Public Class clsBooks
    Inherits clsGenericBase(Of clsBook)

    Public Function BookByID(ByVal ID As Integer) As clsBook
        Return ByID(ID)
    End Function

    Public Function BookByIndex(ByVal Index As Integer) As clsBook
        Return ByIndex(Index)
    End Function

    ''' <summary>
    ''' AddedToProject is flagged only when Added succeeds, so a rejected book stays unflagged, and
    ''' the collection's result is passed straight back.
    ''' </summary>
    Public Function AddBook(ByRef Book As clsBook) As Boolean
        Dim Retval As Boolean = Added(Book)
        If Retval Then Book.AddedToProject = True
        Return Retval
    End Function

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        ' Arr is handed to ExtractXMLArray, which fills it; the loop then walks as many chunks as
        ' UBound reports.
        Dim Arr(1) As String
        Dim cB As clsBook
        Clear()
        Try
            clsShared.cHtml.ExtractXMLArray(XMLData, "<PROJECTBOOKS>", "</PROJECTBOOKS>", "</PROJECTBOOK>", Arr)
            For idx As Integer = 0 To UBound(Arr)
                ' Chunks are cut at each closing tag, so a piece with no opening PROJECTBOOK, such
                ' as trailing text after the last record, is skipped.
                If InStr(1, Arr(idx), "<PROJECTBOOK>", CompareMethod.Text) > 0 Then
                    cB = New clsBook
                    cB.CreateFromXML(Arr(idx))
                    ' A record with no saved sort order takes its 1-based position among the
                    ' chunks, so the third chunk (idx 2) gets 3.
                    If cB.SortOrder = 0 Then cB.SortOrder = idx + 1
                    ' One rejected book stops the load with False, and books added before it stay
                    ' in the collection.
                    If AddBook(cB) = False Then
                        clsShared.cLog.AddAction("Unable to add Book " & cB.Title & " to project.", "", "")
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Books are written in collection order. An exception is logged and gives False, and whatever
    ''' was already appended stays in SBP.
    ''' </summary>
    Public Function WriteXML(ByRef SBP As StringBuilder) As Boolean
        Try
            SBP.AppendLine(vbTab & "<PROJECTBOOKS>")
            For Each cB As clsBook In Me
                SBP.AppendLine(cB.DataAsXML)
            Next
            SBP.AppendLine(vbTab & "</PROJECTBOOKS>")
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Return False
        End Try
    End Function

End Class '/clsBooks
