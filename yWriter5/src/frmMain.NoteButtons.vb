' Wires the main form's project-note buttons and its keyboard shortcuts to note editing, searching
' and replacing. Saving a note creates it when the editor's Tag holds no positive ID and updates
' it otherwise, then reselects it in the list, redisplays it and saves the project. The key
' handler sends F3 and Shift-F3 to find next and previous, F5 to replacing the current search hit
' in its scene's RTF, and Ctrl-F to the find window. F5 relies on SearchString, SearchSceneID,
' SearchLoc and ProblemWordReplacement, which earlier searches must have set. Both handlers log
' any error and resume at the next statement.
Imports SJVars
Imports SJVars.clsShared

Namespace yWriter5
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Properties"
    Private WithEvents Find As Lorbeto.frmFind
    Private WithEvents ExternalSceneList As frmSceneList
    Private WithEvents Updater As Lorbeto.frmUpdater
#End Region
#Region "Events"
    ''' <summary>
    ''' Discarding only redisplays the selected note, so unsaved text in the editor is dropped.
    ''' </summary>
    Private Sub cmdDiscard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDiscardProjectNote.Click
        DisplaySelectedNote()
    End Sub
    Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEditProjectNote.Click
        SetupNoteForEdit()
    End Sub
    Public Sub cmdFindNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFindNext.Click
        FindNext()
    End Sub
    Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewProjectNote.Click
        SetupNoteForNew()
    End Sub
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveProjectNote.Click
        Dim oNote As yW5Lib.clsNote
        Dim I As Integer
        Dim liX As System.Windows.Forms.ListViewItem

        On Error GoTo commandError
        ' A title that is empty or only whitespace stops the save with a message.
        If Trim(txtNoteTitle.Text) = "" Then
            clsShared.cLang.TransMsgBox(My.Resources.strGiveNoteATitle)
            Exit Sub
        End If
        cmdSaveProjectNote.Enabled = False
        ' The editor's Tag holds the ID of the note being edited; Val of an empty or non-numeric
        ' Tag gives 0, which creates a new note.
        If Val(txtNoteEditor.Tag) <= 0 Then
            oNote = New yW5Lib.clsNote
            oNote.DescText = txtNoteEditor.Text
            oNote.Title = txtNoteTitle.Text
            cProject.AddNote(oNote)
            liX = ListNotes.Items.Add(oNote.Title)
            liX.Tag = CStr(oNote.ID)
            ' Naming the item by ID lets it be found by key later in this method.
            liX.Name = oNote.ID
            ' Storing the new ID means the next save updates this note instead of adding a
            ' duplicate.
            txtNoteEditor.Tag = oNote.ID
        Else
            oNote = cProject.NoteByID(txtNoteEditor.Tag)
            oNote.DescText = txtNoteEditor.Text
            oNote.Title = txtNoteTitle.Text
            ListNotes.Items(CStr(oNote.ID)).Text = oNote.Title
        End If
        ListNotes.Enabled = True
        ' Clearing every selection leaves only the saved note selected.
        For I = 0 To ListNotes.Items.Count - 1
            ListNotes.Items(I).Selected = False
        Next
        ListNotes.FocusedItem = ListNotes.Items(CStr(oNote.ID))
        ListNotes.FocusedItem.Selected = True
        DisplaySelectedNote()
        SaveProject(False)
        Exit Sub
' Resume Next carries on after the failing statement, so the later save steps still run.
commandError:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim oScene As yW5Lib.clsScene
        Dim oRTF As Lorbeto.clsRTF

        On Error GoTo errSub
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
			If eventArgs.Shift Then
				' SuppressUpdate is set here but not cleared in this handler.
				SuppressUpdate = True
			End If
		End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            ' SuppressKeyPress keeps the key from reaching the focused control.
            eventArgs.SuppressKeyPress = True
            If eventArgs.Shift Then 'shift-F3
                FindPrevious()
            Else
                FindNext()
            End If
        End If
        ' F5 is replace current
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            eventArgs.SuppressKeyPress = True
            If SearchString = "" Or SearchSceneID <= 0 Then
                cLang.TransMsgBox("Please perform a search first")
                Exit Sub
            End If
            If ProblemWordReplacement = "" Then
                cLang.TransMsgBox("Please run a problem word search before pressing replace")
                Exit Sub
            End If
            If cProject.Scenes.Contains(SearchSceneID) Then
                oScene = cProject.SceneByID(SearchSceneID)
                If oScene.Locked Then
                    cLang.TransMsgBox("You must close the scene window first")
                    Exit Sub
                End If
                oRTF = New Lorbeto.clsRTF(cLog)
                oRTF.SetRTF(oScene.TextRTF)
                ' SearchLoc is taken as one-based, so a hit at 10 is replaced at index 9.
                oRTF.ReplaceAt(SearchLoc - 1, SearchString, ProblemWordReplacement)
                oScene.TextRTF = oRTF.GetRTF
                ' The scene is written to disk, and FindNext then moves on, so each F5 press
                ' replaces one hit and steps to the next.
                oScene.SaveRTF(cProject.ProjectPath)
                DisplaySelectedScene()
                FindNext()
            End If
        End If
        ' Ctrl-F brings up find front and centre
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F Then
            If eventArgs.Control Then
                ShowFind()
            End If
        End If
        Exit Sub
errSub:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End Region
#Region "Eventhandlers"
    Public Sub SetupBasePath()
        Try
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End Region
End Class
End Namespace
