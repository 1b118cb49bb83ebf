' Finds text or regular-expression matches in scene text and exports selected chapters, either as
' a compacted project file or as a single RTF document. It also handles Ctrl+Shift shortcuts, a
' few confirmation-and-delegate menu commands, per-tag printing, and progress and splash
' reporting. DoFind keeps its place in the form-level fields SearchChapterIndex, SearchSceneIndex
' and SearchLoc. Because of that, each call resumes from the previous hit in either direction.
' When a hit is found, DoFind syncs the chapter and scene lists, the displayed scene and the
' search result display. ExportYW5Chapters saves the open project, reloads a second copy from
' disk, prunes that copy down to the selection and saves it under a new name.
Option Strict Off
Option Explicit On
Imports yW5Lib
Imports Lorbeto
Imports SJVars

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stepping of -1 searches backward, and any other value searches forward. Scene RTF is
    ''' converted to plain text before searching. SearchLoc is the 1-based position of the last hit
    ''' in the current scene, and 0 means start at the scene's edge. SearchSceneIndex is 0-based
    ''' within the chapter.
    ''' </summary>
    Private Sub DoFind(ByVal Stepping As Integer)

        Dim i, j, l As Integer
        Dim Found As Boolean
        Dim Buffer As String = ""
        Dim chapObj As clsChapter
        Dim SceneObj As clsScene
        Dim ChapID As Integer = 0

        ' A search string starting with "@Regex " switches to regular-expression mode for this
        ' call.
        If SearchString.StartsWith("@Regex ") Then
            UseRegex = True
        Else
            UseRegex = False
        End If

        ' Cleared so a failed search never leaves the previous hit's scene ID behind.
        SearchSceneID = 0

        ' Converts scene RTF to plain text. It is disposed on both exit paths: the early exit
        ' below and the Finally block.
        Dim tempRTB As New RichTextBox

        ' An empty search string opens the find UI instead of searching.
        If SearchString = "" Then
            ShowFind()
            tempRTB.Dispose()
            Exit Sub
        End If

        ' A chapter index of -1 means no search is in progress. A backward search then starts at
        ' the last chapter and a forward search at the first.
        If SearchChapterIndex = -1 Then
            If Stepping = -1 Then
                SearchChapterIndex = ListChapters.Items.Count - 1
            Else
                SearchChapterIndex = 0
            End If
        End If

        ' After a failed forward pass the stored index equals Items.Count. A following backward
        ' search is clamped to the last chapter, while another forward search runs no iterations
        ' and reports no more matches.
        If SearchChapterIndex >= ListChapters.Items.Count Then
            If Stepping = -1 Then
                SearchChapterIndex = ListChapters.Items.Count - 1
            End If
        End If

        ' For a backward search, -1 is kept so the loop below can set it to the last scene once
        ' the chapter's scene count is known.
        If SearchSceneIndex = -1 Then
            If Stepping <> -1 Then
                SearchSceneIndex = 0
            End If
        End If

        ' Reset in the Finally block below.
        SuppressUpdate = True

        Try

            ' The loop bound follows the direction: down to chapter 0 when backward, up to the
            ' last chapter when forward.
            For i = SearchChapterIndex To If(Stepping = -1, 0, ListChapters.Items.Count - 1) Step Stepping
                ChapID = CInt(ListChapters.Items(i).Tag)
                chapObj = cProject.ChapterByID(ChapID)

                ' Clamps the backward start to the chapter's last scene. This covers a fresh
                ' chapter (-1) or a stored index beyond this chapter's scene count.
                If Stepping = -1 Then
                    If SearchSceneIndex = -1 Then
                        SearchSceneIndex = chapObj.SceneCount - 1
                    ElseIf SearchSceneIndex >= chapObj.SceneCount Then
                        SearchSceneIndex = chapObj.SceneCount - 1
                    End If
                End If

                For j = SearchSceneIndex To If(Stepping = -1, 0, chapObj.SceneCount - 1) Step Stepping
                    ' j is 0-based here, but SceneIDByIndex is 1-based, hence j + 1.
                    SceneObj = cProject.SceneByID(chapObj.SceneIDByIndex(j + 1))
                    ' Setting Rtf throws when the stored text is not valid RTF, so the raw text is
                    ' used as plain text instead.
                    Try
                        tempRTB.Rtf = SceneObj.TextRTF
                    Catch ex As Exception
                        tempRTB.Text = SceneObj.TextRTF
                    End Try
                    Buffer = tempRTB.Text
                    If Stepping = -1 Then
                        ' A SearchLoc of 0 means start from the end. For a 50-character scene,
                        ' SearchLoc becomes 50 before the search below.
                        If SearchLoc = 0 Then
                            SearchLoc = Buffer.Length
                        End If
                        ' A previous hit at position 1 leaves nothing before it, so the scene is
                        ' finished and SearchLoc drops to 0.
                        If SearchLoc > 1 Then
                            If UseRegex Then

                                ' The pattern follows the 7-character "@Regex " prefix.
                                ' RightToLeft makes Match scan leftward from SearchLoc - 1, so the
                                ' match found is the nearest one before the previous hit.
                                Dim rx As New System.Text.RegularExpressions.Regex(SearchString.Substring(7), System.Text.RegularExpressions.RegexOptions.RightToLeft)
                                Dim m As System.Text.RegularExpressions.Match = rx.Match(Buffer, SearchLoc - 1)

                                If m.Success Then
                                    ' Converts the 0-based regex index to the 1-based position
                                    ' used by InStr. For example, index 9 gives SearchLoc 10.
                                    SearchLoc = m.Index + 1
                                    ' Holds the matched text for the current hit and is emptied on
                                    ' a miss.
                                    SearchRegexFound = m.Value
                                Else
                                    SearchLoc = 0
                                    SearchRegexFound = ""
                                End If


                            ElseIf CaseSensitive Then
                                ' Limiting the search to the first SearchLoc - 1 characters keeps
                                ' matches starting before the previous hit, so the same hit is not
                                ' returned again. Binary comparison makes it case-sensitive.
                                SearchLoc = InStrRev(Buffer, SearchString, SearchLoc - 1, CompareMethod.Binary)
                            Else
                                SearchLoc = InStrRev(Buffer, SearchString, SearchLoc - 1, CompareMethod.Text)
                            End If
                        Else
                            SearchLoc = 0
                        End If
                    Else
                        If UseRegex Then

                            ' Forward regex search starts at 0-based index SearchLoc, which is one
                            ' character past the previous hit's start. With SearchLoc 10 (hit at
                            ' index 9), matching resumes at index 10; with SearchLoc 0 it starts
                            ' at the beginning.
                            Dim rx As New System.Text.RegularExpressions.Regex(SearchString.Substring(7))
                            Dim m As System.Text.RegularExpressions.Match = rx.Match(Buffer, SearchLoc)

                            If m.Success Then
                                SearchLoc = m.Index + 1
                                SearchRegexFound = m.Value
                            Else
                                SearchLoc = 0
                                SearchRegexFound = ""
                            End If


                        ElseIf CaseSensitive Then
                            ' Starting at SearchLoc + 1 skips the previous hit's first character.
                            ' CompareMethod.Text in the next branch ignores case.
                            SearchLoc = InStr(SearchLoc + 1, Buffer, SearchString, CompareMethod.Binary)
                        Else
                            SearchLoc = InStr(SearchLoc + 1, Buffer, SearchString, CompareMethod.Text)
                        End If
                    End If
                    ' A miss leaves SearchLoc at 0, so the next scene is searched from its edge. A
                    ' hit exits with j still pointing at the matching scene.
                    If SearchLoc > 0 Then
                        SearchSceneID = SceneObj.ID
                        Found = True
                        Exit For
                    End If
                Next
                ' Leaves i on the matching chapter so it can be stored below.
                If Found Then Exit For
                ' The next chapter starts fresh. Backward uses -1, which is resolved to that
                ' chapter's last scene; forward uses 0.
                If Stepping = -1 Then
                    SearchSceneIndex = -1
                Else
                    SearchSceneIndex = 0
                End If
                SearchLoc = 0
            Next

            ' Stores the loop counters for the next call. After a pass with no hit, i is past the
            ' end: Items.Count going forward, -1 going backward. A -1 makes the next call restart
            ' from the appropriate end.
            SearchChapterIndex = i
            SearchSceneIndex = j

            If Found Then
                Dim SelChap As Boolean
                ' If the hit is in a different chapter than the focused one, that chapter is
                ' deselected. The hit's chapter is then looked up by its ID key and the scene list
                ' is refilled around the hit scene.
                If ListChapters.FocusedItem Is Nothing Then
                    SelChap = True
                ElseIf CInt(ListChapters.FocusedItem.Tag) <> ChapID Then
                    ListChapters.FocusedItem.Selected = False
                    SelChap = True
                Else
                    SelChap = False
                End If
                If SelChap Then
                    ListChapters.FocusedItem = ListChapters.Items(CStr(ChapID))
                    ListChapters.FocusedItem.Selected = True
                    ListChapters.FocusedItem.EnsureVisible()
                    FillSceneList(SearchSceneID)
                Else
                    ' Same chapter: the scene list is already filled, so only the selection
                    ' changes, and only when the hit scene is not already selected.
                    If ListScenes.Items.ContainsKey(CStr(SearchSceneID)) Then
                        If Not (ListScenes.Items.Item(CStr(SearchSceneID)).Selected) Then
                            If ListScenes.SelectedItems.Count > 0 Then
                                ' Deselects from the end, because SelectedItems shrinks as each
                                ' item is deselected.
                                For l = ListScenes.SelectedItems.Count - 1 To 0 Step -1
                                    ListScenes.SelectedItems(l).Selected = False
                                Next
                            End If
                            If ListScenes.Items.ContainsKey(CStr(SearchSceneID)) Then
                                ListScenes.Items.Item(CStr(SearchSceneID)).Selected = True
                                ListScenes.Items.Item(CStr(SearchSceneID)).EnsureVisible()
                            End If
                        End If
                    End If
                End If
                ' Reloads the scene view only when the hit lies in a scene other than the
                ' displayed one.
                If mvarDisplayedSceneID <> SearchSceneID Then
                    mvarSelectedSceneID = SearchSceneID
                    DisplaySelectedScene()
                End If
                DisplaySearchResult()

            Else
                clsShared.cLang.TransMsgBox("No more matches")
            End If

            SuppressUpdate = False

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        Finally
            ' Runs even when an exception was logged, so updates are never left suppressed.
            SuppressUpdate = False
            tempRTB.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Returns the integer in the focused item's Tag. Returns -1 when nothing is focused or when
    ''' the Tag cannot be converted, because the conversion error is swallowed.
    ''' </summary>
    Private Function GetIDFromFocusedItemTag(ByRef SelectedList As ListView) As Integer
        Dim Item As ListViewItem = SelectedList.FocusedItem
        GetIDFromFocusedItemTag = -1
        Try
            If Not Item Is Nothing Then
                GetIDFromFocusedItemTag = CInt(Item.Tag)
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Sub OpenSettingsFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSettingsFolderToolStripMenuItem.Click
        clsShared.cFile.RunFile(DATAPATH)
    End Sub

    ''' <summary>
    ''' txtSceneTitle.Tag holds the last committed title. The scene and its list row are updated
    ''' only when the text differs from it, and the Tag is then moved forward.
    ''' </summary>
    Private Sub txtSceneTitle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSceneTitle.LostFocus
        If DisplayedSceneID() > 0 Then
            Dim SceneID As Integer = DisplayedSceneID()
            Dim SceneObj As clsScene = cProject.SceneByID(SceneID)
            If CStr(txtSceneTitle.Tag) <> txtSceneTitle.Text Then
                SceneObj.Title = txtSceneTitle.Text
                txtSceneTitle.Tag = txtSceneTitle.Text
                UpdateListItemFromScene(ListScenes.Items(CStr(SceneID)), SceneID)
            End If
        End If
    End Sub

    Private Sub SetReportWidthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetReportWidthToolStripMenuItem.Click
        ' The current width, defaulting to 790, is shown as the default answer in the input box.
        Dim i As Integer = clsShared.cSettings.sGet("ReportWidth", 790)
        Dim j As Integer = 0
        Try
            ' InputBox returns a string that is converted implicitly. Cancel (an empty string) or
            ' non-numeric text throws, leaving j at 0.
            j = InputBox("Enter the new report width in pixels. Min 600, Max 1800, Default 790.", ProgName, CStr(i))
        Catch ex As Exception
        End Try
        ' Only 600 to 1800 inclusive is saved. A j of 0 from a failed conversion, or a value such
        ' as 1801, leaves the setting unchanged without a message.
        If j >= 600 And j <= 1800 Then
            clsShared.cSettings.sSet("ReportWidth", j)
        End If
    End Sub

    ''' <summary>
    ''' The reference is cleared even if Dispose throws, so later checks see no storyboard.
    ''' </summary>
    Private Sub DisposeOfStoryBoard()
        Try
            If Not Storyboard Is Nothing Then
                Storyboard.Dispose()
            End If
        Catch ex As Exception
        End Try
        Storyboard = Nothing
    End Sub

    Private Sub CloseExternalWindows()
        DisposeOfStoryBoard()
        CloseSceneListIfOpen()
    End Sub

    ''' <summary>
    ''' Stops TimerUpdate, which is not restarted here. Returns False when editor windows are open,
    ''' when the user cancels the warning, or when saving fails. A blank project returns True
    ''' without prompting.
    ''' </summary>
    Private Function SaveAndContinue(ByVal WarningMessage As String) As Boolean
        Dim tmpAnswer As Boolean = False
        TimerUpdate.Stop()

        If EditorWindowsOpenWarning() Then
            Exit Function
        End If

        If cProject.NotBlank Then
            If clsShared.cLang.TransMsgBox(WarningMessage, vbOKCancel) <> vbCancel Then
                If SaveProject(False) Then
                    ' External windows are closed only after a successful save.
                    CloseExternalWindows()
                    tmpAnswer = True
                End If
            End If
        Else
            tmpAnswer = True
        End If
        Return tmpAnswer
    End Function


    Private Sub AutomaticallyAddItemsToScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticallyAddItemsToScenesToolStripMenuItem.Click
        ' Each of the three auto-attach commands asks first and does nothing on No.
        If clsShared.cLang.TransMsgBox("This will scan every scene in the project and automatically attach items to the scenes where they're mentioned. Proceed?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        cProject.AutoAttachItems()
    End Sub

    Private Sub AutomaticallyAddLocationsToScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticallyAddLocationsToScenesToolStripMenuItem.Click
        If clsShared.cLang.TransMsgBox("This will scan every scene in the project and automatically attach locations to the scenes where they're mentioned. Proceed?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        cProject.AutoAttachLocations()
    End Sub

    Private Sub txtSceneTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSceneTitle.TextChanged
    End Sub

    Private Sub AutomaticallyAddCharactersToScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticallyAddCharactersToScenesToolStripMenuItem.Click
        If clsShared.cLang.TransMsgBox("This will scan every scene in the project and automatically attach characters to the scenes where they're mentioned. Proceed?", vbYesNo) = vbNo Then
            Exit Sub
        End If
        cProject.AutoAttachCharacters()
    End Sub


    Private Sub ToYWriter5FormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToYWriter5FormatToolStripMenuItem.Click
        ExportYW5Chapters(True)
    End Sub

    ''' <summary>
    ''' With ToFile set, the user is told where the file is; otherwise the file's text is copied to
    ''' the clipboard. If no chapters are selected, every chapter and scene is pruned from the copy.
    ''' If the reload fails, nothing is written and no message is shown.
    ''' </summary>
    Private Sub ExportYW5Chapters(ByVal ToFile As Boolean)
        If EditorWindowsOpenWarning() Then
            Exit Sub
        End If

        ' Saving first makes the copy loaded from FileWithPath below match what is on screen.
        SaveProject(False)
        Dim ExportFolder As String = cProject.ExportFolder
        clsShared.cFile.MkMissingDir(ExportFolder)
        Dim ChapterIDs, SceneIDs, CharIDs, LocIDs, ItemIDs As Collection
        Dim ChID, SceneID, i As Integer
        Dim NewProject As New clsProject
        Dim NewFileName As String
        Dim li As ListViewItem
        Dim Sc As clsScene
        Dim ID As String
        Dim Cont As String

        Randomize(Now.ToOADate)

        ' Int(Rnd() * 100) is 0 to 99 and is padded to three digits. For example, 42 gives
        ' "ExportedChapters_042.ywc5". A name already in the folder gets a numeric suffix.
        NewFileName = IO.Path.Combine(ExportFolder, "ExportedChapters_" & Format(Int(Rnd() * 100), "000") & ".ywc5")
        Dim NameSuffix As Integer = 0
        Do While IO.File.Exists(NewFileName)
            NameSuffix += 1
            NewFileName = IO.Path.Combine(ExportFolder, "ExportedChapters_" & Format(Int(Rnd() * 100), "000") & "_" & NameSuffix & ".ywc5")
        Loop

        ChapterIDs = New Collection
        SceneIDs = New Collection
        LocIDs = New Collection
        ItemIDs = New Collection
        CharIDs = New Collection
        ID = ""

        ' Selected chapter IDs are keyed by their string form, so the Contains checks below are
        ' key lookups.
        For Each li In ListChapters.SelectedItems
            ChapterIDs.Add(li.Tag, CStr(li.Tag))
        Next

        If NewProject.Load(cProject.FileWithPath, True) Then
            ' The copy is retargeted and saved before pruning, so the open project's file is never
            ' overwritten.
            NewProject.FileWithPath = NewFileName
            NewProject.QuickSaveYWCompacted5()
            For i = 1 To NewProject.SceneCount
                SceneID = NewProject.Scenes.SceneByIndex(i).ID
                ChID = NewProject.SceneByID(SceneID).BelongsToChID
                If ChapterIDs.Contains(CStr(ChID)) Then
                    SceneIDs.Add(SceneID, CStr(SceneID))
                End If
            Next
            ' Removals run from the last index down, because removing an entry shifts the indexes
            ' after it.
            For i = NewProject.SceneCount To 1 Step -1
                SceneID = NewProject.Scenes.SceneByIndex(i).ID
                If SceneIDs.Contains(CStr(SceneID)) = False Then
                    NewProject.RemoveSceneByID(SceneID)
                End If
            Next
            ' Gathers every character, location and item referenced by the remaining scenes. Only
            ' those are kept in the copy.
            For Each Sc In NewProject.Scenes
                For i = 1 To Sc.CharCount
                    ID = CStr(Sc.CharIDByIndex(i))
                    If CharIDs.Contains(ID) = False Then
                        CharIDs.Add(ID, ID)
                    End If
                Next
                For i = 1 To Sc.LocationCount
                    ID = CStr(Sc.LocationIDByIndex(i))
                    If LocIDs.Contains(ID) = False Then
                        LocIDs.Add(ID, ID)
                    End If
                Next
                For i = 1 To Sc.ItemCount
                    ID = CStr(Sc.ItemIDByIndex(i))
                    If ItemIDs.Contains(ID) = False Then
                        ItemIDs.Add(ID, ID)
                    End If
                Next
            Next
            For i = NewProject.CharCount To 1 Step -1
                SceneID = NewProject.Chars.CharByIndex(i).ID
                If CharIDs.Contains(CStr(SceneID)) = False Then
                    NewProject.RemoveCharByID(SceneID)
                End If
            Next
            For i = NewProject.LocationCount To 1 Step -1
                SceneID = NewProject.Locations.LocationByIndex(i).ID
                If LocIDs.Contains(CStr(SceneID)) = False Then
                    NewProject.RemoveLocationByID(SceneID)
                End If
            Next
            For i = NewProject.ItemCount To 1 Step -1
                SceneID = NewProject.Items.ItemByIndex(i).ID
                If ItemIDs.Contains(CStr(SceneID)) = False Then
                    NewProject.RemoveItemByID(SceneID)
                End If
            Next
            ' Chapters go last. RemoveChapterOnlyByID is used because the scenes of unselected
            ' chapters are already gone.
            For i = NewProject.ChapterCount To 1 Step -1
                ChID = NewProject.Chapters.ChapterByIndex(i).ID
                If ChapterIDs.Contains(CStr(ChID)) = False Then
                    NewProject.RemoveChapterOnlyByID(ChID)
                End If
            Next
            NewProject.ClearWordLogs()
            NewProject.QuickSaveYWCompacted5()
            NewProject = Nothing
            ' Both settings are rewritten to the open project's path after the export copy has
            ' been loaded and saved.
            clsShared.cSettings.sSet("LastProjectFile", cProject.FileWithPath)
            clsShared.cSettings.sSet("LastProjectLoaded", cProject.FileWithPath)

            If ToFile Then
                clsShared.cLang.TransMsgBox("Your exported chapters are contained in this file: @1@You can now import this file into another project.", vbOKOnly, "", NewFileName & vbCrLf)
            Else
                Cont = ""
                clsShared.cFile.ReadTextAuto(NewFileName, Cont, True)
                ' Uses the plain Text clipboard format when the system default encoding is
                ' single-byte, and UnicodeText otherwise.
                Clipboard.SetText(Cont, If(System.Text.Encoding.Default.IsSingleByte, TextDataFormat.Text, TextDataFormat.UnicodeText))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Only chapters that are not unused and are of normal type are written. A scene is included
    ''' when it is not unused and either has no export condition or is marked for RTF.
    ''' </summary>
    Private Sub ToRTFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToRTFToolStripMenuItem.Click

        If ListChapters.SelectedItems.Count = 0 Then
            MsgBox("Please select one or more chapters first")
            Exit Sub
        End If

        ' Each variable gets its own new RichTextBox. TempRTB builds each formatted fragment, and
        ' DocRTB accumulates the whole document.
        Dim DocRTB, TempRTB As New RichTextBox
        Dim FileName, ExportFile, FontName As String
        Dim i, j, valid As Integer
        Dim FontSize As Single
        Dim LI As ListViewItem
        Dim ChapObj As clsChapter
        Dim SceneObj As clsScene
        Dim ReportText As String
        FontName = clsShared.cSettings.sGet("EditorFontName", "Arial")
        FontSize = clsShared.cSettings.sGet("EditorFontSize", 10)

        ExportFile = "ExportedChapters.rtf"

        If ListChapters.SelectedItems.Count = 1 Then
            ' A single selected chapter names the file. If stripping leaves only ".rtf", the
            ' default name is used instead.
            ExportFile = clsShared.cFile.StripBadFileChar(ListChapters.SelectedItems(0).Text) & ".rtf"
            If ExportFile = ".rtf" Then ExportFile = "ExportedChapters.rtf"
        End If

        ' An empty result means the dialog was cancelled, and nothing is written.
        FileName = clsShared.cFileSel.GetOutputFilename("Specify your chapter file", cProject.ProjectPath, ExportFile, "*.rtf", clsShared.cSettings.sGet("OverwriteExport", False) = False)

        valid = 0
        i = 0

        If FileName <> "" Then

            Try
                For Each LI In ListChapters.SelectedItems
                    ChapObj = cProject.ChapterByID(LI.Tag)
                    If ChapObj.Unused = False And ChapObj.Type = ChapterTypes.ChapterNormal Then
                        ' valid counts chapters written so far. From the second chapter on, a
                        ' page-break paragraph is inserted ahead of the heading.
                        valid += 1
                        TempRTB.Text = vbCrLf & vbCrLf & vbCrLf & ChapObj.Title & vbCrLf & vbCrLf
                        If valid > 1 Then
                            TempRTB.Select(0, 0)
                            TempRTB.SelectedRtf = "{\rtf1\ansi\ansicpg1252\deff0\deflang3081\uc1 \pard \page \widowctrl \par }"
                        End If
                        TempRTB.SelectAll()
                        TempRTB.SelectionAlignment = HorizontalAlignment.Center
                        ' The font is applied to the selection and then disposed by Using.
                        Using HeadFont As New Drawing.Font(FontName, FontSize + 2, FontStyle.Bold)
                            TempRTB.SelectionFont = HeadFont
                        End Using
                        ' Fragments are inserted by placing the caret one character before the
                        ' document's end and then setting SelectedRtf.
                        If DocRTB.TextLength > 0 Then DocRTB.Select(DocRTB.TextLength - 1, 0)
                        DocRTB.SelectedRtf = TempRTB.Rtf
                        For j = 1 To ChapObj.SceneCount
                            SceneObj = cProject.SceneByID(ChapObj.SceneIDByIndex(j))
                            If SceneObj.ExportCondSpecific = False Or SceneObj.ExportWhenRTF = True Then
                                If SceneObj.Unused = False Then
                                    DocRTB.Select(DocRTB.TextLength - 1, 0)
                                    ' i counts scenes written across all chapters. A centered "* *
                                    ' *" separator goes before every scene after the first, unless
                                    ' that scene is set to append to the previous one.
                                    If i >= 1 Then
                                        If SceneObj.AppendToPrevious = False Then
                                            TempRTB.Text = vbCrLf & "* * *" & vbCrLf & vbCrLf
                                            TempRTB.SelectAll()
                                            TempRTB.SelectionAlignment = HorizontalAlignment.Center
                                            Using SepFont As New Drawing.Font(FontName, FontSize)
                                                TempRTB.SelectionFont = SepFont
                                            End Using
                                            DocRTB.SelectedRtf = TempRTB.Rtf
                                        End If
                                    End If
                                    Using SceneFont As New Drawing.Font(FontName, FontSize)
                                        ReportText = modSubs.RTFWithParsedVars(cProject, SceneObj.TextRTF, SceneFont)
                                    End Using
                                    ReformatRTFPara(ReportText)
                                    DocRTB.SelectedRtf = ReportText
                                    i += 1
                                End If
                            End If
                        Next
                    End If
                Next
                ' The file is written only when some text was produced; the folder holding it is
                ' then opened.
                If DocRTB.TextLength > 0 Then
                    clsShared.cFile.WriteTextFile(FileName, DocRTB.Rtf)
                    clsShared.cFile.RunFile(clsShared.cFile.PathOnly(FileName))
                End If
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try

        End If

        DocRTB.Dispose()
        TempRTB.Dispose()

    End Sub

    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Shift with Up or Down re-enables list updates.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            If e.Shift Then
                SuppressUpdate = False
            End If
        End If
        ' Checks live keyboard state rather than e's modifier flags. Ctrl+Shift with X, E, S or B
        ' runs LaTeX export, scene editing, save (non-blank projects only) or a full backup.
        If My.Computer.Keyboard.ShiftKeyDown And My.Computer.Keyboard.CtrlKeyDown Then
            If e.KeyCode = Keys.X Then
                e.Handled = True
                Dim Exporter As New clsExportToLaTeX
                Exporter.Export(cProject, True)
            ElseIf e.KeyCode = Keys.E Then
                e.Handled = True
                EditCurrentScene()
            ElseIf e.KeyCode = Keys.S Then
                e.Handled = True
                If cProject.NotBlank Then
                    SaveProject(True)
                End If
            ElseIf e.KeyCode = Keys.B Then
                e.Handled = True
                DoCompleteBackup()
            End If
        End If
    End Sub

    Private Sub ListScenes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListScenes.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Under Option Strict Off, each masked ModifierKeys value counts as True when nonzero.
            ' A left click with Shift or Control therefore clears SuppressUpdate.
            If (Control.ModifierKeys And Keys.Shift) Or (Control.ModifierKeys And Keys.Control) Then
                SuppressUpdate = False
            End If
        End If
    End Sub

    Private Sub PrintsScenesPerTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintsScenesPerTagToolStripMenuItem.Click
        Dim Printer As New clsPrintScenesPerTag
        Printer.PrintScenesPerTag(cProject)
        Printer = Nothing
    End Sub

    Private Sub PrintCharactersPerTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCharactersPerTagToolStripMenuItem.Click
        Dim Printer As New clsPrintCharPerTag
        Printer.PrintCharPerTag(cProject)
        Printer = Nothing
    End Sub

    Private Sub PrintLocationsPerTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintLocationsPerTagToolStripMenuItem.Click
        Dim Printer As New clsPrintLocPerTag
        Printer.PrintLocPerTag(cProject)
        Printer = Nothing
    End Sub

    Private Sub PrintItemsPerTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintItemsPerTagToolStripMenuItem.Click
        Dim Printer As New clsPrintItemPerTag
        Printer.PrintItemPerTag(cProject)
        Printer = Nothing
    End Sub

    Private Sub PrintProgress(ByVal ProgressString As String)
        tssPrintProgress.Text = ProgressString
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Setting Value outside Minimum..Maximum throws. That error is swallowed and the status text
    ''' is still updated.
    ''' </summary>
    Private Sub PrintProgress(ByVal ProgressString As String, ByVal Count As Integer, ByVal Max As Integer)
        Try
            tssProgress.Minimum = 0
            tssProgress.Maximum = Max
            tssProgress.Value = Count
            tssProgress.Visible = True
        Catch ex As Exception
        End Try
        tssPrintProgress.Text = ProgressString
        cDelay.DoEvents()
    End Sub

    ''' <summary>
    ''' Errors from the splash, including a missing one, are ignored so progress reporting never
    ''' interrupts loading.
    ''' </summary>
    Private Sub ProjectProgress(ByVal ProgressString As String)
        Try
            Splash.UpdateSplash(ProgressString)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The splash form is created once and reused. Project progress and hide events are routed to
    ''' it.
    ''' </summary>
    Private Sub CreateProjectSplash()
        Try
            If Splash Is Nothing Then
                Splash = New frmSplash(My.Resources.yWriter5Splash)
            End If
            Splash.Show()
            cDelay.DoEventsForced()
            AddHandler cProject.Progress, AddressOf ProjectProgress
            AddHandler cProject.HideSplash, AddressOf HideProjectSplash
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub HideProjectSplash()
        Try
            ' Unhooks progress reporting before hiding.
            RemoveHandler cProject.Progress, AddressOf ProjectProgress
            Splash.Hide()
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub mnuUIFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUIFont.Click
    End Sub

    Private Sub BackupToFTPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupToFTPToolStripMenuItem.Click
    End Sub

End Class
End Namespace
