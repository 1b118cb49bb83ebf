' Keeps the main window's scene and chapter list rows, word-count progress colours, Find dialog
' and project-notes panel in step with the project data held in cProject. It also handles the
' commands that attach characters, locations and items to scenes or remove them. The row-filling
' methods look up a scene or chapter by ID and write text, icons and colours into a ListViewItem.
' That item's Tag holds the record ID as a string, which the other handlers read back with CInt.
' Scene commands act on mvarSelectedSceneID or on the rows selected in ListScenes, change the
' scene through cProject, then call DisplaySelectedScene to redraw. Failures are mostly logged
' through cLog rather than shown to the user.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SJVars
Imports SJVars.clsShared
Imports SJVars.Dates
Imports Lorbeto
Imports yW5Lib

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------
    ' Display one item in the scene list
    '-------------------------------------------------
    Private Function UpdateListItemFromScene(ByRef oItem As ListViewItem, ByVal ScID As Integer) As Boolean
        Dim oChar As clsCharacter
        Dim oScene As clsScene
        Dim Flag As Boolean = True

        ' The scene and its viewpoint character are looked up before any Try, so an exception from
        ' either lookup reaches the caller instead of clearing Flag.
        oScene = cProject.SceneByID(ScID)
        oChar = cProject.CharByID(oScene.ViewPointID)

        Try
            ' Pads the row with empty subitems until there is one per ListScenes column, so the
            ' fixed indexes 1 to 11 used below exist even on a freshly created item.
            While oItem.SubItems.Count < ListScenes.Columns.Count
                oItem.SubItems.Add("")
            End While
        Catch excp As Exception
            Flag = False
            cLog.AddAction(excp, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try

        ' Each group of columns sits in its own Try, so a failure in one group is logged and the
        ' later groups are still filled; Flag records that at least one group failed.
        Try
            oItem.Text = oChar.Title                                        ' 0 Viewpoint name
            oItem.SubItems.Item(1).Text = oScene.Wordcount                  ' 1 wc
            oItem.SubItems.Item(2).Text = oScene.Title                      ' 2 scene
            oItem.SubItems.Item(3).Text = cLang.GetTranslation(StatusNames(oScene.Status))  ' 3 status

        Catch excp As Exception
            Flag = False
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' Column 4 shows "R" for a reaction scene and "A" otherwise.
            If oScene.ReactionScene Then
                oItem.SubItems.Item(4).Text = "R"                           ' 4 A/R
            Else
                oItem.SubItems.Item(4).Text = "A"                           ' 4 A/R
            End If

            oItem.SubItems.Item(5).Text = oScene.RTFFilename                ' 5 Linked file

        Catch excp As Exception
            Flag = False
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' 6 stamp, images, unused
        Try
            ' Locked wins over everything else, so a locked scene shows the "edit" icon whether or
            ' not it is unused. An unused, unlocked scene gets the unused icon and grey text. A
            ' used scene gets normal text and the note icon when it has a note, else the plain
            ' scene icon. In the unused and locked case ForeColor is left as it was.
            If oScene.Unused Then
                If oScene.Locked Then
                    oItem.ImageKey = "edit"
                Else
                    oItem.ImageKey = "yw_Unused_16.png"
                    oItem.ForeColor = System.Drawing.SystemColors.GrayText
                End If
            Else
                oItem.ForeColor = System.Drawing.SystemColors.WindowText
                If oScene.Locked Then
                    oItem.ImageKey = "edit"
                Else
                    If oScene.HasNote Then
                        oItem.ImageKey = "yw_Note_16_ico.ico"
                    Else
                        oItem.ImageKey = "yw_Scene_16_ico.ico"
                    End If
                End If
            End If
        Catch excp As Exception
            Flag = False
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' 7 lettercount
        Try
            oItem.SubItems.Item(6).Text = oScene.Lettercount                ' 7 letters

            ' 8 chars
            oItem.SubItems.Item(7).Text = cProject.CharacterList(ScID, ", ")      ' 8 char names

            ' 9 loc
            oItem.SubItems.Item(8).Text = cProject.LocationList(ScID, ", ")       ' 9 loc names

            ' 10 items
            oItem.SubItems.Item(9).Text = cProject.ItemList(ScID, ", ")           ' 10 item names

            ' 11 datetime
            If oScene.SpecificDateMode Then
                ' In specific-date mode the stored date and time is shown as is.
                oItem.SubItems.Item(10).Text = oScene.SpecificDateTime
            Else
                ' Otherwise the relative day, hour and minute are joined, e.g. day 2, hour 14,
                ' minute 30 gives "D:2 H:14 M:30".
                oItem.SubItems.Item(10).Text = "D:" & oScene.Day_Renamed & " H:" & oScene.Hour_Renamed & " M:" & oScene.Minute_Renamed
            End If

            ' 12 date
            oItem.SubItems.Item(11).Text = oScene.Lastupdated

        Catch excp As Exception
            Flag = False
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        Try
            ' Stores the scene ID as text; ctxAddToSel_Click and other readers turn it back into
            ' an Integer with CInt.
            oItem.Tag = CStr(ScID)                                          ' set to Scene id
        Catch excp As Exception
            Flag = False
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' True only when every Try block above completed without an exception.
        UpdateListItemFromScene = Flag

    End Function

    '-------------------------------------------------
    ' Display one item in the chapter list
    '-------------------------------------------------
    Private Sub UpdateListItemFromChapter(ByRef oItem As ListViewItem, ByVal ChID As Integer)
        Dim DescText As String = ""
        Dim oChapter As clsChapter

        Try

            ' Like the scene row, the chapter row is padded to one subitem per ListChapters column
            ' before the fixed indexes are used.
            oChapter = cProject.ChapterByID(ChID)
            While oItem.SubItems.Count < ListChapters.Columns.Count
                oItem.SubItems.Add("")
            End While

            ' Each value below is written only when the shown text or style differs from the
            ' wanted one, so a row whose values have not changed is left untouched.
            Dim wc As Integer = CInt(cProject.ChapterWordcount(ChID, False))
            ' wordcount
            If oItem.SubItems(1).Text <> CStr(wc) Then
                oItem.SubItems(1).Text = CStr(wc)                            ' 2. Word count
            End If

            Dim sc As Integer = oChapter.SceneCount
            ' scene count
            If oItem.SubItems(2).Text <> CStr(sc) Then
                oItem.SubItems(2).Text = CStr(sc)                            ' scene count
            End If

            Dim pc As Integer = oChapter.ProgressiveCount
            If oItem.SubItems(3).Text <> CStr(pc) Then
                oItem.SubItems(3).Text = CStr(pc)                            ' progressive count
            End If

            If oItem.Text <> oChapter.Title Then oItem.Text = oChapter.Title      ' Title

            oItem.Tag = CStr(ChID)                                      ' Nr

            ' Unused chapters get the unused icon and grey ink. Otherwise a normal chapter gets
            ' the chapter icon in dark green, and any other chapter type gets the alternate icon
            ' in blue.
            If oChapter.Unused Then
                If oItem.ImageKey <> "yw_Unused_16.png" Then oItem.ImageKey = "yw_Unused_16.png"
                If oItem.ForeColor <> cColours.GreyInk Then oItem.ForeColor = cColours.GreyInk
            Else
                If oChapter.Type = ChapterTypes.ChapterNormal Then
                    If oItem.ImageKey <> "yw_Chapter_16_ico.ico" Then oItem.ImageKey = "yw_Chapter_16_ico.ico"
                    If oItem.ForeColor <> cColours.DarkGreenInk Then oItem.ForeColor = cColours.DarkGreenInk
                Else
                    If oItem.ImageKey <> "ywChapterOther_16.png" Then oItem.ImageKey = "ywChapterOther_16.png"
                    If oItem.ForeColor <> cColours.BlueInk Then oItem.ForeColor = cColours.BlueInk
                End If
            End If

            ' desc
            DescText = cText.CRLFToSpaces(oChapter.DescText)
            ' Line breaks become spaces and runs of spaces are collapsed before truncation. A
            ' 75-character description is cut to its first 60 characters plus " ...", giving 64
            ' characters.
            DescText = cText.RemoveDblSpaces(DescText)
            If DescText.Length > 60 Then DescText = DescText.Substring(0, 60) & " ..."
            If oItem.SubItems(4).Text <> DescText Then oItem.SubItems(4).Text = DescText                      ' descriptive text

            ' special styling for chapters that start a top level section
            If oChapter.SectionStart Then
                ' A chapter that starts a section is shown in bold, and a chapter that no longer
                ' does is set back to regular. A new Font is built from the row's current font
                ' because a Font's style cannot be changed in place.
                If Not oItem.Font.Bold Then oItem.Font = New Font(oItem.Font, FontStyle.Bold)
            Else
                If oItem.Font.Bold Then oItem.Font = New Font(oItem.Font, FontStyle.Regular)
            End If

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub AddCharToSelectedScene()
        Dim ChID As Integer
        Dim SelList As frmList
        Dim i, ScID As Integer

        Try

            ' A value of 0 means no scene is selected, so the user is told to pick one and nothing
            ' else happens.
            ScID = mvarSelectedSceneID
            If ScID = 0 Then
                ' "Select a scene first"
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            ' get the ID of the character
            SelList = New frmList(cProject, eRecord.eCharacter)
            ' The picker is modal, so the loop below runs only after the user closes it; a
            ' cancelled picker adds nothing but the scene display is still refreshed.
            SelList.ShowDialog(False)
            If SelList.Cancelled = False Then

                For i = 0 To SelList.ListItems.SelectedItems.Count - 1
                    ChID = CInt(SelList.ListItems.SelectedItems(i).Tag)
                    ' Given a scene with no viewpoint and chosen characters 5 and 7, character 5
                    ' becomes the viewpoint and 7 is added through AddCharByID. If the viewpoint
                    ' is already 5, choosing 5 again does nothing.
                    If cProject.SceneByID(ScID).ViewPointID <= 0 Then
                        ' first char must become the viewpoint
                        cProject.SceneByID(ScID).SetViewpointByID(ChID)
                        ' The viewpoint name is column 0 of the scene row, so the focused row is
                        ' redrawn as soon as the viewpoint is set. The Boolean result is not used.
                        If UpdateListItemFromScene(ListScenes.FocusedItem, ScID) Then
                        End If
                    ElseIf ChID = cProject.SceneByID(ScID).ViewPointID Then
                        ' don't want to keep adding the viewpoint as a person in his/her own scene

                    Else
                        cProject.SceneByID(ScID).AddCharByID(ChID)
                    End If
                Next i
            End If
            SelList = Nothing

            ' refresh display
            DisplaySelectedScene()

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub AddLocationToSelectedScene()
        Dim LocID As Integer
        Dim SelList As frmList
        Dim i, ScID As Integer

        Try

            ScID = mvarSelectedSceneID
            If ScID = 0 Then
                ' "Select a scene first"
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            ' Locations have no viewpoint rule: every chosen location ID is passed to
            ' AddLocationByID.
            SelList = New frmList(cProject, eRecord.eLocation)
            SelList.ShowDialog(False)
            If SelList.Cancelled = False Then
                For i = 0 To SelList.ListItems.SelectedItems.Count - 1
                    LocID = CInt(SelList.ListItems.SelectedItems(i).Tag)
                    cProject.SceneByID(ScID).AddLocationByID(LocID)
                Next i
            End If
            SelList = Nothing

            DisplaySelectedScene()

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub AddItemToSelectedScene()
        Dim ItID As Integer
        Dim SelList As frmList
        Dim i, ScID As Integer

        Try

            ScID = mvarSelectedSceneID
            If ScID = 0 Then
                ' "Select a scene first"
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            ' Items are added the same way, one AddItemByID call per row chosen in the picker.
            SelList = New frmList(cProject, eRecord.eItem)
            SelList.ShowDialog(False)
            If SelList.Cancelled = False Then
                For i = 0 To SelList.ListItems.SelectedItems.Count - 1
                    ItID = CInt(SelList.ListItems.SelectedItems(i).Tag)
                    cProject.SceneByID(ScID).AddItemByID(ItID)
                Next i
            End If
            SelList = Nothing

            DisplaySelectedScene()
        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Function Locked(ByVal ScID As Integer) As Boolean

        ' Returns False when the scene lookup fails, so an unknown ID counts as unlocked.
        Locked = False

        Try

            Locked = cProject.SceneByID(ScID).Locked

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

#Region "Find"
    Private Sub Find_DoFind(ByVal NewSearchString As String, ByVal IsCaseSensitive As Boolean) Handles Find.DoFind
        On Error GoTo Error_Handler

        ' A changed search text or case setting puts the caret at the start of the body text and
        ' clears the saved search position. The search therefore begins afresh instead of
        ' continuing from the last match.
        If (NewSearchString <> SearchString) Or (IsCaseSensitive <> CaseSensitive) Then
            'search text has changed, so reset search (calling FindNext would start one
            'character into the next occurrence of the search string, because of the way
            'the RichTextBox.Find method works - not sure if this is a bug or a feature
            'but it is certainly "non-intuitive")
            txtBody.Select(0, 0)
            ResetFind()
        End If

        ' The new search settings are stored only after the comparison above, which needs the old
        ' values.
        SearchString = NewSearchString
        CaseSensitive = IsCaseSensitive

        FindNext()

        Exit Sub

Error_Handler:

        ' Logs the error and resumes at the statement after the one that failed, so the rest of
        ' the method still runs.
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub Find_DoPrevious(ByVal NewSearchString As String, ByVal IsCaseSensitive As Boolean) Handles Find.DoPrevious

        ' Unlike Find_DoFind, a changed search text here does not reset the position before
        ' searching backwards.
        SearchString = NewSearchString
        CaseSensitive = IsCaseSensitive

        FindPrevious()
    End Sub

    Private Sub ShowFind()

        ' The search position is cleared each time the dialog is shown, so every new Find session
        ' starts from the beginning.
        ResetFind()

        Try
            Find.WindowState = FormWindowState.Normal
            Find.Show()
            Find.BringToFront()
            Find.cmbFind.Focus()

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodInfo.GetCurrentMethod())
            ' If the existing Find form cannot be shown, it is replaced with a new frmFind, reset
            ' and shown again; a second failure is only logged.
            Try
                Find = New Lorbeto.frmFind(cLog)
                ResetFind()
                Find.Show()
                Find.BringToFront()
                Find.cmbFind.Focus()
            Catch exp As Exception
                cLog.AddAction(exp, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try
        End Try

    End Sub

    Private Sub ResetFind()

        Try
            ' Chapter and scene indexes go back to -1 and the location to 0, the values the search
            ' routines start from.
            SearchChapterIndex = -1
            SearchSceneIndex = -1
            SearchLoc = 0

            ' If resetting the dialog's controls throws, the Find form is recreated; no position
            ' reset is repeated because it was already done above.
            Find.ResetControls(True, True)
        Catch excp As Exception
            ' closedown error
            Find = New Lorbeto.frmFind(cLog)
        End Try

    End Sub
#End Region

    Private Sub DisplayProgressive(ByVal Recalc As Boolean)
        Dim ItemCount As Integer
        Dim oItem As ListViewItem
        Dim oChapter As clsChapter
        Dim id, CurrentEndBeginningID, CurrentEndMiddleID As Integer
        Dim IsEndBeginning As Boolean
        Dim IsEndMiddle As Boolean
        Dim wantcolor As System.Drawing.Color
        Static InProgress As Boolean

        ' prevent double clicks or recalls when user misses the cotton wool flower
        If InProgress Then Exit Sub
        ' InProgress is Static, so it keeps its value between calls and any call made while an
        ' update is running returns at once.
        InProgress = True

        ' With Recalc True the progressive counts are recomputed and the project total is
        ' refreshed; otherwise the last TotalWords is shown.
        If Recalc Then TotalWords = cProject.RecalcProgressive()   ' reset the countup figure

        ' Total words: xxxx  (Added today: xxx)
        tssWordcount.Text = "Total words: " & CStr(TotalWords) & " (Added today: " & cProject.LatestWCDiff(False) & ")"

        ItemCount = 0
        On Error GoTo ErrorHandler

        CurrentEndBeginningID = cProject.EndBeginningChID
        CurrentEndMiddleID = cProject.EndMiddleChID

        ' Walks the chapter rows in display order, reading each chapter ID from the row Tag.
        For Each oItem In ListChapters.Items
            ItemCount = ItemCount + 1

            ' get the type for display
            id = CInt(oItem.Tag)
            oChapter = cProject.ChapterByID(id)

            ' The two flags are never cleared inside the loop, so they mark every chapter from the
            ' matching one onward. For rows A, B (end of beginning), C, D (end of middle), E: A is
            ' green, B and C are orange, D and E are dark red.
            If id = CurrentEndBeginningID Then
                IsEndBeginning = True
            ElseIf id = CurrentEndMiddleID Then
                IsEndMiddle = True
            End If

            ' show count
            If CDbl(oItem.SubItems(2).Text) <> oChapter.SceneCount Then oItem.SubItems(2).Text = CStr(oChapter.SceneCount)

            ' occasional problems with progressive count being reset to 0
            If CDbl(oItem.SubItems(3).Text) <> oChapter.ProgressiveCount Then oItem.SubItems(3).Text = CStr(oChapter.ProgressiveCount)

            ' 01/05/12 set recalc highlight in dark red
            If oItem.UseItemStyleForSubItems Then oItem.UseItemStyleForSubItems = False

            If IsEndMiddle Then
                wantcolor = cColours.DarkRedInk
            ElseIf IsEndBeginning Then
                wantcolor = cColours.OrangeInk
            Else
                wantcolor = cColours.DarkGreenInk
            End If

            ' The subitem colour is visible only because UseItemStyleForSubItems was turned off
            ' above; with it on, the ListView draws every subitem in the item's own style.
            If oItem.SubItems(3).ForeColor <> wantcolor Then oItem.SubItems(3).ForeColor = wantcolor
        Next oItem

        ' Reached after the loop even when errors occurred, because the handler resumes at the
        ' next statement. This lets later calls run again.
        InProgress = False

        Exit Sub

ErrorHandler:

        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub


    Private Sub EditSelectedCharacter(ByRef SelectedList As ListView)
        ' gets ID of selected char and asks edit sub to open edit form
        ' for that character
        Dim ChID As Integer

        Try

            ' Only a positive ID from the focused row opens the character editor; 0 or less is
            ' ignored.
            ChID = GetIDFromFocusedItemTag(SelectedList)
            If ChID > 0 Then
                EditChar(cProject, ChID, 0)
            End If
        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub EditSelectedItem(ByRef SelectedList As ListView)
        ' gets ID of selected object and asks edit module to open edit form
        ' for that object
        Dim ObjID As Integer

        Try

            ' Same rule as for characters: only a positive ID from the focused row opens the item
            ' editor.
            ObjID = GetIDFromFocusedItemTag(SelectedList)
            If ObjID > 0 Then
                EditItem(cProject, ObjID, 0)
            End If
        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub EditSelectedLocation(ByRef SelectedList As ListView)
        ' gets ID of selected object and asks edit module to open edit form
        ' for that object
        Dim LocID As Integer

        Try

            ' Same rule again: only a positive ID from the focused row opens the location editor.
            LocID = GetIDFromFocusedItemTag(SelectedList)
            If LocID > 0 Then
                EditLocation(cProject, LocID, 0)
            End If
        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
    Private Sub ExternalSceneList_ClosedForm() Handles ExternalSceneList.ClosedForm

    End Sub
    Private Sub ExternalSceneList_EditScene(ByVal ScID As Integer, ByVal WhichTab As Integer) Handles ExternalSceneList.EditScene
        ' Passes the requested scene and tab from the external scene list straight to the shared
        ' scene editor.
        EditScene(cProject, ScID, WhichTab)
    End Sub
    Private Sub ExternalSceneList_MovedScenes() Handles ExternalSceneList.MovedScenes

    End Sub

#Region "Used menu"
    Public Sub mnuRemoveLocation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim ScID As Integer

        Try
            ' Needs both a focused row in the used-locations list and a selected scene with a
            ' positive ID.
            If ListLocUsed.FocusedItem Is Nothing Then Exit Sub
            ScID = mvarSelectedSceneID
            If ScID <= 0 Then Exit Sub

            ' Removes the location whose ID is in the focused row's Tag from the selected scene,
            ' then redraws that scene.
            cProject.SceneByID(ScID).RemoveLocationByID(CInt(ListLocUsed.FocusedItem.Tag))

            DisplaySelectedScene()
        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub
#End Region


    Private Sub DisplayChapterDesc(ByVal ChID As Integer)

        Try
            ' For chapter 12 titled "Arrival" this shows "[12] Arrival description: " followed by
            ' a line break and the chapter's description text.
            txtChapterDesc.Text = "[" & ChID & "] " & cProject.ChapterByID(ChID).Title & " description: " & vbCrLf & cProject.ChapterByID(ChID).DescText

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub


    Private Sub ResetDraggingWhat()
        ' Clears all five drag flags, so no drag kind stays active after this call.
        DraggingChapter = False
        DraggingChar = False
        DraggingScene = False
        DraggingItems = False
        DraggingLoc = False
    End Sub
    Private Sub ShowAllEditorWindows()

        Try
            ShowAllSceneEditors()

        Catch excp As Exception
            cLog.AddAction(excp, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Sub

    Private Sub SetupNoteForEdit()
        On Error GoTo Error_Handler

        ' The " *" added to the tab title marks the notes panel as being in edit mode;
        ' SetupNoteForDisplay restores the plain title.
        tabProjectNotes.Text = cLang.GetTranslation("Project Notes", " *")

        ' Editing unlocks both text boxes, switches them to the window background, allows save and
        ' discard, and disables the note list so another note cannot be picked mid-edit.
        txtNoteEditor.ReadOnly = False
        txtNoteTitle.ReadOnly = False
        NewNoteToolStripMenuItem.Enabled = False
        txtNoteEditor.BackColor = SystemColors.Window
        txtNoteTitle.BackColor = SystemColors.Window

        cmdNewProjectNote.Enabled = False
        cmdSaveProjectNote.Enabled = True
        cmdDiscardProjectNote.Enabled = True
        ListNotes.Enabled = False

        Exit Sub

Error_Handler:

        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub SetupNoteForNew()
        On Error GoTo error_handler

        tabProjectNotes.Text = cLang.GetTranslation("Project Notes", " *")
        ' A new note starts with an empty body, an empty Tag and the title "New Note".
        txtNoteEditor.Text = ""
        txtNoteEditor.Tag = ""

        txtNoteTitle.Text = "New Note"

        txtNoteEditor.ReadOnly = False
        txtNoteTitle.ReadOnly = False
        NewNoteToolStripMenuItem.Enabled = False
        cmdNewProjectNote.Enabled = False
        txtNoteEditor.BackColor = SystemColors.Window
        txtNoteTitle.BackColor = SystemColors.Window

        cmdEditProjectNote.Enabled = False
        ListNotes.Enabled = False
        cmdDiscardProjectNote.Enabled = True
        ' SuppressUpdate is raised only around the deselection below, so code that checks it can
        ' skip reacting to that selection change.
        SuppressUpdate = True
        'on the insane possibility that they click a note
        'and then hit New, we need to deselect the possilby selected note
        'or they can mess up notes
        If (ListNotes.FocusedItem IsNot Nothing) Then
            ListNotes.FocusedItem.Selected = False
        End If
        SuppressUpdate = False
        Exit Sub

error_handler:

        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub SetupNoteForDisplay()
        On Error GoTo Error_Handler

        ' Display mode locks both text boxes with the control background, allows only New, and
        ' re-enables the note list.
        tabProjectNotes.Text = cLang.GetTranslation("Project Notes")
        NewNoteToolStripMenuItem.Enabled = True
        txtNoteEditor.ReadOnly = True
        txtNoteTitle.ReadOnly = True
        txtNoteEditor.BackColor = SystemColors.Control
        txtNoteTitle.BackColor = SystemColors.Control

        cmdNewProjectNote.Enabled = True
        cmdSaveProjectNote.Enabled = False
        cmdDiscardProjectNote.Enabled = False
        ListNotes.Enabled = True

        ' Edit is enabled only when a note row is focused.
        If ListNotes.FocusedItem Is Nothing Then
            cmdEditProjectNote.Enabled = False
        Else
            cmdEditProjectNote.Enabled = True
        End If

        Exit Sub

Error_Handler:

        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub ctxAddToSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxAddToAllSel.Click
        Dim oItem As ListViewItem
        Dim oScene As clsScene
        Dim i As Integer
        Dim ObjID, ScID As Integer
        Dim SelectedList As ListView

        If ListScenes.FocusedItem Is Nothing Then Exit Sub

        On Error GoTo ErrorHandler

        ' Every selected scene receives every row selected in the clicked list. With 2 scenes and
        ' 3 characters selected, AddCharByID is called 6 times.
        For Each oItem In ListScenes.SelectedItems

            ScID = CInt(oItem.Tag)
            oScene = cProject.SceneByID(ScID)

            ' The clicked list decides the record kind: either character list adds characters,
            ' either item list adds items, and either location list adds locations.
            SelectedList = WhichListClicked(sender)
            For i = 0 To SelectedList.SelectedItems.Count - 1
                ObjID = CInt(SelectedList.SelectedItems(i).Tag)
                If SelectedList.Equals(ListCharAll) Or SelectedList.Equals(ListCharUsed) Then
                    oScene.AddCharByID(ObjID)
                    ' A scene with no viewpoint takes the first character added to it as its
                    ' viewpoint; later characters do not replace it.
                    If oScene.ViewPointID <= 0 Then oScene.SetViewpointByID(ObjID)
                ElseIf SelectedList.Equals(ListItemsAll) Or SelectedList.Equals(ListItemsUsed) Then
                    oScene.AddItemByID(ObjID)
                ElseIf SelectedList.Equals(ListLocAll) Or SelectedList.Equals(ListLocUsed) Then
                    oScene.AddLocationByID(ObjID)
                End If
            Next i
        Next

        ' Only the focused scene row is redrawn here, even though other selected scenes may also
        ' have changed.
        UpdateListItemFromScene(ListScenes.FocusedItem, CInt(ListScenes.FocusedItem.Tag))

        DisplaySelectedScene()

        Exit Sub

ErrorHandler:
        ' An error is logged and the method exits without resuming, so scenes after the failing
        ' one are not changed.
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
    End Sub


    Private Sub ctxRemoveFromSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxRemoveFromAllSel.Click
        Dim oItem As ListViewItem
        Dim oChar As ListViewItem
        Dim i, ScID As Integer

        If ListScenes.FocusedItem Is Nothing Then Exit Sub
        On Error GoTo ErrorHandler

        ' Each selected scene has the chosen records removed and is then saved; the scene list and
        ' scene display are not refreshed here.
        For Each oItem In ListScenes.SelectedItems

            ScID = CInt(oItem.Tag)

            ' The rows selected in the clicked list are removed. Each scene is saved after its removals.
            For Each oChar In WhichListClicked(sender).SelectedItems
                i = CInt(oChar.Tag)
                ' The row's own ListView decides which kind of record is removed; rows from any
                ' other list remove nothing.
                If oChar.ListView Is ListCharAll Then cProject.SceneByID(ScID).RemoveCharByID(i)
                If oChar.ListView Is ListLocAll Then cProject.SceneByID(ScID).RemoveLocationByID(i)
                If oChar.ListView Is ListItemsAll Then cProject.SceneByID(ScID).RemoveItemByID(i)
            Next
            cProject.SceneByID(ScID).Save()

        Next

        Exit Sub

ErrorHandler:
        ' As in ctxAddToSel_Click, an error is logged and the method ends, so scenes after the
        ' failing one are neither changed nor saved.
        cLog.AddAction(Err, System.Reflection.MethodInfo.GetCurrentMethod())
    End Sub
    Private Sub ctxEdititem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxEditListItem.Click
        Dim pList As ListView

        pList = WhichListClicked(sender)

        ' Only the three used lists open an editor; a click from any other list does nothing.
        If pList.Equals(ListCharUsed) Then
            EditSelectedCharacter(pList)
        ElseIf pList.Equals(ListItemsUsed) Then
            EditSelectedItem(pList)
        ElseIf pList.Equals(ListLocUsed) Then
            EditSelectedLocation(pList)
        End If
    End Sub
End Class
End Namespace
