' The collaboration object shared by the project classes and the program.
Public Module modShared
    Public cCollab As clsCollab
End Module
