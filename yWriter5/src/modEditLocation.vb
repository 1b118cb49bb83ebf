Imports SJVars.clsShared
Imports yW5Lib.modShared

Namespace yWriter5
Public Module modEditLocation

    'Display form based on the information in cLocation and allow the user
    'to edit the information, on return cLocation will probably contain
    'changes

    Public Function EditLocation(ByRef cProject As yW5Lib.clsProject, ByVal LocationID As Integer, Optional ByVal WhichTab As Integer = 0) As Boolean

        Dim frm As frmEditLocation

        Try

            ' The lock is checked even when collaboration is off. A locked location returns False
            ' without showing the form.
            If cCollab.LocationLocked(LocationID) Then
                MsgBox("Another user is editing that location")
                Exit Function
            Else
                cCollab.CreateLocationLock(LocationID)
            End If

            frm = New frmEditLocation
            frm.Edit(cProject, LocationID, WhichTab)

            ' Saved is False when the user cancels, and callers treat that as discarding the edit.
            EditLocation = frm.Saved

            cCollab.RemoveLocationLock(LocationID)
            cProject.QuickSaveYW5(False)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Function AddEditLocations(ByRef cProject As yW5Lib.clsProject, ByVal ShowChooser As Boolean) As Boolean

        'Displays form to allow a user to select an existing location to edit or add a new location
        Dim ListForm As frmList

        ListForm = New frmList(cProject, eRecord.eLocation)
        Select Case ListForm.ShowDialog(ShowChooser)
            Case DialogResult.OK
                AddEditLocations = True
        End Select

    End Function

    Public Function AddNewLocation(ByRef cProject As yW5Lib.clsProject) As Boolean

        Dim LocationID As Integer

        AddNewLocation = False

        LocationID = cProject.AddNewLocation()

        'Edit the new location
        If Not EditLocation(cProject, LocationID) Then
            'User Cancelled changes
            cProject.RemoveLocationByID(LocationID)
        Else
            AddNewLocation = True
        End If

    End Function

End Module
End Namespace
