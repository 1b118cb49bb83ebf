' One saved FTP site: where it is, how to log in, and the folder uploads go to by default.
Public Class clsSite
    Public Name As String = ""
    Public Address As String = ""
    Public Port As Integer = 21
    Public Login As String = ""
    Public Password As String = ""
    Public DefaultDest As String = ""
End Class
