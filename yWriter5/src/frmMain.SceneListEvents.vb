' Event handlers on the main form for the notes list, the chapter scene list and the main menu,
' all working on the shared cProject and logging failures through cLog. Dragging notes or scenes
' packs their IDs, taken from each item's Tag, into a string array, and ListScenes_DragDrop reads
' that array back to reorder scenes inside the drop target's chapter. Files dropped on a scene are
' appended to its text instead. The SuppressUpdate flag is raised by a modified mouse-down and
' around a reorder. Menu handlers save the project before backups, update checks, chapter creation
' and closing.
Option Strict Off
Option Explicit On

Imports Lorbeto
Imports SJVars.clsShared
Imports yW5Lib

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Below are variables, Sub Main, and the form load routine"

    'Project being opened

    'Used to track the coming-and-going of the SceneTimer while scenes are being updated from the interface

    'What is selected in ListScenes

    'Vars for accomodating the drag-drop functionality


    Private Sub ListNotes_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles ListNotes.ItemDrag
        ' Starts a move drag of the selected notes, carrying their IDs as an array of strings so
        ' the drop handler can read it back as String().
        Dim anote As ListViewItem
        Dim AllItems() As String
        Dim i As Integer
        ' Only a left-button drag starts a note drag.
        If e.Button <> MouseButtons.Left Then Exit Sub
        Try
            ' The array is sized to the number of selected notes, so each selected note fills
            ' exactly one slot.
            ReDim AllItems(ListNotes.SelectedItems.Count - 1)
            ' Tells the drop side that notes, not scenes, are being dragged, so
            ' ListScenes_DragDrop does no scene reordering for this drag.
            DraggingNote = True
            i = 0
            For Each anote In ListNotes.SelectedItems
                AllItems(i) = anote.Tag
                i = i + 1
            Next anote
            DoDragDrop(New DataObject(DataFormats.StringFormat, AllItems), DragDropEffects.Move)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListNotes_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListNotes.KeyDown
        ' The Delete key here runs the same confirm-then-delete path as any other caller of
        ' DeleteSelectedNotes.
        Dim KeyCode As Short = eventArgs.KeyCode
        Try
            If KeyCode = Keys.Delete Then
                DeleteSelectedNotes()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Removes each selected note from the collaboration record and from the project, then rebuilds
    ''' the notes list from the project.
    ''' </summary>
    Private Sub DeleteSelectedNotes()
        Dim anote As ListViewItem
        'First off we'll need confirmation, then we need to see which notes are selected. To prevent errors, each note will
        'be require a separate iteration

        On Error GoTo SayErr

        ' With nothing selected the user is told so, and no confirmation is asked.
        If ListNotes.SelectedItems.Count = 0 Then
            cLang.TransMsgBox("Select one or more notes to delete")
            Exit Sub
        End If

        If cLang.TransMsgBox("Delete the selected note(s)?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The collaboration record is told about each note before it leaves cProject.Notes, while
        ' its ID and text are still at hand; both calls use the ID held in the item's Tag.
        For Each anote In ListNotes.SelectedItems
            cCollab.DeleteNote(CInt(anote.Tag), anote.Text)
            cProject.Notes.RemoveByID(CInt(anote.Tag))
        Next

        ' The ListView items are not removed one by one; the whole list is rebuilt from the
        ' project once all deletions are done.
        FillNoteList()

        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End Region

#Region "Below contains code for the tab Chapter Scenes"

#Region "Below contains code for ListScenes"
    ''' <summary>
    ''' Handles two kinds of drop on a scene: a Move drop reorders dragged scenes inside the target
    ''' scene's chapter, and a Copy drop appends dropped .rtf or .txt files to the target scene's
    ''' text.
    ''' </summary>
    Private Sub ListScenes_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListScenes.DragDrop
        Try
            ' Repaints the area of the scene highlighted during the drag, so the highlight is
            ' cleared before the drop is acted on.
            If HighlightedScene <> Nothing Then
                ListScenes.Invalidate(HighlightedScene)
            End If
            Dim pos As Point = ListScenes.PointToClient(New Point(e.X, e.Y))
            Dim dropitem As ListViewItem = ListScenes.GetItemAt(pos.X, pos.Y)
            ' A drop on empty space below the last scene has no target and is refused.
            If dropitem Is Nothing Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim dropsceneid As Integer = dropitem.Tag
            Dim dropscene As yW5Lib.clsScene = cProject.SceneByID(dropsceneid)
            ' A Move drop carries the ID array built by the item-drag handlers; a Copy drop
            ' carries file paths.
            If e.Effect = DragDropEffects.Move Then
                Dim ImportItems() As String = e.Data.GetData(DataFormats.StringFormat)
                If ImportItems.Length() = 0 Then Exit Sub
                ' Raised for the length of the reorder, the same flag ListScenes_MouseDown sets
                ' while a multi-selection is being made.
                SuppressUpdate = True
                dropscene.MarkUpdated(Now)
                Dim chid As Integer = dropscene.BelongsToChID
                Dim i, j As Integer
                ' Only a real scene ID, greater than zero, is treated as a drop target for a
                ' reorder.
                If dropsceneid > 0 Then
                    If DraggingScene Then
                        ' Each dragged scene is taken out and put back just before the drop
                        ' target, so the dragged scenes keep their order. Example: dragging scenes
                        ' 7 then 9 onto scene 4 gives ... 7, 9, 4 ... Only the target's chapter is
                        ' used, so the dragged IDs are looked up in that chapter.
                        For j = 0 To ImportItems.Length() - 1
                            i = CInt(ImportItems(j))
                            cProject.ChapterByID(chid).RemoveSceneByID(i)
                            cProject.ChapterByID(chid).InsertSceneBeforeID(i, dropsceneid)
                            cProject.SceneByID(i).MarkUpdated(Now)
                        Next j
                        ' The chapter is saved once, after all moves, rather than once per scene.
                        cProject.ChapterByID(chid).Save()
                    End If
                    ' Clears the note and scene drag flags whatever was dragged, so a later drop
                    ' does not act on a stale flag.
                    ResetDraggingWhat()
                End If
                SuppressUpdate = False
            ElseIf e.Effect = DragDropEffects.Copy Then
                ' A locked scene is left untouched, so dropped text cannot clash with an open
                ' editor.
                If dropscene.Locked Then
                    MsgBox("That scene is locked. Please close the editor before drag/dropping text onto scenes.")
                    Exit Sub
                End If

                Dim FileList() As String = e.Data.GetData(DataFormats.FileDrop)
                Dim RTF As New clsRTF(cLog)
                Dim Contents As String = ""
                Dim Success As Boolean
                ' The scene's current RTF is loaded first, so each dropped file is added after the
                ' existing text, in the order the files were dropped.
                RTF.SetRTF(dropscene.TextRTF)
                For i As Integer = 0 To FileList.Length - 1
                    Dim file As String = FileList(i)
                    ' The extension decides the path: .rtf content is read raw and merged as RTF,
                    ' .txt is read with automatic encoding and added as plain text, and any other
                    ' file is only logged.
                    If file.ToLower.EndsWith(".rtf") Then
                        If cFile.ReadAsciiForced(file, Contents) Then
                            RTF.AppendRTF(Contents)
                            Success = True
                        End If
                    ElseIf FileList(i).ToLower.EndsWith(".txt") Then
                        If cFile.ReadTextAuto(file, Contents, True) Then
                            RTF.AppendPlainText(Contents)
                            Success = True
                        End If
                    Else
                        cLog.AddAction("User tried to drop non-rtf and non-txt files onto a scene", Reflection.MethodBase.GetCurrentMethod)
                    End If
                Next
                ' Success is set only when at least one file was read, so dropping only
                ' unsupported or unreadable files leaves the scene and its files as they were.
                If Success Then
                    dropscene.TextRTF = RTF.GetRTF
                    ' The RTF file is written to the project folder first, then the scene's own
                    ' record is saved.
                    dropscene.SaveRTF(cProject.ProjectPath)
                    dropscene.Save()
                End If

            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListScenes_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ListScenes.MouseDown
        'Stop the ListScenes timer while shift is down and a realocation is under way
        Try
            ' A left press with Shift or Ctrl held (extending a selection) raises SuppressUpdate;
            ' And binds tighter than Or, so each modifier is tested on its own.
            If eventArgs.Button = MouseButtons.Left AndAlso (System.Windows.Forms.Control.ModifierKeys And Keys.Shift Or System.Windows.Forms.Control.ModifierKeys And Keys.Control) <> 0 Then SuppressUpdate = True
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListGoals_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef Y As Single)
    End Sub

    Private Sub ListScenes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListScenes.Click
        Try
            ' Records the clicked row's index so a later search can go on from that scene.
            If Not ListScenes.FocusedItem Is Nothing Then
                'Record the scene index as a recently selected point to continue from in the search function
                SearchSceneIndex = ListScenes.FocusedItem.Index
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListScenes_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListScenes.DoubleClick
        EditSelectedScene()
    End Sub

    ''' <summary>
    ''' Opens the focused scene, whose ID is held in the item's Tag, in the editor; an empty list or
    ''' a list with no focused item does nothing.
    ''' </summary>
    Private Sub EditSelectedScene()
        On Error GoTo SayErr
        If ListScenes.Items.Count = 0 Then Exit Sub
        If ListScenes.FocusedItem Is Nothing Then Exit Sub
        EditScene(cProject, ListScenes.FocusedItem.Tag, 0)
        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ListScenes_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListScenes.KeyDown
        On Error GoTo SayErr
        ' Enter opens the focused scene just as a double-click does; the key press is suppressed
        ' so it goes no further once handled here.
        If eventArgs.KeyCode = Keys.Enter Then
            eventArgs.SuppressKeyPress = True
            If ListScenes.Items.Count = 0 Then Exit Sub
            If ListScenes.FocusedItem Is Nothing Then Exit Sub
            EditScene(cProject, ListScenes.FocusedItem.Tag, 0)
        End If
        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ListScenes_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListScenes.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode

        Try
            ' Handled on key up, when the list has already moved the focus, so
            ' DisplaySelectedScene shows the newly reached scene.
            If KeyCode = Keys.Up Or KeyCode = Keys.Down Then
                DisplaySelectedScene()
            End If


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


#End Region



#End Region

#Region "Below contains code for menu item actions"

    Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        Try
            Dim NewDia As New frmAbout(cLog)
            ' The About dialog is shown without its donate option and modeless, so the main form
            ' stays usable.
            NewDia.HideDonate()
            NewDia.Show()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuAddCharToScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddCharToScene.Click
        AddCharToSelectedScene()
    End Sub

    Public Sub mnuAddItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddItem.Click
        AddEditItems(cProject, True)
    End Sub

    Public Sub mnuAddItemToCurrentScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddItemToCurrentScene.Click
        AddItemToSelectedScene()
    End Sub

    Public Sub mnuAddLocation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddLocation.Click
        AddEditLocations(cProject, True)
    End Sub

    Public Sub mnuAddLocToCurrentScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddLocToCurrentScene.Click
        AddLocationToSelectedScene()
    End Sub

    ''' <summary>
    ''' Adds a user-chosen number of scenes to the selected chapter, titled "New Scene 1", "New
    ''' Scene 2" and so on.
    ''' </summary>
    Public Sub mnuAddMultiScenes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddMultiScenes.Click
        On Error GoTo SayErr
        Dim NewScene As yW5Lib.clsScene
        Dim SelChapter As yW5Lib.clsChapter
        Dim NewSceneID As Integer
        Dim i As Integer
        Dim ChapterID As Integer = SelectedChapterID()
        ' A chapter ID of zero or less means no chapter is selected.
        If ChapterID <= 0 Then
            cLang.TransMsgBox("Select a chapter first")
            Exit Sub
        End If

        ' Val turns the reply into a number: "3" gives 3, and empty or non-numeric text gives 0,
        ' which adds nothing since the loop then never runs. Anything above 20 is refused.
        Dim ScenesToAdd As Integer = Val(InputBox("How many scenes would you like to add to this chapter?", , "5"))
        If ScenesToAdd > 20 Then
            cLang.TransMsgBox("Please specify 20 scenes or less")
            Exit Sub
        End If

        SelChapter = cProject.ChapterByID(ChapterID)
        For i = 1 To ScenesToAdd
            NewSceneID = cProject.AddNewScene(ChapterID)
            NewScene = cProject.SceneByID(NewSceneID)
            NewScene.Title = "New Scene " & i
            ' The scene is created in the project first, then its ID is appended to the chapter,
            ' so new scenes come after the chapter's existing ones.
            SelChapter.AddSceneID(NewSceneID)
            NewScene.Save()
        Next
        ' The chapter is saved once after the loop, then the whole project is quick-saved.
        SelChapter.Save()

        cProject.QuickSaveYW5(False)
        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Shared by the menu item and the scene list's context menu; nothing happens with no chapter
    ''' selected.
    ''' </summary>
    Public Sub mnuAddScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAddScene.Click, ctxAddNewScene.Click
        On Error GoTo SayErr
        Dim ChapterID As Integer = SelectedChapterID()
        If ChapterID = 0 Then Exit Sub
        CreateNewScene(cProject, ChapterID, 0, 0)
        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub mnuAutobackups_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAutobackups.Click
        Dim BakDia As New frmBackupViewer(cProject)
        BakDia.ShowDialog()
    End Sub

    Public Sub mnuBackupProject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBackupProject.Click, tssBackupButton.ButtonClick
        DoCompleteBackup()
    End Sub

    ''' <summary>
    ''' Saves the project and then makes a full backup plus a copy to the alternate backup folder,
    ''' reporting the folder or the failure to the user.
    ''' </summary>
    Private Sub DoCompleteBackup()

        Try
            ' A blank project, or a save that fails, ends the backup before anything is copied.
            If cProject.NotBlank Then
                If Not SaveProject(False) Then Exit Sub
            Else
                Exit Sub
            End If
            cSubs.BusyMouse()
            If cProject.BackupProject(True) Then
                cProject.BackupProjectToAltfolder(True)
                ' On success the backup button in the status strip is hidden.
                tssBackupButton.Visible = False
                ' The busy cursor is restored in both branches before the message box, so the box
                ' is not shown under a busy cursor.
                cSubs.NormalMouse()
                cLang.TransMsgBox("Backup to @1@ complete.", MsgBoxStyle.OkOnly, "", cProject.TodaysBackupFolder)
            Else
                cSubs.NormalMouse()
                cLang.TransMsgBox("Backup failed. See the yWriter log file for details.")
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuChart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuChart.Click
        Dim ChartDia As New frmChart(cProject)
        ChartDia.ShowDialog()
    End Sub

    Public Sub mnuCheckVersion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCheckVersion.Click
        On Error GoTo SayErr

        ' Work is saved before the update check is run.
        If cProject.NotBlank Then
            SaveProject(False)
        End If

        ' The timer-driven update check is turned off before the manual check runs.
        TimerUpdate.Enabled = False
        CheckForUpdate(False, False)

        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Public Sub mnuCloseProject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCloseProject.Click
        CloseProject()
    End Sub

#Region "Below is the code for closing the current project and readying from the next"
    ''' <summary>
    ''' Saves and releases the open project, then clears it and shows an empty one. Returns True
    ''' once the form is reset, and False if editor windows are open or an error is caught.
    ''' </summary>
    Private Function CloseProject() As Boolean
        Try
            ' Set at the start, so any path that leaves early, including the Catch, returns False.
            CloseProject = False
            If EditorWindowsOpenWarning() Then
                cLog.AddAction("Could not close project - editor windows open.", "", "")
                Exit Function
            End If

            ' Save, window closing, unlocking and stopping the collaboration timer are done only
            ' when a project is loaded.
            If Not cProject.IsEmpty Then
                cLog.AddAction("Saving current project " & cProject.FileWithPath, "", "")
                SaveProject(True)
                CloseExternalWindows()
                ' The project is unlocked only after it has been saved and the other windows are
                ' closed.
                cProject.UnlockProject(cProject.FileWithPath)
                TimerCollab.Stop()
            End If
            tssBackupButton.Visible = False
            cLog.AddAction("Emptying cProject class", "", "")
            ' The project is cleared before DisplayProject, so the form redraws with empty lists.
            cProject.Clear()
            TabControlMain.SelectedTab = TabChapterScenes
            cLog.AddAction("Displaying empty project", "", "")
            DisplayProject()
            ' The remembered scene selection is reset, so no stale scene ID carries into the next
            ' project.
            mvarSelectedSceneID = 0
            Return True


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
#End Region

    Public Sub mnuCombineFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCombineFiles.Click
        Dim cExp As New clsExportToText
        cExp.ExportToText(cProject)

    End Sub

    Public Sub mnuConfirmExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConfirmExit.Click
        Try
            ' Exiting is refused while editor windows are open, as in CloseProject.
            If EditorWindowsOpenWarning() Then Exit Sub
            EndProgram()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Public Sub mnuConvYW2Scn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConvYW2Scn.Click
        Try
            ' Each selected scene is split on its own; the closing message is shown whether or not
            ' any scene held yW2 content.
            For Each LI As ListViewItem In ListScenes.SelectedItems
                ConvYW2(LI)
            Next
            cLang.TransMsgBox("The original scenes have been split into the yW2 scenes they contained. Check them over, and once you're sure the details have migrated properly you should delete the source scenes.")
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Splits one scene that holds embedded yW2 text into new scenes placed straight after it in
    ''' the same chapter. The source scene is left in place.
    ''' </summary>
    Private Sub ConvYW2(LI As ListViewItem)
        Try
            Dim SceneID As Integer = LI.Tag
            Dim i As Integer = Nothing
            If SceneID > 0 Then
                Dim s As yW5Lib.clsScene = cProject.SceneByID(SceneID)
                'First, find the part of the scene that contains yW<2, if it does
                If InStr(s.ConvertedToPlainText, "<@@@>") > 0 Then
                    Dim SceneDescriptor As String = Trim(s.ConvertedToPlainText.Substring(0, InStr(s.ConvertedToPlainText, "<@@@>") - 1))
                    cText.EatCrapFromEnd(SceneDescriptor)
                    ' A descriptor containing "words)" is not used, and the scene's own
                    ' description text is taken instead.
                    If InStr(SceneDescriptor, "words)") > 0 Then SceneDescriptor = s.DescText
                    Dim TextConverter As New yW2Lib.clsYW2Text(cLog)
                    TextConverter.SetText(s.ConvertedToPlainText, False)
                    Dim ChID As Integer = s.BelongsToChID
                    ' Insertion starts one place after the source scene. Example: source at index
                    ' 2 with three yW2 scenes puts the new scenes at indexes 3, 4 and 5.
                    Dim SceneIndex As Integer = cProject.ChapterByID(ChID).SceneIndex(SceneID) + 1
                    If TextConverter.SceneCount >= 1 Then
                        Dim n As yW5Lib.clsScene
                        For j As Integer = 1 To TextConverter.SceneCount
                            n = New yW5Lib.clsScene
                            n.BelongsToChID = ChID
                            n.Conflict = TextConverter.Scene(j).Conflict
                            n.Day_Renamed = TextConverter.Scene(j).Day_Renamed
                            ' A missing or "N/A" long description falls back to the descriptor
                            ' taken from the text before the marker.
                            If TextConverter.Scene(j).LongDesc Is Nothing Then
                                n.DescText = SceneDescriptor
                            Else
                                If TextConverter.Scene(j).LongDesc <> "N/A" Then
                                    n.DescText = TextConverter.Scene(j).LongDesc
                                Else
                                    n.DescText = SceneDescriptor
                                End If
                            End If

                            n.Field(1) = TextConverter.Scene(j).Field1
                            n.Field(2) = TextConverter.Scene(j).Field2
                            n.Field(3) = TextConverter.Scene(j).Field3
                            n.Field(4) = TextConverter.Scene(j).Field4
                            n.Goal = TextConverter.Scene(j).Goal
                            n.Hour_Renamed = TextConverter.Scene(j).Hour_Renamed
                            n.LastsDays = TextConverter.Scene(j).LastsDays
                            n.LastsHours = TextConverter.Scene(j).LastsHours
                            n.LastsMinutes = TextConverter.Scene(j).LastsMinutes
                            n.Minute_Renamed = TextConverter.Scene(j).Minute_Renamed
                            n.Outcome = TextConverter.Scene(j).Result
                            ' The yW2 status is shifted down by one to fit the yW5 status values.
                            n.Status = TextConverter.Scene(j).Status - 1
                            n.TextRTF = Trim(TextConverter.Scene(j).Content)
                            ' Without a yW2 title the source title is used, followed by " part j"
                            ' when there is more than one scene. Example: "Arrival part 2".
                            If TextConverter.Scene(j).Desc <> "N/A" Then
                                n.Title = TextConverter.Scene(j).Desc
                            Else
                                If TextConverter.SceneCount = 1 Then
                                    n.Title = s.Title
                                Else
                                    n.Title = s.Title & " part " & j
                                End If
                            End If

                            'Now we have to wrangle the characters
                            Dim CName As String = TextConverter.Scene(j).Actor
                            Dim FoundCID As Boolean = False
                            ' The yW2 actor is matched to an existing character by title through
                            ' cText.StringsEqual; if none matches, a new character with that name
                            ' is added to the project.
                            For Each c As yW5Lib.clsCharacter In cProject.Chars
                                If cText.StringsEqual(c.Title, CName) Then
                                    i = c.ID
                                    FoundCID = True
                                    Exit For
                                End If
                            Next
                            If Not FoundCID Then
                                Dim c As New yW5Lib.clsCharacter
                                c.Title = CName
                                c.AKA = ""
                                c.Bio = ""
                                c.FullName = CName
                                c.Goals = ""
                                cProject.AddChar(c)
                                i = c.ID
                            End If
                            ' The viewpoint ID comes from the match or the new character, since i
                            ' is set on both paths before this line.
                            n.SetViewpointByID(i)
                            ' The RTF file is written before the scene joins the project and
                            ' chapter at SceneIndex, which is then moved on so the next part lands
                            ' after it.
                            n.SaveRTF(cProject.ProjectPath)
                            cProject.AddSceneToProjectAndChapter(n, ChID, SceneIndex)
                            SceneIndex += 1
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Creates a user-chosen number of chapters, numbered on from the highest number found at the
    ''' end of any existing chapter title.
    ''' </summary>
    Public Sub mnuCreateChapters_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuChapterMultiNew.Click
        On Error GoTo SayErr

        Dim NewChapter As yW5Lib.clsChapter

        Dim UBase, ChapterStub As String
        Dim i As Integer
        Dim j As Integer
        Dim MaxChapterVal As Integer
        Dim ChapterCount As Short = InputBox("How many chapters would you like to create?", "", 25)

        ' More than 100 is refused.
        If ChapterCount > 100 Then
            cLang.TransMsgBox("Please specify 100 chapters or less")
            Exit Sub
        End If

        ChapterStub = "Chapter "

        'Analyse the existing chapters to get their behaviour
        For Each NewChapter In cProject.Chapters
            UBase = Trim(NewChapter.Title)
            j = InStrRev(UBase, " ", -1, CompareMethod.Binary)
            If j > 0 Then 'This chapter has a space in the name
                If Val(Mid(UBase, j + 1)) > MaxChapterVal Then MaxChapterVal = Val(Mid(UBase, j + 1))
            End If
        Next

        For i = 1 To ChapterCount
            NewChapter = New yW5Lib.clsChapter
            NewChapter.Title = ChapterStub & CStr(MaxChapterVal + i)
            ' Each chapter is added to the project and saved as it is made; the project is saved
            ' once after the loop.
            cProject.AddChapter(NewChapter)
            NewChapter.Save()

        Next

        SaveProject(False)

        Exit Sub
SayErr:
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


#End Region

End Class
End Namespace
