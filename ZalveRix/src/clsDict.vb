' Holds one word list in memory and keeps it in step with its file on disk. LoadDict must run
' first. It records the path and reads each line into a Collection keyed by the word. It sets
' Available only when at least one word was loaded. WordExists then answers by key lookup.
' AddNewWord puts a word that is not already there into both the Collection and the end of the
' recorded file, and does nothing while no path has been recorded.
Imports System.IO
Imports SJVars

Public Class clsDict

    ' Handles the dictionary file

#Region "Declarations"

    ''' <summary>
    ''' Each word is stored as its own key. A Collection compares string keys without regard to
    ''' case, so "Cat" and "cat" count as one word.
    ''' </summary>
    Private colDict As New Collection
    Private LastWord As Long
    Public Available As Boolean
    Private DictFilename As String = ""

#End Region

#Region "Properties"

    Public ReadOnly Property Filename() As String
        Get
            Return DictFilename
        End Get
    End Property

#End Region

#Region "Sub AddNewWord"

    Public Sub AddNewWord(ByVal Word As String)

        If DictFilename <> "" AndAlso Not WordExists(Word) Then
            colDict.Add(Word, Word)
            clsShared.cFile.AppendToTextFile(DictFilename, Word & vbCrLf, False)
        End If

    End Sub

#End Region

#Region "Function LoadDict"

    Public Function LoadDict(ByVal Filename As String) As Boolean

        Dim DictFile As StreamReader
        Dim Line As String = ""

        ' The path is kept even when the checks below fail, so AddNewWord can still create or
        ' extend this file later.
        DictFilename = Filename

        If clsShared.cFile.FileExists(Filename) = False Then
            clsShared.cLog.AddAction("Could not find " & Filename, "", "")
            Available = False
            Exit Function
        End If

        If FileLen(Filename) = 0 Then
            clsShared.cLog.AddAction(Filename & " is empty", "", "")
            Available = False
            Exit Function
        End If

        DictFile = clsShared.cFile.OpenAutoFile(Filename)

        If DictFile IsNot Nothing Then
            While DictFile.EndOfStream = False
                Line = DictFile.ReadLine
                ' Adding a key that is already present would raise an error, so repeated lines in
                ' the file are skipped here.
                If Not colDict.Contains(Line) Then
                    colDict.Add(Line, Line)
                End If
            End While
            DictFile.Close()

            ' On a successful load, LastWord holds the count of distinct words, not the number of
            ' lines read.
            LastWord = colDict.Count
            If LastWord > 0 Then
                clsShared.cLog.AddAction("Loaded dictionary '" & Filename & "' with " & CStr(LastWord) & " words.", "", "")
                Available = True
                LoadDict = True
            End If
        End If

    End Function

#End Region

#Region "Function WordExists"

    Public Function WordExists(ByVal Word As String) As Boolean

        Return colDict.Contains(Word)

    End Function

#End Region

End Class
