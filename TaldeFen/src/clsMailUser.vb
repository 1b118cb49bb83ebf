' Base for a named mail participant. MailAddress throws when Email is empty, and adds the display
' name only when Name is not empty.
Imports System.Net.Mail

Public MustInherit Class clsMailUser
    Public Name As String = ""
    Public Email As String = ""

    Public Function MailAddress() As MailAddress
        If Email = "" Then
            Throw New Exception("Email address not set in MailAddress")
        End If

        If Name = "" Then
            Return New MailAddress(Email)
        Else
            Return New MailAddress(Email, Name)
        End If

    End Function

    Public Sub Clear()
        Name = ""
        Email = ""
    End Sub

End Class
