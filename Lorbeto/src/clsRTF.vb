' Scene RTF work: RTF to HTML (parsed here), font and size rewriting, and edits through a hidden RichTextBox.
Imports System.Text.RegularExpressions

Namespace Lorbeto

    ''' <summary>
    ''' Holds a hidden RichTextBox for loading, appending, replacing and re-fonting scene text. It
    ''' also rewrites font names and sizes in RTF strings and converts RTF to HTML with its own
    ''' parser. The string methods never touch the box.
    ''' </summary>
    Public Class clsRTF

        ''' <summary>
        ''' Receives ReplaceAt misses and exceptions from RtfToHTML.
        ''' </summary>
        Private ReadOnly mLog As clsLog
        ''' <summary>
        ''' Created on first use through txtMain and reused afterwards, so SetRTF, the Append
        ''' methods, the Replace methods and GetRTF all work on the same text.
        ''' </summary>
        Private mBox As RichTextBox
        ''' <summary>
        ''' Set only by ReplaceAll, and reset to 0 at the start of each call.
        ''' </summary>
        Private mReplaceCount As Integer

        ''' <summary>Problems met by the last RtfToHTML call.</summary>
        Public ReadOnly cErrors As New List(Of String)

        Public Sub New(ByRef Log As clsLog)
            mLog = Log
        End Sub

#Region "RichTextBox edits"

        Public ReadOnly Property txtMain As RichTextBox
            Get
                If mBox Is Nothing Then mBox = New RichTextBox
                Return mBox
            End Get
        End Property

        Public ReadOnly Property ReplaceCount As Integer
            Get
                Return mReplaceCount
            End Get
        End Property

        ''' <summary>Loads RTF; text that is not RTF is loaded as plain text.</summary>
        Public Sub SetRTF(ByVal RTF As String)
            ' TrimStart lets leading whitespace come before "{\rtf". Anything else, including
            ' Nothing (which is loaded as ""), becomes plain text.
            If RTF IsNot Nothing AndAlso RTF.TrimStart.StartsWith("{\rtf") Then
                txtMain.Rtf = RTF
            Else
                txtMain.Text = If(RTF, "")
            End If
        End Sub

        Public Function GetRTF() As String
            Return txtMain.Rtf
        End Function

        Public Function GetPlain() As String
            Return txtMain.Text
        End Function

        Public Sub AppendRTF(ByVal RTF As String)
            ' A zero-length selection at the end makes the following SelectedRtf or SelectedText
            ' insert there rather than replace anything.
            txtMain.Select(txtMain.TextLength, 0)
            If RTF IsNot Nothing AndAlso RTF.TrimStart.StartsWith("{\rtf") Then
                txtMain.SelectedRtf = RTF
            Else
                txtMain.SelectedText = If(RTF, "")
            End If
        End Sub

        Public Sub AppendPlainText(ByVal Text As String)
            txtMain.Select(txtMain.TextLength, 0)
            txtMain.SelectedText = If(Text, "")
        End Sub

        ''' <summary>Replaces Find at the 0-based position Pos, when the text there matches it (ignoring case).</summary>
        Public Sub ReplaceAt(ByVal Pos As Integer, ByVal Find As String, ByVal ReplaceWith As String)
            Dim sText As String = txtMain.Text
            ' Checks the bounds and then compares the text at Pos, ignoring case. For example, in
            ' "The cat", Pos 4 with Find "CAT" matches. On any mismatch the text is left unchanged
            ' and the miss is logged.
            If Pos < 0 OrElse Pos + Find.Length > sText.Length OrElse
               String.Compare(sText.Substring(Pos, Find.Length), Find, StringComparison.OrdinalIgnoreCase) <> 0 Then
                mLog.AddAction("ReplaceAt: '" & Find & "' not found at " & Pos, "", "")
                Return
            End If
            txtMain.Select(Pos, Find.Length)
            txtMain.SelectedText = ReplaceWith
        End Sub

        ''' <summary>Replaces every Find in the text, keeping the formatting around it; ReplaceCount holds how many.</summary>
        Public Sub ReplaceAll(ByVal Find As String, ByVal ReplaceWith As String, ByVal CaseSensitive As Boolean)
            mReplaceCount = 0
            If String.IsNullOrEmpty(Find) Then Return
            Dim sText As String = txtMain.Text
            Dim cmp As StringComparison = If(CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim Hits As New List(Of Integer)
            ' All hits are found in the plain text before any edit. Each search resumes after the
            ' previous hit, so overlaps are not counted: "aaa" with Find "aa" gives one hit at 0.
            Dim p As Integer = sText.IndexOf(Find, cmp)
            Do While p >= 0
                Hits.Add(p)
                p = sText.IndexOf(Find, p + Find.Length, cmp)
            Loop
            ' Replacing from the last hit backwards keeps the earlier positions valid even when
            ' ReplaceWith has a different length. For example, with hits at 2 and 10, changing 10
            ' first leaves 2 where it was.
            For i As Integer = Hits.Count - 1 To 0 Step -1
                txtMain.Select(Hits(i), Find.Length)
                txtMain.SelectedText = If(ReplaceWith, "")
            Next
            mReplaceCount = Hits.Count
        End Sub

        ''' <summary>Sets the font name of the selection (or of what is typed next), keeping size and style.</summary>
        Public Sub SetFont(ByVal Box As RichTextBox, ByVal FontName As String)
            ApplyFont(Box, Function(f) New Font(FontName, f.Size, f.Style))
        End Sub

        Public Sub SetFontSize(ByVal Box As RichTextBox, ByVal Size As Integer)
            ' Keeps the font family and style, changing only the size.
            ApplyFont(Box, Function(f) New Font(f.FontFamily, CSng(Size), f.Style))
        End Sub

        Private Sub ApplyFont(ByVal Box As RichTextBox, ByVal Change As Func(Of Font, Font))
            ' The selection is saved so that it can be restored after the per-character loop moves
            ' it.
            Dim iStart As Integer = Box.SelectionStart, iLen As Integer = Box.SelectionLength
            ' SelectionFont is Nothing when the selection spans more than one font. A single font
            ' is changed in one step, and an empty selection sets the font for the next text
            ' typed.
            If Box.SelectionFont IsNot Nothing Then
                Box.SelectionFont = Change(Box.SelectionFont)
                Return
            End If
            ' Mixed fonts: each character keeps its own size and style.
            For i As Integer = iStart To iStart + iLen - 1
                Box.Select(i, 1)
                ' Falls back to the box's font when a single character still reports no font.
                Box.SelectionFont = Change(If(Box.SelectionFont, Box.Font))
            Next
            ' Restores the user's selection after the per-character edits.
            Box.Select(iStart, iLen)
        End Sub

#End Region

#Region "RTF text rewriting"

        ''' <summary>Gives every font of the font table (symbol fonts excepted) the name FontName; True when RTF changed.</summary>
        Public Function ReplaceRTFFontName(ByRef RTF As String, ByVal FontName As String) As Boolean
            ' Scans from "{\fonttbl", counting braces: depth 1 is the table and depth 2 a font
            ' entry. A name is the text before ";". Spans are collected first and replaced
            ' afterwards.
            Dim iTbl As Integer = RTF.IndexOf("{\fonttbl")
            If iTbl < 0 OrElse String.IsNullOrEmpty(FontName) Then Return False
            Dim Names As New List(Of Integer())   ' start, length of each name to replace
            Dim Depth As Integer = 0, NameStart As Integer = -1, Symbol As Boolean = False
            Dim i As Integer = iTbl
            Do While i < RTF.Length
                Dim c As Char = RTF(i)
                If c = "{"c Then
                    ' A brace ends any name in progress, so text in a nested group such as a
                    ' panose or alternate-name group is never joined to the name.
                    Depth += 1 : NameStart = -1
                    ' Each new entry group starts out as a non-symbol font.
                    If Depth = 2 Then Symbol = False
                ElseIf c = "}"c Then
                    Depth -= 1 : NameStart = -1
                    ' Depth 0 means the table's closing brace; text after it is never examined.
                    If Depth = 0 Then Exit Do
                ElseIf c = "\"c AndAlso i + 1 < RTF.Length AndAlso Char.IsLetter(RTF(i + 1)) Then
                    ' Matches a control word, its optional signed number and one delimiting space
                    ' within a 40-character window. The whole match is skipped, so words like
                    ' \fnil are never taken for font names.
                    Dim m As Match = Regex.Match(RTF.Substring(i, Math.Min(40, RTF.Length - i)), "^\\([a-z]+)(-?\d*) ?")
                    ' \fcharset2 marks a symbol font, whose name is kept.
                    If m.Groups(1).Value = "fcharset" AndAlso m.Groups(2).Value = "2" Then Symbol = True
                    ' In tables whose entries are not in their own groups, each \f at depth 1
                    ' starts a new entry, so the symbol flag is reset there.
                    If m.Groups(1).Value = "f" AndAlso Depth = 1 Then Symbol = False
                    i += m.Length
                    Continue Do
                ElseIf c = ";"c AndAlso Depth <= 2 Then
                    ' Names already equal to FontName are not collected. For example, "{\f0
                    ' Arial;}" with FontName "Arial" gives no span and a False result.
                    If NameStart >= 0 AndAlso Not Symbol AndAlso RTF.Substring(NameStart, i - NameStart).Trim <> FontName Then
                        Names.Add({NameStart, i - NameStart})
                    End If
                    NameStart = -1
                ElseIf Depth <= 2 AndAlso NameStart < 0 AndAlso Not Char.IsWhiteSpace(c) Then
                    NameStart = i
                End If
                i += 1
            Loop
            ' Working backwards keeps the stored offsets of earlier names valid while later names
            ' change length.
            For n As Integer = Names.Count - 1 To 0 Step -1
                RTF = RTF.Remove(Names(n)(0), Names(n)(1)).Insert(Names(n)(0), FontName)
            Next
            Return Names.Count > 0
        End Function

        ''' <summary>Sets every \fs size to Size points; True when RTF changed.</summary>
        Public Function ReplaceRTFFontSize(ByRef RTF As String, ByVal Size As Single) As Boolean
            ' \fs counts half-points: Size 12 gives "24" and 10.5 gives "21".
            Dim NewSize As String = CStr(CInt(Size * 2))
            Dim Changed As Boolean = False
            ' Every \fsN is rewritten, but Changed is set only when some N differed. For example,
            ' "\fs24\fs20" with Size 12 becomes "\fs24\fs24" and returns True.
            RTF = Regex.Replace(RTF, "\\fs(\d+)(?!\d)",
                                Function(m)
                                    If m.Groups(1).Value <> NewSize Then Changed = True
                                    Return "\fs" & NewSize
                                End Function)
            Return Changed
        End Function

#End Region

#Region "RTF to HTML"

        ''' <summary>
        ''' Character state for one RTF group. A copy is pushed at "{" and restored at "}", so bold,
        ''' italic, underline, font and skipping end with their group. All fields are values or
        ''' strings, so MemberwiseClone is a full copy.
        ''' </summary>
        Private Class ParseState
            Public Bold, Italic, Underline, Skip As Boolean
            Public UC As Integer = 1
            Public Font As Integer = 0
            ''' <summary>
            ''' The destination word that started skipping. Nested groups inherit it, so entries
            ''' inside the font table still know they are there.
            ''' </summary>
            Public Dest As String = ""
            Public Function Copy() As ParseState
                Return DirectCast(MemberwiseClone(), ParseState)
            End Function
        End Class

        ''' <summary>
        ''' Destinations whose content is not body text. Entering one skips the rest of its group,
        ''' nested groups included.
        ''' </summary>
        Private Shared ReadOnly SkipDest As New HashSet(Of String)(Split("fonttbl colortbl stylesheet info pict header headerl headerr headerf footer footerl footerr footerf listtable listoverridetable rsidtbl generator xmlnstbl themedata colorschememapping latentstyles datastore fldinst object objdata filetbl revtbl pntext pntxta pntxtb pn nonshppict shp bkmkstart bkmkend author operator title subject keywords comment doccomm mmathPr pgdsctbl listtext"))

        ''' <summary>
        ''' Converts RTF to HTML: paragraphs (as &lt;p&gt; with UseParagraphs, else lines ending in &lt;br /&gt;), bold, italic,
        ''' underline, alignment, line breaks and special characters; markup characters are escaped and non-ASCII text becomes
        ''' numeric character references. Problems are listed in cErrors.
        ''' </summary>
        Public Function RtfToHTML(ByVal RTF As String, ByVal UseParagraphs As Boolean) As String
            cErrors.Clear()
            Dim sOut As New StringBuilder
            Dim sPara As New StringBuilder
            Dim Align As String = ""
            ' The tags currently open in sPara, compared with the state St asks for.
            Dim eB As Boolean, eI As Boolean, eU As Boolean   ' tags open in sPara
            ' Consecutive \'hh bytes are gathered here so that multibyte code pages can decode
            ' them together.
            Dim Bytes As New List(Of Byte)
            ' Used until \ansicpg sets the document code page, and for any font without a mapped
            ' charset.
            Dim CodePage As Integer = 1252
            ' Font number to code page, taken from the \fcharset of each font-table entry.
            Dim FontCP As New Dictionary(Of Integer, Integer)
            Dim Stack As New Stack(Of ParseState)
            Dim St As New ParseState
            Dim SkipChars As Integer = 0
            ' Holds the first half of a surrogate pair until the second half arrives.
            Dim HighSurrogate As Char = Nothing

            If RTF Is Nothing Then RTF = ""
            ' Plain text is wrapped as RTF. The backslash is escaped first so that the escapes
            ' added for braces are not doubled, and each line break becomes \par. For example,
            ' "a{b}" then a new line then "c" becomes "{\rtf1 a\{b\}\par c}".
            If Not RTF.TrimStart.StartsWith("{\rtf") Then
                ' Plain text: one paragraph a line.
                RTF = "{\rtf1 " & RTF.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace(vbCrLf, "\par ").Replace(vbLf, "\par ").Replace(vbCr, "\par ") & "}"
            End If

            ' Closes the open tags in reverse order and reopens every wanted tag in b, i, u order,
            ' so the tags always nest properly. For example, with bold open and italic turning on,
            ' this appends "</b><b><i>".
            Dim SyncTags = Sub()
                               If eB = St.Bold AndAlso eI = St.Italic AndAlso eU = St.Underline Then Return
                               If eU Then sPara.Append("</u>")
                               If eI Then sPara.Append("</i>")
                               If eB Then sPara.Append("</b>")
                               eB = St.Bold : eI = St.Italic : eU = St.Underline
                               If eB Then sPara.Append("<b>")
                               If eI Then sPara.Append("<i>")
                               If eU Then sPara.Append("<u>")
                           End Sub

            Dim PutChar = Sub(c As Char)
                              If St.Skip Then Return
                              If SkipChars > 0 Then SkipChars -= 1 : Return
                              SyncTags()
                              ' Nothing is written for a high surrogate until its partner arrives.
                              If Char.IsHighSurrogate(c) Then HighSurrogate = c : Return
                              Select Case c
                                  Case "<"c : sPara.Append("&lt;")
                                  Case ">"c : sPara.Append("&gt;")
                                  Case "&"c : sPara.Append("&amp;")
                                  Case """"c : sPara.Append("&quot;")
                                  Case ChrW(160) : sPara.Append("&nbsp;")
                                  Case Else
                                      ' For example, D83D followed by DE00 gives "&#128512;".
                                      If Char.IsLowSurrogate(c) AndAlso HighSurrogate <> Nothing Then
                                          sPara.Append("&#" & Char.ConvertToUtf32(HighSurrogate, c) & ";")
                                      ElseIf AscW(c) > 127 OrElse AscW(c) < 0 Then
                                          ' The mask keeps the reference within 0 to 65535 should
                                          ' AscW return a negative value.
                                          sPara.Append("&#" & (AscW(c) And &HFFFF) & ";")
                                      ElseIf AscW(c) >= 32 OrElse c = ControlChars.Tab Then
                                          sPara.Append(c)
                                      End If
                              End Select
                              ' Cleared after every character, so a high surrogate followed by
                              ' anything but a low surrogate is dropped.
                              HighSurrogate = Nothing
                          End Sub

            ' Appends markup unescaped. Unlike PutChar, it does not use up the fallback count.
            Dim PutHtml = Sub(s As String)
                              If St.Skip Then Return
                              SyncTags()
                              sPara.Append(s)
                          End Sub

            Dim FlushBytes = Sub()
                                 If Bytes.Count = 0 Then Return
                                 Dim cp As Integer = CodePage
                                 ' A font with a mapped charset overrides the document code page.
                                 ' A code page the runtime can't supply falls back to a fixed
                                 ' single-byte code page.
                                 If FontCP.ContainsKey(St.Font) Then cp = FontCP(St.Font)
                                 Dim Enc As Encoding
                                 Try
                                     Enc = Encoding.GetEncoding(cp)
                                 Catch ex As Exception
                                     Enc = Encoding.GetEncoding(28591)
                                 End Try
                                 Dim Arr As Byte() = Bytes.ToArray
                                 Bytes.Clear()
                                 ' Decoded characters go through PutChar, so they are escaped and
                                 ' turned into numeric references like any other text.
                                 For Each c As Char In Enc.GetString(Arr)
                                     PutChar(c)
                                 Next
                             End Sub

            ' Closes the open tags and writes out the paragraph. Align is not reset here, so it
            ' carries on until \pard or \ql. For example, Align "center" with the body "Hi" gives
            ' <p style="text-align: center;">Hi</p>. Without paragraphs and without alignment it
            ' gives "Hi<br />".
            Dim EndPara = Sub()
                              FlushBytes()
                              If eU Then sPara.Append("</u>")
                              If eI Then sPara.Append("</i>")
                              If eB Then sPara.Append("</b>")
                              eB = False : eI = False : eU = False
                              Dim sBody As String = sPara.ToString
                              sPara.Clear()
                              If UseParagraphs Then
                                  sOut.Append(If(Align = "", "<p>", "<p style=""text-align: " & Align & ";"">"))
                                  ' An empty paragraph becomes &nbsp; so that it still takes up a
                                  ' line.
                                  sOut.Append(If(sBody.Trim = "", "&nbsp;", sBody)).Append("</p>").Append(vbCrLf)
                              ElseIf Align = "" Then
                                  sOut.Append(sBody).Append("<br />").Append(vbCrLf)
                              Else
                                  sOut.Append("<div style=""text-align: " & Align & ";"">" & sBody & "</div>").Append(vbCrLf)
                              End If
                          End Sub

            Try
                Dim i As Integer = 0
                Dim n As Integer = RTF.Length
                Do While i < n
                    Dim c As Char = RTF(i)
                    If c = "\"c AndAlso i + 1 < n AndAlso RTF(i + 1) = "'"c Then
                        ' \'hh: one byte in the current code page.
                        Dim b As Integer
                        ' i + 3 < n makes sure both hex digits are present. i advances by 4
                        ' whether or not the escape could be read.
                        If i + 3 < n AndAlso Integer.TryParse(RTF.Substring(i + 2, 2), Globalization.NumberStyles.HexNumber, Nothing, b) Then
                            If Not St.Skip Then
                                If SkipChars > 0 Then SkipChars -= 1 Else Bytes.Add(CByte(b))
                            End If
                        Else
                            cErrors.Add("Bad \' escape at " & i)
                        End If
                        i += 4
                        Continue Do
                    End If
                    ' Any other character ends a run of bytes, so the run is decoded with the
                    ' current state before that state can change.
                    FlushBytes()
                    Select Case c
                        Case "{"c
                            ' The state is copied, not shared, so changes made inside the group
                            ' are undone by the matching "}".
                            Stack.Push(St.Copy)
                            i += 1
                        Case "}"c
                            ' An extra "}" is reported and the current state is kept.
                            If Stack.Count = 0 Then
                                cErrors.Add("Unbalanced '}' at " & i)
                            Else
                                St = Stack.Pop
                            End If
                            i += 1
                        ' Raw line breaks in RTF source are not text.
                        Case ControlChars.Cr, ControlChars.Lf
                            i += 1
                        Case "\"c
                            If i + 1 >= n Then Exit Do
                            Dim nc As Char = RTF(i + 1)
                            ' Reads the letters, an optional "-" and digits, then consumes one
                            ' delimiting space. For example, "\fs24 Hello" gives Word "fs" and
                            ' Param 24, with i left at "H".
                            If Char.IsLetter(nc) Then
                                Dim j As Integer = i + 1
                                Do While j < n AndAlso Char.IsLetter(RTF(j)) : j += 1 : Loop
                                Dim Word As String = RTF.Substring(i + 1, j - i - 1)
                                Dim k As Integer = j
                                If k < n AndAlso RTF(k) = "-"c Then k += 1
                                Do While k < n AndAlso Char.IsDigit(RTF(k)) : k += 1 : Loop
                                Dim HasParam As Boolean = k > j
                                Dim Param As Integer = 0
                                If HasParam Then Integer.TryParse(RTF.Substring(j, k - j), Param)
                                If k < n AndAlso RTF(k) = " "c Then k += 1
                                i = k
                                ' \binN is followed by N raw bytes, which are stepped over.
                                If Word = "bin" AndAlso HasParam Then i += Param : Continue Do
                                ' The font table is itself a skipped destination, so its \f and
                                ' \fcharset words are read before the skip test below. St.Font set
                                ' here is undone when the table's group closes.
                                If St.Dest = "fonttbl" Then
                                    If Word = "f" Then St.Font = Param
                                    If Word = "fcharset" Then
                                        Dim cp As Integer = CharsetToCodePage(Param)
                                        If cp > 0 Then FontCP(St.Font) = cp
                                    End If
                                End If
                                ' Entering a skipped destination skips the rest of that group.
                                If SkipDest.Contains(Word) Then St.Skip = True : St.Dest = Word : Continue Do
                                If St.Skip Then Continue Do
                                Select Case Word
                                    Case "par", "sect", "page", "row" : EndPara()
                                    ' \pard resets only the alignment. Bold, italic and underline
                                    ' come from the group state.
                                    Case "pard" : Align = ""
                                    Case "ql" : Align = ""
                                    Case "qc" : Align = "center"
                                    Case "qr" : Align = "right"
                                    Case "qj" : Align = "justify"
                                    Case "line" : PutHtml("<br />")
                                    Case "tab" : PutHtml("&emsp;")
                                    Case "cell" : PutHtml(" ")
                                    Case "plain" : St.Bold = False : St.Italic = False : St.Underline = False
                                    ' "\b" and "\b1" turn bold on, "\b0" turns it off. The same
                                    ' holds for italic and underline.
                                    Case "b" : St.Bold = Not HasParam OrElse Param <> 0
                                    Case "i" : St.Italic = Not HasParam OrElse Param <> 0
                                    Case "ul", "uld", "uldb", "ulw", "uldash", "ulth", "ulwave" : St.Underline = Not HasParam OrElse Param <> 0
                                    Case "ulnone" : St.Underline = False
                                    Case "uc" : St.UC = Param
                                    Case "ansicpg" : CodePage = Param
                                    Case "f" : St.Font = Param
                                    Case "u"
                                        PutChar(ChrW(If(Param < 0, Param + 65536, Param)))
                                        SkipChars = St.UC
                                    Case "emdash" : PutChar(ChrW(8212))
                                    Case "endash" : PutChar(ChrW(8211))
                                    Case "lquote" : PutChar(ChrW(8216))
                                    Case "rquote" : PutChar(ChrW(8217))
                                    Case "ldblquote" : PutChar(ChrW(8220))
                                    Case "rdblquote" : PutChar(ChrW(8221))
                                    Case "bullet" : PutChar(ChrW(8226))
                                    Case "emspace" : PutHtml("&emsp;")
                                    Case "enspace" : PutHtml("&ensp;")
                                End Select
                            Else
                                ' A control symbol is always two characters long.
                                i += 2
                                Select Case nc
                                    Case "\"c, "{"c, "}"c : PutChar(nc)
                                    Case "~"c : PutChar(ChrW(160))
                                    Case "_"c : PutChar("-"c)
                                    ' \* marks an optional destination, so its whole group is
                                    ' skipped.
                                    Case "*"c : St.Skip = True
                                    ' A backslash followed by a line break is a paragraph break.
                                    Case ControlChars.Cr, ControlChars.Lf : If Not St.Skip Then EndPara()
                                End Select
                            End If
                        Case Else
                            PutChar(c)
                            i += 1
                    End Select
                Loop
                FlushBytes()
                ' Groups left open are reported, but the text read so far is kept.
                If Stack.Count > 0 Then cErrors.Add("Unbalanced braces: " & Stack.Count & " group(s) not closed")
                ' A final paragraph without \par is written only when it has non-blank content.
                If sPara.ToString.Trim <> "" Then EndPara()
            Catch ex As Exception
                ' After an exception, the message goes into cErrors and the HTML produced so far
                ' is returned.
                cErrors.Add(ex.Message)
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
            Return sOut.ToString
        End Function

        ''' <summary>
        ''' Maps RTF \fcharset numbers to Windows code pages. Unlisted charsets, 0 and the symbol
        ''' charset 2 among them, return 0, so those fonts use the document code page.
        ''' </summary>
        Private Shared Function CharsetToCodePage(ByVal Charset As Integer) As Integer
            Select Case Charset
                Case 77 : Return 10000
                Case 128 : Return 932
                Case 129 : Return 949
                Case 134 : Return 936
                Case 136 : Return 950
                Case 161 : Return 1253
                Case 162 : Return 1254
                Case 163 : Return 1258
                Case 177 : Return 1255
                Case 178 : Return 1256
                Case 186 : Return 1257
                Case 204 : Return 1251
                Case 222 : Return 874
                Case 238 : Return 1250
                Case Else : Return 0
            End Select
        End Function

#End Region

    End Class

End Namespace
