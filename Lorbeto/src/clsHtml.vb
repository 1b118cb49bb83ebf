' Tag-based reading and writing of the project file formats, plus small HTML/Base64 text helpers.
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions

Namespace Lorbeto

    Public Class clsHtml

        Private cLog As clsLog
        ''' <summary>
        ''' EncloseDate writes with this format, and ParseDate tries it exactly first.
        ''' </summary>
        Private Const DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
        ''' <summary>
        ''' ParseDate tries these in order with the invariant culture; the time-only forms read what
        ''' EncloseTime writes.
        ''' </summary>
        Private Shared ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm", "HH:mm:ss", "HH:mm"}

        Public Sub New(ByVal LoggingClass As clsLog)
            cLog = LoggingClass
        End Sub

#Region "Tags"

        ''' <summary>Two-argument forms pass a bare name: "Name" becomes "&lt;Name&gt;" and "&lt;/Name&gt;".</summary>
        Private Shared Sub FixTags(ByRef OpenTag As String, ByRef CloseTag As String)
            ' Only a missing CloseTag triggers rewriting; when both tags are given they are used
            ' exactly as passed.
            If CloseTag Is Nothing OrElse CloseTag = "" Then
                If OpenTag.StartsWith("<") Then
                    ' An OpenTag already in angle brackets is kept, attributes included, and only
                    ' the close tag is derived from it.
                    CloseTag = ConvertTag(OpenTag)
                Else
                    CloseTag = "</" & OpenTag & ">"
                    OpenTag = "<" & OpenTag & ">"
                End If
            End If
        End Sub

        Private Shared Function ConvertTag(ByVal OpenTag As String) As String
            ' Brackets and a leading slash are removed, then everything from the first space or
            ' tab, so "<item id=""1"">" becomes "item" and the result is "</item>".
            Dim s As String = OpenTag.Trim().TrimStart("<"c).TrimEnd(">"c).TrimStart("/"c)
            Dim i As Integer = s.IndexOfAny(New Char() {" "c, ControlChars.Tab})
            If i > 0 Then s = s.Substring(0, i)
            Return "</" & s & ">"
        End Function

        Public Function CreateOpenTag(ByVal TagName As String) As String
            Return "<" & TagName & ">"
        End Function

        Public Function CreateCloseTag(ByVal TagName As String) As String
            Return "</" & TagName & ">"
        End Function

        Public Function ConvertToCloseTag(ByVal OpenTag As String) As String
            Return ConvertTag(OpenTag)
        End Function

        Public ReadOnly Property XMLHeader() As String
            Get
                ' The header names the process's default encoding, so the text must be written in
                ' that same encoding to agree with it.
                Return "<?xml version=""1.0"" encoding=""" & Encoding.Default.BodyName & """?>"
            End Get
        End Property

        ''' <summary>Finds the first OpenTag...CloseTag pair (exact case first, then any case). Returns the start of the open tag and of the close tag, or False.</summary>
        Private Shared Function FindPair(ByVal Data As String, ByVal OpenTag As String, ByVal CloseTag As String, ByRef OpenAt As Integer, ByRef CloseAt As Integer) As Boolean
            If String.IsNullOrEmpty(Data) OrElse OpenTag = "" OrElse CloseTag = "" Then Return False
            ' The exact-case pass runs first, and the any-case pass runs only if it found no
            ' complete pair. For "<A>x</a>" with "<A>" and "</A>", the exact pass finds the open
            ' tag but no close, and the any-case pass then gives 0 and 4.
            For Each cmp As StringComparison In New StringComparison() {StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase}
                OpenAt = Data.IndexOf(OpenTag, cmp)
                If OpenAt >= 0 Then
                    ' The close search starts after the open tag, so the first close tag that
                    ' follows ends the pair; same-named elements nested inside are not counted.
                    CloseAt = Data.IndexOf(CloseTag, OpenAt + OpenTag.Length, cmp)
                    If CloseAt >= 0 Then Return True
                End If
            Next
            Return False
        End Function

#End Region

#Region "Extract"

        ''' <summary>The raw text between the first pair of tags, or "" when they are missing.</summary>
        Public Function ExtractBetweenTags(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            FixTags(OpenTag, CloseTag)
            Dim o, c As Integer
            If Not FindPair(XMLData, OpenTag, CloseTag, o, c) Then Return ""
            ' For "<a>hi</a>": o=0, the open tag is 3 characters long and c=5, so Substring(3, 2)
            ' gives "hi".
            Return XMLData.Substring(o + OpenTag.Length, c - o - OpenTag.Length)
        End Function

        Public Function Extract(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            Return ExtractBetweenTags(XMLData, OpenTag, CloseTag)
        End Function

        ''' <summary>The first element with its own open and close tags, or "".</summary>
        Public Function ExtractWithTags(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            FixTags(OpenTag, CloseTag)
            Dim o, c As Integer
            If Not FindPair(XMLData, OpenTag, CloseTag, o, c) Then Return ""
            ' The same "<a>hi</a>" gives Substring(0, 5+4-0), which is all 9 characters.
            Return XMLData.Substring(o, c + CloseTag.Length - o)
        End Function

        ''' <summary>A text value: CDATA sections are unwrapped, otherwise XML/HTML entities are decoded.</summary>
        Public Function ExtractString(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            Return ReadText(ExtractBetweenTags(XMLData, OpenTag, CloseTag))
        End Function

        Public Function ExtractCData(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' Behaves the same as ExtractString: ReadText handles both CDATA sections and escaped
            ' text.
            Return ReadText(ExtractBetweenTags(XMLData, OpenTag, CloseTag))
        End Function

        Private Shared Function ReadText(ByVal s As String) As String
            Const CDOPEN As String = "<![CDATA["
            ' The value counts as CDATA only when it begins with a section, after white space. The
            ' content of each section is then joined, and any text between sections is dropped.
            If s.TrimStart().StartsWith(CDOPEN, StringComparison.Ordinal) Then
                Dim sb As New StringBuilder
                Dim p As Integer = s.IndexOf(CDOPEN, StringComparison.Ordinal)
                Do While p >= 0
                    Dim e As Integer = s.IndexOf("]]>", p + CDOPEN.Length, StringComparison.Ordinal)
                    ' An unterminated section runs to the end of the text.
                    If e < 0 Then e = s.Length
                    sb.Append(s, p + CDOPEN.Length, e - p - CDOPEN.Length)
                    If e >= s.Length Then Exit Do
                    ' The search continues after "]]>" so a value written by CData with a split
                    ' "]]>" joins back: "a]]]]><![CDATA[>b" gives "a]]" and ">b", which is
                    ' "a]]>b".
                    p = s.IndexOf(CDOPEN, e, StringComparison.Ordinal)
                Loop
                Return sb.ToString
            End If
            ' Text without an ampersand has no entities, so it is returned without decoding.
            If s.IndexOf("&"c) < 0 Then Return s
            Return Net.WebUtility.HtmlDecode(s)
        End Function

        Public Function ExtractInt(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As Integer
            Dim s As String = ExtractBetweenTags(XMLData, OpenTag, CloseTag).Trim()
            Dim i As Integer
            ' A strict invariant parse comes first; the steps below handle other forms.
            If Integer.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, i) Then Return i
            If s = "" Then Return 0
            Dim b As Boolean
            ' "True" reads as -1 and "False" as 0, the same values VB gives a Boolean converted to
            ' Integer.
            If Boolean.TryParse(s, b) Then Return If(b, -1, 0)
            ' Val reads the leading number and stops at the first character it cannot use: "12.7"
            ' gives 12.7, and "3,5" gives 3. Text with no leading number gives 0.
            Dim v As Double = Conversion.Val(s)
            ' Values beyond Integer's range give 0 instead of overflowing CInt; that includes
            ' Longs written by EncloseInt outside that range.
            If v > Integer.MaxValue OrElse v < Integer.MinValue Then Return 0
            ' Math.Round rounds halves to even, so "2.5" gives 2, "3.5" gives 4 and "12.7" gives
            ' 13.
            Return CInt(Math.Round(v))
        End Function

        Public Function ExtractFloat(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As Double
            Dim s As String = ExtractBetweenTags(XMLData, OpenTag, CloseTag).Trim()
            Dim d As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            ' This fallback handles text the invariant parse rejects. Val takes the leading
            ' number, and an empty or missing value gives 0.
            Return Conversion.Val(s)
        End Function

        Public Function ExtractBool(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As Boolean
            ' The value is trimmed and lower-cased before comparing; a missing tag, "", "0", "no"
            ' and anything else give False.
            Select Case ExtractBetweenTags(XMLData, OpenTag, CloseTag).Trim().ToLowerInvariant()
                Case "true", "-1", "1", "yes", "y"
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>A date (and time) as written by EncloseDate; Date.MinValue when missing or unreadable.</summary>
        Public Function ExtractDate(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As Date
            Return ParseDate(ExtractBetweenTags(XMLData, OpenTag, CloseTag))
        End Function

        ''' <summary>The time of day as written by EncloseTime, on Date.MinValue's day.</summary>
        Public Function ExtractTime(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As Date
            ' Only the time part is kept, so a date-only value gives midnight and a missing value
            ' gives Date.MinValue itself.
            Return Date.MinValue.Add(ParseDate(ExtractBetweenTags(XMLData, OpenTag, CloseTag)).TimeOfDay)
        End Function

        Private Shared Function ParseDate(ByVal s As String) As Date
            s = s.Trim()
            Dim d As Date
            If s = "" Then Return Date.MinValue
            ' NoCurrentDateDefault puts a time-only string such as "14:05:00" on Date.MinValue's
            ' day instead of today.
            If Date.TryParseExact(s, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, d) Then Return d
            ' Looser parses follow: first the invariant culture, then the user's own culture.
            If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Return Date.MinValue
        End Function

        Public Function ExtractBase64(ByVal XMLData As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' Trimmed so white space around the stored Base64 does not reach the decoder.
            Return DecodeMime64String(ExtractBetweenTags(XMLData, OpenTag, CloseTag).Trim())
        End Function

        ''' <summary>Splits the group between OpenGroupTag and CloseGroupTag after each CloseTag. Each piece keeps its close tag;
        ''' the last piece holds whatever follows the last close tag. A missing group gives one empty piece.</summary>
        Public Sub ExtractXMLArray(ByVal XMLData As String, ByVal OpenGroupTag As String, ByVal CloseGroupTag As String, ByVal CloseTag As String, ByRef XMLArray As String())
            Dim Group As String = ExtractBetweenTags(XMLData, OpenGroupTag, CloseGroupTag)
            Dim Pieces As New List(Of String)
            If Group <> "" AndAlso CloseTag <> "" Then
                Dim cmp As StringComparison = StringComparison.Ordinal
                ' The split uses exact case unless the close tag appears only in another case; the
                ' whole group then uses any case.
                If Group.IndexOf(CloseTag, cmp) < 0 Then cmp = StringComparison.OrdinalIgnoreCase
                Dim p As Integer = 0
                Do
                    Dim e As Integer = Group.IndexOf(CloseTag, p, cmp)
                    If e < 0 Then Exit Do
                    ' Each piece runs from p through its close tag, so group "<i>1</i><i>2</i>x"
                    ' with "</i>" gives "<i>1</i>", "<i>2</i>" and then "x".
                    Pieces.Add(Group.Substring(p, e + CloseTag.Length - p))
                    p = e + CloseTag.Length
                Loop
                ' This is always appended, so a group ending exactly on a close tag gives a final
                ' empty piece, and the array holds one more entry than there are close tags.
                Pieces.Add(Group.Substring(p))
            Else
                ' A missing group or an empty CloseTag yields a single piece: the empty string or
                ' the whole group.
                Pieces.Add(Group)
            End If
            ' XMLArray is replaced rather than appended to.
            XMLArray = Pieces.ToArray()
        End Sub

#End Region

#Region "Enclose"

        Private Shared Function Wrap(ByVal Value As String, ByVal OpenTag As String, ByVal CloseTag As String) As String
            ' Bare names and bracketed open tags are handled as in the Extract methods, so the
            ' same tag argument reads back what it wrote.
            FixTags(OpenTag, CloseTag)
            Return OpenTag & Value & CloseTag
        End Function

        ''' <summary>Text with &amp;, &lt; and &gt; escaped; ExtractString reads it back.</summary>
        Public Function EncloseString(ByVal Value As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            If Value Is Nothing Then Value = ""
            ' The ampersand is escaped first so the ampersands of the entities added next are not
            ' escaped again; quotes are left unchanged.
            Return Wrap(Value.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;"), OpenTag, CloseTag)
        End Function

        Public Function EncloseCData(ByVal Value As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' Markup characters stay unescaped inside the section; ExtractCData or ExtractString
            ' unwraps it.
            Return Wrap(CData(Value), OpenTag, CloseTag)
        End Function

        ''' <summary>Wraps text in a CDATA section; a "]]&gt;" inside is split over two sections.</summary>
        Public Function CData(ByVal Value As String) As String
            If Value Is Nothing Then Value = ""
            ' Each "]]>" becomes "]]" closing one section and ">" opening the next, so the text
            ' never ends the section early.
            Return "<![CDATA[" & Value.Replace("]]>", "]]]]><![CDATA[>") & "]]>"
        End Function

        Public Function EncloseInt(ByVal Value As Long, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' Written as invariant digits without group separators, which ExtractInt parses
            ' strictly.
            Return Wrap(Value.ToString(CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        Public Function EncloseFloat(ByVal Value As Double, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' The "R" round-trip format lets ExtractFloat read back the identical Double.
            Return Wrap(Value.ToString("R", CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        Public Function EncloseBool(ByVal Value As Boolean, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' Fixed English words, so ExtractBool's lower-cased "true" matches in any culture.
            Return Wrap(If(Value, "True", "False"), OpenTag, CloseTag)
        End Function

        Public Function EncloseDate(ByVal Value As Date, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            Return Wrap(Value.ToString(DATE_FORMAT, CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        Public Function EncloseTime(ByVal Value As Date, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' Only the time of day is written; ExtractTime reads it back onto Date.MinValue's day.
            Return Wrap(Value.ToString("HH:mm:ss", CultureInfo.InvariantCulture), OpenTag, CloseTag)
        End Function

        Public Function EncloseBase64(ByVal Value As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "") As String
            ' The text is stored as UTF-8 Base64, so markup and line breaks need no escaping.
            Return Wrap(EncodeMime64String(Value), OpenTag, CloseTag)
        End Function

#End Region

#Region "Strip and replace"

        ''' <summary>Removes every OpenTag...CloseTag run, markers included (exact case). A bare name removes that whole element.</summary>
        Public Sub StripBetweenTags(ByRef Text As String, ByVal OpenTag As String, Optional ByVal CloseTag As String = "")
            If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(OpenTag) Then Exit Sub
            FixTags(OpenTag, CloseTag)
            Dim sb As New StringBuilder
            Dim p As Integer = 0
            Do
                ' Matching here uses exact case, unlike FindPair and ReplaceBetweenTags.
                Dim o As Integer = Text.IndexOf(OpenTag, p, StringComparison.Ordinal)
                If o < 0 Then Exit Do
                Dim c As Integer = Text.IndexOf(CloseTag, o + OpenTag.Length, StringComparison.Ordinal)
                ' An open tag without a close tag stops the scan; it and everything after it are
                ' kept.
                If c < 0 Then Exit Do
                ' Keeps the text before the match, then p skips past the close tag, so
                ' "a<x>1</x>b<x>2</x>c" with "x" gives "abc".
                sb.Append(Text, p, o - p)
                p = c + CloseTag.Length
            Loop
            sb.Append(Text, p, Text.Length - p)
            Text = sb.ToString
        End Sub

        ''' <summary>Replaces the content of every OpenTag...CloseTag pair (any case), keeping the tags.</summary>
        Public Function ReplaceBetweenTags(ByVal Text As String, ByVal OpenTag As String, ByVal CloseTag As String, ByVal NewContent As String) As String
            ' Null or empty text gives "".
            If String.IsNullOrEmpty(Text) Then Return ""
            FixTags(OpenTag, CloseTag)
            Dim sb As New StringBuilder
            Dim p As Integer = 0
            Do
                Dim o As Integer = Text.IndexOf(OpenTag, p, StringComparison.OrdinalIgnoreCase)
                If o < 0 Then Exit Do
                Dim c As Integer = Text.IndexOf(CloseTag, o + OpenTag.Length, StringComparison.OrdinalIgnoreCase)
                If c < 0 Then Exit Do
                ' Copies the text up to and including the open tag, then NewContent exactly as
                ' given, then the close tag as it appears in Text, so the tags keep their original
                ' case.
                sb.Append(Text, p, o + OpenTag.Length - p).Append(NewContent).Append(Text, c, CloseTag.Length)
                p = c + CloseTag.Length
            Loop
            sb.Append(Text, p, Text.Length - p)
            Return sb.ToString
        End Function

#End Region

#Region "HTML text"

        ''' <summary>Text for an HTML page: markup characters and non-ASCII characters become entities.</summary>
        Public Function TextToHtmlConst(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Dim sb As New StringBuilder(Text.Length)
            For Each ch As Char In Text
                Select Case ch
                    Case "&"c : sb.Append("&amp;")
                    Case "<"c : sb.Append("&lt;")
                    Case ">"c : sb.Append("&gt;")
                    Case """"c : sb.Append("&quot;")
                    Case Else
                        ' Characters above 127 become decimal entities, so "é" becomes "&#233;"
                        ' and the output is all ASCII.
                        If AscW(ch) > 127 Then sb.Append("&#").Append(AscW(ch)).Append(";"c) Else sb.Append(ch)
                End Select
            Next
            Return sb.ToString
        End Function

        ''' <summary>Stored HTML-encoded text back to plain text: line-break tags become new lines, entities become characters.</summary>
        Public Function HtmlDecode(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            ' Breaks turn into new lines before entity decoding, so an escaped "&lt;br&gt;" stays
            ' as text rather than becoming a break.
            ConvertBR(Text)
            Return Net.WebUtility.HtmlDecode(Text)
        End Function

        ''' <summary>Named entities (&amp;amp;, &amp;nbsp; ...) to characters.</summary>
        Public Sub HTMLConstToChar(ByRef Text As String)
            If String.IsNullOrEmpty(Text) Then Exit Sub
            ' Each named entity is decoded on its own; names WebUtility does not know stay
            ' unchanged.
            Text = Regex.Replace(Text, "&[A-Za-z][A-Za-z0-9]*;", Function(m) Net.WebUtility.HtmlDecode(m.Value))
        End Sub

        ''' <summary>Numeric entities (&amp;#65; and &amp;#x41;) to characters.</summary>
        Public Sub HTMLToChar(ByRef Text As String)
            If String.IsNullOrEmpty(Text) Then Exit Sub
            ' Handles both decimal and hexadecimal forms, so "&#65;" and "&#x41;" both give "A".
            Text = Regex.Replace(Text, "&#([0-9]+|[xX][0-9A-Fa-f]+);", Function(m) Net.WebUtility.HtmlDecode(m.Value))
        End Sub

        Public Sub ConvertBR(ByRef Text As String)
            If String.IsNullOrEmpty(Text) Then Exit Sub
            ' Matches <br>, <br/> and <br /> in any case.
            Text = Regex.Replace(Text, "<br\s*/?>", vbCrLf, RegexOptions.IgnoreCase)
        End Sub

        ''' <summary>Removes every tag, and the content of style and script blocks.</summary>
        Public Sub StripHTML(ByRef Text As String)
            If String.IsNullOrEmpty(Text) Then Exit Sub
            ' Style and script blocks go first, because removing only their tags would leave their
            ' code behind as text; \1 makes the close tag match the same name.
            Text = Regex.Replace(Text, "<(style|script)\b.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' Comments go before the general tag pass because a ">" inside a comment would end
            ' "<[^>]*>" early.
            Text = Regex.Replace(Text, "<!--.*?-->", "", RegexOptions.Singleline)
            ' Removes each "<...>" run up to the first ">"; a "<" with no later ">" is kept.
            Text = Regex.Replace(Text, "<[^>]*>", "")
        End Sub

        ''' <summary>HTML to plain text: line breaks and paragraph ends become new lines, tags go, entities become characters.</summary>
        Public Sub HTMLToPlainText(ByRef Text As String)
            If String.IsNullOrEmpty(Text) Then Exit Sub
            ConvertBR(Text)
            ' Block-ending tags become line breaks before StripHTML runs, since StripHTML would
            ' otherwise delete them without a break.
            Text = Regex.Replace(Text, "</(p|div|h[1-6]|li|tr)\s*>", vbCrLf, RegexOptions.IgnoreCase)
            StripHTML(Text)
            HTMLConstToChar(Text)
            HTMLToChar(Text)
        End Sub

        ''' <summary>Words are runs of characters between white space.</summary>
        Public Function CalcWordCount(ByVal Text As String) As Integer
            If String.IsNullOrEmpty(Text) Then Return 0
            ' A null separator array splits on all white space, and RemoveEmptyEntries ignores
            ' runs of it, so "  one two\tthree " counts 3.
            Return Text.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries).Length
        End Function

#End Region

#Region "Base64"

        ''' <summary>UTF-8 text as Base64.</summary>
        Public Function EncodeMime64String(ByVal Text As String) As String
            ' Null or empty text gives "", not an encoded empty string.
            If String.IsNullOrEmpty(Text) Then Return ""
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(Text))
        End Function

        ''' <summary>Base64 back to text (UTF-8, or Latin-1 when the bytes are not UTF-8). Text that is not Base64 is returned as it is.</summary>
        Public Function DecodeMime64String(ByVal Text As String) As String
            If String.IsNullOrEmpty(Text) Then Return ""
            Dim b As Byte()
            Try
                ' Invalid Base64 throws FormatException, and the input is then returned unchanged
                ' and untrimmed. Plain text that happens to be valid Base64, such as "abcd", is
                ' decoded anyway.
                b = Convert.FromBase64String(Text.Trim())
            Catch ex As FormatException
                Return Text
            End Try
            Try
                ' An encoder built with throwOnInvalidBytes True raises DecoderFallbackException
                ' on bad byte sequences instead of inserting replacement characters.
                Return New UTF8Encoding(False, True).GetString(b)
            Catch ex As DecoderFallbackException
                ' Code page 28591 maps every byte to a character, so this fallback always produces
                ' text.
                Return Encoding.GetEncoding(28591).GetString(b)
            End Try
        End Function

#End Region

    End Class

End Namespace
