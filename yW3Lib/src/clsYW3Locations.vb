''' <summary>
''' Loads a project's locations from a list file and holds them in the generic base collection. Each
''' name listed under Locations_1 to Locations_N is imported by a new clsYW3Location, given its list
''' position as SortOrder and added through AddLocation. A blank name or failed import stops the
''' load with error 23000, which is raised to the caller.
''' </summary>
Public Class clsYW3Locations
    Inherits clsGenericYW3Base(Of clsYW3Location)

    Public Function LocationByID(ByVal ID As Integer) As clsYW3Location
        Return Me(ID)
    End Function

    Public Function LocationByIndex(ByVal Index As Integer) As clsYW3Location
        Return Me.ByIndex(Index)
    End Function

    ''' <summary>
    ''' Sets AddedToProject only when the base Added call succeeds, and returns that result.
    ''' </summary>
    Public Function AddLocation(ByRef Location As clsYW3Location) As Boolean
        If Me.Added(Location) Then
            Location.AddedToProject = True
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo Err_Handler

        Dim cData As Lorbeto.clsSettings
        Dim V As Integer
        Dim cLocation As clsYW3Location
        Dim sCleanFilename As String
        Dim sPathandFile As String
        Dim sFilename As String

        sCleanFilename = SJVars.clsShared.cFile.FileOnly(IniFilename)
        sPathandFile = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), sCleanFilename)
        cData = New Lorbeto.clsSettings(SJVars.clsShared.cLog)
        cData.LoadSettings(sPathandFile)

        ' With a zero count nothing is read, the collection is left as it was and the result is
        ' True.
        For V = 1 To cData.SetCount("Locations")
            cLocation = New clsYW3Location
            sFilename = cData.sGet("Locations_" & V.ToString, "")

            If sFilename = "" Then
                Err.Raise(23000, , "Error loading Location file - blank filename. Project load cancelled")

            ElseIf cLocation.ImportYW3(ProjectPath, sFilename) = False Then
                Err.Raise(23000, , "Error loading Location " & sFilename & ". Project load cancelled")

            End If

            ' The key number becomes the sort order, e.g. Locations_4 gives SortOrder 4.
            cLocation.SortOrder = V

            Me.AddLocation(cLocation)
        Next

        ImportYW3 = True
        Exit Function

' Sets False and re-raises the same error, so failures reach the caller as errors.
Err_Handler:
        ImportYW3 = False

        Err.Raise(Err.Number, , Err.Description)
        Resume
    End Function
End Class
