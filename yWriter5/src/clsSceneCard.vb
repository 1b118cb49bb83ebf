Namespace yWriter5
''' <summary>
''' Position, viewpoint and picture of one scene card, keyed by ScID.
''' </summary>
Public Class clsSceneCard

    'used by the Scene cards
    Public ScID As Integer
    Public Row As Integer
    Public Col As Integer
    Public VPID As Integer
    Public picScene As PictureBox

End Class
End Namespace
