' Keeps the project's locations in the generic base collection and rebuilds it from the LOCATIONS
' block of the XML. It creates a clsYW4Location for each fragment and adds it through AddLocation,
' which marks the objects it accepts.
Imports SJVars

Public Class clsYW4Locations
    Inherits yW4Lib.clsGenericYW4Base(Of clsYW4Location)

    Public Function LocationByID(ByVal ID As Integer) As clsYW4Location
        LocationByID = Me.ByID(ID)
    End Function

    Public Function LocationByIndex(ByVal Index As Integer) As clsYW4Location
        LocationByIndex = Me.ByIndex(Index)
    End Function

    Public Function AddLocation(ByRef Location As clsYW4Location) As Boolean
        If Added(Location) Then
            AddLocation = True
            Location.AddedToProject = True
        Else
            AddLocation = False
        End If
    End Function

    Public Function ImportYW4(ByVal XMLData As String) As Boolean
        On Error GoTo trap
        Dim strLocations() As String
        Dim i As Integer
        Dim objLocation As clsYW4Location
        ImportYW4 = True
        Clear()
        ReDim strLocations(1)

        clsShared.cHtml.ExtractXMLArray(XMLData, "<LOCATIONS>", "</LOCATIONS>", "</LOCATION>", strLocations)
        For i = 0 To UBound(strLocations)
            ' The test ignores case, so "<LOCATION>" fragments match as well.
            If InStr(1, strLocations(i), "<Location>", vbTextCompare) > 0 Then
                objLocation = New clsYW4Location
                objLocation.ImportYW4(strLocations(i))
                ' Locations never read a sort order, so each one takes its array index plus one.
                If objLocation.SortOrder = 0 Then
                    objLocation.SortOrder = i + 1
                End If
                ' A rejected location stops the import with False; locations added earlier remain
                ' in the collection.
                If Not AddLocation(objLocation) Then
                    clsShared.cLog.AddAction("Unable to add location " & objLocation.Title & " to project.", "", "")
                    Return False
                End If
            End If
        Next
        strLocations = Nothing
        ' XMLData is passed ByVal, so this clears only the local copy.
        XMLData = ""
        Exit Function
trap:
        ImportYW4 = False
    End Function

End Class
