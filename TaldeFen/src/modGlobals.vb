''' <summary>
''' Holds the two shared server lists, one for POP3 and one for SMTP.
''' </summary>
Public Module modGlobals

    Public cPOP3Servers As clsServers
    Public cSMTPServers As clsServers

End Module
