' Holds one shared clsSpell instance that the rest of the program reaches through cSpell.
Option Strict Off
Option Explicit On
Namespace yWriter5
Public Module modSJ

    Public cSpell As New ZalveRix.clsSpell

End Module
End Namespace
