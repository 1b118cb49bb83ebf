' Builds a new project from a single HTML, RTF or text manuscript. ImportWorkInProgress asks for
' the file, resets the project, loads the content into a RichTextBox, then walks it heading by
' heading using FindClosestChapter. The text before the first heading becomes a prologue chapter,
' and each later stretch becomes a numbered chapter. Within each stretch, * * * markers split the
' scenes, and the import counts as successful only when the full save succeeds.
Imports SJVars
Imports yW5Lib

Namespace yWriter5
Public Class clsImportWorkInProgress

    ''' <summary>
    ''' Shown in the message when no chapter heading is found.
    ''' </summary>
    Const HelpText = "A work in progress is an HTML, RTF or TXT file with the following delimiters:" & vbCrLf & _
    "The file should contain chapter headings such as 'Chapter 1', 'Chapter 2' and so on." & vbCrLf & _
    "Optional: if there are multiple scenes per chapter, they should be separated with three asterisks on a blank line: * * *"

    ''' <summary>
    ''' Returns True only when the import finishes and the project saves. A cancelled dialog, an
    ''' unreadable file, a failed project reset, a file with no headings or any exception leaves the
    ''' result False.
    ''' </summary>
    Public Function ImportWorkInProgress(ByRef cProject As clsProject) As Boolean

        Dim RTFContents As String

        ImportWorkInProgress = False
        Dim fImportWip As New frmImportWIP
        fImportWip.ShowDialog()
        If fImportWip.Cancelled Then Exit Function
        RTFContents = ""
        If Not clsShared.cFile.ReadTextFile(fImportWip.txtWipFile.Text, RTFContents) Then
            MsgBox("Unable to read " & fImportWip.txtWipFile.Text & vbCrLf & "Please ensure the file is not open in another program.")
            Exit Function
        End If

        If Not cProject.CreateEmptyProject() Then Exit Function

        Dim cChapter As clsChapter
        Dim cScene As clsScene
        Dim cCharacter As clsCharacter
        Dim ChapCount As Integer
        Dim ChapterEnd As Integer
        Dim CurChapID As Integer
        Dim fRT As New RichTextBox
        Dim fRTSplit As New RichTextBox
        Dim fRTTemp As New System.Windows.Forms.RichTextBox
        Dim tempLoc As Integer
        Dim tLoop As Integer

        Try

            ' Files other than RTF become plain text. HTML is always converted, while a TXT file
            ' that seems to hold tags is converted only if the user agrees.
            If LCase(clsShared.cFile.ExtOnly(fImportWip.txtWipFile.Text)) <> "rtf" Then
                If LCase(clsShared.cFile.ExtOnly(fImportWip.txtWipFile.Text)) = "txt" Then
                    If InStr(RTFContents, "<") > 0 And InStr(RTFContents, ">") > 0 Then
                        If clsShared.cLang.TransMsgBox("Your import file is plain text, but it also contains possible html codes. Do you want to strip out any html? (This will delete everything between < and > markers.)", _
                                     MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            clsShared.cHtml.HTMLToPlainText(RTFContents)
                        End If
                    End If
                Else
                    clsShared.cHtml.HTMLToPlainText(RTFContents)
                End If
            End If
            ' Content that is not valid RTF is loaded as plain text instead (Mono's box takes any
            ' text as RTF and drops its line breaks, so only text that starts as RTF goes in as RTF;
            ' its Text keeps CRLF that Select counts as one character, so plain text gets LF only).
            Try
                If RTFContents.StartsWith("{\rtf") Then fRT.Rtf = RTFContents Else fRT.Text = Replace(RTFContents, vbCrLf, vbLf)
            Catch ex As Exception
                fRT.Text = RTFContents
            End Try

            ChapCount = 0

            ' At least one heading in title case, upper case or the translated form must appear,
            ' or the import stops.
            If InStr(fRT.Text, "Chapter ") = 0 And InStr(fRT.Text, "CHAPTER ") = 0 And InStr(fRT.Text, clsShared.cLang.GetTranslation("Chapter") & " ") = 0 Then
                clsShared.cLang.TransMsgBox("I can't see any chapter headings in your file. Please read the following:@1@@2@", _
                               MsgBoxStyle.Exclamation, "", vbCrLf, HelpText)
                Exit Function
            End If

            ' One placeholder character is added to the project before any chapter or scene.
            cCharacter = New clsCharacter
            cCharacter.Title = "Unnamed"
            ChapterEnd = 0
            cProject.AddChar(cCharacter)

            Do
                CurChapID = FindClosestChapter(fRT, ChapterEnd)

                cChapter = New clsChapter
                ' "Chapter" is the prologue containing everything up to the first heading
                ChapCount += 1
                If ChapCount = 1 Then
                    cChapter.Title = clsShared.cLang.GetTranslation("Prologue")
                    cChapter.DescText = clsShared.cLang.GetTranslation("This 'chapter' contains everything before the first 'Chapter X' heading")
                Else
                    ' ChapCount includes the prologue, so the second stretch is titled Chapter 1.
                    cChapter.Title = clsShared.cLang.GetTranslation("Chapter", " ") & (ChapCount - 1)
                    cChapter.DescText = ""
                End If
                cProject.AddChapter(cChapter)
                Dim ChID As Integer = cChapter.ID
                ' Positions from FindClosestChapter are 1-based, but the selection is 0-based.
                ' Example: with the first heading at position 101, the prologue is characters 0 to
                ' 99. Later chapters start at ChapterEnd - 1, so their heading is included. Each
                ' selection is emptied first: under Mono, selecting over a selection can give none.
                fRT.Select(0, 0)
                If ChapterEnd = 0 Then
                    fRT.Select(ChapterEnd, CurChapID - ChapterEnd - 1)
                Else
                    ' Example: a previous heading at 101 and the next at 501 select 400 characters
                    ' from index 100, which are positions 101 to 500.
                    fRT.Select(ChapterEnd - 1, CurChapID - ChapterEnd)
                End If
                fRTSplit.Rtf = fRT.SelectedRtf
                ' Cuts scenes off the end. Each pass finds the last * * *, moves everything from
                ' it to the end into fRTTemp, deletes the five marker characters there, and adds
                ' that piece as a scene. The loop stops when no marker remains.
                Do
                    tempLoc = InStrRev(fRTSplit.Text, "* * *")
                    If tempLoc > 0 Then
                        ' Example: a marker at 1-based position 200 in 250 characters selects from
                        ' index 199 onward, which is 51 characters.
                        fRTSplit.Select(tempLoc - 1, fRTSplit.Text.Length - tempLoc + 1)
                        fRTTemp.Rtf = fRTSplit.SelectedRtf
                        fRTSplit.SelectedText = ""
                        fRTTemp.Select(0, 5)
                        fRTTemp.SelectedText = ""
                        cScene = New clsScene
                        cScene.TextRTF = fRTTemp.Rtf
                        cScene.Title = "Scene"
                        cScene.DescText = ""
                        cScene.Goal = ""
                        cScene.Conflict = ""
                        cScene.Outcome = ""
                        cScene.SetViewpointByID(1)
                        cProject.AddSceneToProjectAndChapter(cScene, ChID, 1)
                    End If
                Loop Until tempLoc = 0

                ' The text left before the first marker becomes the final scene added for this
                ' chapter.
                cScene = New clsScene
                fRTSplit.Select(0, 0)
                ' Removes everything up to and including the first line break, which for a chapter
                ' is its heading line; the same cut applies to the prologue. Example: "Chapter 3"
                ' plus LF gives InStr 10, and 10 characters are removed. With no break, InStr is 0
                ' and nothing is removed.
                If InStr(fRTSplit.Text, vbCrLf) > 0 Then
                    fRTSplit.Select(0, InStr(fRTSplit.Text, vbCrLf))
                Else
                    fRTSplit.Select(0, InStr(fRTSplit.Text, vbLf))
                End If
                fRTSplit.SelectedText = ""
                cScene.TextRTF = fRTSplit.Rtf
                cScene.Title = "Scene"
                cScene.SetViewpointByID(1)
                cProject.AddSceneToProjectAndChapter(cScene, ChID, 1)

                ' Titles are numbered by the chapter's stored scene order, not by the order in
                ' which the pieces were cut.
                cChapter = cProject.ChapterByID(ChID)
                For tLoop = 1 To cChapter.SceneCount
                    cScene = cProject.SceneByID(cChapter.SceneIDByIndex(tLoop))
                    cScene.Title = "Scene " & tLoop
                Next

                ' FindClosestChapter returns the text length + 1 when no further heading exists,
                ' which ends the loop.
                ChapterEnd = CurChapID
            Loop Until ChapterEnd > fRT.Text.Length

            If cProject.FullSaveYW5() Then
                ImportWorkInProgress = True
            End If


        Catch ex As Exception
            ' Any failure is logged, and the function returns False.
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            Exit Try
        End Try
    End Function

    ''' <summary>
    ''' Returns the 1-based position of the earliest "Chapter ", "CHAPTER " or translated heading at
    ''' or after ChapLoc + 1. Returns the text length + 1 when none is found.
    ''' </summary>
    Private Function FindClosestChapter(ByRef fRTF As RichTextBox, ByVal ChapLoc As Integer)
        Dim CurChapter As Integer
        Dim CurChapter2 As Integer
        Dim CurChapter3 As Integer
        CurChapter = InStr(ChapLoc + 1, fRTF.Text, "Chapter ")
        CurChapter2 = InStr(ChapLoc + 1, fRTF.Text, "CHAPTER ")
        CurChapter3 = InStr(ChapLoc + 1, fRTF.Text, clsShared.cLang.GetTranslation("Chapter") & " ")
        ' Keeps the smallest nonzero position, since 0 means not found. Example: positions 0, 250
        ' and 120 give 120.
        If CurChapter2 <> 0 AndAlso (CurChapter = 0 Or CurChapter2 < CurChapter) Then
            CurChapter = CurChapter2
        End If
        If CurChapter3 <> 0 AndAlso (CurChapter = 0 Or CurChapter3 < CurChapter) Then
            CurChapter = CurChapter3
        End If
        If CurChapter = 0 Then CurChapter = Len(fRTF.Text) + 1

        Return CurChapter
    End Function

End Class
End Namespace
