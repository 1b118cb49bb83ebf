''' <summary>
''' These characters are replaced by spaces before text is split into words.
''' </summary>
Public Module modConst

#Region "constants"

    'Original
    Public Const DefaultPunctuationChars As String = "!,.:;{}[]\|~`@#$%^&*()_+-=<>?/¿¡‘’"

    'Cannot const a string of Unicode chars, so use var
    Public ExtraPunctionChars As String = """" & vbCrLf & vbTab & Chr(147) & Chr(148)

#End Region

End Module
