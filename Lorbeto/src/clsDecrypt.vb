' Reads back what clsEncrypt wrote; anything else (empty, garbage, other format) gives "".
Namespace Lorbeto

    Public Class clsDecrypt

        ''' <summary>
        ''' Checks the start mark and the closing "~" and needs at least one character between them.
        ''' Then it decodes the Base64 middle, runs clsEncrypt.Scramble again to undo it, and
        ''' decodes the bytes strictly.
        ''' </summary>
        Private Shared Function Unwrap(ByVal Text As String, ByVal Enc As Encoding, ByVal Mark As String) As String
            If Text Is Nothing Then Return ""
            Text = Text.Trim()
            ' For example, "~E1~~" has length 5, which is 4 + 1, so it returns "" before any
            ' Base64 is tried.
            If Not Text.StartsWith(Mark, StringComparison.Ordinal) OrElse Not Text.EndsWith(clsEncrypt.END_MARK, StringComparison.Ordinal) _
                OrElse Text.Length <= Mark.Length + clsEncrypt.END_MARK.Length Then Return ""
            Try
                Dim b As Byte() = Convert.FromBase64String(Text.Substring(Mark.Length, Text.Length - Mark.Length - clsEncrypt.END_MARK.Length))
                ' The exception fallbacks make invalid byte sequences throw instead of becoming
                ' replacement characters, so mismatched input ends as "" through the Catch.
                Dim Dec As Encoding = Encoding.GetEncoding(Enc.CodePage, EncoderFallback.ExceptionFallback, DecoderFallback.ExceptionFallback)
                Return Dec.GetString(clsEncrypt.Scramble(b))
            Catch ex As Exception
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Pairs only with EncryptThenWrap, because the marks differ.
        ''' </summary>
        Public Function DecryptWithUnwrap(ByVal Text As String) As String
            Return Unwrap(Text, Encoding.UTF8, clsEncrypt.NARROW_MARK)
        End Function

        Public Function DecryptWithUnwrapW(ByVal Text As String) As String
            Return Unwrap(Text, Encoding.Unicode, clsEncrypt.WIDE_MARK)
        End Function

    End Class

End Namespace
