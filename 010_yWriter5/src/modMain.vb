' The program's start: creates the main window and runs it (frmMain_Load reads the command line).
Option Strict Off
Option Explicit On

Namespace yWriter5
Module modMain

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New frmMain)
    End Sub

End Module
End Namespace
