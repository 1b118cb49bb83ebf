' Keeps a shared project in step among several writers through a shared folder, using small files
' that each writer names with a bracketed user prefix. CreateDiff compares the saved project text
' with the mvarStored baseline, one top-level section at a time, and writes only changed records
' to an .xml diff; SaveScene writes a single scene the same way. ApplyDiffs, ApplyReqs,
' ApplyDeletes and ApplyResponses collect the other writers' files, drop this writer's own with
' RemoveMyFiles, apply them in sorted order and erase each file once handled. After applying,
' UpdateStored makes the result the new baseline, so the next CreateDiff does not send those
' changes back out. Lock files named after a record ID mark records another writer is editing, and
' delete and request files carry one-line commands that ApplyReq parses.
Option Explicit On
Option Strict On
Imports Lorbeto
Imports yW5Lib.modSubs
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports SJVars
Imports SJZip

Public Class clsCollab
    ''' <summary>
    ''' Diff, response and delete files; request and lock files are not in this list, so
    ''' PendingChanges and DeletePendingChanges never see them.
    ''' </summary>
    Private Const strChangeFileExtensions$ = "*.xml;*.rsp;*.del"
    ''' <summary>
    ''' While False, Locked reports nothing as locked and DeleteSomething writes no delete file;
    ''' ApplyDiffs clears it only around saving scene text.
    ''' </summary>
    Public CollabProject As Boolean = False
    ''' <summary>
    ''' An empty folder turns collaboration off: most methods here return early or write nothing
    ''' when it is "".
    ''' </summary>
    Public CollabFolder$ = ""
    Private cProject As clsProject
    ''' <summary>
    ''' Full text of the project file as last saved or applied; CreateDiff compares against it and
    ''' UpdateStored replaces it.
    ''' </summary>
    Private mvarStored As String = ""

    ''' <summary>
    ''' Reading the file here sets the first baseline, so the first CreateDiff sends only edits made
    ''' after construction.
    ''' </summary>
    Sub New(ProjectFile$)
        UpdateStored(ProjectFile)
    End Sub
    ''' <summary>
    ''' Reads the whole project file from disk, so the project must be saved before this call for
    ''' the baseline to match memory.
    ''' </summary>
    Public Sub UpdateStored(Projectfile$)
        Dim x$ = ""
        clsShared.cFile.ReadTextAuto(Projectfile, x, True)
        mvarStored = x
    End Sub

    ''' <summary>
    ''' Reads the project from disk, so the caller must have saved it first. Returns False only when
    ''' no folder is set; it returns True when nothing changed too. Example: if one character was
    ''' renamed, the diff holds only &lt;CHARACTERS&gt; wrapping that character's record.
    ''' </summary>
    Public Function CreateDiff(ByRef ProjectClass As clsProject, ProjectFile$) As Boolean
        cProject = ProjectClass
        If CollabFolder = "" Then clsShared.cLog.AddAction("Collaboration folder not specified. Unable to save diff file", "", "") : Return False

        ' The Common subfolder also receives the project backup zip made in ApplyResponse.
        clsShared.cFile.MkMissingDir(Path.Combine(CollabFolder, "Common"))

        Dim Proj$ = ""
        clsShared.cFile.ReadTextAuto(ProjectFile, Proj, True)

        Dim SB As New StringBuilder

        ' A whole-text compare first, so an unchanged project costs no per-section work and leaves
        ' the baseline alone.
        If Proj <> mvarStored Then
            Dim Tag$ = ""

            ' The order of these calls sets the order of sections in the diff; ApplyDiff looks for
            ' each section by its tag, whatever the order.
            Tag = "PROJECT"     'should only be one, so no loop required
            AddIfChanged(SB, Proj, Tag)
            Tag = "LOCATIONS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "ITEMS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "CHARACTERS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "PROJECTNOTES"
            AddIfChanged(SB, Proj, Tag)
            Tag = "PROJECTVARS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "PROJECTEXPS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "PROJECTBOOKS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "PROJECTPARTS"
            AddIfChanged(SB, Proj, Tag)
            Tag = "SCENES"
            AddIfChanged(SB, Proj, Tag)
            Tag = "CHAPTERS"
            AddIfChanged(SB, Proj, Tag)

            ' A file is written only when some section produced text; edits that leave every
            ' section body equal still move the baseline below.
            If SB.ToString.Trim.Length > 0 Then clsShared.cFile.WriteTextFile(GenDiffFilename, SB.ToString, True)
            ' Taking the new text as baseline ensures the same edit is never written out twice.
            mvarStored = Proj
        End If
        Return True
    End Function

    ''' <summary>
    ''' Changed compares the whole section first, so the record-by-record walk in ExtractChanges
    ''' runs only for sections that differ.
    ''' </summary>
    Private Sub AddIfChanged(ByRef SB As StringBuilder, ProjectXML$, Tag$)
        Dim NewXML$ = ""
        If Changed(ProjectXML, Tag) Then
            NewXML = ExtractChanges(mvarStored, ProjectXML, Tag)
            SB.Append(NewXML)
        End If
    End Sub

    ''' <summary>
    ''' When both sections are equal the function reaches its end without a Return and so yields
    ''' False, the Boolean default.
    ''' </summary>
    Private Function Changed(NewXML$, Tag As String) As Boolean
        Dim OldXML$ = ""
        Dim NewXMLandTags$ = ""
        OldXML = Extract(mvarStored, Tag)
        NewXMLandTags = Extract(NewXML, Tag)

        If OldXML <> NewXMLandTags Then Return True
    End Function

    ''' <summary>
    ''' Takes the bare tag name and adds the angle brackets for the open and close tags.
    ''' </summary>
    Private Function Extract$(XML$, Tag$)
        Return clsShared.cHtml.ExtractBetweenTags(XML, "<" & Tag & ">", "</" & Tag & ">")
    End Function


    ''' <summary>
    ''' For record sections it walks the new section's children in order, pairs each with the record
    ''' in the same position in the old section, and keeps those that differ. Pairing is by
    ''' position: if a record is inserted near the start, it and every later record compare unequal
    ''' and are all sent. Old records beyond the new list's length are never visited, so removals
    ''' travel as .del files instead.
    ''' </summary>
    Private Function ExtractChanges$(OldXML$, NewXML$, Tag$)
        Dim SB As New StringBuilder
        Dim OpenTag$ = "<" & Tag & ">"
        Dim CloseTag$ = "</" & Tag & ">"
        Dim DataList As New Collection
        Dim ChangeList As New Collection

        ' Narrowing both strings to the section body makes FirstTag find the first child record
        ' rather than the section tag itself.
        NewXML = clsShared.cHtml.ExtractBetweenTags(NewXML, OpenTag, CloseTag)
        OldXML = clsShared.cHtml.ExtractBetweenTags(OldXML, OpenTag, CloseTag)

        Dim AnyThere As Boolean
        ' The PROJECT section has no child records, and the expressions, books and parts are read
        ' back only as whole lists, so each is sent as one block, with the private elements
        ' stripped, whenever any part of it differs.
        If Tag = "PROJECT" Or Tag = "PROJECTEXPS" Or Tag = "PROJECTBOOKS" Or Tag = "PROJECTPARTS" Then
            If NewXML <> OldXML Then
                FilterUnwanted(NewXML)
                SB.AppendLine(OpenTag)
                SB.Append(NewXML)
                SB.AppendLine(CloseTag)
            End If
        Else
            Dim pos As Integer = 0

            Dim CurrentData$, CurrTag$, CurrCloseTag$, strNew$, strOld$

            ' FirstTag gives the first tag in the body, such as "<CHARACTER>"; the loop ends when
            ' no "<" is left.
            CurrentData = FirstTag(NewXML)
            CurrTag = CurrentData
            While CurrentData <> ""
                CurrCloseTag = clsShared.cHtml.ConvertToCloseTag(CurrentData)
                strNew = clsShared.cHtml.ExtractWithTags(NewXML, CurrentData, CurrCloseTag)
                strOld = clsShared.cHtml.ExtractWithTags(OldXML, CurrentData, CurrCloseTag)
                ' Each string is cut just past its first close tag. Example:
                ' "<CHARACTER>a</CHARACTER><CHARACTER>b</CHARACTER>" becomes
                ' "<CHARACTER>b</CHARACTER>", so the next pass compares the second records.
                NewXML = Mid(NewXML, InStr(NewXML, CurrCloseTag) + Len(CurrCloseTag))
                OldXML = Mid(OldXML, InStr(OldXML, CurrCloseTag) + Len(CurrCloseTag))

                If strOld <> strNew Then
                    FilterUnwanted(strNew)
                    ' The section open tag is written once, before the first changed record; with
                    ' no changed records the result stays "".
                    If AnyThere = False Then SB.AppendLine(OpenTag) : AnyThere = True
                    SB.AppendLine(strNew)
                End If
                CurrentData = FirstTag(NewXML)
            End While

            If AnyThere Then SB.AppendLine(CloseTag)
        End If
        Return SB.ToString
    End Function

    ''' <summary>
    ''' Removes elements kept for this installation only before text is sent. The compare above
    ''' still sees them, so a change in just these fields still sends the record, without them.
    ''' </summary>
    Private Sub FilterUnwanted(ByRef XML$)
        clsShared.cHtml.StripBetweenTags(XML, "LastFullBackup")
        clsShared.cHtml.StripBetweenTags(XML, "LastViewedScID")
        clsShared.cHtml.StripBetweenTags(XML, "Password")
        clsShared.cHtml.StripBetweenTags(XML, "UsePassword")
        clsShared.cHtml.StripBetweenTags(XML, "LaTeXHeaderFile")
        clsShared.cHtml.StripBetweenTags(XML, "CollabFolder")
    End Sub

    ''' <summary>
    ''' Returns the text from the first "&lt;" to the next "&gt;" inclusive. With no "&lt;" it
    ''' returns ""; with a "&lt;" but no "&gt;" after it, the negative length makes Mid throw, and
    ''' the Catch returns "".
    ''' </summary>
    Function FirstTag(XML$) As String
        Dim TagStartLoc As Integer = InStr(XML, "<")
        If TagStartLoc = 0 Then Return ""
        Dim TagEndLoc As Integer = InStr(TagStartLoc, XML, ">")
        Dim strTag$ = ""
        Try
            strTag = Mid(XML, TagStartLoc, TagEndLoc - TagStartLoc + 1)
        Catch ex As Exception
            strTag = ""
        End Try
        Return strTag
    End Function

    Function NextTag(PrevTagLoc As Integer, XML$) As String
        Dim TagStartLoc As Integer = InStr(PrevTagLoc, XML, "<")
        Dim TagEndLoc As Integer = InStr(TagStartLoc, XML, ">")
        Dim strTag$ = ""
        Try
            strTag = Mid(XML, TagStartLoc, TagEndLoc - TagStartLoc + 1)
        Catch ex As Exception
            strTag = ""
        End Try
        Return strTag
    End Function
    ''' <summary>
    ''' Saves the project before applying anything. Files are applied in sorted name order, so one
    ''' writer's files go in counter order. Returns True only when at least one response file was
    ''' found, otherwise the default False.
    ''' </summary>
    Public Function ApplyResponses(ByRef cProject As clsProject) As Boolean
        Dim ContentFiles As New Collection
        clsShared.cFile.FillFiles(CollabFolder, "*.rsp", ContentFiles)
        clsShared.cCol.SortSimpleCollection_DeletesKeys(ContentFiles)
        RemoveMyFiles(ContentFiles)

        If ContentFiles.Count > 0 Then
            cProject.QuickSaveYW5(False)
            Dim Filename$
            For Each Filename In ContentFiles
                Filename = Path.Combine(CollabFolder, Filename)
                ' A file is erased only when its handler returns True. ApplyResponse returns True
                ' unless a full backup fails to unpack, so other response files are erased once
                ' handled, including names without "Full Backup of".
                If ApplyResponse(Filename, cProject) = True Then clsShared.cFile.EraseFile(Filename)
            Next
            ' Resets the baseline to the applied project so CreateDiff does not send it back.
            UpdateStored(cProject.FileWithPath)
            ApplyResponses = True
        End If
    End Function

    ''' <summary>
    ''' Only names containing "Full Backup of" are unpacked: the zip replaces this project's scene
    ''' text and project file. Any other name does nothing and returns True, so the caller erases
    ''' it.
    ''' </summary>
    Private Function ApplyResponse(Filename$, ByRef cProject As clsProject) As Boolean
        If Filename.Contains("Full Backup of") = True Then
            Dim cUnz As clsUnZip

            Dim TempWorkFolder$ = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "yWriter5")

            ' The temp folder is emptied first, so files from an earlier unpack cannot be copied
            ' into the project.
            clsShared.cFile.EraseFolder(TempWorkFolder, True)
            clsShared.cFile.MkMissingDir(TempWorkFolder)
            clsShared.cSubs.BusyMouse()
            cUnz = New clsUnZip(Filename)
            ' If unpacking fails nothing is replaced and False is returned, so the caller keeps
            ' the response file.
            If cUnz.UnPackAll(TempWorkFolder) Then
                cUnz = Nothing

                clsShared.cFile.EraseFile(Filename)
                ' This writer's own unsent diffs are erased here, as the project they were made
                ' against is about to be replaced.
                clsShared.cFile.EraseMultiFiles(CollabFolder, CollabUserInBraces() & "*.xml")
                UpdateStored(cProject.FileWithPath)
                ' The current scenes and project are saved, then zipped into Common under a
                ' tick-stamped name, so the replaced work stays as a backup before anything is
                ' overwritten.
                cProject.Scenes.SaveScenesText(cProject.ProjectPath)
                cProject.QuickSaveYW5(True)


                cProject.BackupProject(True, Path.Combine(CollabFolder, "Common"), "[SH] " & Now.Ticks & " Project Backup.zip")
                ' Scene text is copied first, then the project file, both over the existing
                ' project folder.
                clsShared.cFile.CopyFolder(Path.Combine(TempWorkFolder, "RTF5"), RTFPathV5(cProject.ProjectPath), "*.*")
                'Move project file 
                clsShared.cFile.CopyFolder(TempWorkFolder, cProject.ProjectPath, "*.yw5")

                ' Reloading from disk makes the in-memory project match the copied files, and the
                ' baseline taken after it means the received project is not sent back as a diff.
                cProject.Load(cProject.FileWithPath, True)
                UpdateStored(cProject.FileWithPath)
                clsShared.cSubs.NormalMouse()
                clsShared.cFile.EraseFolder(TempWorkFolder, False)
                clsShared.cFile.EraseFile(Filename)
            Else
                clsShared.cSubs.NormalMouse()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Erases every other writer's waiting diff, response and delete file; this writer's own files
    ''' stay. Errors are logged and True is still returned; with no folder set it returns the
    ''' default False.
    ''' </summary>
    Public Function DeletePendingChanges() As Boolean
        If CollabFolder = "" Then Exit Function
        Dim AllFiles As New Collection

        Try
            clsShared.cFile.FillFiles(CollabFolder, strChangeFileExtensions, AllFiles)
            clsShared.cCol.SortSimpleCollection_DeletesKeys(AllFiles)
            RemoveMyFiles(AllFiles)
            Dim Filename$
            For Each Filename In AllFiles
                Filename = Path.Combine(CollabFolder, Filename)
                clsShared.cFile.EraseFile(Filename)
            Next
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' True when another writer's diff, response or delete file is waiting; requests and locks are
    ''' not counted.
    ''' </summary>
    Public Function PendingChanges() As Boolean
        If CollabFolder = "" Then Exit Function
        Dim AllFiles As Collection

        AllFiles = New Collection
        clsShared.cFile.FillFiles(CollabFolder, strChangeFileExtensions, AllFiles)
        clsShared.cCol.SortSimpleCollection_DeletesKeys(AllFiles)
        RemoveMyFiles(AllFiles)

        If AllFiles.Count > 0 Then Return True Else Return False
    End Function
    ''' <summary>
    ''' Handles other writers' request files. ApplyReq returns True at its end, so each file that
    ''' parses without an exception is erased afterwards.
    ''' </summary>
    Public Function ApplyReqs(ByRef cProject As clsProject) As Boolean
        If CollabFolder = "" Then Exit Function
        If clsShared.cFile.FolderExists(CollabFolder) = False Then Exit Function

        Dim MyFiles As New Collection
        clsShared.cFile.FillFiles(CollabFolder, "*.req", MyFiles)
        clsShared.cCol.SortSimpleCollection_DeletesKeys(MyFiles)
        RemoveMyFiles(MyFiles)

        If MyFiles.Count > 0 Then

            cProject.QuickSaveYW5(False)
            For Each Filename As String In MyFiles
                Filename = Path.Combine(CollabFolder, Filename)
                If ApplyReq(Filename, cProject) = True Then clsShared.cFile.EraseFile(Filename)
            Next
            UpdateStored(cProject.FileWithPath)
        End If
    End Function
    ''' <summary>
    ''' Delete files hold "Delete:..." lines, so the same ApplyReq parser handles them.
    ''' </summary>
    Public Function ApplyDeletes(ByRef cProject As clsProject) As Boolean
        Dim MyFiles As New Collection
        clsShared.cFile.FillFiles(CollabFolder, "*.del", MyFiles)
        clsShared.cCol.SortSimpleCollection_DeletesKeys(MyFiles)
        RemoveMyFiles(MyFiles)

        If MyFiles.Count > 0 Then
            cProject.QuickSaveYW5(False)
            Dim Filename$
            For Each Filename In MyFiles
                Filename = Path.Combine(CollabFolder, Filename)
                If ApplyReq(Filename, cProject) = True Then clsShared.cFile.EraseFile(Filename)
            Next
            UpdateStored(cProject.FileWithPath)
        End If
    End Function

    ''' <summary>
    ''' Each line reads "Command:What:ID:Title" and is split into at most four parts, so colons stay
    ''' in the title. Example: "Delete:Loc:7:Mill: east wing" gives Command "Delete", What "Loc", ID
    ''' "7", Title "Mill: east wing". Lines with fewer than two parts are skipped.
    ''' </summary>
    Private Function ApplyReq(Filename$, ByRef cProject As clsProject) As Boolean
        Dim RecordLines(1) As String

        RecordLines = clsShared.cFile.ReadTextFileIntoArray(Filename)
        For i% = 0 To RecordLines.Length - 1
            Dim Part() As String = Split(RecordLines(i), ":", 4)
            If Part.Length < 2 Then Continue For
            Dim Command$ = Part(0).Trim
            Dim What$ = Part(1).Trim
            Dim ID$ = ""
            Dim Title$ = ""
            If Part.Length >= 3 Then ID = Part(2).Trim
            If Part.Length >= 4 Then Title = Part(3).Trim

            Select Case Command
                Case "Send"
                    Select Case What
                        Case "Project"
                            ' The backup name is fetched before saving and backing up, and that
                            ' file is then copied out as "[user] name.rsp" for other writers'
                            ' ApplyResponses. ApplyResponse unpacks it only if that name contains
                            ' "Full Backup of".
                            Dim BackupName$ = cProject.TodaysBackupFilename(True)
                            cProject.FullSaveYW5()
                            cProject.BackupProject(True)
                            clsShared.cFile.CopyFile(BackupName, Path.Combine(CollabFolder, CollabUserInBraces() & " " & clsShared.cFile.FileOnly(BackupName) & ".rsp"))
                        Case "Chars"
                        Case "Scenes"
                        Case "Chapters"
                        Case "Locations"
                        Case "Items"
                        Case "Scene"
                            If ID <> "" Then
                                Dim ScID% = CInt(Title)
                            End If
                        Case Else

                    End Select
                Case "Delete"
                    ' ID must be numeric text: CInt throws otherwise, the exception leaves
                    ' ApplyReq, and the caller does not erase the file.
                    Dim thisID% = CInt(ID)
                    Dim thisTitle$ = Title
                    Select Case What
                        Case "Char"
                            ' A record is removed only when its ID still exists and its title
                            ' still matches, so an ID now used by a different record is not
                            ' touched. A character that is a viewpoint somewhere is kept.
                            If cProject.Chars.IDUsed(thisID) = True Then
                                With cProject.CharByID(thisID)
                                    If .Title = thisTitle Then
                                        If cProject.IsViewpointSomewhere(thisID) Then
                                            'Leave alone
                                        Else
                                            cProject.Chars.RemoveByID(thisID)
                                        End If
                                    End If
                                End With
                            End If
                        Case "Chapter"
                            If cProject.Chapters.IDUsed(thisID) = True Then
                                With cProject.ChapterByID(thisID)
                                    If .Title = thisTitle Then cProject.Chapters.RemoveByID(thisID)
                                End With
                            End If
                        Case "Scene"
                            If cProject.Scenes.IDUsed(thisID) = True Then
                                With cProject.SceneByID(thisID)
                                    ' A scene marked Locked is never removed by another writer's
                                    ' delete.
                                    If .Locked = False Then
                                        If .Title = thisTitle Then cProject.Scenes.RemoveByID(thisID)
                                    End If
                                End With
                            End If
                        Case "Note"
                            If cProject.Notes.IDUsed(thisID) = True Then
                                With cProject.NoteByID(thisID)
                                    If .Title = thisTitle Then cProject.Notes.RemoveByID(thisID)
                                End With
                            End If
                        Case "Item"
                            If cProject.Items.IDUsed(thisID) = True Then
                                With cProject.ItemByID(thisID)
                                    If .Title = thisTitle Then cProject.Items.RemoveByID(thisID)
                                End With
                            End If
                        ' Both spellings are accepted; DeleteLocation writes "Loc".
                        Case "Location", "Loc"
                            If cProject.Locations.IDUsed(thisID) = True Then
                                With cProject.LocationByID(thisID)
                                    If .Title = thisTitle Then cProject.Locations.RemoveByID(thisID)
                                End With
                            End If
                        Case Else
                    End Select
            End Select
        Next
        Return True
    End Function

    ''' <summary>
    ''' Saves the project before applying other writers' diffs, in sorted name order. ApplyDiff
    ''' always returns True, so each diff file is erased once applied.
    ''' </summary>
    Public Function ApplyDiffs(ByRef cProject As clsProject) As Boolean
        If CollabFolder = "" Then Exit Function
        Dim ContentFiles As New Collection
        clsShared.cFile.FillFiles(CollabFolder, "*.xml", ContentFiles)
        clsShared.cCol.SortSimpleCollection_DeletesKeys(ContentFiles)
        RemoveMyFiles(ContentFiles)

        If ContentFiles.Count > 0 Then
            cProject.QuickSaveYW5(False)
            Dim Filename$
            For Each Filename In ContentFiles
                Filename = Path.Combine(CollabFolder, Filename)
                If ApplyDiff(Filename, cProject) = True Then clsShared.cFile.EraseFile(Filename)
                ' Applied scene text is saved at once: a later change that carries no text reads it
                ' back from this project's files. It is not written out as this writer's change.
                CollabProject = False
                cProject.Scenes.SaveScenesText(cProject.ProjectPath)
                CollabProject = True
            Next
            ' The applied project is saved and made the baseline, so CreateDiff does not send the
            ' applied changes back out as this writer's own edits.
            cProject.QuickSaveYW5(True)
            UpdateStored(cProject.FileWithPath)
        End If
    End Function

    ''' <summary>
    ''' Drops every entry that begins with this writer's bracketed name. The loop runs backwards
    ''' because removing an item from the 1-based Collection shifts the later indexes. The test
    ''' assumes bare file names, which the callers later combine with CollabFolder.
    ''' </summary>
    Private Sub RemoveMyFiles(ByRef colFiles As Collection)
        For i% = colFiles.Count To 1 Step -1
            Dim Filename$ = CStr(colFiles(i))
            If Filename.StartsWith(CollabUserInBraces) Then colFiles.Remove(i)
        Next
    End Sub

    Private Sub KeepOnlyMyFiles(ByRef colFiles As Collection)
        For i% = colFiles.Count To 1 Step -1
            Dim Filename$ = CStr(colFiles(i))
            If Filename.StartsWith(CollabUserInBraces()) = False Then colFiles.Remove(i)
        Next
    End Sub

    ''' <summary>
    ''' Each section is found by its tag and the whole diff text goes to that part of the project.
    ''' Expressions, books and parts use CreateFromXML, matching ExtractChanges, which sends them
    ''' only as whole lists.
    ''' </summary>
    Private Function ApplyDiff(Filename$, ByRef cProject As clsProject) As Boolean
        Dim Proj$ = ""
        ApplyDiff = True
        clsShared.cFile.ReadTextAuto(Filename, Proj, True)

        Dim Tag$ = ""

        Tag = "<PROJECT>"     'should only be one, so no loop required
        If Proj.Contains(Tag) Then cProject.UpdateFromXML(Proj)
        '
        Tag = "<LOCATIONS>"     'should only be one, so no loop required
        If Proj.Contains(Tag) Then cProject.Locations.UpdateFromXML(Proj, False, True)
        '
        Tag = "<ITEMS>"     'should only be one, so no loop required
        If Proj.Contains(Tag) Then cProject.Items.UpdateFromXML(Proj, False, True)
        '
        Tag = "<CHARACTERS>"     'should only be one, so no loop required
        If Proj.Contains(Tag) Then cProject.Chars.UpdateFromXML(Proj, False, True)
        '
        Tag = "<PROJECTNOTES>"     'should only be one, so no loop required
        If Proj.Contains(Tag) Then cProject.Notes.UpdateFromXML(Proj, True)
        '
        Tag = "PROJECTVARS"     'should only be one, so no loop required
        If Proj.Contains(Tag) Then cProject.cVars.UpdateFromXML(Proj)
        '
        Tag = "<PROJECTEXPS>"
        If Proj.Contains(Tag) Then cProject.cExports.CreateFromXML(Proj)
        '
        Tag = "<PROJECTBOOKS>"
        If Proj.Contains(Tag) Then cProject.Books.CreateFromXML(Proj)
        '
        Tag = "<PROJECTPARTS>"
        If Proj.Contains(Tag) Then cProject.Parts.CreateFromXML(Proj)
        '
        Tag = "<SCENES>"
        ' Scene text is read as embedded RTF only when the diff contains an <EMBEDDEDRTF> element.
        If Proj.Contains(Tag) Then cProject.Scenes.UpdateFromXML(cProject.ProjectPath, Proj, Proj.Contains("<EMBEDDEDRTF>"), True)
        '
        Tag = "<CHAPTERS>"
        If Proj.Contains(Tag) Then cProject.Chapters.UpdateFromXML(Proj)
        Return True
    End Function

    ''' <summary>
    ''' Writes one scene wrapped in &lt;SCENES&gt; under the same naming as CreateDiff, so other
    ''' writers' ApplyDiffs pick it up like any diff.
    ''' </summary>
    Public Function SaveScene(cScene As clsScene, FullSceneFile$) As Boolean
        If CollabFolder = "" Then Exit Function
        Return clsShared.cFile.SaveTextFile(GenDiffFilename, "<SCENES>" & vbNewLine & cScene.DataAsXML(True) & vbNewLine & "</SCENES>", False)
    End Function

    Private Function CollabUser$()
        Return clsShared.cSettings.sGet("CollabUser", "")
    End Function
    ''' <summary>
    ''' The bracketed name starts every file this writer creates; RemoveMyFiles, Locked and
    ''' ApplyResponse depend on it. It is read from settings on every call, so a new name takes
    ''' effect at once.
    ''' </summary>
    Private Function CollabUserInBraces$()
        Return "[" & clsShared.cSettings.sGet("CollabUser", "") & "]"
    End Function
    ''' <summary>
    ''' The lock wrappers use the prefixes "Sc", "Item", "Loc", "Char" and "Ch", which give lock
    ''' file names such as "Sc_12 [user].lock".
    ''' </summary>
    Public Sub CreateSceneLock(ScID As Integer)
        CreateLock("Sc", ScID)
    End Sub
    Public Sub RemoveSceneLock(ScID As Integer)
        RemoveLock("Sc", ScID)
    End Sub
    Public Function SceneLocked(ScID As Integer) As Boolean
        Return Locked("Sc", ScID)
    End Function
    Public Sub CreateItemLock(ItemID As Integer)
        CreateLock("Item", ItemID)
    End Sub
    Public Sub RemoveItemLock(ItemID As Integer)
        RemoveLock("Item", ItemID)
    End Sub
    Public Function ItemLocked(ItemID As Integer) As Boolean
        Return Locked("Item", ItemID)
    End Function
    Public Sub CreateLocationLock(LocationID As Integer)
        CreateLock("Loc", LocationID)
    End Sub
    Public Sub RemoveLocationLock(LocationID As Integer)
        RemoveLock("Loc", LocationID)
    End Sub
    Public Function LocationLocked(LocationID As Integer) As Boolean
        Return Locked("Loc", LocationID)
    End Function
    Public Sub CreateCharacterLock(CharID As Integer)
        CreateLock("Char", CharID)
    End Sub
    Public Sub RemoveCharacterLock(CharID As Integer)
        RemoveLock("Char", CharID)
    End Sub
    Public Function CharacterLocked(CharID As Integer) As Boolean
        Return Locked("Char", CharID)
    End Function
    Public Sub CreateChapterLock(ChID As Integer)
        CreateLock("Ch", ChID)
    End Sub
    Public Sub RemoveChapterLock(ChID As Integer)
        RemoveLock("Ch", ChID)
    End Sub
    Public Function ChapterLocked(ChID As Integer) As Boolean
        Return Locked("Ch", ChID)
    End Function
    ''' <summary>
    ''' Only the file name matters to Locked; the file holds only the time it was written.
    ''' </summary>
    Private Sub CreateLock(Prefix$, ID As Integer)
        If CollabFolder <> "" Then clsShared.cFile.WriteTextFile(LockFile(Prefix, ID), CStr(Now), False)
    End Sub
    Private Sub RemoveLock(Prefix$, ID As Integer)
        If CollabFolder <> "" Then clsShared.cFile.EraseFile(LockFile(Prefix, ID))
    End Sub
    ''' <summary>
    ''' Scans all lock files for "Prefix_ID " with its trailing space, so "Sc_1 " does not match
    ''' "Sc_12 ". A matching file that holds this writer's bracketed name is skipped, and any other
    ''' writer's match returns True. Otherwise it returns the default False.
    ''' </summary>
    Private Function Locked(Prefix$, ID As Integer) As Boolean
        If CollabProject = False Then Return False
        If CollabFolder = "" Then Exit Function
        Dim colFiles As New Collection
        clsShared.cFile.FillFiles(CollabFolder, "*.lock", colFiles)
        Dim MeTag$
        Dim NotMe$ = CollabUserInBraces()
        MeTag = Prefix & "_" & ID & " "
        For Each Filename As String In colFiles
            If Filename.Contains(MeTag) Then
                If Filename.Contains(NotMe) Then
                    'this file was created by me
                Else
                    Return True
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Example: prefix "Ch" and ID 5 give "Ch_5 [user].lock" inside CollabFolder.
    ''' </summary>
    Private Function LockFile$(Prefix$, ID As Integer)
        Return Path.Combine(CollabFolder, Prefix & "_" & ID & " " & CollabUserInBraces() & ".lock")
    End Function

    ''' <summary>
    ''' Other writers answer through ApplyReqs by copying their project backup back as an .rsp file.
    ''' </summary>
    Public Sub RequestProject()
        If CollabFolder <> "" Then clsShared.cFile.WriteTextFile(GenCollabReqFile(), "Send:Project", False)
    End Sub

    Public Sub DeleteChar(ID As Integer, Title$)
        DeleteSomething("Char", ID, Title)
    End Sub
    Public Sub DeleteScene(ID As Integer, Title$)
        DeleteSomething("Scene", ID, Title)
    End Sub
    Public Sub DeleteNote(ID As Integer, Title$)
        DeleteSomething("Note", ID, Title)
    End Sub
    Public Sub DeleteChapter(ID As Integer, Title$)
        DeleteSomething("Chapter", ID, Title)
    End Sub
    Public Sub DeleteLocation(ID As Integer, Title$)
        DeleteSomething("Loc", ID, Title)
    End Sub
    Public Sub DeleteItem(ID As Integer, Title$)
        DeleteSomething("Item", ID, Title)
    End Sub
    ''' <summary>
    ''' Unlike the lock calls, deletes are recorded only while CollabProject is True.
    ''' </summary>
    Private Sub DeleteSomething(What$, ID As Integer, Title$)
        If CollabProject = True Then
            ' The line is written as "Delete:What:ID:Title", the form ApplyReq parses. The title
            ' is not escaped; ApplyReq keeps any ":" inside it as part of the title.
            If CollabFolder <> "" Then clsShared.cFile.WriteTextFile(GenCollabDelFile(), "Delete:" & What & ":" & ID & ":" & Title, False)
        End If
    End Sub
    Private Function GenCollabReqFile$()
        Return GenOutputFile("req")
    End Function
    Private Function GenCollabDelFile$()
        Return GenOutputFile("del")
    End Function

    Private Function GenDiffFilename$()
        Return GenOutputFile("xml")
    End Function

    ''' <summary>
    ''' Names take the form "[user] 001 ticks.ext". The counter and a fresh tick count are retried
    ''' until no file of that name exists, so an existing file is never overwritten. Format pads the
    ''' counter to three digits, so 1 gives "001".
    ''' </summary>
    Private Function GenOutputFile$(ExtNoDot$)
        Dim Filename$ = ""
        Dim Cnt%

        Cnt = 1
        Do
            Filename = Path.Combine(CollabFolder, CollabUserInBraces() & " " & Format(Cnt, "000") & " " & Now.Ticks & "." & ExtNoDot)
            Cnt += 1
        Loop Until clsShared.cFile.FileExists(Filename) = False
        Return Filename
    End Function
End Class
