' Builds one LaTeX document from a project's chapters and scenes, then saves it as a .tex file.
' Export writes a header, then walks the chapters and turns each exportable scene's RTF into
' escaped LaTeX paragraphs. Each ordinary scene passes through PreserveTex, CleanRTF and ParseTex
' in that order. Inline <TEX ... /TEX> blocks are swapped for numbered placeholders kept in
' colTex, the RTF is stripped and escaped, and then the blocks are put back unescaped. A scene
' whose plain text begins with <TEX> is copied as raw LaTeX instead. Chapters before the
' mainmatter switch get no \chapter headings and put \newpage before each scene, while later
' chapters get headings and scene dividers.
Imports yW5Lib
Imports SJVars.clsShared

Namespace yWriter5
Public Class clsExportToLaTeX

    ''' <summary>
    ''' Inline TeX blocks of the scene being exported, in the order found, so that item N matches
    ''' placeholder &lt;t!N!&gt;. PreserveTex clears and fills it, and ParseTex reads it back.
    ''' </summary>
    Private colTex As Collection

    ''' <summary>
    ''' A scene whose plain text starts with this tag is written out as raw LaTeX, with no escaping.
    ''' </summary>
    Private Const OpenTex As String = "<TEX>"
    Private Const CloseTex As String = "</TEX>"
    ''' <summary>
    ''' Inline blocks run from this opening tag to TexInlineEnd. The closing tag is six characters
    ''' long, and PreserveTex's selection arithmetic depends on that length.
    ''' </summary>
    Private Const TexInlineStart As String = "<TEX "
    Private Const TexInlineEnd As String = " /TEX>"
    ''' <summary>
    ''' Added after each line of an inline TeX block so that Export ends that line without \par.
    ''' </summary>
    Private Const EOLMarker As String = "[EOL!$]"

    Public Sub New()
        colTex = New Collection
    End Sub
    ''' <summary>
    ''' Writes the .tex file next to the project, or under the name picked in the dialog when
    ''' AskWhichChapters is set. Only chapters whose IDs are in colIDs are exported.
    ''' </summary>
    Public Sub Export(ByVal cProject As clsProject, ByVal AskWhichChapters As Boolean)

        ' On any error the handler logs it, and Resume Next carries on with the statement after
        ' the one that failed, so one bad scene does not stop the export.
        On Error GoTo Err

        Dim SB As New Text.StringBuilder
        Dim I As Integer, strText As String, strTexDoc As String, sngSize As Single

        Dim colIDs As Collection, LatexFilename As String
        Dim strT As String, rtfText As RichTextBox
        Dim intWorkNum As Integer, scWork As String, blnTexFound As Boolean
        Dim XMLTitle As String, strHeaderFilename As String, bFirstScene As Boolean
        Dim bDontUnderlineChapterTitles As Boolean, bUseSingleQuotes As Boolean
        
        Dim strHeader As String = ""
        colIDs = New Collection

        rtfText = New RichTextBox
        bUseSingleQuotes = cProject.LatexSingleQuotes
        ' The editor font settings only build the Font handed to RTFWithParsedVars for each scene.
        strText = cSettings.sGet("EditorFontName", "Arial")
        sngSize = cSettings.sGet("EditorFontSize", 10)

        strHeaderFilename = cProject.LatexHeaderFile
        If strHeaderFilename = "" Then strHeaderFilename = "LaTeXDefaultHeader.txt"
        ' A bare file name is looked for in the project folder, while a name that contains a
        ' directory separator is used as given.
        If Not strHeaderFilename.Contains(IO.Path.DirectorySeparatorChar) Then
            strHeaderFilename = IO.Path.Combine(cProject.ProjectPath, strHeaderFilename)
        End If

        If Not cFile.FileExists(strHeaderFilename) Then
            cLog.AddAction(strHeaderFilename & " not found.")
            cLog.AddAction("Using default LaTeX header")
            strHeader = My.Resources.LatexHeader
        Else
            cLog.AddAction("Using LaTeX header file " & strHeaderFilename)
            cFile.ReadTextAuto(strHeaderFilename, strHeader)
        End If

        LatexFilename = cFile.FileWithoutExt(cProject.FileWithPath)
        LatexFilename += ".tex"
        If LatexFilename = "" Then Exit Sub

        If Not AskWhichChapters Then
            colIDs = cProject.AllChapterIDs
        Else
            Dim X As New frmPickChapters(cProject)
            With X
                .HidePrinterSelect()
                .HideTagFilter()
                .HideVPFilter()
                .ShowDialog()
                ' Cancelling the dialog leaves the export before anything is written.
                If .Cancelled Then X.Dispose() : Exit Sub
                colIDs = .PickedIDs
                LatexFilename = .PickedFilename
                If LatexFilename = "" Then
                    LatexFilename = IO.Path.Combine(cProject.ProjectPath, cFile.FileOnly(cFile.FileWithoutExt(cProject.FileWithPath)) & ".tex")
                Else
                    ' The picked name is given the .tex extension and always placed in the project
                    ' folder.
                    LatexFilename = IO.Path.Combine(cProject.ProjectPath, LatexFilename & ".tex")
                End If
            End With
            X.Dispose()
        End If

        ' Blank header lines are dropped, and the rest are copied as they are.
        Dim AllLines() As String = Split(strHeader, vbNewLine)
        For Each strLine As String In AllLines
            If strLine.Trim <> "" Then SB.AppendLine(strLine)
        Next

        ' TexText runs CleanRTF, so characters such as & or % in the author or title come out
        ' escaped.
        SB.AppendLine("\author{" & TexText(cProject.AuthorName) & "}")
        SB.AppendLine("\title{" & TexText(cProject.Title) & "}")
        SB.AppendLine("\begin{document}")

        SB.AppendLine("\frontmatter")
        bFirstScene = False

        bDontUnderlineChapterTitles = cProject.LatexSuppressChapterTitles
        Dim bAppendToPrev As Boolean = False
        Dim blnWriteSceneBreak As Boolean = False

        For Each Ch As clsChapter In cProject.Chapters

            If colIDs.Contains(Ch.ID) Then
                ' Without a valid EndFrontmatterChID, this runs once, at the first included chapter,
                ' so bFirstScene is true from the first included chapter on.
                If (cProject.EndFrontmatterChID = 0 Or Not cProject.Chapters.IDUsed(cProject.EndFrontmatterChID)) And Not bFirstScene Then
                    'Legacy --- single pass through chapters list with property set at first used chapter
                    SB.AppendLine("\mainmatter")
                    SB.AppendLine("\pagestyle{plain}")
                    bFirstScene = True
                End If

                Dim isEmptySection As Boolean
                Dim ChTitle As String

                ChTitle = Ch.Title
                If ChTitle.StartsWith("@") Then
                    isEmptySection = True
                Else
                    isEmptySection = False
                End If

                ' Unused chapters and chapters with no exportable scene produce no output, not
                ' even a heading.
                If Not Ch.Unused Then
                    If Not IsEmptyChapter(cProject, Ch) Then
                        ' Headings are only written once mainmatter has begun, and only for normal
                        ' chapters. A title starting with "@" counts as an empty section: it gets
                        ' an untitled \chapter{} if it contains "Chapter", and otherwise just
                        ' \newpage.
                        If bFirstScene And Ch.Type = ChapterTypes.ChapterNormal Then
                            If Not isEmptySection Then
                                If bDontUnderlineChapterTitles Then
                                    SB.AppendLine("\chapter{}")
                                Else
                                    SB.AppendLine("\chapter{" & TexText(Ch.Title) & "}")
                                End If
                            ElseIf isEmptySection And ChTitle.Contains("Chapter") Then
                                SB.AppendLine("\chapter{}")
                            Else
                                SB.AppendLine("\newpage")
                            End If
                        End If

                        ' Both flags are reset for each chapter, so the first scene written in a
                        ' chapter never gets a divider before it.
                        bAppendToPrev = False
                        blnWriteSceneBreak = False

                        For intWorkNum = 1 To Ch.SceneCount
                            I = Ch.SceneIDByIndex(intWorkNum)
                            Dim Sc As clsScene
                            Sc = cProject.SceneByID(I)
                            If Not Sc.Unused Then
                                If bFirstScene Then
                                    ' A divider goes before a scene only when an earlier scene of
                                    ' the chapter was written and this scene is not flagged
                                    ' AppendToPrevious. For example, with scenes A, B (flagged)
                                    ' and C, A gets nothing, B follows A directly, and C gets a
                                    ' divider.
                                    If bAppendToPrev Then
                                        blnWriteSceneBreak = Not Sc.AppendToPrevious
                                    End If
                                End If

                                ' The font is disposed as soon as the variables are parsed. The
                                ' RichTextBox then gives the plain text, which is used to find a
                                ' leading <TEX> or <html>.
                                Using sceneFont As New Font(strText, sngSize)
                                    scWork = RTFWithParsedVars(cProject, Sc.TextRTF, sceneFont)
                                End Using
                                rtfText.Rtf = scWork
                                strT = rtfText.Text
                                If strT.StartsWith(OpenTex) Then
                                    bAppendToPrev = True
                                    If Not bFirstScene Then
                                        SB.AppendLine("\newpage")
                                    Else
                                        If blnWriteSceneBreak = True Then
                                            AddSceneSeparator(cProject.LatexSceneDividerStyle, SB)
                                        End If
                                    End If
                                    strT = Mid(strT, Len(OpenTex) + 1)
                                    strT = Replace(strT, Chr(169), "\copyright")
                                    SB.AppendLine(strT)
                                    blnTexFound = True
                                ElseIf strT.ToLower.StartsWith("<html>") Then
                                    'Don't try to process HTML
                                    bAppendToPrev = False
                                ElseIf Sc.ExportCondSpecific And Not Sc.ExportWhenLaTeX Then
                                    bAppendToPrev = False
                                Else
                                    bAppendToPrev = True
                                    If Not bFirstScene Then
                                        SB.AppendLine("\newpage")
                                    Else
                                        If blnWriteSceneBreak = True Then
                                            AddSceneSeparator(cProject.LatexSceneDividerStyle, SB)
                                        End If
                                    End If
                                    ' The order matters. PreserveTex hides inline TeX before
                                    ' CleanRTF can strip or escape it, and ParseTex restores it
                                    ' afterwards from the same colTex.
                                    PreserveTex(scWork)
                                    CleanRTF(scWork)
                                    ParseTex(scWork)
                                    'Also try to strip out HTM guff
                                    cHtml.StripBetweenTags(scWork, "<htm", "/htm>")
                                    cHtml.StripBetweenTags(scWork, "<HTM", "/HTM>")
                                    ' Splitting on line feeds leaves a trailing carriage return on
                                    ' each line, and the EOLMarker test below depends on it.
                                    Dim aryLines As String() = Split(scWork, vbLf)
                                    For Each strLine As String In aryLines
                                        If strLine.Trim <> "" Then
                                            If strLine.Contains(""""c) Then
                                                ' Straight double quotes are passed with `` and ''
                                                ' as LaTeX's opening and closing quotes. Because the
                                                ' call is made for each line, the pairing starts
                                                ' over on every line.
                                                strLine = cText.ReplaceAlternatingMarkers(strLine, """", "``", "''")
                                                'Sometimes there are extraneous spaces ...
                                                strLine = Replace(strLine, "`` ", "``")
                                                If bUseSingleQuotes Then
                                                    'Replace the double quotes with single ones
                                                    strLine = Replace(strLine, "``", "`")
                                                    strLine = Replace(strLine, "''", "'")
                                                End If
                                            End If
                                            'Prevent the following period from causing a new sentence:
                                            strLine = Replace(strLine, "Mr. ", "Mr.\ ")
                                            strLine = Replace(strLine, "Mrs. ", "Mrs.\ ")
                                            strLine = Replace(strLine, "Dr. ", "Dr.\ ")
                                            strLine = Replace(strLine, "Ms. ", "Ms.\ ")
                                            ' Lines from inline TeX end in the marker and a
                                            ' carriage return, so they lose the marker and get no
                                            ' \par. Every other non-blank line becomes its own
                                            ' paragraph.
                                            If strLine.EndsWith(EOLMarker & vbCr) Then
                                                SB.AppendLine(Replace(strLine, EOLMarker, ""))
                                            Else
                                                SB.AppendLine(strLine & "\par")
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next intWorkNum
                    End If
                End If
            End If
            ' This is checked for every chapter, included or not, so the mainmatter switch happens
            ' after the chosen chapter even when that chapter itself is not exported.
            If Ch.ID = cProject.EndFrontmatterChID Then
                'Modern --- two passes through chapters list with property set to end the frontmatter section
                SB.AppendLine("\mainmatter")
                SB.AppendLine("\pagestyle{plain}")
                bFirstScene = True
            End If
        Next Ch

        SB.AppendLine("\end{document}")
        cFile.WriteTextFile(LatexFilename, SB.ToString)
        ' After writing, the project folder is passed to cFile.RunFile.
        cFile.RunFile(cProject.ProjectPath)

        Exit Sub
Err:    cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Sets starred subsection headings to bold and centred, then writes a blank, "*", "* * *" or
    ''' "#" heading for styles 0 to 3. Any other style value writes only the style line.
    ''' </summary>
    Private Sub AddSceneSeparator(ByVal SceneDividerStyle As Integer, ByRef SB As Text.StringBuilder)
        SB.AppendLine("\setsubsecheadstyle{\bfseries\centering}")
        Select Case SceneDividerStyle
            Case 0
                SB.AppendLine("\subsection*{ }")
            Case 1
                SB.AppendLine("\subsection*{*}")
            Case 2
                SB.AppendLine("\subsection*{* * *}")
            Case 3

                SB.AppendLine("\subsection*{#}")
        End Select
    End Sub
    Private Sub CleanRTF(ByRef RTF As String)
        Dim blnShow As Boolean, strShow As String = "port to the p"
        Dim objRE As System.Text.RegularExpressions.Regex, blnMore As Boolean
        Dim strMatch As System.Text.RegularExpressions.Match
        Dim strSplit() As String
        Try
            blnShow = RTF.Contains(strShow)
            'Get rid of occurences where the stupid Rich Text Box
            '(or GetRTFText) just totally balks and adds extraneous
            'italics codes everywhere
            'It does this, I think, nearly every time a simple non-
            'system font is used.
            RTF = Replace(RTF, "\i0 ", "@!i0")
            RTF = Replace(RTF, "\i0\", "@!i0\")
            RTF = Replace(RTF, "\i ", "@?i")
            RTF = Replace(RTF, "\i\", "@?i\")
            RTF = Replace(RTF, "\b0 ", "@!b0")
            RTF = Replace(RTF, "\b0\", "@!b0\")
            RTF = Replace(RTF, "\b ", "@?b")
            RTF = Replace(RTF, "\b\", "@?b\")
            RTF = Replace(RTF, "\u0 ", "@!u0")
            RTF = Replace(RTF, "\u0\", "@!u0\")
            RTF = Replace(RTF, "\u ", "@?u")
            RTF = Replace(RTF, "\u\", "@?u\")
            ' Font, highlight and language codes are removed first, keeping the backslash of any
            ' control word that follows directly.
            RTF = DoReplace(RTF, "\\f[0-9]")
            RTF = DoReplace(RTF, "\\highlight[0-9]")
            RTF = DoReplace(RTF, "\\lang[0-9]")
            RTF = Replace(RTF, "\rquote ", Chr(146))
            RTF = Replace(RTF, "\rquote\", Chr(146) & "\")
            ' A left quote becomes a backtick, which is LaTeX's opening single quote.
            RTF = Replace(RTF, "\lquote ", "`")
            RTF = Replace(RTF, "\lquote\", "`\")
            ' Hex escapes have to be decoded before the control-word regex, which would otherwise
            ' delete them. For example, \'e9 (or \'E9, as Mono writes it) becomes Chr(&HE9). Replace
            ' changes every copy of a match, and the loop repeats until none is left.
            objRE = New System.Text.RegularExpressions.Regex("\\'[0-9a-z][0-9a-z]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Do
                strMatch = objRE.Match(RTF)
                If strMatch.Value.Length = 4 Then
                    RTF = Replace(RTF, strMatch.Value, Chr(CInt("&h" & Mid(strMatch.Value, 3, 2))))
                End If
            Loop While strMatch.Success
            ' Removes each group that starts with "{\" up to its first "}", and each backslash
            ' sequence up to a word boundary. Singleline lets a group span lines. Nested groups
            ' can leave stray closing braces, which is why one brace at each end is trimmed below.
            objRE = New System.Text.RegularExpressions.Regex("({\\)(.+?)(})|(\\)(.+?)(\b)", System.Text.RegularExpressions.RegexOptions.Singleline)
            RTF = objRE.Replace(RTF, "")
            RTF = RTF.Trim
            RTF = cText.RemoveDblSpaces(RTF)
            If RTF Is Nothing Then Exit Sub
            If RTF.EndsWith("}") Then RTF = RTF.Substring(0, RTF.Length - 1)
            If RTF.StartsWith("}") Then RTF = RTF.Substring(1, RTF.Length - 1)
            RTF = RTF.Trim
            ' Escaping comes after the control-word regex, which would otherwise delete the new
            ' backslashes. It also comes before ConvertFormatting, so the braces of \emph{ and the
            ' like are not escaped.
            RTF = Replace(RTF, "$", "\$")
            RTF = Replace(RTF, "&", "\&")
            RTF = Replace(RTF, "#", "\#")
            RTF = Replace(RTF, "%", "\%")
            RTF = Replace(RTF, "_", "\_")
            RTF = Replace(RTF, "{", "\{")
            RTF = Replace(RTF, "}", "\}")
            RTF = Replace(RTF, "«", "\og ")
            RTF = Replace(RTF, "»", "\fg{} ")
            RTF = Replace(RTF, "ç", "\c{c}")
            RTF = Replace(RTF, "Œ", "\OE ")
            RTF = Replace(RTF, "œ", "\oe ")
            RTF = Replace(RTF, "ï", "\""i ")

            ' The empty braces stop \ldots from swallowing the space after it.
            RTF = Replace(RTF, "...", "\ldots{}")
            If RTF Is Nothing Then RTF = ""
            ' Text with no formatting placeholders skips the conversion.
            If RTF.Contains("@?") Or RTF.Contains("@!") Then
                ConvertFormatting(RTF, "@?i", "@!i0", "\emph{", "}")
                ConvertFormatting(RTF, "@?b", "@!b0", "\textbf{", "}")
                ConvertFormatting(RTF, "@?u", "@!u0", "\underline{", "}")
                ' Moves a closing brace from the start of a line to the end of the line before it,
                ' so a group closes before the line break. The loop repeats for braces that pile
                ' up, as with "}}".
                Do
                    RTF = Replace(RTF, vbCrLf & "}", "}" & vbCrLf)
                Loop While InStr(RTF, vbCrLf & "}") <> 0
                Do
                    RTF = Replace(RTF, vbLf & "}", "}" & vbCrLf)
                Loop While InStr(RTF, vbLf & "}") <> 0
                RTF = Replace(RTF, "} ,", "},")

            End If
        Catch ex As Exception
            ' On any failure the text keeps whatever state it had reached, and only Nothing is
            ' turned into an empty string.
            If RTF Is Nothing Then RTF = ""
        End Try
    End Sub
    ' Plain text, such as a title, gets the same escapes as scene text.
    Private Function TexText(ByVal Text As String) As String
        ' CleanRTF takes its argument ByRef, so it changes this ByVal copy, which is then
        ' returned.
        CleanRTF(Text)
        Return Text
    End Function
    ''' <summary>
    ''' Removes one kind of control word, given as a regex such as "\\f[0-9]". First the word is
    ''' dropped where another control word follows directly, so "\f0\b" becomes "\b". A control word
    ''' that has the sequence and a space glued to its end becomes a single space. Finally the
    ''' sequence with its trailing space is deleted.
    ''' </summary>
    Private Function DoReplace(ByVal RTF As String, ByVal RTFSeq As String) As String
        Dim objRE As System.Text.RegularExpressions.Regex
        objRE = New System.Text.RegularExpressions.Regex(RTFSeq & "+\\")
        RTF = objRE.Replace(RTF, "\")
        objRE = New System.Text.RegularExpressions.Regex("\\[a-z0-9]+" & RTFSeq & " ")
        RTF = objRE.Replace(RTF, " ")
        objRE = New System.Text.RegularExpressions.Regex(RTFSeq & " ")
        RTF = objRE.Replace(RTF, "")
        Return RTF
    End Function
    ''' <summary>
    ''' The replacement passed in closes the run before each line break and reopens it after, so no
    ''' group spans lines. This matters because Export ends each line with \par, and commands such
    ''' as \emph do not accept a paragraph break inside their argument.
    ''' </summary>
    Private Sub ConvertFormatting(ByRef RTF As String, ByVal OpenTag As String, ByVal CloseTag As String, ByVal NewOpenTag As String, ByVal NewCloseTag As String)
        cText.ReplaceWithinBlocks(RTF, OpenTag, CloseTag, vbCrLf, CloseTag & vbCrLf & OpenTag)
        RTF = Replace(RTF, " " & OpenTag & " ", " " & NewOpenTag)
        RTF = Replace(RTF, OpenTag, NewOpenTag)
        RTF = Replace(RTF, CloseTag, NewCloseTag)
        Do
            ' An opening command left at a line end moves to the start of the next line, and the
            ' loop repeats until none is left.
            RTF = Replace(RTF, NewOpenTag & vbCrLf, vbCrLf & NewOpenTag)
        Loop While InStr(RTF, NewOpenTag & vbCrLf) <> 0
        RTF = Replace(RTF, vbLf & NewOpenTag & " ", vbLf & NewOpenTag)
        RTF = Replace(RTF, " " & NewOpenTag & " """, " " & NewOpenTag & """")
        ' A space just inside the opening brace is moved in front of the command, so "\emph{ word"
        ' becomes " \emph{word".
        RTF = Replace(RTF, NewOpenTag & " ", " " & NewOpenTag)
    End Sub
    ''' <summary>
    ''' Moves each inline TeX block into colTex and puts a &lt;t!N!&gt; placeholder in its place.
    ''' The placeholder has no backslash or brace, so CleanRTF leaves it intact. Text that will not
    ''' load as RTF is loaded as plain text instead.
    ''' </summary>
    Private Sub PreserveTex(ByRef RTF As String)

        colTex.Clear()

        Dim strT As String, intTexNum As Integer
        Dim blnTexStartsLine As Boolean, rtfText As RichTextBox
        rtfText = New RichTextBox
        Try
            rtfText.Rtf = RTF
        Catch ex As Exception
            rtfText.Text = RTF
        End Try
        intTexNum = 0
        Dim texstart As Integer = rtfText.Find(TexInlineStart)
        ' Both searches start from the beginning. Each block found is replaced, so the next Find
        ' reaches the next block.
        While texstart > -1
            Dim texend As Integer = rtfText.Find(TexInlineEnd)
            blnTexStartsLine = False
            Try
                'If the closing tag is followed by a <return>, take the line break with it
                If rtfText.Find(" /TEX>" & vbCr, texend, RichTextBoxFinds.None) = texend Then
                    'We assume they intend to put paragraph breaks after the tags
                    texend += 1
                    blnTexStartsLine = True
                End If
            Catch Ex As Exception

            End Try
            ' A missing closing tag (Find gives -1), or one found before the opening tag, ends the
            ' scan and leaves the remaining tags as text.
            If texend <= texstart Then Exit While
            ' The six extra characters cover " /TEX>". For "a<TEX \x /TEX>b", the start is 1 and
            ' the end is 8, so 13 characters from index 1 select "<TEX \x /TEX>". When the tag is
            ' followed by a carriage return, the end is one greater, so the return is selected
            ' too.
            rtfText.Select(texstart, texend - texstart + 6)
            strT = rtfText.SelectedText
            If strT <> "" Then
                intTexNum += 1
                ' Cutting "<TEX" from the front and "/TEX>" (plus the return, if taken) from the
                ' back leaves " \x ", which is then trimmed to "\x".
                strT = Mid(strT, 5)
                If blnTexStartsLine Then
                    strT = Left(strT, Len(strT) - 6)
                Else
                    strT = Left(strT, Len(strT) - 5)
                End If
                strT = strT.Trim
                ' Each internal line break gets EOLMarker so that Export writes no \par there. If
                ' the block took the line break after its tag, a marked break is added back in its
                ' place.
                strT = Replace(strT, vbLf, EOLMarker & vbCrLf)
                If blnTexStartsLine Then strT += EOLMarker & vbCrLf
                colTex.Add(strT)
                rtfText.SelectedText = "<t!" & intTexNum & "!>"
            End If
            texstart = rtfText.Find(TexInlineStart)
        End While

        ' The RTF is rebuilt from the box, so it now holds the placeholders instead of the blocks.
        RTF = rtfText.Rtf

    End Sub
    ''' <summary>
    ''' Runs after CleanRTF, so the restored TeX is not escaped. The closing "!&gt;" keeps
    ''' &lt;t!1!&gt; from matching inside &lt;t!10!&gt;.
    ''' </summary>
    Private Sub ParseTex(ByRef RTF As String)
        Dim strTex As String
        For I = 1 To colTex.Count
            strTex = colTex.Item(I)
            RTF = Replace(RTF, "<t!" & I & "!>", strTex)
        Next
    End Sub
    ''' <summary>
    ''' A chapter counts as empty when it has no scenes, or when every scene is unused or limited to
    ''' export conditions that exclude LaTeX.
    ''' </summary>
    Private Function IsEmptyChapter(ByVal cProject As clsProject, ByVal Ch As clsChapter) As Boolean

        Dim IncludedScenes As Boolean = False
        For intSc As Integer = 1 To Ch.SceneCount
            Dim scid As Integer = Ch.SceneIDByIndex(intSc)
            Dim Sc As clsScene = cProject.SceneByID(scid)
            If Not Sc.Unused Then

                If Not Sc.ExportCondSpecific Then
                    IncludedScenes = True
                    Exit For
                Else
                    If Sc.ExportWhenLaTeX Then
                        IncludedScenes = True
                        Exit For
                    End If
                End If
            End If
        Next
        If IncludedScenes Then Return False
        Return True
    End Function

End Class
End Namespace
