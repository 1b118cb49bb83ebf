' Reversible encoding for stored secrets (mail passwords, registration details): scrambled bytes in Base64, wrapped in a marker.
Namespace Lorbeto

    Public Class clsEncrypt

        Friend Const NARROW_MARK As String = "~E1~"
        Friend Const WIDE_MARK As String = "~W1~"
        Friend Const END_MARK As String = "~"
        Private Shared ReadOnly Key As Byte() = Encoding.ASCII.GetBytes("q7#Lm2!vZ9@pR4$kT8%wX1^nB6&cY3*h")

        ''' <summary>XOR with a key stream that also depends on the position; applying it twice gives the input back.</summary>
        Friend Shared Function Scramble(ByVal Data As Byte()) As Byte()
            Dim Result(Data.Length - 1) As Byte
            For i As Integer = 0 To Data.Length - 1
                Result(i) = CByte(Data(i) Xor Key(i Mod Key.Length) Xor ((i * 31 + 17) And &HFF))
            Next
            Return Result
        End Function

        Private Shared Function Wrap(ByVal Text As String, ByVal Enc As Encoding, ByVal Mark As String) As String
            If String.IsNullOrEmpty(Text) Then Return ""
            Return Mark & Convert.ToBase64String(Scramble(Enc.GetBytes(Text))) & END_MARK
        End Function

        ''' <summary>Text held as UTF-8.</summary>
        Public Function EncryptThenWrap(ByVal Text As String) As String
            Return Wrap(Text, Encoding.UTF8, NARROW_MARK)
        End Function

        ''' <summary>Text held as UTF-16 (wide characters).</summary>
        Public Function EncryptThenWrapW(ByVal Text As String) As String
            Return Wrap(Text, Encoding.Unicode, WIDE_MARK)
        End Function

    End Class

End Namespace
