' String helpers: trimming line ends, counting words, comparing and replacing text.
Namespace Lorbeto

    Public Class clsText

        Private cLog As clsLog
        Private Shared ReadOnly Crap As Char() = {" "c, ChrW(9), ChrW(10), ChrW(13), ChrW(0), ChrW(160)}

        Public Sub New(ByVal LogClass As clsLog)
            cLog = LogClass
        End Sub

        ''' <summary>True when both texts are the same, ignoring case.</summary>
        Public Function StringsEqual(ByVal A As String, ByVal B As String) As Boolean
            Return String.Equals(If(A, ""), If(B, ""), StringComparison.CurrentCultureIgnoreCase)
        End Function

        ''' <summary>Removes the line breaks at the end of Text.</summary>
        Public Sub RemoveCRLFFromEnd(ByRef Text As String)
            If Text IsNot Nothing Then Text = Text.TrimEnd(ChrW(13), ChrW(10))
        End Sub

        ''' <summary>Text without the line breaks at its end.</summary>
        Public Function StripCRLFFromEnd(ByVal Text As String) As String
            RemoveCRLFFromEnd(Text)
            Return Text
        End Function

        ''' <summary>Removes spaces, tabs, line breaks and nulls from the end of Text.</summary>
        Public Sub EatCrapFromEnd(ByRef Text As String)
            If Text IsNot Nothing Then Text = Text.TrimEnd(Crap)
        End Sub

        ''' <summary>Removes spaces, tabs, line breaks and nulls from the start of Text.</summary>
        Public Sub EatCrapFromStart(ByRef Text As String)
            If Text IsNot Nothing Then Text = Text.TrimStart(Crap)
        End Sub

        ''' <summary>Text with each run of spaces reduced to one.</summary>
        Public Function RemoveDblSpaces(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Do While Text.Contains("  ")
                Text = Text.Replace("  ", " ")
            Loop
            Return Text
        End Function

        ''' <summary>Text with each line break (CRLF, CR or LF) turned into a space.</summary>
        Public Function CRLFToSpaces(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Return Text.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        ''' <summary>Turns CRLF line breaks into LF, in place, and returns the result.</summary>
        Public Function CRLF2LF(ByRef Text As String) As String
            If Text Is Nothing Then Text = ""
            Text = Text.Replace(vbCrLf, vbLf)
            Return Text
        End Function

        ''' <summary>Selects all the text in the box.</summary>
        Public Sub HighlightText(ByVal Box As TextBox)
            Box.SelectionStart = 0
            Box.SelectionLength = Box.TextLength
        End Sub

        ''' <summary>The number of words: runs of non-space characters holding a letter or digit.</summary>
        Public Function Wordcount(ByVal Text As String) As Integer
            If Text Is Nothing Then Return 0
            Dim n As Integer = 0, inWord As Boolean = False, counted As Boolean = False
            For Each c As Char In Text
                If Char.IsWhiteSpace(c) Then
                    inWord = False
                Else
                    If Not inWord Then inWord = True : counted = False
                    If Not counted AndAlso Char.IsLetterOrDigit(c) Then n += 1 : counted = True
                End If
            Next
            Return n
        End Function

        ''' <summary>The 1-based position of the first of Chars found in Text, 0 when none is.</summary>
        Public Function FindFirst(ByVal Text As String, ByVal Chars As String) As Integer
            If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(Chars) Then Return 0
            Return Text.IndexOfAny(Chars.ToCharArray()) + 1
        End Function

        ''' <summary>Text trimmed, without the double quotes around it.</summary>
        Public Function RemoveQuotes(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Return Text.Trim().Trim(""""c)
        End Function

        ''' <summary>Replaces the occurrences of Marker in turn with OpenWith and CloseWith.</summary>
        Public Function ReplaceAlternatingMarkers(ByVal Text As String, ByVal Marker As String, ByVal OpenWith As String, ByVal CloseWith As String) As String
            If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(Marker) Then Return If(Text, "")
            Dim parts As String() = Text.Split(New String() {Marker}, StringSplitOptions.None)
            Dim sb As New System.Text.StringBuilder(parts(0))
            For i As Integer = 1 To parts.Length - 1
                sb.Append(If(i Mod 2 = 1, OpenWith, CloseWith)).Append(parts(i))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Inside each block from OpenTag to CloseTag, replaces Find with ReplaceWith (in place).</summary>
        Public Sub ReplaceWithinBlocks(ByRef Text As String, ByVal OpenTag As String, ByVal CloseTag As String, ByVal Find As String, ByVal ReplaceWith As String)
            If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(OpenTag) OrElse String.IsNullOrEmpty(CloseTag) OrElse String.IsNullOrEmpty(Find) Then Exit Sub
            Dim sb As New System.Text.StringBuilder
            Dim pos As Integer = 0
            Do
                Dim o As Integer = Text.IndexOf(OpenTag, pos, StringComparison.Ordinal)
                If o < 0 Then Exit Do
                Dim c As Integer = Text.IndexOf(CloseTag, o + OpenTag.Length, StringComparison.Ordinal)
                If c < 0 Then Exit Do
                sb.Append(Text, pos, o + OpenTag.Length - pos)
                sb.Append(Text.Substring(o + OpenTag.Length, c - o - OpenTag.Length).Replace(Find, ReplaceWith))
                sb.Append(CloseTag)
                pos = c + CloseTag.Length
            Loop
            sb.Append(Text.Substring(pos))
            Text = sb.ToString()
        End Sub

    End Class

End Namespace
