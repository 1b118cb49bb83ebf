''' <summary>
''' Loads a project's characters from a list file whose keys each name one character file, and keeps
''' them in the generic base collection. ImportYW3 empties the collection, then for each listed name
''' builds a clsYW3Character, lets it read its own file, numbers it by its list position and adds it
''' through AddChar, which marks it as part of the project. Any failure is raised as an error rather
''' than returned as False.
''' </summary>
Public Class clsYW3Characters
    Inherits clsGenericYW3Base(Of clsYW3Character)

    Public Event Saved(ByVal ID As Integer)

    Public Function CharByID(ByVal ID As Integer) As clsYW3Character
        Return Me(ID)
    End Function

    Public Function CharByIndex(ByVal Index As Integer) As clsYW3Character
        Return Me.ByIndex(Index)
    End Function

    ''' <summary>
    ''' AddedToProject is set only when the base Added call reports success, and that same result is
    ''' returned.
    ''' </summary>
    Public Function AddChar(ByRef Character As clsYW3Character) As Boolean
        If Me.Added(Character) Then
            Character.AddedToProject = True
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo Err_Handler

        Dim cData As Lorbeto.clsSettings
        Dim [cChar] As clsYW3Character
        Dim V As Integer
        Dim sLine As String
        Dim sCleanFilename As String
        Dim sPathandFile As String

        Me.Clear()

        ' FileOnly drops any folder from the given name, so the list file is always read from the
        ' Data folder under ProjectPath.
        sCleanFilename = SJVars.clsShared.cFile.FileOnly(IniFilename)
        sPathandFile = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), sCleanFilename)

        cData = New Lorbeto.clsSettings(SJVars.clsShared.cLog)
        cData.LoadSettings(sPathandFile)

        ' Keys run from Characters_1 to Characters_N, where N is the count for the Characters set;
        ' with a count of zero the loop is skipped and the result is an empty collection and True.
        For V = 1 To cData.SetCount("Characters")
            [cChar] = New clsYW3Character
            sLine = cData.sGet("Characters_" & V.ToString, "")

            If sLine = "" Then
                Err.Raise(23000, , "Error loading character " & V.ToString & " - filename is blank! Project load cancelled")

            ElseIf Not [cChar].ImportYW3(ProjectPath, sLine) Then
                Err.Raise(23000, , "Error loading character " & sLine & ". Project load cancelled")
            End If

            ' The 1-based key number becomes the sort order, so the file named by Characters_3
            ' gets SortOrder 3.
            [cChar].SortOrder = V
            Me.AddChar([cChar])
        Next

        ImportYW3 = True
        Exit Function

' Sets False, then raises the same error number and text, so the caller gets the error and never
' sees the False result.
Err_Handler:
        ImportYW3 = False

        Err.Raise(Err.Number, , Err.Description)
        Resume
    End Function

End Class
