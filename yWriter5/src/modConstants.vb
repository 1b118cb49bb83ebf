' Collects application-wide constants: default file names, an image file filter, editor font
' defaults and two size limits, plus three settings paths.
Namespace yWriter5
Public Module modConstants
    Public Const MAXTYPES As Integer = 7
    Public Const MAXPROBLEMWORDS As Integer = 30
    Public Const Default_Latex_File As String = "LaTeXDefaultHeader.txt"
    Public Const ImageExtensions As String = "*.jpg;*.gif;*.bmp;*.png"
    Public Const DEFAULT_EDITOR_FONT As String = "Arial"
    Public Const DEFAULT_EDITOR_FONT_SIZE As Single = 10
    Public Const ZIPPED_SCENES_FILENAME As String = "SequentialSceneBackups.zip"
    ''' <summary>
    ''' These three are variables, not constants, and start empty.
    ''' </summary>
    Public SETTINGS_FILE As String = ""
    Public SERVERS_FILE As String = ""
    Public GLOBALS_FILE As String = ""

End Module
End Namespace
