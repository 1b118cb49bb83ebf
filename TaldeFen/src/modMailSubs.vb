Imports System.Text
Imports SJVars.clsShared

Public Module modMailSubs

    ' Character set of the most recently decoded MIME word.
    Private charSet As String = ""

    Public Function ExtractEmail(ByVal FullString As String) As String
        On Error GoTo ErrorHandler

        If Trim(FullString) = "" Then
            ExtractEmail = ""
            Exit Function
        End If

        Dim Position As Short
        Dim ReturnAddr As String

        ' Past 32767 characters the Short conversion overflows. Resume Next then leaves Position
        ' at 0, so the whole string is used.
        Position = CType(InStrRev(FullString, "<"), Short)

        If Position <> 0 Then
            ReturnAddr = Trim(Mid(FullString, Position + 1))
            ReturnAddr = Replace$(ReturnAddr, ">", "")
            ExtractEmail = ReturnAddr.ToLower
        Else
            ExtractEmail = FullString.ToLower()
        End If

        If ExtractEmail <> "" Then
            ExtractEmail = Replace(ExtractEmail, " @", "@")
            ExtractEmail = Replace(ExtractEmail, "@ ", "@")
            If InStr(ExtractEmail, " ") > 0 Then
                ExtractEmail = Left(ExtractEmail, InStr(ExtractEmail, " ") - 1)
            End If
            ExtractEmail = Replace(ExtractEmail, """", "")
            ExtractEmail = DecodeMime(ExtractEmail)
        End If

        Exit Function

ErrorHandler:

        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function
    ''' <summary>
    ''' Returns the trimmed text before the first '&lt;'. With no '&lt;', or '&lt;' first, it
    ''' returns the whole string. Quotes and apostrophes are removed, so "O'Brien" becomes "OBrien".
    ''' </summary>
    Public Function ExtractName(ByVal FullString As String) As String
        On Error GoTo ErrorHandler

        Dim Position As Short

        Position = CType(InStr(FullString, "<"), Short)

        If Position > 1 Then
            Dim Temp As String = Trim(Microsoft.VisualBasic.Left(FullString, Position - 1))
            ExtractName = Temp
        Else
            ExtractName = FullString
        End If
        ExtractName = Replace(ExtractName, """", "")
        ExtractName = Replace(ExtractName, "'", "")

        ' Replace returns Nothing for an empty input, and DecodeMime needs a string.
        If ExtractName Is Nothing Then ExtractName = ""

        ExtractName = DecodeMime(ExtractName)

        Exit Function

ErrorHandler:

        cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Function
    ''' <summary>
    ''' With no '@', the input is returned unchanged and is not lowercased.
    ''' </summary>
    Public Function ExtractDomain(ByVal EmailAddress As String) As String
        Dim ReturnAddr As String = ExtractEmail(EmailAddress)
        If InStr(ReturnAddr, "@") Then
            ExtractDomain = Trim$(Mid$(ReturnAddr, InStr(ReturnAddr, "@") + 1))
        Else
            ExtractDomain = EmailAddress
        End If
    End Function
    ''' <summary>
    ''' Returns "Q" or "B" for the first encoded word, or "". It also sets charSet.
    ''' </summary>
    Public Function MimeEncoding(ByVal MimeString As String) As String
        Dim result As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(MimeString, "=\?(?<charset>.*?)\?(?<encoding>[qQbB])\?(?<value>.*?)\?=")
        If (result.Success) Then
            charSet = result.Groups("charset").Value
            Dim strEncoding As String = result.Groups("encoding").Value.ToUpper()

            Return strEncoding
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Each pass keeps any plain text before the encoded word, removes the text up to the match end
    ''' and trims, so whitespace between adjacent words is dropped. "=?iso-8859-1?Q?Caf=E9?=" gives
    ''' "Café". If any part holds no encoded word, the original input is returned whole.
    ''' </summary>
    Public Function DecodeMime(ByVal MimeString As String) As String
        Dim remainingString As String = MimeString
        DecodeMime = ""

        While (remainingString.Length > 0)
            Dim result As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(remainingString, "=\?(?<charset>.*?)\?(?<encoding>[qQbB])\?(?<value>.*?)\?=")

            If (result.Success) Then
                charSet = result.Groups("charset").Value
                Dim strEncoding As String = result.Groups("encoding").Value.ToUpper()
                Dim strValue As String = result.Groups("value").Value
                DecodeMime += remainingString.Substring(0, result.Index)

                If (strEncoding.ToLower().Equals("b")) Then
                    ' A B word with an empty charset adds nothing.
                    If charSet <> "" Then
                        ' Bad Base64 or an unknown charset throws here, and the exception reaches
                        ' the caller.
                        Dim buf() As Byte = System.Convert.FromBase64String(strValue)
                        DecodeMime += Encoding.GetEncoding(charSet).GetString(buf)
                    End If
                ElseIf (strEncoding.ToLower().Equals("q")) Then
                    DecodeMime += QuotedPrintableDecode(strValue, charSet)
                Else
                    Return MimeString ' Cannot recreate if decode fails. So leave as is.
                End If

                remainingString = remainingString.Substring(result.Index + result.Length)
                remainingString = remainingString.Trim()
            Else
                ' No encoded word found, so the string is not encoded.
                Return MimeString
            End If
        End While
        Return DecodeMime
    End Function
    ' Expects Quoted Printable decoding in the given character set.
    Public Function QuotedPrintableDecode(ByVal strContent As String, ByVal strCharSet As String) As String
        charSet = strCharSet
        Dim hexDecoderDelegate As New System.Text.RegularExpressions.MatchEvaluator(AddressOf HexDecoderEvaluator)

        ' The regex "(=([0-9A-F][0-9A-F]))+" means find all case insesitive runs of an equals sign
        ' followed by a two digit hex value
        Dim regexQP As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("(\=([0-9A-F][0-9A-F]))+", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        ' Each run of =XX is decoded together, so multi-byte sequences form one character. These
        ' two are mapped to ASCII first.
        strContent = Replace(strContent, "=E2=80=99", "'")
        strContent = Replace(strContent, "=C2=A0", " ")
        Return regexQP.Replace(strContent, hexDecoderDelegate)
    End Function

    ''' <summary>
    ''' Decodes a run of bytes in charSet: "=E9" in iso-8859-1 and "=C3=A9" in utf-8 give "é". On
    ''' failure the match is logged and returned unchanged.
    ''' </summary>
    Private Function HexDecoderEvaluator(ByVal m As System.Text.RegularExpressions.Match) As String
        ' m is a possible match of the regex "(=([0-9A-F][0-9A-F]))+"
        ' Get the matching string.
        Dim hexNumber As String = m.Value
        ' Get the hex digits as text.
        Try

            If charSet = "" Then
                ' No character set known, so leave the match as is.
            Else
                Dim bytes(m.Groups(2).Captures.Count - 1) As Byte
                ' Two hex digits keep each value within 0 to 255, so ToByte cannot overflow.
                For i As Integer = 0 To bytes.Length - 1
                    bytes(i) = System.Convert.ToByte(m.Groups(2).Captures(i).Value, 16)
                Next
                hexNumber = Encoding.GetEncoding(charSet).GetString(bytes)
            End If
        Catch e As Exception
            ' Handle the exception.
            cLog.AddAction(e, Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return hexNumber
    End Function
End Module
