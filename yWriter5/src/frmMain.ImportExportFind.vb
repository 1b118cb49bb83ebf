' Handles the main form's menu and context-menu commands for importing older project files and
' outlines, exporting and printing, removing and flagging scenes and chapters, quick style
' searches, language and font switching, and building a debug bundle. Most handlers hand the work
' to the shared cProject object or module routines, then refresh the form through DisplayProject,
' DisplaySelectedScene or UpdateRecent. Any command that replaces the open project first goes
' through SaveAndContinue, so the current project is saved before it is closed or overwritten.
' Errors are sent to cLog.AddAction with the current method, either from a Try/Catch or from an On
' Error jump that then resumes at the next statement. The quick searches share find state and
' follow a fixed order: ResetFind, then SearchString and CaseSensitive, then FindNext.
Imports System.IO.Path
Imports System.Text
Imports Lorbeto
Imports yW5Lib.modShared
Imports yWriter5.modSubs
Imports yW5Lib.modSubs
Imports yWriter5.modVariables
Imports yWriter5.modConvert
Imports SJVars
Imports SJVars.clsShared

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a debug bundle. It holds a copy of the project file with some tagged fields replaced,
    ''' a listing of the scene RTF files with their sizes and dates, the settings file and the log,
    ''' all zipped beside the project.
    ''' </summary>
    Public Sub mnuCreateDebug_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCreateDebug.Click
        Try
            Dim sString As String = ""
            Dim colFiles As New Collection()
            Dim iIndex As Integer
            Dim sDataFile As String
            Dim sData As String
            Dim sRTFFile As String
            Dim sBigString As New StringBuilder
            Dim sZipFile As String

            ' Saves only when a project is loaded, so the file read on the next lines matches what
            ' is in memory.
            If cProject.NotBlank Then SaveProject(True)
            cLog.AddAction("Creating debug file")

            ' Reads the whole project file as text into sString. The only changes made to this
            ' copy are the tag replacements below.
            cFile.LoadTextFile(cProject.FileWithPath, sString)
            ' FillFiles returns bare file names, so each one is joined to the RTF folder before
            ' its size and date are read.
            cFile.FillFiles(RTFPathV5(cProject.ProjectPath), "*.rtf", colFiles)
            For iIndex = 1 To colFiles.Count
                sRTFFile = Combine(RTFPathV5(cProject.ProjectPath), CStr(colFiles(iIndex)))
                ' Writes one line per RTF file: the full path, the size and the date separated by
                ' spaces, ending in CRLF.
                sBigString.Append(sRTFFile & " " & cFile.FileSize(sRTFFile) & " " & cFile.FileDate(sRTFFile) & vbCrLf)
            Next
            'remove personal info here.
            sString = cHtml.ReplaceBetweenTags(sString, "<desc>", "</desc>", "Description Removed")
            ' Each call replaces only the text between the given tag pair with a fixed
            ' placeholder. Text outside the four listed tag pairs is copied unchanged.
            sString = cHtml.ReplaceBetweenTags(sString, "<title>", "</title>", "Title Removed")
            sString = cHtml.ReplaceBetweenTags(sString, "<bio>", "</bio>", "Bio Removed")
            sString = cHtml.ReplaceBetweenTags(sString, "<goals>", "</goals>", "Goals Removed")

            ' Both names come from the project path without its extension. For a project at
            ' C:\Books\Novel.yw5 this gives C:\Books\Novel_yw5.dbg and C:\Books\Novel_yw5_rtf.dbg.
            sDataFile = cFile.FileWithoutExt(cProject.FileWithPath) & "_yw5.dbg"
            sData = cFile.FileWithoutExt(cProject.FileWithPath) & "_yw5_rtf.dbg"

            cFile.SaveTextFile(sDataFile, sString)
            cFile.SaveTextFile(sData, sBigString.ToString)
            cLog.AddAction("Created debug files " & sDataFile & " and " & sData)
            ' The zip is named after the first debug file. In the example above that is
            ' C:\Books\Novel_yw5.zip.
            sZipFile = cFile.FileWithoutExt(sDataFile) & ".zip"
            ' The other files are appended to the zip only when this first add succeeds. Each .dbg
            ' file is erased once it has been added, so only the zip remains.
            If cProject.BackupThisFile(sDataFile, sZipFile) Then
                cFile.EraseFile(sDataFile)
                cLog.AddAction("Zipped debug file to " & sZipFile)
                cProject.BackupThisFile(sData, sZipFile)
                cFile.EraseFile(sData)
                cLog.AddAction("Added files list")
                cProject.BackupThisFile(cSettings.CurrentSettingsFile, sZipFile)
                cLog.AddAction("Added yWriter5.ini")
                cProject.BackupThisFile(cLog.CurrentLogFilename, sZipFile)
                cLang.TransMsgBox("Your debug info has been stored in @1@ Note - all descriptions and notes have been removed from the debug file, and no scene content has been included.", , , sZipFile & vbCrLf)
            Else
                ' On this path both .dbg files stay on disk, so the user can send them by hand.
                cLang.TransMsgBox("Unable to zip the debug file. However, you can still zip and send @1@ manually.", , , sDataFile)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Private Sub mnuEditSelectedScene_Click()
        EditSelectedScene()
    End Sub


    ''' <summary>
    ''' Asks whether summaries are wanted and passes the answer as the third argument of
    ''' ExportToRTF. The second argument is always False here.
    ''' </summary>
    Public Sub mnuExportToRTF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportToRTF.Click
        Dim cExp As clsExportToRTF
        Dim result As MsgBoxResult
        Dim bSumma As Boolean

        ' Any answer other than Yes, including closing the box, exports without summaries.
        result = cLang.TransMsgBox("Save summaries to file as well?", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            bSumma = True
        Else
            bSumma = False
        End If
        cExp = New clsExportToRTF
        cExp.ExportToRTF(cProject, False, bSumma)
    End Sub


    Public Sub mnuGoogleGroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGoogleGroup.Click
        ' Opens the project's discussion group page in the browser through cWWW.
        cWWW.WebSiteVisit("http://groups.google.com/group/ywriter")
    End Sub


    Public Sub mnuImportSceneFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportSceneFile.Click
        Try
            ' Importing an outline replaces the open project, so the user must confirm and the
            ' current project is saved first.
            If SaveAndContinue("Importing an outline will save the current project and create a new one. Are you sure?") Then
                If ImportOutlineToScenes(cProject) Then
                    ' The imported scenes get the editor font from the settings, Arial at size 10
                    ' when none is stored, so they match the editor. The project is shown only
                    ' after this step.
                    Dim fontName As String = cSettings.sGet("EditorFontName", "Arial")
                    Dim fontsize As Single = cSettings.sGet("EditorFontSize", 10.0F)
                    SetFontAcrossAllScenes(fontName, fontsize)
                    DisplayProject()
                Else
                    ' A failed import closes the project rather than showing it.
                    CloseProject()
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuImportyWriter3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportyWriter3.Click
        ' Any error jumps to L0, is logged, and Resume Next continues after the failing statement,
        ' so the later steps still run.
        On Error GoTo L0
        ' The update timer is turned off before the confirmation prompt.
        TimerUpdate.Enabled = False
        If Not SaveAndContinue("Are you sure you want to import a yWriter3 project? (If you proceed, your current project will be saved first.)") Then Exit Sub
        ' The picker opens in My Documents, suggests Project.yw3 and filters on *.yw3. An empty
        ' string means the user cancelled.
        Dim sFile As String = cFileSel.GetFile(cSpecialFolders.MyDocsFolder, "Project.yw3", "Select the YW3 project you want to import", "*.yw3")
        Dim ImportYW3 As New yW5Lib.clsImportYW3
        If sFile <> "" Then
            ' External windows are closed before the import writes into cProject.
            CloseExternalWindows()
            If ImportYW3.ImportYW3(cProject, sFile) Then
                SaveProject(True)
                DisplayProject()
                ' Any old backup is removed first so the rename below has a free target. For
                ' example, C:\Books\Novel.yw3 becomes C:\Books\Novel.yw3.bak.
                cFile.EraseFile(sFile & ".bak")
                Rename(sFile, sFile & ".bak")
                ' In the message, @1@ becomes a line break and @2@ becomes the file name without
                ' its folder.
                cLang.TransMsgBox("READ THIS CAREFULLY!@1@Your yWriter 3 project has been converted to yWriter 5. Your old project file has been renamed to @2@.bak@1@If you want to revert to yWriter 3, make a copy of the entire project folder and rename @2@.bak to @2@", , , vbCrLf, cFile.FileOnly(sFile))
            End If
        End If
        ' Refreshes the recent-files list whether or not an import took place.
        UpdateRecent()
Exit Sub
L0:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Public Sub mnuImportyWriter4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportyWriter4.Click
        Try
            If SaveAndContinue("Are you sure you want to import a yWriter4 project? (If you proceed, your current project will be saved first.)") Then
                ' Accepts both .yw4 and .ywc4 files. Unlike the .yw3 import, the source file is
                ' left where it is.
                Dim sFile As String = cFileSel.GetFile(cSpecialFolders.MyDocsFolder, "Project.yw4", "Select the YW4 project you want to import", "*.yw4;*.ywc4")
                If sFile <> "" Then
                    Dim ImportYW4 As New yW5Lib.clsImportYW4
                    If ImportYW4.ImportYW4(cProject, sFile) Then
                        ' Here external windows are closed only after the import has succeeded,
                        ' and the result is saved before it is shown.
                        CloseExternalWindows()
                        SaveProject(True)
                        DisplayProject()
                    End If
                End If
                ' Runs once the user has confirmed, even if the file picker was cancelled.
                UpdateRecent()
            End If
        Catch e As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The menu item and the context item share this handler. False removes the scenes from the
    ''' project but leaves their files on disk.
    ''' </summary>
    Public Sub mnuRemoveScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuRemoveScene.Click, ctxRemoveSelected.Click
        RemoveScene(False)
    End Sub

    Public Sub mnuDeleteScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDeleteScene.Click
        ' True also erases each removed scene's files through EraseScene.
        RemoveScene(True)
    End Sub

    ''' <summary>
    ''' Removes every selected row of the scene list from the selected chapter and from the project,
    ''' erasing the scene files when Delete is True. It then saves the chapter and project and
    ''' refocuses the list.
    ''' </summary>
    Private Sub RemoveScene(ByVal Delete As Boolean)
        Try
            Dim iChapID As Integer
            Dim sID As Collection
            Dim lItem As ListViewItem
            Dim iID As Integer
            Dim cScene As yW5Lib.clsScene

            iChapID = SelectedChapterID()
            ' A chapter ID of 0 means no chapter is selected, and the method returns without a
            ' message.
            If iChapID = 0 Then Exit Sub

            ' The selected scene ID only guards that some scene is selected. Inside the loop, iID
            ' is taken from each row's Tag instead.
            iID = mvarSelectedSceneID
            If iID = 0 Then
                cLang.TransMsgBox("Select a scene first")
                Exit Sub
            End If

            ' Answering No stops here, before anything is changed.
            If cLang.TransMsgBox("Remove selected scene(s) from your project?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            sID = New Collection
            ' The loop walks a copy of the rows: RemoveSceneByID below removes each scene's row from
            ' ListScenes.Items at once (RemovedScene), and Mono's For Each over the list itself would
            ' then skip the row after it.
            For Each lItem In New ArrayList(ListScenes.Items)
                If lItem.Selected Then
                    ' Each row's Tag holds its scene ID.
                    iID = CInt(lItem.Tag)
                    cLog.AddAction("Removed scene " & cProject.SceneByID(iID).RTFFilename)
                    cScene = cProject.SceneByID(iID)
                    ' In collaboration mode the deletion is also reported through cCollab, using
                    ' the title read before the scene is removed.
                    If cProject.Collab Then
                        yW5Lib.modShared.cCollab.DeleteScene(iID, cScene.Title)
                    End If
                    ' The order matters. The chapter's link is dropped first, the files are erased
                    ' while SceneByID can still find the scene, and only then is the scene removed
                    ' from the project.
                    cProject.ChapterByID(iChapID).RemoveSceneByID(iID)
                    If Delete Then cProject.SceneByID(iID).EraseScene()
                    cProject.RemoveSceneByID(iID)
                    ' The IDs are collected so the rows can be removed after the loop.
                    sID.Add(iID)
                End If
            Next lItem
            ' The chapter is saved once, after all of its scenes have been removed.
            cProject.ChapterByID(iChapID).Save()
            For Each iID In sID
                ' Rows are keyed by the scene ID as text. RemoveByKey does nothing for a key that
                ' is no longer in the list.
                ListScenes.Items.RemoveByKey(CStr(iID))
            Next

            ' Focus moves to the first remaining row, not to a row next to the removed one, and
            ' that scene is shown.
            If ListScenes.Items.Count > 0 Then
                ListScenes.FocusedItem = ListScenes.Items(0)
                ListScenes.FocusedItem.Selected = True
                ListScenes.FocusedItem.EnsureVisible()
                DisplaySelectedScene()
            End If
            DisplayProgressive(True)

            ' Writes the changed project file once all removals are done.
            cProject.QuickSaveYW5(False)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuEditChapter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditChapter.Click, ctxChapEdit.Click
        EditSelectedChapter()
    End Sub

    Public Sub mnuFullSynopsis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintFullSynopsis.Click
        Try
            Dim cPFull As New clsPrintFullSynopsis
            ' Progress events from the printer object go to PrintProgress for the length of the
            ' print call.
            AddHandler cPFull.PrintProgress, AddressOf PrintProgress
            cPFull.PrintFullSynopsis(cProject)
            RemoveHandler cPFull.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuExportNano_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportNano.Click
        ExportNano(cProject)
    End Sub


    Public Sub mnuImportProject_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportProject.Click
        Try
            Dim cImport As New clsImportWorkInProgress
            ' The current project is saved and closed before the import fills cProject. A failed
            ' import closes it again.
            If SaveAndContinue("Importing a work in progress will save the current project and create a new one. Are you sure?") Then
                CloseProject()
                If cImport.ImportWorkInProgress(cProject) Then
                    CloseExternalWindows()
                    ' As with the outline import, the settings font, Arial at size 10 by default,
                    ' is applied to every imported scene before CopyFirstLineToTitles runs with
                    ' eCopyWhat.eAll.
                    Dim fontName As String = cSettings.sGet("EditorFontName", "Arial")
                    Dim fontsize As Single = cSettings.sGet("EditorFontSize", 10.0F)
                    SetFontAcrossAllScenes(fontName, fontsize)
                    CopyFirstLineToTitles(eCopyWhat.eAll)
                Else
                    CloseProject()
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuEditChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditChar.Click
        AddEditChars(cProject, True)
    End Sub


    Public Sub mnuEditScene_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEditScene.Click, ctxEditSelected.Click
        EditCurrentScene()
    End Sub

    Private Sub EditCurrentScene()
        ' Needs a focused row. Its Tag is the scene ID passed to EditScene, and the third argument
        ' is always 0.
        If ListScenes.FocusedItem Is Nothing Then Exit Sub
        EditScene(cProject, CInt(ListScenes.FocusedItem.Tag), 0)
    End Sub


    Public Sub mnuExportDesc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportDesc.Click
        ExportDescriptionsByChapter(cProject)
    End Sub

    Public Sub mnuExportHTML_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportHTML.Click
        Dim cHTML As New clsExportToHTML
        cHTML.ExportToHTML(cProject)
    End Sub


    Public Sub mnuExportOutline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportOutline.Click
        ExportOutline(cProject)
    End Sub


    Public Sub mnuExportTimeline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExportTimeline.Click
        ExportTimeline(cProject)
    End Sub


    Public Sub mnuFileNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuChapterNew.Click, ctxChapNew.Click
        On Error GoTo L0
        Dim iChapID As Integer
        ' AddNewChapter returns the new chapter's ID. The project is quick-saved before the
        ' chapter editor opens and saved again after it closes.
        iChapID = cProject.AddNewChapter
        cProject.QuickSaveYW5(False)
        modEditChapter.EditChapter(cProject, iChapID, 0)
        SaveProject(False)
Exit Sub
L0:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Public Sub mnuFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFind.Click
        ShowFind()
    End Sub


    Public Sub mnuFindAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindAs.Click
        ' Each quick search restarts from the first scene and matches case-sensitively. "Suddenly"
        ' only finds the capitalised form, and ". As " only finds "As" after a full stop.
        ResetFind()
        CaseSensitive = True
        SearchString = ". As "
        FindNext()
    End Sub


    Public Sub mnuFindIng_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindIng.Click
        ResetFind()
        ' The trailing space matches "ing" only at the end of a word followed by a space. For
        ' example, "running " is found, but "running," and "running." are not.
        SearchString = "ing "
        CaseSensitive = True
        FindNext()
    End Sub


    Public Sub mnuFindLooked_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindLooked.Click
        ResetFind()
        ' There are no spaces around this term, so it also matches inside longer words such as
        ' "overlooked".
        SearchString = "looked"
        CaseSensitive = True
        FindNext()
    End Sub


    Public Sub mnuFindLy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindLy.Click
        ResetFind()
        ' Like "ing ", this matches "ly" only before a space. For example, "slowly walked" is
        ' found, but "slowly." is not.
        SearchString = "ly "
        CaseSensitive = True
        FindNext()
    End Sub


    Public Sub mnuFindPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindPrev.Click
        ' Continues the current search backwards without resetting it, so it uses whatever term
        ' and case setting the last search left.
        FindPrevious()
    End Sub


    Public Sub mnuFindSuddenly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindSuddenly.Click
        ResetFind()
        SearchString = "Suddenly"
        CaseSensitive = True
        FindNext()
    End Sub


    Public Sub mnuFindThen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindThen.Click
        ResetFind()
        ' The spaces on both sides find "then" only as a separate word between spaces, so "then,"
        ' at a clause end is missed.
        SearchString = " then "
        CaseSensitive = True
        FindNext()
    End Sub

    Public Sub mnuFindMuttered_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindMuttered.Click
        ResetFind()
        ' There are no spaces around this term, so any word containing "muttered" is matched.
        SearchString = "muttered"
        CaseSensitive = True
        FindNext()
    End Sub
    Public Sub mnuFindTurned_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindTurned.Click
        ResetFind()
        ' The leading space excludes words that end in "turned". For example, "she turned" is
        ' found but "returned" is not.
        SearchString = " turned"
        CaseSensitive = True
        FindNext()
    End Sub
    Public Sub mnuFindGlanced_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFindGlanced.Click
        ResetFind()
        ' The leading space works the same way, so only words that begin with "glanced" are found.
        SearchString = " glanced"
        CaseSensitive = True
        FindNext()
    End Sub


    ''' <summary>
    ''' The clicked item's caption is the font name. It is applied at the UIFontSize setting, which
    ''' defaults to the system UI font's size, and then the matching item in the font menu is
    ''' ticked.
    ''' </summary>
    Public Sub mnuFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            Dim sFontName As String
            Dim mnuCaller As ToolStripMenuItem
            mnuCaller = eventSender
            sFontName = mnuCaller.Text
            ' For the "Windows Default" entry the stored setting is the system UI font's name
            ' rather than the caption. SetFormFont still receives the caption text.
            If sFontName.StartsWith("Windows Default") Then
                cSettings.sSet("FormFont", DefaultUIFont.Name)
            Else
                cSettings.sSet("FormFont", sFontName)
            End If
            cFormFont.SetFormFont(Me, sFontName, cSettings.sGet("UIFontSize", DefaultUIFont.Size))
            cFormFont.TickCurrentFont(mnuUIFont)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuGlobalReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuGlobalReplace.Click
        On Error GoTo L0
        Dim fReplace As New frmGlobalReplace(cProject)
        ' The replace dialog is modal. The selected scene is redisplayed afterwards so any
        ' replaced text shows in the form.
        fReplace.ShowDialog()
        DisplaySelectedScene()
        Exit Sub
L0:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Public Sub mnuImportyWriter2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportyWriter2.Click
        On Error GoTo L0

        If SaveAndContinue("Are you sure you want to import a yWriter2 project? (If you proceed, your current project will be saved first.)") Then
            Dim ImportYW2 As New yW5Lib.clsImportYW2
            ' The import is called with an empty path. External windows are closed only when it
            ' succeeds.
            If ImportYW2.ImportYW2(cProject, "") Then
                CloseExternalWindows()
                DisplayProject()
            End If
        End If

        Exit Sub
L0:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Public Sub mnuLanguage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error GoTo L0
        ' Shows a busy cursor while every open form is retranslated.
        cSubs.BusyMouse()
        Dim mnuChoice As ToolStripMenuItem
        mnuChoice = eventSender
        Dim iLang As Integer
        ' The item's Tag holds the language index that is passed to SetLanguage and TickLangMenu.
        iLang = mnuChoice.Tag
        cLang.SetLanguage(iLang)
        Dim i As Integer
        ' Loops over all open forms, not just this one, so open dialogs switch language too.
        For i = 0 To Application.OpenForms.Count - 1
            cLang.TranslateForm(Application.OpenForms.Item(i))
        Next

        TickLangMenu(iLang)
        cSubs.NormalMouse()
        Exit Sub
L0:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears every language item, ticks the one whose Tag equals Index, and stores that item's
    ''' caption as the LangID setting.
    ''' </summary>
    Private Sub TickLangMenu(ByVal Index As Integer)
        Dim mnuCaller As ToolStripMenuItem
        Try
            ' The loop variable is typed as ToolStripMenuItem, so every entry in the drop-down
            ' must be a menu item with a numeric Tag. Anything else throws, and the error is
            ' logged.
            For Each mnuCaller In mnuChooseLang.DropDownItems
                mnuCaller.Checked = False
                If CInt(mnuCaller.Tag) = Index Then
                    mnuCaller.Checked = True
                    cSettings.sSet("LangID", mnuCaller.Text)
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Public Sub mnuSceneList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSceneList.Click
        Try
            ' Only one external scene list is kept. It is created on first use and refilled with
            ' FillList on later clicks.
            If ExternalSceneList Is Nothing Then
                ExternalSceneList = New frmSceneList(cProject)
            Else
                ExternalSceneList.FillList()
            End If
            ' A hidden list is shown, and a visible one is brought to the front.
            If Not ExternalSceneList.Visible Then
                ExternalSceneList.Show()
                cDelay.DoEvents()
            Else
                ExternalSceneList.BringToFront()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuLoadProj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLoadProj.Click
        Try
            If SaveAndContinue("Are you sure you want to load a different project? (If you proceed, your current project will be saved first.)") Then
                ' Accepts .yw5 and .ywc5 files from a picker that starts in My Documents.
                ' Cancelling leaves the current project loaded.
                Dim sFile As String = cFileSel.GetFile(cSpecialFolders.MyDocsFolder, "My Project.yw5", "Select a yWriter project file", "*.yw5;*.ywc5")
                If sFile <> "" Then LoadProject(sFile, True)
                UpdateRecent()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuManual_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuManual.Click
        Try
            cHelp.ShowHelp()
        Catch e As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Toggles Unused on each selected chapter and copies the chapter's new value to every scene in
    ''' it. Scenes flagged one by one are overwritten. For example, a chapter going from used to
    ''' unused marks all of its scenes unused, even one that was already unused.
    ''' </summary>
    Public Sub mnuMarkChaptersUnused_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMarkChaptersUnused.Click, ctxChapToggleUsed.Click
        Try
            Dim lItem As ListViewItem
            Dim iChapID As Integer
            Dim cChapter As yW5Lib.clsChapter
            Dim intNI As Integer
            Dim cScene As yW5Lib.clsScene

            For Each lItem In ListChapters.SelectedItems
                iChapID = lItem.Tag
                cChapter = cProject.ChapterByID(iChapID)
                cChapter.Unused = Not cChapter.Unused

                ' Scenes are fetched by their 1-based position within the chapter, and each is
                ' saved before the chapter is saved.
                For intNI = 1 To cChapter.SceneCount
                    cScene = cProject.SceneByChID(iChapID, intNI)
                    cScene.Unused = cChapter.Unused
                    cScene.Save()
                Next
                cChapter.Save()
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuMarkEndBeginning_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMarkEndBeginning.Click, ctxChapMarkMiddle.Click
        Try
            Dim iChapID As Integer
            iChapID = SelectedChapterID()
            If iChapID = 0 Then Exit Sub
            ' The selected chapter ID is stored as EndBeginningChID, and DisplayProject redraws
            ' the project. A chapter ID of 0 leaves the marker unchanged.
            cProject.EndBeginningChID = iChapID
            DisplayProject()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuMarkEndMiddle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMarkEndMiddle.Click, ctxChapMarkEnd.Click
        Try
            Dim iChapID As Integer
            iChapID = SelectedChapterID()
            If iChapID = 0 Then Exit Sub
            ' Works the same way for EndMiddleChID.
            cProject.EndMiddleChID = iChapID
            DisplayProject()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuMarkScenesUnused_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUsedUnused.Click

        Try
            Dim lItem As ListViewItem
            Dim iID As Integer

            ' The stored scene ID only checks that some scene is selected.
            iID = mvarSelectedSceneID
            If iID = 0 Then Exit Sub

            For Each lItem In ListScenes.SelectedItems
                iID = CInt(lItem.Tag)
                ' Each selected scene flips on its own. With a mixed selection, used scenes become
                ' unused and unused scenes become used.
                cProject.SceneByID(iID).Unused = Not cProject.SceneByID(iID).Unused
                cProject.SceneByID(iID).Save()
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuNewProj_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNewProj.Click
        On Error GoTo L0
        If SaveAndContinue("Are you sure you want to create a new project? (If you proceed, your current project will be saved first.)") Then
            ' CreateEmptyProject runs only after SaveAndContinue has saved the previous project.
            cProject.CreateEmptyProject()
            DisplayProject()
        End If
Exit Sub
L0:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


    Public Sub mnuPrintChar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintChar.Click
        Try
            Dim cPChar As New clsPrintCharList
            ' Progress events are forwarded to PrintProgress during this print, and the handler is
            ' removed when the call returns.
            AddHandler cPChar.PrintProgress, AddressOf PrintProgress
            cPChar.PrintCharList(cProject)
            RemoveHandler cPChar.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Public Sub mnuPrintItemList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrintItemList.Click
        Try
            Dim cPItemList As New clsPrintItemList
            ' Uses the same progress hook-up as the character list print, for the item list.
            AddHandler cPItemList.PrintProgress, AddressOf PrintProgress
            cPItemList.PrintItemList(cProject)
            RemoveHandler cPItemList.PrintProgress, AddressOf PrintProgress
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class
End Namespace
