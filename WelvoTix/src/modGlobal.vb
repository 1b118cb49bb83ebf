''' <summary>
''' Shared protocol reply and keyword strings used across the program.
''' </summary>
Public Module modGlobal

    Public Const ErrorString As String = "+ERROR"
    Public Const OKString As String = "+OK"
    Public Const FileListFullString As String = "FILELISTFULL"
    Public Const FileListString As String = "FILELIST"
    Public Const CountString As String = "COUNT"

End Module
