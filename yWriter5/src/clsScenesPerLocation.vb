Imports System.Reflection

Namespace yWriter5
Friend Class clsScenesPerLocation


    ''' <summary>
    ''' Only used scenes in used chapters are counted.
    ''' </summary>
    Public Sub UpdateScenesPerLocation(ByVal cProject As yW5Lib.clsProject)

        'This sub performs the task of counting how many scenes are set to each location.

        On Error GoTo ErrHandler

        SJVars.clsShared.cSubs.BusyMouse()

        Dim cLocation As yW5Lib.clsLocation
        Dim cScene As yW5Lib.clsScene

        Dim i As Integer
        Dim LocationID As Integer

        'ensure we zero all scene counts
        For Each cLocation In cProject.Locations
            ' Counts must be zeroed first because the loop below only increments them.
            cLocation.SceneCount = 0
        Next

        'update scenes per location...only count scenes which aren't unused and
        'belong to chapters which aren't unused.
        For Each cScene In cProject.Scenes
            If Not cScene.Unused Then
                If cProject.ChapterByID(cScene.BelongsToChID).Unused = False Then
                    For i = 1 To cScene.LocationCount
                        LocationID = cScene.LocationIDByIndex(i)
                        cLocation = cProject.LocationByID(LocationID)
                        ' Each location entry adds one, so a scene listing a location twice counts
                        ' twice there.
                        cLocation.SceneCount = cLocation.SceneCount + 1
                    Next
                End If
            End If
        Next

        Exit Sub

ErrHandler:

        SJVars.clsShared.cLog.AddAction(Err, MethodBase.GetCurrentMethod)
        ' A failed lookup is logged and counting carries on with the next statement.
        Resume Next


    End Sub

End Class
End Namespace
