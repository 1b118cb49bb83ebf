''' <summary>
''' Limits and defaults for scene fields and statuses; FieldDefault index 0 lines names up with
''' fields 1–4.
''' </summary>
Module modConst
    Public Const NOT_FOUND As Boolean = True
    Public Const MAX_FIELD_SCORE As Integer = 10
    Public Const MAX_FIELD_COUNT As Integer = 4
    Public Const MAXSTATUSNAMES As Integer = 5
    Public FieldDefault() As String = Split("Dummy,Relevance,Tension,Humour,Quality", ",")

End Module
