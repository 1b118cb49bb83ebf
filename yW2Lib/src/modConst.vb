''' <summary>
''' Holds one shared Boolean constant, NOTFOUND, set to True.
''' </summary>
Module modConst
    Public Const NOTFOUND As Boolean = True
End Module
