''' <summary>
''' Thin subclasses of clsMailUser that only fill Name and Email at construction; the one-argument
''' constructors set Name to an empty string, so an entry built from an address alone has no display
''' name.
''' </summary>
Public Class clsRecipient
    Inherits clsMailUser
    Public Sub New(ByVal RecipientEmail As String)
        MyBase.new()
        Me.Name = ""
        Me.Email = RecipientEmail
    End Sub
    Public Sub New(ByVal RecipientEmail As String, ByVal RecipientName As String)
        MyBase.new()
        Me.Name = RecipientName
        Me.Email = RecipientEmail
    End Sub
End Class
Public Class clsSender
    Inherits clsMailUser
    Public Sub New(ByVal SenderEmail As String)
        MyBase.New()
        Me.Name = ""
        Me.Email = SenderEmail
    End Sub
    Public Sub New(ByVal SenderEmail As String, ByVal SenderName As String)
        MyBase.New()
        Me.Name = SenderName
        Me.Email = SenderEmail
    End Sub
End Class
