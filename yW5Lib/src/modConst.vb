''' <summary>
''' Holds shared limits, file extension and backup-name strings. Split gives FieldDefault five
''' entries with a placeholder at index 0, so indexes 1 to 4 hold the four names, matching
''' MAX_FIELD_COUNT.
''' </summary>
Public Module modConst

	Public Const MAX_FIELD_SCORE As Integer = 10
	Public Const MAX_FIELD_COUNT As Integer = 4
	Public FieldDefault() As String = Split("Dummy,Relevance,Tension,Humour,Quality", ",")
	Public Const MAXSTATUSNAMES As Integer = 5
	Public Const MAXNOTIFY As Integer = 4
	Public Const yWriterVer As Integer = 5
	Public Const FullBackupPrefix As String = "Full Backup of"
	Public Const PartialBackupPrefix As String = "Partial Backup of"
	Public Const yWExt As String = "yw5"
	Public Const yWExtDotted As String = ".yw5"
	Public Const yWExtWildcard As String = "*.yw5"

End Module
