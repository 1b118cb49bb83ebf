Option Strict On
Option Explicit On

''' <summary>
''' This class declares no members.
''' </summary>
Public Class clsImportYW2

End Class
