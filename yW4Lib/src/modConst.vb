' Shared constants: rating limits and default field names, whose placeholder at index 0 lines
' names up with fields 1 to 4.
Option Strict On
Option Explicit On

Friend Module modConst

    Public Const NOT_FOUND As Boolean = True
    Public Const MAX_FIELD_SCORE As Integer = 10
    Public FieldDefault() As String = Split("Dummy,Relevance,Tension,Humour,Quality", ",")
    Public Const MAX_FIELD_COUNT As Integer = 4
    Public Const MAXSTATUSNAMES As Integer = 5
End Module
