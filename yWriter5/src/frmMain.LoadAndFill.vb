' Startup, shutdown and list-filling code for the main form. frmMain_Load runs in a fixed order:
' it finds the settings folder, builds the log, settings, globals and server file paths from it,
' and loads settings before the language and font menus so those can read the stored choices.
' Dictionaries load on a background worker while the last project and windows load. DisplayProject
' then refills every list with SuppressUpdate set. The notes list supports drag reordering through
' DraggingNote and HighlightedNote, which DragOver, DragDrop and DragLeave all share.
#Region "Imports"
Imports yW5Lib
Imports Lorbeto
Imports SJVars.clsShared
Imports System.IO
Imports System.ComponentModel
Imports FTPUpload
Imports TaldeFen
#End Region

Namespace yWriter5
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Startup"
    Private Sub frmMain_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Removing the handler before adding it keeps a single subscription if Load runs again.
        ' RemoveHandler on a handler that is not attached does nothing.
        RemoveHandler Application.Idle, AddressOf EnableFormsAfterHiddenDialog
        AddHandler Application.Idle, AddressOf EnableFormsAfterHiddenDialog

        ' Temporarily hide the collabs button until a project is loaded.
        cmbBooks.Visible = False
        ' DisplayProject shows this button again only when the loaded project has Collab set.
        tsbCollab.Visible = False

        ' Disable the timer until such a time as we are in an OK state to display it
        TimerUpdate.Enabled = False

		Dim SettingsFinder As Lorbeto.clsFindSettingsFolder = New Lorbeto.clsFindSettingsFolder(cLog)

		' DATAPATH must be set before any later step that combines paths with it. For example, a
		' DATAPATH of "Data" gives a settings file of "Data\yWriter5.ini" and a log of
		' "Data\Log.txt".
		DATAPATH = SettingsFinder.FindSettingsFolder("yWriter5.ini", False)

		' Need to make sure the DataPath folder is there for w98 help to work
		Try
			cFile.MkMissingDir(DATAPATH)
		Catch exx As Exception
		End Try

		' Put the log file in the settings folder
		cLog.OverrideLogFilename(Path.Combine(DATAPATH, "Log.txt"))
		' This is logged after the filename override, so the startup entry goes to the log in the
		' settings folder.
		cLog.LogEvent(App.Title & " " & cSubs.AppVersion() & " startup", True)

		Splash = New frmSplash(My.Resources.yWriter5Splash)

		Splash.UpdateSplash("Starting Application")
		Splash.Show()
		cDelay.DoEventsForced()
		Try
			' Any failure here is ignored, so a missing or locked folder does not stop startup.
			cFile.EraseFolder(cSpecialFolders.LocalAppFolderWithVersion(), False)
		Catch ex As Exception
		End Try

        ' Each UI step below has its own Try, so one failure is logged and the rest of Load still
        ' runs.
        Try
            TabControlMain.Dock = DockStyle.Fill
        Catch ex As Exception
            ' Suppress debug error and continue
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            ' Associate the list view icons
            ListScenes.SmallImageList = ImageList2
            ListChapters.SmallImageList = ImageList2
        Catch ex As Exception
            ' Suppress debug error and continue
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

		' The single-file save and error-trigger menu items are shown only when cSubs.InIDE
		' reports a run inside the IDE.
		If cSubs.InIDE Then
			mnuSaveToSingleFile.Visible = True
			TriggerErrorToolStripMenuItem.Visible = True
		Else
			mnuSaveToSingleFile.Visible = False
			TriggerErrorToolStripMenuItem.Visible = False
        End If

        Try
            cSpell.OverridePath(Path.Combine(DATAPATH, "Dict"))
        Catch
            ' Suppress warning about inactive option
        End Try

		' All three data files live in the settings folder found above.
		SETTINGS_FILE = Path.Combine(DATAPATH, "yWriter5.ini")
		GLOBALS_FILE = Path.Combine(DATAPATH, "GlobalVars.XML")
		SERVERS_FILE = Path.Combine(DATAPATH, "MailServers.xml")

        Try
            ' Initialise the various windows
            Find = New frmFind(cLog, cLang)
        Catch ex As Exception
            ' Show the initial error, but continue with load
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            cUploader = New clsMain(DATAPATH)
            ' The dropdowns are filled only if the uploader constructor succeeds; otherwise both
            ' steps are skipped together and the error is logged.
            FillFTPDropDowns()
        Catch ex As Exception
            ' Suppress error and continue
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

		Splash.UpdateSplash("Setting Up")
		SetupStatusNames()

		' Load the last ini
		If Not cFile.FileExists(SETTINGS_FILE) AndAlso My.Application.CommandLineArgs.Count = 0 Then
			' The hint appears only when there is no ini file and no command-line arguments.
			' Launching with a project argument on first run skips it.
			cLog.AddAction("Very first run of yWriter (no ini, no command line options.", "", "")
			cLang.TransMsgBox("You seem to be running yWriter for the first time.@1@@1@yWriter now has a 'Project Wizard' to help you get started:@1@Just click the Project menu, followed by 'New Project Wizard'", MsgBoxStyle.OkOnly, "", vbCrLf)
		End If
		cLog.AddAction("Settings file: " & SETTINGS_FILE, "", "")
		If cFile.FileExists(SETTINGS_FILE) Then
			cLog.AddAction("Size: " & CStr(cFile.FileSize(SETTINGS_FILE)), "", "")
		Else
			cLog.AddAction("(not found)", "", "")
		End If
		' Settings are loaded whether or not the file was found, and this check happens after the
		' first-run test above.
		cSettings.LoadSettings(SETTINGS_FILE)
		Try
			' LangID falls back to "English", and TranslateForm runs only for other languages.
			cLang.SetLanguage(cSettings.sGet("LangID", "English"))
			cLang.FillLanguageMenu(mnuChooseLang)
			AttachLangMenus()
			If Not cLang.CurrentLanguage = "English" Then cLang.TranslateForm(Me)
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try
		Try
			' This is already set in frmMain.Designer.vb but this repetition allows for proper translation of font names
			DefaultUIFont = cFormFont.DefaultUIFont
			cFormFont.FillFontMenu(mnuUIFont)
			' The stored font name and size fall back to DefaultUIFont's own values.
			' TickCurrentFont runs after SetFormFont so the ticked menu entry matches the applied
			' font.
			cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))
			cFormFont.TickCurrentFont(mnuUIFont)
            AttachFontMenus()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Try
            tssVersion.Text = "v:" & cSubs.AppVersion
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' Add project handlers
        Try
            ' cProject must exist before AddProjectHandlers, LoadLastProject and FormClosing, all
            ' of which use it.
            cProject = New clsProject
            AddProjectHandlers()
        Catch ex As Exception
            ' Show the error to get some idea of what's going on
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        mnuDeleteScene.Visible = False

        Splash.UpdateSplash("Loading Dictionaries")
		' Load dictionaries in the background.  We don't want to delay startup for this
		Try
			' DoWork runs on a thread-pool thread, so LoadLastProject below starts without waiting
			' for the dictionaries. Spell checking may therefore not be ready at first.
			With New BackgroundWorker
				AddHandler .DoWork, AddressOf BGSpell_DoWork
				.RunWorkerAsync()
			End With
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
		End Try
        LoadLastProject()
		SetupWindows()

		LoadUDW()
		UpdateRecent()

        Fonts = New frmPickFont("EditorFontName", "EditorFontSize")
        Updater = New frmUpdater(cSettings, cLog, False)

		Splash.UpdateSplash("Startup Complete")
		Splash.DoHide()

		CheckReg()

		cServers = New TaldeFen.clsServers(SERVERS_FILE)
		' A failed server load is only logged, and startup continues without SMTP settings.
		If Not cServers.LoadServers() Then cLog.AddAction("Could not load SMTP server settings", "", "")

        ' Registered is read after CheckReg has run. Only in that case are the variable menus
        ' shown and the global variables file read.
        If Registered Then
            cLog.LogEvent("Registered to " & RegName, False)

            GlobalVariablesToolStripMenuItem.Visible = True
            ProjectVariablesToolStripMenuItem.Visible = True

			Try
				Dim sXML As String = ""
				cFile.ReadTextAuto(GLOBALS_FILE, sXML, False)
				' A missing or malformed globals file ends up in the Catch and is logged, leaving
				' the global variables as they were.
				cVarsGlobal.CreateFromXML(sXML)
			Catch ex As Exception
				cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
			End Try

		End If

		' Collaboration is enabled purely by the presence of EnableCollab.ini in the settings
		' folder; its contents are never read.
		EnableCollab = cFile.FileExists(Path.Combine(DATAPATH, "EnableCollab.ini"))

		' If we were loading the project only to generate an ebook, quit now.
		If cProject.IsEmpty Or Not GenEbookAndQuit Then
            ' Both operands of Or are evaluated. The timer starts unless a project is loaded and
            ' GenEbookAndQuit is set. For example, GenEbookAndQuit True with an empty project
            ' still gives a normal session, while True with a loaded project exports and ends.
            TimerUpdate.Enabled = True
		Else
			Dim Epub As New clsExportToEbook
			Epub.ExportToEbook(cProject, False, False, False)
			EndProgram()
		End If

	End Sub

    ''' <summary>
    ''' This runs on the worker thread and only writes to the log, touching no controls. Exceptions
    ''' are logged here because no RunWorkerCompleted handler is attached to receive them.
    ''' </summary>
    Private Sub BGSpell_DoWork(ByVal Sender As Object, ByVal E As System.EventArgs)
        ' Run in background, so minimise interaction with screen

        Try
            If cSpell.InitDict() Then
                cLog.AddAction("One or more dictionaries found: spell check enabled", "", "")
            Else
                cLog.AddAction("No dictionaries found: spell check disabled", "", "")
                cLog.AddAction("(See the help file if you'd like to add a dictionary to yWriter)", "", "")
            End If
            cLog.AddAction("Dictionary folder: " & cSpell.DictionaryFolder, "", "")

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' With On Error GoTo plus Resume Next, any error is logged and execution continues at the
        ' statement after the one that failed.
        On Error GoTo ErrHandler

        ' Closing is refused while a load or save is in progress, whatever the close reason.
        If cProject.Loading Or cProject.Saving Then
            cLog.AddAction("Cancelled main form close because project is still saving", "", "")
            eventArgs.Cancel = True
        Else
            ' Only user-initiated closes are intercepted. The standard close is always cancelled,
            ' and EndProgram performs shutdown unless EditorWindowsOpenWarning returns True. Other
            ' close reasons fall through with Cancel unchanged.
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                eventArgs.Cancel = True ' Prevent standard shutdown
                If EditorWindowsOpenWarning() Then Exit Sub
                EndProgram()
            End If
        End If

        Exit Sub
ErrHandler:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
#End Region

#Region "Display Project"

    'Display current project to the form
    Private Sub DisplayProject()
        ' Because of Resume Next, a failing fill step is logged and the later steps still run, so
        ' SuppressUpdate is always reset to False at the end.
        On Error GoTo ErrHandler
        SuppressUpdate = True
		If Not cProject.Collab Then
			tsbCollab.Visible = False
		Else
			tsbCollab.Visible = True
		End If

		FillChapterList()
		FillBookList()
		FillCharItemLocLists()
		FillSceneList(0)
		FillNoteList()
		FillLocCharItemListIfSelected()
		If ListScenes.FocusedItem IsNot Nothing Then ListScenes.FocusedItem.EnsureVisible()
		UpdateWindowTitle()
		SuppressUpdate = False
        Exit Sub
ErrHandler:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    'Fill Chapter List View
    Private Sub FillChapterList()
        Dim Chapter As clsChapter
        Dim ListItemNew As ListViewItem
        Dim SelectedTag As Integer
        On Error GoTo ErrHandler

        ' Progressive word totals are recalculated before the list is rebuilt, and
        ' DisplayProgressive is called at the end.
        TotalWords = cProject.RecalcProgressive

        If ListChapters.FocusedItem Is Nothing Then
            SelectedTag = 0
        Else
            ' The focused chapter's ID is remembered from its Tag so the same chapter can be
            ' reselected by key after the list is cleared.
            SelectedTag = CType(ListChapters.FocusedItem.Tag, Integer)
        End If

        txtChapterDesc.Text = ""

        ' BeginUpdate stops repainting while items are rebuilt. EndUpdate is still reached after
        ' an error because of Resume Next.
        ListChapters.BeginUpdate()
        ListChapters.Items.Clear()

        If cProject.ChapterCount = 0 Then
            ToolTip1.SetToolTip(ListChapters, "Use the Chapters menu to add one or more chapters." & ControlChars.CrLf _
                & "If the menu is greyed out, you need to create a project.")
        Else
            ToolTip1.SetToolTip(ListChapters, "")
        End If

		For Each Chapter In cProject.Chapters
			' The item key is the chapter ID as a string, which is what the reselect lookup below
			' matches on. The text is left empty here, and UpdateListItemFromChapter fills in the
			' row.
			ListItemNew = ListChapters.Items.Add(CStr(Chapter.ID), "", "")
			ListItemNew.Selected = False
			UpdateListItemFromChapter(ListItemNew, Chapter.ID)
		Next Chapter

        ' Attempt to select the previous item
        If ListChapters.Items.Count > 0 Then
            Dim ListItemOld As ListViewItem
            ' For example, if chapter 7 was focused, key "7" is looked up. If chapter 7 is gone,
            ' or nothing was focused (key "0"), the first row is selected instead.
            If ListChapters.Items.ContainsKey(CStr(SelectedTag)) Then
                ListItemOld = ListChapters.Items(CStr(SelectedTag))
                DisplayChapterDesc(SelectedTag)
            Else
                ListItemOld = ListChapters.Items(0)
                DisplayChapterDesc(CInt(ListItemOld.Tag))
            End If

			' Focus, selection and scrolling are all set so the description shown matches the
			' highlighted row.
			ListChapters.FocusedItem = ListItemOld
			ListItemOld.Selected = True
			ListItemOld.EnsureVisible()
        End If
        DisplayProgressive(False)
		ListChapters.EndUpdate()
		Exit Sub
ErrHandler:
		cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next
	End Sub

	Private Sub FillBookList()
		' A synthetic book with ID 0 titled "All Books" always sits at index 0, ahead of the
		' project's own books.
		Dim Book As clsBook = New clsBook
		cmbBooks.Items.Clear()
		cmbBooks.DisplayMember = "Title"
        Book.ID = 0
		Book.Title = "All Books"
		cmbBooks.Items.Add(Book)
		' The Book variable is reused as the loop variable. The synthetic book is already in the
		' combo, so it is unaffected.
		For Each Book In cProject.Books
			cmbBooks.Items.Add(Book)
		Next Book
		' Set up first one
		cmbBooks.SelectedIndex = 0
	End Sub

	Private Sub ListChapters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListChapters.Click
		If Not ListChapters.FocusedItem Is Nothing Then
			' The row position is stored, not the chapter ID. The scene search index is reset to
			' -1 whenever a chapter is clicked.
			SearchChapterIndex = ListChapters.FocusedItem.Index
			SearchSceneIndex = -1
		End If
	End Sub

	Private Sub ListChapters_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListChapters.DoubleClick
		EditSelectedChapter()
	End Sub
    Private Sub FillProjectCharList()
        ' Fills project characters list with all characters from current project
        Dim liTemp As ListViewItem
        Dim Character As clsCharacter

        On Error GoTo ErrHandler

        ' Scene and word counts per character are recalculated before the rows are built, so the
        ' count columns read current values.
        UpdateScenesPerChar(cProject)
        UpdateWordsPerChar(cProject)

        ListProjectCharacters.BeginUpdate()

        ' Remove old list
        ListProjectCharacters.Items.Clear()

        For Each Character In cProject.Chars
            liTemp = Me.ListProjectCharacters.Items.Add(CType(Character.ID, String), Character.Title, "")
            ' New items have only one subitem, so blanks are added up to the column count. The
            ' indexes up to 6 below need seven or more columns.
            Do While liTemp.SubItems.Count < Me.ListProjectCharacters.Columns.Count
                liTemp.SubItems.Add("")
            Loop
            liTemp.SubItems(1).Text = Character.FullName
            liTemp.SubItems(2).Text = Character.AKA
            liTemp.SubItems(3).Text = CStr(Character.VPSceneCount)
            liTemp.SubItems(4).Text = CStr(Character.SceneCount)
            liTemp.SubItems(5).Text = CStr(Character.WordCount)
            liTemp.SubItems(6).Text = CStr(Character.VPSceneCountUnused)

        Next Character

        ListProjectCharacters.EndUpdate()
        cDelay.DoEvents()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub FillProjectLocList()
        ' Fills project locations list with all locations from current project
        On Error GoTo ErrHandler

        Dim Location As clsLocation
        Dim liTemp As ListViewItem
        Dim cScenesPerLocation As New clsScenesPerLocation
        With cScenesPerLocation
            ' This recalculates each location's SceneCount, which is read below; the helper object
            ' is discarded afterwards.
            .UpdateScenesPerLocation(cProject)
        End With
        cScenesPerLocation = Nothing
        ' Remove old list
        ListProjectLocations.BeginUpdate()
        ListProjectLocations.Items.Clear()

        For Each Location In cProject.Locations
            liTemp = Me.ListProjectLocations.Items.Add(CType(Location.ID, String), Location.Title, "")
            Do While liTemp.SubItems.Count < Me.ListProjectLocations.Columns.Count
                liTemp.SubItems.Add("")
            Loop
            ' Line breaks are turned into spaces so a multi-line description fits on one row.
            ' Columns 1 and 2 need at least three columns.
            liTemp.SubItems(1).Text = cText.CRLFToSpaces(Location.DescText)
            liTemp.SubItems(2).Text = CStr(Location.SceneCount)
        Next Location

        ListProjectLocations.EndUpdate()
        cDelay.DoEvents()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub FillProjectItemList()
        ' Fills project items list with all items from current project
        On Error GoTo ErrHandler

        Dim Item As clsItem
        Dim ListItem As ListViewItem

        ' Per-item scene counts are refreshed first so column 2 shows current values.
        UpdateScenesPerItem(cProject)

        ListProjectItems.BeginUpdate()

        ' Remove old list
        ListProjectItems.Items.Clear()

        For Each Item In cProject.Items
            ListItem = Me.ListProjectItems.Items.Add(CType(Item.ID, String), Item.Title, "")
            Do While ListItem.SubItems.Count < Me.ListProjectItems.Columns.Count
                ListItem.SubItems.Add("")
            Loop
            ' Descriptions are flattened to one line, as in the locations list.
            ListItem.SubItems(1).Text = cText.CRLFToSpaces(Item.DescText)
            ListItem.SubItems(2).Text = CStr(Item.SceneCount)
        Next Item

        ListProjectItems.EndUpdate()
        cDelay.DoEvents()

        Exit Sub
ErrHandler:
        cLog.AddAction(Err(), System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub ListItems_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListItemsUsed.DoubleClick, ListItemsAll.DoubleClick
        Try
            ' Usually better to find the active object, not the calling object
            Dim FocusedList As ListView = CType(eventSender, ListView)
            If FocusedList.FocusedItem Is Nothing Then Exit Sub
            Dim SelectedScene As Integer = DisplayedSceneID()
            ' Val turns a missing or non-numeric Tag into 0 rather than throwing.
            Dim ItemToEdit As Integer = CInt(Val(FocusedList.FocusedItem.Tag))
            EditItem(cProject, ItemToEdit, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' This shared handler works like the item one, for both location lists.
    ''' </summary>
    Private Sub ListLoc_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListLocUsed.DoubleClick, ListLocAll.DoubleClick
        Try
            ' Usually better to find the active object, not the calling object
            Dim FocusedList As ListView = CType(eventSender, ListView)
            If FocusedList.FocusedItem Is Nothing Then Exit Sub
            Dim ItemToEdit As Integer = CInt(Val(FocusedList.FocusedItem.Tag))
            Dim SelectedScene As Integer = DisplayedSceneID()
            EditLocation(cProject, ItemToEdit, 0)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

#Region "Note Setup"
    Private Sub ListNotes_AfterLabelEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.LabelEditEventArgs) Handles ListNotes.AfterLabelEdit
        Try
            ' Label is Nothing when the user cancels or leaves the text unchanged, and in VB
            ' Nothing equals "". So both cases, as well as an emptied label, cancel here, and a
            ' note title can never become blank.
            If eventArgs.Label = "" Then
                eventArgs.CancelEdit = True
                Exit Sub
            End If

            ' The note is only retitled and redisplayed when the text actually changed.
            If eventArgs.Label <> ListNotes.FocusedItem.Text Then
                Dim NoteToChange As clsNote = cProject.NoteByID(CInt(ListNotes.FocusedItem.Tag))
                NoteToChange.Title = eventArgs.Label
                DisplaySelectedNote()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

	Private Sub DisplaySelectedNote()
		Dim NoteToShow As clsNote
		Dim NoteID As Integer
		Try
			' Setup runs even when no note is focused. With nothing focused, the method stops
			' after setup.
			SetupNoteForDisplay()
			If ListNotes.FocusedItem Is Nothing Then Exit Sub

			NoteID = CType(ListNotes.FocusedItem.Tag, Integer)
			NoteToShow = cProject.NoteByID(NoteID)
			txtNoteEditor.Text = NoteToShow.DescText
			' The editor's Tag records which note ID its text came from.
			txtNoteEditor.Tag = NoteID
			txtNoteTitle.Text = NoteToShow.Title
		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try
	End Sub

    Private Sub ListNotes_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListNotes.DragDrop
        Dim TargetID, i As Integer
        Dim TargetItem As ListViewItem
        Dim DraggedItems() As String
        Dim ClientPoint As Point
        Dim DraggedID As Integer

        Try
            ' Invalidating the last highlighted rectangle erases the drop highlight before
            ' anything else happens.
            If HighlightedNote <> Rectangle.Empty Then ListNotes.Invalidate(HighlightedNote)
            ' DraggingNote is shared with DragOver and DragLeave. Drops that did not start as a
            ' note drag are rejected.
            If Not DraggingNote Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            If e.Effect = DragDropEffects.Move Then
                ' The drag data is an array of note IDs as strings.
                DraggedItems = CType(e.Data.GetData(DataFormats.StringFormat), String())
                If DraggedItems.Length = 0 Then
                    Exit Sub
                End If

                ' Find list item at drop coordinates
                ClientPoint = ListNotes.PointToClient(New Point(e.X, e.Y))
                ' A drop on empty space below the items has no effect.
                If IsNothing(ListNotes.GetItemAt(ClientPoint.X, ClientPoint.Y)) Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                Else
                    TargetItem = ListNotes.GetItemAt(ClientPoint.X, ClientPoint.Y)
                End If
                TargetID = CInt(TargetItem.Tag)
                For i = 0 To DraggedItems.Length - 1
                    DraggedID = CInt(DraggedItems(i))
                    ' Each dragged note is moved relative to the target in turn. For example,
                    ' dragging notes "3" and "5" onto note 9 calls ChangeNoteSortOrder(3, 9) and
                    ' then ChangeNoteSortOrder(5, 9).
                    cProject.ChangeNoteSortOrder(DraggedID, TargetID)
                Next

                ' Notes are re-sorted once after all moves, and then the list is rebuilt.
                cProject.ResortNotes()
                FillNoteList()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListNotes_DragLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListNotes.DragLeave
        Try
            ' Once the drag leaves the list, DragOver no longer gives Move for it and DragDrop
            ' rejects it, even if it comes back.
            DraggingNote = False
            If HighlightedNote <> Rectangle.Empty Then ListNotes.Invalidate(HighlightedNote)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ListNotes_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListNotes.DragOver
        ' Set the target drop effect to the effect 
        ' specified in the ItemDrag event handler.

        Try
            ' Move is offered only for string data while a note drag is active. Otherwise the
            ' effect set by the framework is left as it is.
            If (e.Data.GetDataPresent(DataFormats.StringFormat, False) AndAlso DraggingNote) Then
                e.Effect = DragDropEffects.Move
                Dim Highlighter As New clsListItemHighlight
                Highlighter.HighlightTarget(e, ListNotes, HighlightedNote)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#End Region

End Class
End Namespace
