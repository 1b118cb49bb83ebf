' Menu and context-menu handlers of the main form for moving chapters and scenes between projects
' through the clipboard, retitling scenes from their first line, building chapters and scenes from
' a scene's text or an imported outline, duplicating scenes, registration, variable editing and
' emailing a backup. Copy writes a header holding the project's file path, followed by the
' packaged chapters. Both paste handlers read that header back, refuse a paste into the same
' project, and pass the rest to the project with a merge choice. Handlers work on the shared
' cProject and on the list views' selections, whose item Tags hold chapter or scene IDs. Errors
' are mostly written to cLog rather than shown.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.ControlChars
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Xml
Imports TalbeFen
Imports SJVars
Imports SJVars.clsShared
Imports TaldeFen
Imports TaldeFen.SMTPSSL

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Copy Paste"

    ''' <summary>
    ''' Builds the clipboard text that the two paste handlers below expect: a FILENAME header line
    ''' with the source project's path, then the packaged chapters.
    ''' </summary>
    Private Sub tsmCopyChapters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopyChapters.Click
        Dim cCh As yW5Lib.clsChapter
        Dim chID As Integer
        Dim ChaptersToCopy As Collection
        Dim xml As String = ""

        ChaptersToCopy = New Collection

        ' The clipboard is emptied before anything is built, so if packaging fails the clipboard
        ' is left empty rather than holding older text.
        Clipboard.Clear()

        ' A selected item whose Tag or chapter lookup fails is logged and left out, and the loop
        ' goes on with the others.
        For Each lstitem As ListViewItem In Me.ListChapters.SelectedItems
            Try
                chID = CType(lstitem.Tag, Integer)
                cCh = cProject.ChapterByID(chID)
                ' Only chapter IDs are collected; PackageChapters receives the whole ID collection
                ' at once.
                ChaptersToCopy.Add(cCh.ID)
            Catch ex As Exception
                cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
            End Try
        Next

        Try
            ' The header must sit at the very start of the text, since the paste handlers check
            ' StartsWith("<FILENAME>") and compare the path between the tags with their own
            ' project's path.
            xml = "<FILENAME>" & cProject.FileWithPath & "</FILENAME>" & Chr(13) & Chr(10)
            xml &= cProject.PackageChapters(ChaptersToCopy)
            Clipboard.SetText(xml)
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try

    End Sub


    ''' <summary>
    ''' Pastes scenes from another project's clipboard package into the selected chapter.
    ''' </summary>
    Private Sub ctxPasteScenesFromClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxPasteScenesFromClipboard.Click
        Dim chID As Integer
        Dim s As String

        'Must select a chapter
        chID = SelectedChapterID()
        ' Zero or a negative ID means no chapter is selected, and the paste does nothing.
        If chID <= 0 Then Return

        ' Non-text clipboard content is ignored silently; text without the FILENAME header gets
        ' the hint to copy first.
        If Clipboard.ContainsText Then
            s = Clipboard.GetText
            If s.StartsWith("<FILENAME>") Then
                ' The same path in the header means the text came from this project, which is
                ' refused.
                If cHtml.ExtractBetweenTags(s, "<FILENAME>", "</FILENAME>") = cProject.FileWithPath Then
                    cLang.TransMsgBox("This feature is designed to transfer scenes between different projects. You can't copy/paste scenes within the same project.")
                Else
                    ' Yes merges, No keeps new characters, items and locations apart, and Cancel
                    ' aborts before anything is pasted.
                    Dim res As MsgBoxResult = cLang.TransMsgBox("Do you want to merge new characters, items and locations with existing ones? (Discards new ones with identical short names)", MsgBoxStyle.YesNoCancel)
                    If res = MsgBoxResult.Cancel Then Return
                    Dim MergeObjects As Boolean
                    If res = MsgBoxResult.Yes Then
                        MergeObjects = True
                    Else
                        MergeObjects = False
                    End If

                    cProject.PasteScenes(chID, s, MergeObjects)
                    DisplayProject()
                End If
            Else
                cLang.TransMsgBox("Use 'Copy to Clipboard' first")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the scene paste, but adds whole chapters and needs only a non-empty project,
    ''' not a selected chapter.
    ''' </summary>
    Private Sub tsmPasteChapters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPasteChapters.Click
        Dim s As String

        If cProject.IsEmpty Then Exit Sub

        If Clipboard.ContainsText Then
            s = Clipboard.GetText
            If s.StartsWith("<FILENAME>") Then
                If cHtml.ExtractBetweenTags(s, "<FILENAME>", "</FILENAME>") = cProject.FileWithPath Then
                    cLang.TransMsgBox("You can't copy/paste chapters within the same project. This feature is designed to transfer them between different projects.")
                Else
                    Dim res As MsgBoxResult = cLang.TransMsgBox("Do you want to merge new characters, items and locations with existing ones? (Discards new ones with identical short names)", MsgBoxStyle.YesNoCancel)
                    If res = MsgBoxResult.Cancel Then Return
                    Dim MergeObjects As Boolean
                    If res = MsgBoxResult.Yes Then
                        MergeObjects = True
                    Else
                        MergeObjects = False
                    End If

                    cProject.PasteChapters(s, MergeObjects)
                    DisplayProject()
                End If
            Else
                cLang.TransMsgBox("Use 'Copy to Clipboard' first")
            End If
        End If
    End Sub


#End Region

    Private Sub ctxSetStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxSetStatus.Click
    End Sub

    ''' <summary>
    ''' Each of the three retitle menu items asks for confirmation and then calls
    ''' CopyFirstLineToTitles with its own scope.
    ''' </summary>
    Private Sub SelectedScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedScenesToolStripMenuItem.Click
        Dim res As MsgBoxResult
        res = cLang.TransMsgBox("Warning! This will update the title for all selected scenes, using the first line from each. Are you sure?", MsgBoxStyle.YesNo)
        If res = MsgBoxResult.Yes Then CopyFirstLineToTitles(eCopyWhat.eSelected)
    End Sub

    ''' <summary>
    ''' Chooses which scenes CopyFirstLineToTitles collects: every used scene, every scene of the
    ''' selected chapters, or the selected scenes.
    ''' </summary>
    Private Enum eCopyWhat
        eAll
        eChapters
        eSelected
    End Enum

    ''' <summary>
    ''' Collects scene IDs for the chosen scope, then sets each scene's title from the start of its
    ''' plain text and saves it. The count of skipped scenes is reported at the end.
    ''' </summary>
    Private Sub CopyFirstLineToTitles(ByVal What As eCopyWhat)
        Dim c As yW5Lib.clsChapter
        Dim SCList As New Collection
        Dim length As Integer
        Dim s As String
        Dim sc As yW5Lib.clsScene
        Dim skipped As Integer
        Dim stmp As String
        Dim SkippedMessage As String

        Select Case What
            Case eCopyWhat.eAll
                For Each sc In cProject.Scenes
                    ' Only the project-wide scope filters out unused scenes here; the other two
                    ' scopes take every scene they find.
                    If Not sc.Unused Then SCList.Add(sc.ID)
                Next
            Case eCopyWhat.eChapters
                For Each lstitem As ListViewItem In Me.ListChapters.SelectedItems
                    Dim chID As Integer
                    chID = CType(lstitem.Tag, Integer)
                    c = cProject.ChapterByID(chID)
                    For SceneIndex As Integer = 1 To c.SceneCount
                        ' The ID is looked up through SceneByID and read back, so SCList holds the
                        ' IDs the project returns.
                        Dim scid1 As Integer = cProject.SceneByID(c.SceneIDByIndex(SceneIndex)).ID
                        SCList.Add(scid1)
                    Next
                Next
            Case eCopyWhat.eSelected
                'Multiselect?
                For Each lstitem As ListViewItem In Me.ListScenes.SelectedItems
                    SCList.Add(CType(lstitem.Tag, Integer))
                Next
        End Select

        For Each scID As Integer In SCList
            sc = cProject.SceneByID(scID)
            c = cProject.ChapterByID(sc.BelongsToChID)
            ' Scenes in unused chapters, chapters of the notes type, or chapters whose title
            ' starts with @ are counted as skipped and keep their titles.
            If c.Unused Or c.Type = yW5Lib.ChapterTypes.ChapterNotes Or c.Title.StartsWith("@") Then
                skipped += 1
            Else
                stmp = sc.ConvertedToPlainText.TrimStart
                ' Raw code is removed before FindFirst, because FindFirst works on plain text;
                ' text that starts with an html or tex tag becomes empty here.
                RemoveRawCode(stmp)
                ' The title ends at the first . ? ! or line break (blank lines before the text are
                ' dropped above). A result of 0 is taken as none found. The title then falls back
                ' to at most 220 characters, so a 150-character scene of one line without
                ' punctuation gives a length of 150.
                length = cText.FindFirst(stmp, ".?!" & vbCrLf)
                If length = 0 Then
                    length = 220
                    If length > stmp.Length Then length = stmp.Length
                End If
                ' Length is 0 here only when the stripped text is empty; such scenes are left
                ' unchanged and are not added to skipped.
                If length > 0 Then
                    s = Strings.Left(stmp, length)
                    s = s.Trim
                    ' A title longer than 200 characters is cut to 200 and gets " ..." appended.
                    ' For example, a 220-character line without punctuation becomes 204
                    ' characters.
                    If s.Length > 200 Then s = s.Substring(0, 200) : s &= " ..."
                    ' An opening quote is balanced: a first line of "Run, he said becomes "Run, he
                    ' said" with the closing quote added.
                    If s.StartsWith("""") And Not s.EndsWith("""") Then s &= """"
                    If s.StartsWith("'") And Not s.EndsWith("'") Then s &= "'"
                    ' A text made only of whitespace yields an empty title, which is counted as
                    ' skipped instead of being saved.
                    If s.Trim <> "" Then
                        sc.Title = s
                        sc.Save()
                    Else
                        skipped += 1
                    End If
                End If
            End If
        Next

        If skipped > 0 Then
            SkippedMessage = "Skipped " & CType(skipped, String) & " scene(s) due to empty content, marked unused, chapter marked as info or chapter title suppressed (starts with @)"
            cLang.TransMsgBox(SkippedMessage)
        End If
    End Sub

    Private Sub SelectedChaptersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedChaptersToolStripMenuItem.Click
        Dim res As MsgBoxResult
        res = cLang.TransMsgBox("Warning! This will update the title for ALL SELECTED CHAPTERS, using the first line from each. Are you sure?", MsgBoxStyle.YesNo)
        If res = MsgBoxResult.Yes Then CopyFirstLineToTitles(eCopyWhat.eChapters)
    End Sub

    Private Sub AllScenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllScenesToolStripMenuItem.Click
        Dim res As MsgBoxResult
        res = cLang.TransMsgBox("Warning! This will update the title for EVERY SCENE IN THE PROJECT, using the first line from each. Are you sure?", MsgBoxStyle.YesNo)
        If res = MsgBoxResult.Yes Then CopyFirstLineToTitles(eCopyWhat.eAll)
    End Sub

    ''' <summary>
    ''' Works ByRef on the caller's string: text starting with an html or tex tag, in any case, is
    ''' cleared entirely; otherwise only the marked inline TEX and HTM blocks are stripped.
    ''' </summary>
    Private Sub RemoveRawCode(ByRef StringtoStrip As String)
        'FindFirst assumes plain text. so we must strip raw code prior to calling it
        If StringtoStrip.ToLower.StartsWith("<html>") Then StringtoStrip = ""
        If StringtoStrip.ToLower.StartsWith("<tex>") Then StringtoStrip = ""
        cHtml.StripBetweenTags(StringtoStrip, "<TEX ", " /TEX>")
        cHtml.StripBetweenTags(StringtoStrip, "<HTM ", " /HTM>")
        cHtml.StripBetweenTags(StringtoStrip, "<htm ", " /htm>")
    End Sub

#Region "Import / Export"

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        cLang.TransMsgBox("First, export selected chapters. This will generate a specially-marked-up RTF file you can open with your word processor of choice." & CR & LF & _
                          "Complete your grammar and spell check, but DO NOT alter or delete the special [CHID] and [SCID] marks." & CR & LF & _
                          "When proofing is complete, save the file from your word processor as RTF and use yWriter's 'Import Proofed Chapter(s)'." & CR & LF & _
                          "When importing, yWriter will ONLY replace the content in existing scenes. It will not add new chapters and scenes.")
    End Sub


#End Region

    Private Sub MarkAsStartOfMainMatterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkAsStartOfMainMatterToolStripMenuItem.Click
        Dim chID As Integer

        Try
            chID = SelectedChapterID()
            ' Zero is taken to mean no chapter is selected.
            If chID = 0 Then Exit Sub

            ' The selected chapter becomes the project's end-of-frontmatter marker, and the
            ' display is rebuilt to show it.
            cProject.EndFrontmatterChID = chID
            DisplayProject()
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub IxvoVikOnTwitterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IxvoVikOnTwitterToolStripMenuItem.Click
        cWWW.WebSiteVisit("http://www.twitter.com/example_author")
    End Sub

    ''' <summary>
    ''' Splits the selected scene's plain text into lines. Each non-blank line becomes a new scene
    ''' titled with that line, and each blank line starts a new chapter.
    ''' </summary>
    Private Sub CreateOutlineFromSceneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCreateScenesAndChaptersFromScene.Click
        Dim ch As yW5Lib.clsChapter
        Dim ChID As Integer
        Dim ChidCounter As Integer = 0
        Dim messageText As String
        Dim ScCounter As Integer = 0
        Dim ScID As Integer
        Dim sc As yW5Lib.clsScene
        Dim s As String

        ScID = mvarSelectedSceneID

        messageText = "This routine will parse the selected scene and create one new scene for every sentence. It will create a new chapter for every blank line."
        Dim res As MsgBoxResult
        res = cLang.TransMsgBox(messageText, MsgBoxStyle.YesNo)
        If res <> MsgBoxResult.Yes Then Exit Sub

        ' Trimming drops leading and trailing blank lines, so they do not create empty chapters at
        ' either end.
        s = cProject.SceneByID(ScID).ConvertedToPlainText.Trim

        ' Line breaks are reduced to LF first, so the Split on vbLf leaves no trailing CR in the
        ' scene titles.
        cText.CRLF2LF(s)

        Dim st() As String = Split(s, vbLf)

        ' Split always returns at least one element, so a first chapter is always created. For
        ' example, "A", "B", "", "C" gives chapter 1 with scenes A and B and chapter 2 with scene
        ' C.
        If st.Length > 0 Then
            ChidCounter += 1
            ch = New yW5Lib.clsChapter
            ch.Title = "New Chapter " & CType(ChidCounter, String)
            cProject.AddChapter(ch)
            ChID = ch.ID
            For Each Line As String In st
                ' Every blank line starts its own chapter, so two blank lines in a row leave an
                ' empty chapter between them.
                If Line.Trim = "" Then
                    ChidCounter += 1
                    ch = New yW5Lib.clsChapter
                    ch.Title = "New Chapter " & CType(ChidCounter, String)
                    cProject.AddChapter(ch)
                    ChID = ch.ID
                Else
                    ScCounter += 1
                    sc = New yW5Lib.clsScene
                    sc.Title = Line
                    cProject.AddSceneToProjectAndChapter(sc, ChID)
                End If
            Next
        End If

        MsgBox("Added " & CType(ChidCounter, String) & " chapters and " & CType(ScCounter, String) & " scenes.")
    End Sub

    ''' <summary>
    ''' Adds one chapter for each child of the outline tree's root node and one scene for each
    ''' grandchild. Each node's Text becomes the title and its Tag the description.
    ''' </summary>
    Private Sub ApplyOutlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyOutlineToolStripMenuItem.Click
        Dim ch As yW5Lib.clsChapter
        Dim cNode As TreeNode
        Dim ChID As Integer
        Dim FIO As New frmImportOutline
        Dim iCounter As Integer = 0
        Dim sc As yW5Lib.clsScene
        Dim ScCounter As Integer = 0
        Dim ScID As Integer
        Dim sNode As TreeNode
        Dim TV As TreeNode = Nothing

        ScID = mvarSelectedSceneID

        Try
            FIO.ShowDialog()
            If FIO.Cancelled = False Then
                ' Only the first root node is read; chapters are taken from its direct children,
                ' in order.
                TV = FIO.TreeView1.Nodes(0)
                For iCounter = 1 To TV.Nodes.Count
                    cNode = TV.Nodes(iCounter - 1)
                    ch = New yW5Lib.clsChapter
                    ch.Title = cNode.Text
                    ' Tag is an Object; with Option Strict Off it is converted to the description
                    ' string implicitly.
                    ch.DescText = cNode.Tag
                    cProject.AddChapter(ch)
                    ChID = ch.ID
                    For Each sNode In cNode.Nodes
                        ScCounter += 1
                        sc = New yW5Lib.clsScene
                        sc.Title = sNode.Text
                        sc.DescText = sNode.Tag
                        cProject.AddSceneToProjectAndChapter(sc, ChID)
                    Next
                Next
            End If
            ' When the dialog is cancelled, TV stays Nothing, so this message throws; the inner
            ' Catch swallows that, and no message is shown.
            Try
                MsgBox("Added " & CType(TV.Nodes.Count, String) & " chapters and " & CType(ScCounter, String) & " scenes.")
            Catch ex As Exception
            End Try
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Recounts every scene's words and then the project total; the returned counts in i are
    ''' discarded, since only the recount itself is needed before the display is refreshed.
    ''' </summary>
    Private Sub ForceWordcountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForceWordcountToolStripMenuItem.Click
        Dim i As Integer
        Dim sc As yW5Lib.clsScene

        Try
            cSubs.BusyMouse()
            For Each sc In cProject.Scenes
                i = sc.ForceWordcount
            Next
            i = cProject.WordCount
            DisplayProgressive(True)
            cSubs.NormalMouse()
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub OpenContainingFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenContainingFolderToolStripMenuItem.Click
        Try
            ' Opens the RTF5 folder under the project path, where scene RTF files are kept.
            cFile.RunFile(System.IO.Path.Combine(cProject.ProjectPath, "RTF5"))
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Clones each selected scene into a new scene object with its ID set to 0, writes its RTF, and
    ''' adds it to the source scene's chapter.
    ''' </summary>
    Private Sub DuplicateThisSceneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateThisSceneToolStripMenuItem.Click
        Dim s As yW5Lib.clsScene
        Dim sl As New Collection
        Dim so As yW5Lib.clsScene

        For Each lstitem As ListViewItem In Me.ListScenes.SelectedItems
            Try
                With cProject
                    s = New yW5Lib.clsScene
                    so = .SceneByID(CType(lstitem.Tag, Integer))
                    so.CloneTo(s)
                    s.ID = 0
                    s.ForceNewRTFFile()
                    s.SaveRTF(cProject.ProjectPath)
                    ' The copy's sort order is the source's plus 100; a source at 300 gives a copy
                    ' at 400.
                    s.SortOrder += 100
                    sl.Add(s)
                End With
            Catch ex As Exception
                cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
            End Try
        Next
        ' Copies are added to the project only after every selected item has been cloned; a clone
        ' that failed is logged and left out.
        For Each s In sl
            cProject.AddSceneToProjectAndChapter(s, s.BelongsToChID)
        Next
    End Sub

    Private Sub tsmExportRTFChapters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportRTFChapters.Click
        Dim cExportRTF As New clsExportToRTF

        cExportRTF.ExportToRTF(cProject, True, False)
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        ' After the registration dialog closes, CheckReg reads the stored values again, so
        ' Registered reflects whatever the dialog saved.
        Dim Freg As New Lorbeto.frmReg(cLog, cSettings, "YW5", ProgName)

        Freg.ShowDialog()
        CheckReg()
        If Registered Then cLog.LogEvent("Registered to " & RegName)
    End Sub

    ''' <summary>
    ''' Resets the registration state first, so any failure below leaves the program unregistered.
    ''' The window title is then updated to match.
    ''' </summary>
    Private Sub CheckReg()
        RegName = ""
        RegSerial = ""
        Registered = False

        Try
            ' Decryption and the check have separate Try blocks: if decryption fails, PassedReg
            ' still runs with the values already reset to empty.
            RegName = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegName", ""))
            RegSerial = cDecrypt.DecryptWithUnwrapW(cSettings.sGet("RegSer", ""))
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
        Try
            If cReg.PassedReg("YW5", RegName, RegSerial) = True Then
                Registered = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try

        UpdateWindowTitle()
    End Sub

    ''' <summary>
    ''' Selects the chapter that owns the given scene, shows it, and then selects the scene. Nothing
    ''' happens when the scene's ID is -1 or its chapter has no item in the chapter list.
    ''' </summary>
    Private Sub DisplaySpecificScene(ByVal ScID As Integer)
        Dim chid As Integer
        Dim sc As yW5Lib.clsScene
        Dim ChapterKey As String
        Dim ChapterItem As ListViewItem

        sc = cProject.SceneByID(ScID)
        If sc.ID <> -1 Then
            chid = sc.BelongsToChID
            ' Chapter list items are keyed by the chapter ID as a string, so the key is built the
            ' same way.
            ChapterKey = CType(chid, String)

            If Me.ListChapters.Items.ContainsKey(ChapterKey) Then

                ' All chapters are deselected first, so only the owning chapter remains selected.
                For Each ChapterItem In Me.ListChapters.Items
                    ChapterItem.Selected = False
                Next
                ' SuppressUpdate is True only while the chapter is selected and displayed, and it
                ' is cleared before SelectScene runs.
                SuppressUpdate = True
                Me.ListChapters.Items(ChapterKey).Selected = True
                Me.ListChapters.FocusedItem = Me.ListChapters.Items(ChapterKey)
                Me.DisplayFocusedChapter()
                SuppressUpdate = False
                Me.SelectScene(ScID)
            End If
        End If
    End Sub

    Private Sub ProjectVariablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectVariablesToolStripMenuItem.Click
        If cProject.IsEmpty = False Then
            Dim ev As New yW5Lib.frmEditVariables
            ev.DisplayVar(cProject.cVars, "Project variables")
            ev.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Global variables are written back to GLOBALS_FILE after the dialog closes, however it was
    ''' closed.
    ''' </summary>
    Private Sub GlobalVariablesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobalVariablesToolStripMenuItem.Click
        Dim ev As New yW5Lib.frmEditVariables

        ev.DisplayVar(cVarsGlobal, "Global variables")
        ev.ShowDialog()
        Try
            Dim writer As New System.Text.StringBuilder
            cVarsGlobal.WriteXML(writer)
            cFile.WriteTextFile(GLOBALS_FILE, writer.ToString)
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
    End Sub


    Private Sub tabSceneGoals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabSceneGoals.Click
    End Sub

    ''' <summary>
    ''' Edits the first configured server, or a new one when none exists; servers are indexed from 1
    ''' as a Collection. The object is then stored with AddReplace and saved, unless the dialog was
    ''' cancelled.
    ''' </summary>
    Private Sub ConfigureSMTPServerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureSMTPServerToolStripMenuItem.Click
        Dim SMTP As TaldeFen.clsServer
        Dim submitter As frmEditServer

        Try
            If cServers.Servers.Count > 0 Then
                SMTP = cServers.Servers(1)
            Else
                SMTP = New clsServer
            End If
            submitter = New frmEditServer
            submitter.DataToForm(SMTP, False)
            submitter.ShowDialog()
            If submitter.Cancelled = False Then
                cServers.AddReplace(SMTP)
                cServers.SaveServers()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
        End Try
    End Sub

    Private Sub ConfigureRecipientEmailToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConfigureRecipientEmailToolStripMenuItem.Click
        Me.ConfigureEmail()
    End Sub

    ''' <summary>
    ''' Returns True only when a non-empty address containing @ was entered and saved; otherwise it
    ''' keeps the Function's default of False.
    ''' </summary>
    Private Function ConfigureEmail() As Boolean
        Dim s1 As String
        s1 = cSettings.sGet("EmailBackupAddr", "")
        Dim msg As String = "Enter the email address to send your backup to"
        Dim title As String = "Email Backup"
        Dim s2 As String = InputBox(msg, title, s1)

        ' Cancelling the InputBox returns an empty string, which has no @, so the message is shown
        ' and nothing is stored.
        If s2.Contains("@") = False Then
            MsgBox("Email address must contain @")
        Else
            If s2 <> "" Then
                ConfigureEmail = True
                cSettings.sSet("EmailBackupAddr", s2)
            End If
        End If
    End Function

    ''' <summary>
    ''' Saves the project, forces a full backup, and mails today's backup file to the configured
    ''' address using the first mail server.
    ''' </summary>
    Private Sub BackupToEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupToEmailToolStripMenuItem.Click
        Dim cMailServer As TaldeFen.clsServer
        Dim EmailTo As String
        Dim NewMessage As clsMessage
        Dim SMTP As clsSMTPWithSSL
        Dim Connected As Boolean

        If cServers.Servers.Count = 0 Then
            MsgBox("Please set up a mail server first")
            Exit Sub
        End If
        EmailTo = cSettings.sGet("EmailBackupAddr", "")
        If EmailTo = "" Then
            ' An address is asked for only when none is stored; if the prompt does not save one,
            ' the backup is not sent.
            If Me.ConfigureEmail = False Then
                Exit Sub
            End If
            EmailTo = cSettings.sGet("EmailBackupAddr", "")
        End If

        If (EmailTo.Contains("@") = False) And (EmailTo.Contains(".") = False) Then
            MsgBox("Email addresses must contain @ and .")
            Exit Sub
        End If

        If cProject.NotBlank Then
            ' The project must save successfully before backing up, so the backup holds the
            ' current state.
            If Not SaveProject(False) Then
                Exit Sub
            End If
            tssStatus.Text = "Performing full backup"
            ' DoEvents lets the status text repaint before the long-running backup starts.
            Lorbeto.cDelay.DoEvents()

            'Force full backup even if we already did one today
            If cProject.BackupProject(True) Then
                tssStatus.Text = "Connecting to server"
                Lorbeto.cDelay.DoEvents()
                SMTP = New clsSMTPWithSSL
                NewMessage = New clsMessage
                cMailServer = cServers.Servers(1)
                ' The backup address is used as both sender and recipient.
                NewMessage.From = EmailTo
                NewMessage.To_Email = EmailTo
                ' The attachment is the file name returned by TodaysBackupFilename(True), which is
                ' read after the forced backup has completed.
                NewMessage.AddAttachment(cProject.TodaysBackupFilename(True))
                NewMessage.Subject = "yWriter5 emailed backup of " & cProject.Title & " sent " & Now
                NewMessage.MessageBody = "Autobackup of " & cProject.Title & " by " & cProject.AuthorName & " sent " & Now
                ' Connect throws, rather than returning False, when the server cannot be reached.
                Try
                    Connected = SMTP.Connect(cMailServer)
                Catch ex As Exception
                    cLog.AddAction(ex, MethodInfo.GetCurrentMethod)
                End Try
                ' Connected stays False when Connect throws, so that case also leads to the
                ' "Unable to connect" message.
                If Connected Then
                    tssStatus.Text = "Sending email"
                    Lorbeto.cDelay.DoEvents()
                    If SMTP.SendEmail(NewMessage) Then
                        tssStatus.Text = "Email sent"
                    Else
                        MsgBox("Unable to send email")
                    End If
                Else
                    MsgBox("Unable to connect to mail server")
                End If
                ' The connection is closed whether or not connecting or sending succeeded.
                SMTP.CloseConnection()
            End If
        End If
    End Sub

    Private Sub ToEbooktoChaptersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToEbooktoChaptersToolStripMenuItem.Click
        Dim cExtbk As New clsExportToEbook

        ' Progress events from the export go to GotProgress while ExportToEbook runs; once it
        ' returns, the progress indicator is hidden and the status text marks the export as done.
        AddHandler cExtbk.Progress, AddressOf GotProgress
        Call cExtbk.ExportToEbook(cProject, False, True, True)
        cExtbk = Nothing
        tssProgress.Visible = False
        tssPrintProgress.Text = "Export Done"
        Lorbeto.cDelay.DoEvents()
    End Sub


End Class
End Namespace
