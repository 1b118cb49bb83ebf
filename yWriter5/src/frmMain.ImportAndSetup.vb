' Adds outside text and whole projects to the open project, and handles several main-window menus,
' startup steps and list events. The append handler loads the other project separately, then
' copies characters, items, locations, chapters and scenes in that order, because each step uses
' the ID maps built by the steps before it. Each map is a collection of throwaway copies that keep
' the old ID in ID and the new ID as text in Tags. Other members enable menus only when cProject
' is loaded, rebuild the status menus, restore the layout from cSettings and choose which project
' to open at startup; failures are written to cLog.
Imports SJVars.clsShared
Imports Lorbeto
Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Needs a selected chapter with an ID above zero. Each chosen file becomes one scene in that
    ''' chapter and is saved straight away, so if a later file fails, the scenes already added stay
    ''' in the project.
    ''' </summary>
    Private Sub ScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScenesToolStripMenuItem.Click


        Dim iChapterSel As Integer
        Dim oScene As yW5Lib.clsScene
        Dim sFileData As String
        Dim sFile As String
        Dim col As Microsoft.VisualBasic.Collection
        Dim cc As Integer
        Try
            iChapterSel = SelectedChapterID()

            If iChapterSel <= 0 Then
                cLang.TransMsgBox("Select a chapter first")
                Exit Sub
            End If
            cLang.TransMsgBox("Select one or more txt/rtf files, and yWriter will add them to the selected chapter as scenes.@1@(Note that the original files will be copied into the project, and left untouched.)", MsgBoxStyle.OkOnly, "", vbCrLf)

            sFileData = ""
            sFile = ""
            ' The filter offers only txt and rtf files. The returned VB Collection is 1-based,
            ' which is why the loop runs from 1 to Count.
            col = cFileSel.GetFiles(cProject.ProjectPath, "Select one or more txt/rtf files", "*.TXT;*.RTF")
            If col.Count > 0 Then
                For cc = 1 To col.Count
                    sFile = CStr(col(cc))
                    ' Empty entries are skipped, so no scene is made for them.
                    If sFile <> "" Then
                        ' The file's contents end up in sFileData, which the RTF test and TextRTF
                        ' below then use.
                        cFile.ReadTextFile(sFile, sFileData)
                        oScene = New yW5Lib.clsScene
                        ' The scene title is the file name with its folder and extension taken
                        ' off, so a file named Ch1.txt gives the title Ch1.
                        oScene.Title = cFile.FileOnly(cFile.FileWithoutExt(sFile))
                        ' An rtf file's contents go into TextRTF as read; a txt file's text is made
                        ' RTF first (Mono takes plain text as RTF and drops its line breaks).
                        If Not sFileData.StartsWith("{\rtf") Then sFileData = New RichTextBox With {.Text = sFileData}.Rtf
                        oScene.TextRTF = sFileData

                        cProject.AddSceneToProjectAndChapter(oScene, iChapterSel)
                        oScene.Save()
                    End If
                Next
                ' The word-count log is updated once, after all files are in, and only when at
                ' least one file was chosen.
                cProject.UpdateWCLog()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Errors jump to L0, which logs them and resumes at the next statement, so one failed step
    ''' does not stop the rest of the merge. A project must be loaded, and the chosen file must not
    ''' sit in the current project's folder.
    ''' </summary>
    Private Sub AppendYWriter5ProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppendYWriter5ProjectToolStripMenuItem.Click

        On Error GoTo L0

        If cProject.IsEmpty Then
            cLang.TransMsgBox("No project loaded - cannot append to it.")
            Exit Sub
        End If

        Dim bExists As Boolean
        Dim colOldChapters As Collection
        Dim oChapterCopy As yW5Lib.clsChapter
        Dim ccSceneChar As Integer
        Dim colOldChars As Collection
        Dim colOldItems As Collection
        Dim colOldLocs As Collection
        Dim colNewScenes As Collection
        Dim colScenesInChapter As Collection
        Dim colSceneIDs As Collection
        Dim oChapter As yW5Lib.clsChapter
        Dim oCharacter As yW5Lib.clsCharacter
        Dim oCharacterCopy As yW5Lib.clsCharacter
        Dim iID As Integer
        Dim oItem As yW5Lib.clsItem
        Dim oItemCopy As yW5Lib.clsItem
        Dim oLocation As yW5Lib.clsLocation
        Dim oLocationCopy As yW5Lib.clsLocation
        Dim oProj As yW5Lib.clsProject
        Dim oScene As yW5Lib.clsScene
        Dim oSceneCopy As yW5Lib.clsScene
        Dim sAppendFile As String = ""

        sAppendFile = cFileSel.GetFile(cSpecialFolders.MyDocsFolder, "*.yw5;*.ywc5")
        If sAppendFile = "" Then Exit Sub
        ' Both folders get a trailing slash before they are compared, so a path with the slash and
        ' one without it still match. Any project file in the same folder is refused, not only the
        ' open one.
        If cFile.AddSlashIfMissing(cFile.PathOnly(sAppendFile)) = cFile.AddSlashIfMissing(cProject.ProjectPath) Then
            cLang.TransMsgBox("You can't add a project to itself!")
            Exit Sub
        End If

        oProj = New yW5Lib.clsProject
        ' The other project is loaded into its own clsProject, so its objects can be renumbered
        ' and moved across without touching the open project until they are added.
        oProj.Load(sAppendFile, True)

        ' These collections are the old-to-new ID maps. Each entry's ID is the ID in the appended
        ' project, and its Tags holds the ID it received here.
        colOldChars = New Collection
        colOldItems = New Collection
        colOldLocs = New Collection
        colNewScenes = New Collection
        colOldChapters = New Collection

        ' The busy cursor stays on until NormalMouse near the end, which still runs after logged
        ' errors because of Resume Next.
        cSubs.BusyMouse()

        '**** ADD CHARS, ITEMS AND LOCS IF NOT ALREADY THERE ****
        For Each oCharacter In oProj.Chars

            ' A character counts as already present only when its ID is in use here and the
            ' character with that ID has the same title. Example: incoming ID 3 "Anna" against an
            ' existing ID 3 "Anna" is reused with no map entry; against an existing ID 3 "Ben",
            ' Anna is added as a new character.
            bExists = False
            If cProject.Chars.IDUsed(oCharacter.ID) Then
                If cProject.CharByID(oCharacter.ID).Title = oCharacter.Title Then
                    bExists = True
                End If
            End If
            If Not bExists Then
                oCharacterCopy = New yW5Lib.clsCharacter
                oCharacterCopy.ID = oCharacter.ID
                oCharacterCopy.Title = oCharacter.Title
                ' The ID is cleared before AddChar, and whatever ID AddChar leaves on the object
                ' is taken as the new one.
                oCharacter.ID = 0
                cProject.AddChar(oCharacter)
                iID = oCharacter.ID 'rem cos next line sets to 0
                oCharacterCopy.Tags = CStr(iID)
                ' The map entry is keyed by the new ID as text.
                colOldChars.Add(oCharacterCopy, CStr(iID))
            End If
        Next

        ' Items follow the same rule as characters: reuse only when both ID and title match,
        ' otherwise add the item and record old and new IDs.
        For Each oItem In oProj.Items

            bExists = False
            If cProject.Items.IDUsed(oItem.ID) Then
                If cProject.ItemByID(oItem.ID).Title = oItem.Title Then
                    bExists = True
                End If
            End If
            If Not bExists Then
                oItemCopy = New yW5Lib.clsItem
                oItemCopy.ID = oItem.ID
                oItemCopy.Title = oItem.Title
                oItem.ID = 0
                cProject.AddItem(oItem)
                iID = oItem.ID 'rem cos next line sets to 0
                oItemCopy.Tags = CStr(iID)
                colOldItems.Add(oItemCopy, CStr(iID))
            End If
        Next
        ' Locations follow the same ID-and-title rule as characters and items.
        For Each oLocation In oProj.Locations

            bExists = False
            If cProject.Locations.IDUsed(oLocation.ID) Then
                If cProject.LocationByID(oLocation.ID).Title = oLocation.Title Then
                    bExists = True
                End If
            End If
            If Not bExists Then
                oLocationCopy = New yW5Lib.clsLocation
                oLocationCopy.ID = oLocation.ID
                oLocationCopy.Title = oLocation.Title
                oLocation.ID = 0
                cProject.AddLocation(oLocation)
                iID = oLocation.ID 'rem cos next line sets to 0
                oLocationCopy.Tags = CStr(iID)
                colOldLocs.Add(oLocationCopy, CStr(iID))
            End If
        Next

        '**** ADD CHAPTERS ****
        For Each oChapter In oProj.Chapters
            ' Chapters are never matched against existing ones. Every incoming chapter is added,
            ' and its map entry is recorded without a key.
            oChapterCopy = New yW5Lib.clsChapter
            oChapterCopy.ID = oChapter.ID
            oChapterCopy.Title = oChapter.Title
            ' The old ID survives only in the copy; whatever ID AddChapter leaves on the chapter
            ' is recorded as the new one. It goes after the chapters already there.
            oChapter.ID = 0
            oChapter.SortOrder = 0
            cProject.AddChapter(oChapter)
            iID = oChapter.ID 'rem cos next line sets to 0
            oChapterCopy.Tags = CStr(iID)
            colOldChapters.Add(oChapterCopy)
        Next

        '**** ADD SCENES ****
        For Each oScene In oProj.Scenes

            '*** First fix Chars, Items & Locs to new IDs ***
            ' The scene's IDs are read, cleared and added back in their order, each mapped once, as
            ' an old ID may equal another copy's new ID. Only IDs of copied characters are
            ' rewritten; IDs matched to an existing character are left as they are.
            colSceneIDs = New Collection
            ' Scene character indexes run from 1 to CharCount.
            For ccSceneChar = 1 To oScene.CharCount
                colSceneIDs.Add(oScene.CharIDByIndex(ccSceneChar))
            Next
            oScene.RemoveAllChar()
            For Each iID In colSceneIDs
                For Each oCharacterCopy In colOldChars
                    ' Example: an incoming character with old ID 2 was added as 7, so a scene
                    ' listing 2 now lists 7. The Exit For stops after the first match, so each ID
                    ' is translated only once.
                    If iID = oCharacterCopy.ID Then iID = CInt(oCharacterCopy.Tags) : Exit For
                Next
                oScene.AddCharByID(iID)
            Next
            colSceneIDs = New Collection
            ' Items are rebuilt the same way, through colOldItems.
            For ccSceneChar = 1 To oScene.ItemCount
                colSceneIDs.Add(oScene.ItemIDByIndex(ccSceneChar))
            Next
            oScene.RemoveAllItems()
            For Each iID In colSceneIDs
                For Each oItemCopy In colOldItems
                    If iID = oItemCopy.ID Then iID = CInt(oItemCopy.Tags) : Exit For
                Next
                oScene.AddItemByID(iID)
            Next
            colSceneIDs = New Collection
            ' Locations are rebuilt the same way, through colOldLocs.
            For ccSceneChar = 1 To oScene.LocationCount
                colSceneIDs.Add(oScene.LocationIDByIndex(ccSceneChar))
            Next
            oScene.RemoveAllLoc()
            For Each iID In colSceneIDs
                For Each oLocationCopy In colOldLocs
                    If iID = oLocationCopy.ID Then iID = CInt(oLocationCopy.Tags) : Exit For
                Next
                oScene.AddLocationByID(iID)
            Next
            oSceneCopy = New yW5Lib.clsScene
            oSceneCopy.ID = oScene.ID
            oSceneCopy.Title = oScene.Title
            ' When the appended project has no chapters, its scenes go into the focused chapter of
            ' ListChapters, or the first row if none is focused. If the list is empty,
            ' BelongsToChID keeps its incoming value.
            If colOldChapters.Count = 0 Then
                If ListChapters.Items.Count <> 0 Then
                    If ListChapters.FocusedItem Is Nothing Then
                        oScene.BelongsToChID = CInt(ListChapters.Items(0).Tag)
                    Else
                        oScene.BelongsToChID = CInt(ListChapters.FocusedItem.Tag)
                    End If
                End If
            Else
                ' The scene's old chapter ID is swapped for the new one. When no chapter copy
                ' matches, the value is left unchanged.
                For Each oChapterCopy In colOldChapters
                    If oScene.BelongsToChID = oChapterCopy.ID Then
                        oScene.BelongsToChID = CInt(oChapterCopy.Tags)
                        Exit For
                    End If
                Next
            End If

            '*** Set ID for saving RTF to proj file, and record ID of copied scene in sceneCopy
            oScene.ID = 0
            ' The scene is added under the already remapped chapter ID.
            cProject.AddSceneToProjectAndChapter(oScene, oScene.BelongsToChID)
            ' Text not yet in memory is loaded from the appended project's folder. This must
            ' happen before ClearRTFFilename and SaveRTF, which write the text into the current
            ' project's folder.
            If oScene.TextRTF = "" Then oScene.LoadRTF(oProj.ProjectPath)

            oScene.ClearRTFFilename()
            oScene.SaveRTF(cProject.ProjectPath)
            ' The new scene ID is read after the add and stored in the copy's Tags, giving the
            ' old-to-new scene map used below.
            iID = oScene.ID 'rem cos next line sets to 0
            oSceneCopy.Tags = CStr(iID)
            colNewScenes.Add(oSceneCopy)
        Next

        ' A single collection is reused for every chapter and cleared at the start of each pass.
        colScenesInChapter = New Collection

        '*** NEXT FIX CHAPTER-SCENESID
        For Each oChapterCopy In colOldChapters
            ' Each copied chapter is looked up in the current project by its new ID, which is
            ' stored in Tags.
            oChapter = cProject.ChapterByID(CInt(oChapterCopy.Tags))
            colScenesInChapter.Clear()
            ' The chapter's scene IDs are taken into the collection before ClearScenes, and the
            ' list is then rebuilt from them.
            For ccSceneChar = 1 To oChapter.SceneCount
                colScenesInChapter.Add(oChapter.SceneIDByIndex(ccSceneChar))
            Next

            oChapter.ClearScenes()
            ' Each pass takes the first remaining ID, adds its new ID if a copied scene matches,
            ' then removes it, so the order is kept. Example: [4, 9] with 4→12 and 9→13 gives [12,
            ' 13]. IDs with no match are dropped.
            While colScenesInChapter.Count > 0
                For Each oSceneCopy In colNewScenes
                    If CInt(colScenesInChapter.Item(1)) = oSceneCopy.ID Then
                        oChapter.AddSceneID(CInt(oSceneCopy.Tags))
                        Exit For
                    End If
                Next
                colScenesInChapter.Remove(1)
            End While
        Next

        oProj = Nothing


        ' The merged project is written out in one full save at the end.
        cProject.FullSaveYW5()

        cSubs.NormalMouse()

        Exit Sub

L0:
        ' Err is logged, and Resume Next continues at the statement after the one that failed.
        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub

    ''' <summary>
    ''' Export entries are enabled only while a project is loaded, and the check is made each time
    ''' the menu opens.
    ''' </summary>
    Private Sub mnuExportProj_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportProj.DropDownOpening

        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(mnuExportProj)
        Else
            cMenuSubs.EnableDropdownItems(mnuExportProj)
        End If

    End Sub
    ''' <summary>
    ''' The data export menu follows the same loaded-project rule.
    ''' </summary>
    Private Sub mnuExportData_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportData.DropDownOpening


        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(mnuExportData)
        Else
            cMenuSubs.EnableDropdownItems(mnuExportData)
        End If

    End Sub

    ''' <summary>
    ''' The backup menu follows the same loaded-project rule.
    ''' </summary>
    Private Sub mnuBackupMenu_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackupMenu.DropDownOpening

        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(mnuBackupMenu)
        Else
            cMenuSubs.EnableDropdownItems(mnuBackupMenu)
        End If

    End Sub

    ''' <summary>
    ''' Returns True while any editor is open, after showing a message and bringing all editor
    ''' windows forward. Returns False otherwise.
    ''' </summary>
    Private Function EditorWindowsOpenWarning() As Boolean

        If Editing() Then
            EditorWindowsOpenWarning = True
            cLang.TransMsgBox("Please close all editor windows first.")
            ShowAllEditorWindows()
            Exit Function
        End If

        EditorWindowsOpenWarning = False

    End Function

    '**** SHOW MAIN MENU STUFF ****
    Private Sub ImportDataToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportDataToolStripMenuItem.DropDownOpening

        ' The import data menu also follows the loaded-project rule.
        If cProject.IsEmpty Then
            cMenuSubs.DisableDropdownItems(ImportDataToolStripMenuItem)
        Else
            cMenuSubs.EnableDropdownItems(ImportDataToolStripMenuItem)
        End If

    End Sub

    ''' <summary>
    ''' Opens the quickstart guide in the browser.
    ''' </summary>
    Private Sub QuickstartGuidePDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickstartGuidePDFToolStripMenuItem.Click
        cWWW.WebSiteVisit("http://help.example/q")
    End Sub

    ''' <summary>
    ''' Both status menus, the main menu and the context menu, are emptied and rebuilt from
    ''' StatusNames with translated text. Each entry gets its status index in Tag, both menus share
    ''' mnuStatus_Click, and status 1 starts checked.
    ''' </summary>
    Private Sub SetupStatusNames()
        Dim button As System.Windows.Forms.ToolStripMenuItem
        Dim i As Integer
        Try
            'Status names

            Me.ctxSetStatus.DropDownItems.Clear()
            Me.mnuSetStatus.DropDownItems.Clear()

            ' The loop starts at index 1, so StatusNames(0) never appears in either menu.
            For i = 1 To UBound(StatusNames)

                button = New System.Windows.Forms.ToolStripMenuItem
                button.Text = cLang.GetTranslation(StatusNames(i))
                button.Tag = i
                Me.mnuSetStatus.DropDownItems.Add(button)
                AddHandler button.Click, AddressOf mnuStatus_Click
                If i = 1 Then button.Checked = True

                button = New System.Windows.Forms.ToolStripMenuItem
                button.Text = cLang.GetTranslation(StatusNames(i))
                button.Tag = i
                ' Only the context-menu entries get their index as Name.
                button.Name = CStr(i)
                Me.ctxSetStatus.DropDownItems.Add(button)
                AddHandler button.Click, AddressOf mnuStatus_Click
                If i = 1 Then button.Checked = True
            Next
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' The window and column settings are restored first. Each size then sits in its own Try, so
    ''' one bad setting is logged without stopping the rest.
    ''' </summary>
    Private Sub SetupWindows()

        Dim iSplitterWidthPercent As Integer
        Dim iHeight As Integer
        Dim iChapterDescHeightPercent As Integer
        Dim iDetailHeight As Integer

        Try
            cSettings.ReadWindowSettings("Main", Me, True)
            cSettings.ReadColumnSettings("MainChap", ListChapters)
            cSettings.ReadColumnSettings("MainScn", ListScenes)
            cSettings.ReadColumnSettings("MainProjChar", ListProjectCharacters)
            cSettings.ReadColumnSettings("MainProjItem", ListProjectItems)
            cSettings.ReadColumnSettings("MainProjLoc", ListProjectLocations)
            cSettings.ReadColumnSettings("MainCharUsed", ListCharUsed)
            cSettings.ReadColumnSettings("MainCharAll", ListCharAll)
            cSettings.ReadColumnSettings("MainItemsUsed", ListItemsUsed)
            cSettings.ReadColumnSettings("MainItemsAll", ListItemsAll)
            cSettings.ReadColumnSettings("MainLocUsed", ListLocUsed)
            cSettings.ReadColumnSettings("MainLocAll", ListLocAll)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' The saved value, which defaults to Splitter1's current Left, is applied directly as
            ' SplitContainer1's width.
            iSplitterWidthPercent = CInt(cSettings.sGet("Splitter1", Me.Splitter1.Left))
            SplitContainer1.Width = iSplitterWidthPercent
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            iHeight = CInt(cSettings.sGet("TabSceneHeight", TabControlScene.Height))
            ' The saved height is limited to between 30% and 70% of TabControlMain's height.
            ' Example: with a main height of 600, a saved 100 becomes 180 and a saved 500 becomes
            ' 420.
            If iHeight < TabControlMain.Height * 0.3 Then
                TabControlScene.Height = CInt(TabControlMain.Height * 0.3)
            ElseIf iHeight > TabControlMain.Height * 0.7 Then
                TabControlScene.Height = CInt(TabControlMain.Height * 0.7)
            Else
                TabControlScene.Height = iHeight
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' The saved value is the height of the lower pane, so the splitter distance is the
            ' container height minus that value, limited to 15%–85%. Example: at height 400, a
            ' saved 40 becomes 400−60=340, and a saved 100 becomes 300.
            iChapterDescHeightPercent = CInt(cSettings.sGet("ChapterDescHeight", Me.txtChapterDesc.Height))
            If iChapterDescHeightPercent < SplitContainer1.Height * 0.15 Then
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Height - (SplitContainer1.Height * 0.15))
            ElseIf iChapterDescHeightPercent > SplitContainer1.Height * 0.85 Then
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Height - (SplitContainer1.Height * 0.85))
            Else
                SplitContainer1.SplitterDistance = SplitContainer1.Height - iChapterDescHeightPercent
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            iDetailHeight = CInt(cSettings.sGet("NoteEditorHeight", Me.txtNoteEditor.Height))
            ' The note editor uses the same 30%–70% limit.
            If iDetailHeight < TabControlMain.Height * 0.3 Then
                txtNoteEditor.Height = CInt(TabControlMain.Height * 0.3)
            ElseIf iDetailHeight > TabControlMain.Height * 0.7 Then
                txtNoteEditor.Height = CInt(TabControlMain.Height * 0.7)
            Else
                txtNoteEditor.Height = iDetailHeight
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            iDetailHeight = CInt(cSettings.sGet("CharDescHeight", Me.txtCharDesc.Height))
            ' The character description uses the same 30%–70% limit.
            If iDetailHeight < TabControlMain.Height * 0.3 Then
                txtCharDesc.Height = CInt(TabControlMain.Height * 0.3)
            ElseIf iDetailHeight > TabControlMain.Height * 0.7 Then
                txtCharDesc.Height = CInt(TabControlMain.Height * 0.7)
            Else
                txtCharDesc.Height = iDetailHeight
            End If
            ' The item and location description boxes copy the character description height, so
            ' all three stay the same size.
            txtItemDesc.Height = txtCharDesc.Height
            txtLocDesc.Height = txtCharDesc.Height
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' A project named on the command line takes precedence. When one is given, the remembered last
    ''' project is not loaded, whether or not that file was found.
    ''' </summary>
    Private Sub LoadLastProject()

        Dim sProject As String
        Dim sArg As String

        ' The path of the previously loaded project comes from settings.
        sProject = cSettings.sGet("LastProjectFile", "")

        sArg = ""

        Try

            'Load commandline argument if present
            If My.Application.CommandLineArgs.Count > 0 Then

                '* Get first argument on commandline which should be the project to load
                sArg = Command()

                ' Quotes are removed and the whole command-line text is treated as one path.
                sArg = sArg.Replace("""", "")
                ' /EBOOK is matched without regard to case anywhere in the text. It is then
                ' removed and the rest trimmed. Example: "C:\b\n.yw5" /ebook gives C:\b\n.yw5 and
                ' sets GenEbookAndQuit.
                If InStr(sArg, "/EBOOK", CompareMethod.Text) > 0 Then
                    sArg = Replace(sArg, "/EBOOK", "", , , CompareMethod.Text)
                    sArg = sArg.Trim
                    GenEbookAndQuit = True
                End If

                cLog.AddAction("Loading from commandline: " & sArg)
                If cFile.FileExists(sArg) Then
                    Splash.UpdateSplash("Loading " & cFile.FileOnly(sArg))

                    LoadProject(sArg, True)
                Else
                    ' With no file to load, ebook generation is turned off again.
                    GenEbookAndQuit = False
                    cLog.AddAction(sArg & " not found. Could not load project")
                End If

                ' Clearing sProject makes the previous-project step below do nothing.
                sProject = ""

            End If

        Catch ex As Exception
            ' The form is enabled again after a load error.
            Me.Enabled = True
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            'Load previous project

            If cSettings.sGet("LoadPreviousProjectOnStartup", True) Then
                ' The menu check follows the saved setting in both branches.
                Me.LoadPreviousProjectOnStartupToolStripMenuItem.Checked = True
                If sProject <> "" Then
                    cLog.AddAction("Trying to load previous project: " & sProject)

                    If cFile.FileExists(sProject) Then

                        cLog.AddAction("Loading last project: " & sProject)

                        Splash.UpdateSplash(cLang.GetTranslation("Loading", " '" & cFile.FileOnly(sProject) & "'"))
                        LoadProject(sProject, True)

                    Else

                        cLog.AddAction("Could not load previous project - file does not exist")

                    End If

                    ' Leaves after the previous-project attempt, whether or not the file was
                    ' found.
                    Exit Sub

                End If

            Else
                LoadPreviousProjectOnStartupToolStripMenuItem.Checked = False
            End If


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub RecommendedBooksOnWritingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecommendedBooksOnWritingToolStripMenuItem.Click
        ' Opens the recommended books page, with the application title added as the query text.
        cWWW.VisitSpacejockComAu("OtherBooks.html?" & App.Title)
    End Sub


    '****************************************************
    '**** CODE FOR MAIN WINDOW - making life EASIER!!!!!
    '****************************************************

    Private Sub TabProjectChar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabProjectChar.Click

    End Sub

    ''' <summary>
    ''' FocusedItem.Name holds the character ID as text. Nothing happens when no row is focused.
    ''' </summary>
    Private Sub ListProjectCharacters_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListProjectCharacters.DoubleClick

        If ListProjectCharacters.FocusedItem Is Nothing Then Exit Sub

        EditChar(cProject, CInt(ListProjectCharacters.FocusedItem.Name), 0)

    End Sub

    Private Sub ListProjectCharacters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListProjectCharacters.SelectedIndexChanged

        If ListProjectCharacters.FocusedItem Is Nothing Then Exit Sub
        ' The description box follows the focused character.
        FillCharDescText(CInt(ListProjectCharacters.FocusedItem.Name))

    End Sub

    Private Sub TabControlMain_SelectedIndexChanged(ByVal sender As _
      System.Object, ByVal e As System.EventArgs) _
      Handles TabControlMain.SelectedIndexChanged

        ' Switching tabs refreshes the character, item and location lists when one of them is
        ' selected.
        FillLocCharItemListIfSelected()

    End Sub

    ''' <summary>
    ''' Shows the character's description and keeps its ID in Tag. If the lookup fails, the error is
    ''' logged and the box keeps its old contents.
    ''' </summary>
    Private Sub FillCharDescText(ByVal CharID As Integer)

        Try
            txtCharDesc.Text = cProject.CharByID(CharID).DescText
            txtCharDesc.Tag = CharID
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

End Class
End Namespace
