' clsComboItem: an ID and a title held in a combo box; the box shows the title.
Namespace Lorbeto

    Public Class clsComboItem
        Public Property ID As Integer
        Public Property Title As String

        Public Sub New(ByVal ID As Integer, ByVal Title As String)
            Me.ID = ID
            Me.Title = Title
        End Sub

        Public Sub New(ByVal ID As String, ByVal Title As String)
            Me.New(CInt(Val(ID)), Title)
        End Sub

        Public Overrides Function ToString() As String
            Return Title
        End Function
    End Class

End Namespace
