''' <summary>
''' Thin wrappers that send POP3 and SMTP server lookups, additions, replacements and deletions to
''' the shared cPOP3Servers and cSMTPServers lists. Each function passes its argument straight
''' through and returns the list's own result, so callers can work with servers by ID or title
''' without handling the lists directly. Nothing here creates those lists, so they must be assigned
''' before any call.
''' </summary>
Public Module modSubs

    Public Function POP3Server(ByVal ID As Integer) As clsServer
        POP3Server = cPOP3Servers(ID)
    End Function
    Public Function POP3ServerByTitle(ByVal Title As String) As clsServer
        POP3ServerByTitle = cPOP3Servers.ServerByTitle(Title)
    End Function
    Public Function AddUpdatePOP3(ByRef cPOP3 As clsServer) As Boolean
        AddUpdatePOP3 = cPOP3Servers.AddReplace(cPOP3)
    End Function
    Public Function DeletePOP3Server(ByVal ID As Integer) As Boolean
        DeletePOP3Server = cPOP3Servers.Delete(ID)
    End Function
    Public Function POP3Servers() As Collection
        POP3Servers = cPOP3Servers.Servers
    End Function


    Public Function SMTPServers() As Collection
        SMTPServers = cSMTPServers.Servers
    End Function
    Public Function SMTPServer(ByVal ID As Integer) As clsServer
        SMTPServer = cSMTPServers(ID)
    End Function
    Public Function SMTPServerByTitle(ByVal Title As String) As clsServer
        SMTPServerByTitle = cSMTPServers.ServerByTitle(Title)
    End Function
    Public Function AddUpdateSMTP(ByRef cSMTP As clsServer) As Boolean
        AddUpdateSMTP = cSMTPServers.AddReplace(cSMTP)
    End Function
    Public Function DeleteSMTPServer(ByVal ID As Integer) As Boolean
        DeleteSMTPServer = cSMTPServers.Delete(ID)
    End Function

End Module
