Imports SJVars.clsShared
Imports yW5Lib.modShared

Namespace yWriter5
Public Module modEditItem

    'Display form based on the information in cItem and allow the user
    'to edit the information, on return cItem will probably contain
    'changes

    Public Function EditItem(ByRef cProject As yW5Lib.clsProject, ByVal ItemID As Integer, Optional ByVal WhichTab As Integer = 0) As Boolean

        Dim frm As frmEditItem

        Try

            ' The lock is checked even when collaboration is off. A locked item returns False
            ' without showing the form.
            If cCollab.ItemLocked(ItemID) Then
                MsgBox("Another user is editing that item")
                Exit Function
            Else
                cCollab.CreateItemLock(ItemID)
            End If

            frm = New frmEditItem
            frm.Edit(cProject, ItemID, WhichTab)

            ' Saved is False when the user cancels, and callers treat that as discarding the edit.
            EditItem = frm.Saved

            cCollab.RemoveItemLock(ItemID)
            cProject.QuickSaveYW5(False)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Function AddEditItems(ByRef cProject As yW5Lib.clsProject, ByVal ShowChooser As Boolean) As Boolean

        'Displays form to allow a user to select an existing item to edit or add a new item
        Dim ListForm As frmList

        ListForm = New frmList(cProject, eRecord.eItem)
        Select Case ListForm.ShowDialog(ShowChooser)
            Case DialogResult.OK
                AddEditItems = True
        End Select

    End Function

    Public Function AddNewItem(ByRef cProject As yW5Lib.clsProject) As Boolean

        Dim ItemID As Integer

        AddNewItem = False

        ItemID = cProject.AddNewItem()

        'Edit the new item
        If Not EditItem(cProject, ItemID) Then
            'User Cancelled changes
            cProject.RemoveItemByID(ItemID)
        Else
            AddNewItem = True
        End If

    End Function

End Module
End Namespace
