Imports SJVars.clsShared
Imports yW5Lib.modShared

Namespace yWriter5
Public Module modEditChar

    'Display form based on the information in cChar and allow the user
    'to edit the information, on return cChar will probably contain
    'changes

    Public Function EditChar(ByRef cProject As yW5Lib.clsProject, ByVal CharID As Integer, Optional ByVal WhichTab As Integer = 0) As Boolean

        Dim frm As frmEditCharacter

        Try

            ' Unlike chapters, this lock is checked whether or not collaboration is enabled. When
            ' locked, the function returns False.
            If cCollab.CharacterLocked(CharID) Then
                MsgBox("Another user is editing that character")
                Exit Function
            Else
                cCollab.CreateCharacterLock(CharID)
            End If

            frm = New frmEditCharacter
            frm.Edit(cProject, CharID, WhichTab)

            ' Saved is False when the user cancels, and callers treat that as discarding the edit.
            EditChar = frm.Saved

            cCollab.RemoveCharacterLock(CharID)
            cProject.QuickSaveYW5(False)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Sub AddEditChars(ByRef cProject As yW5Lib.clsProject, ByVal ShowChooser As Boolean)

        'Displays form to allow a user to select an existing character to edit or add a new character

        Dim ListForm As frmList

        ListForm = New frmList(cProject, eRecord.eCharacter)
        ListForm.ShowDialog(ShowChooser)

    End Sub

    Public Function AddNewChar(ByRef cProject As yW5Lib.clsProject) As Boolean

        Dim CharID As Integer

        AddNewChar = False

        CharID = cProject.AddNewChar()
        cProject.QuickSaveYW5(False)

        'Edit the new character
        If Not EditChar(cProject, CharID) Then
            'User Cancelled changes
            cProject.RemoveCharByID(CharID)
        Else
            AddNewChar = True
        End If
        cProject.QuickSaveYW5(False)

    End Function

End Module
End Namespace
