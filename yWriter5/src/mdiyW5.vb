' Declares the tally record that BreakAndHash stores per word, plus an enumeration of record
' kinds.
Namespace yWriter5
Public Structure HashRec
    Public VPID As Integer
    Public Word As String
    Public Count As Integer
End Structure
Public Enum eRecord
    eChapter
    eCharacter
    eScene
    eDesc
    eComment
    eLocation
    eItem
End Enum
End Namespace
