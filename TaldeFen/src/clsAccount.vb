' Holds one mail account's settings, pointing at a POP3 server and an SMTP server by ID.
' CreateFromXML reads the fields from tag pairs and DataAsXML writes the same tags back as an
' indented <Account> block, so one account survives a save and reload. clsAccounts builds, stores
' and saves these objects. The server properties resolve the stored IDs through the shared
' cPOP3Servers and cSMTPServers collections.
Imports TaldeFen.modGlobals
Imports Lorbeto
Imports SJVars.clsShared

Public Class clsAccount
    ''' <summary>
    ''' -1 marks an account with no ID yet; clsAccounts.AddReplace swaps any value of 0 or below for
    ''' a generated one.
    ''' </summary>
    Public ID As Integer = -1
    Public POPID As Integer
    Public SMTPID As Integer
    Private mvarTitle As String = ""
    Public ReturnAddress As String = ""
    Public DisplayName As String = ""
    Public CheckAcc As Boolean
    Public StopAtLast As Boolean

    Public Property Title() As String
        Get
            Title = mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property

    Public ReadOnly Property POP3Server() As clsServer
        Get
            ' Reads the shared collection that the clsAccounts constructor creates, so that
            ' constructor must have run first.
            Return cPOP3Servers.Server(POPID)
        End Get
    End Property

    Public ReadOnly Property SMTPServer() As clsServer
        Get
            Return cSMTPServers.Server(SMTPID)
        End Get
    End Property


    Public Sub Clear()
        ID = -1
        ' Clear resets both server IDs to -1, while a freshly constructed account leaves them at
        ' the Integer default of 0.
        POPID = -1
        SMTPID = -1
        Title = ""
        ReturnAddress = ""
        DisplayName = ""
        CheckAcc = False
        StopAtLast = False
    End Sub

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        CreateFromXML = False
        Me.Clear()
        ' Each tag name here must match the tag DataAsXML writes for the same field, or that field
        ' will not come back after a save and reload.
        ID = CType(cHtml.ExtractInt(XMLData, "<ID>", "</ID>"), Integer)
        POPID = CType(cHtml.ExtractInt(XMLData, "<POPID>", "</POPID>"), Integer)
        SMTPID = CType(cHtml.ExtractInt(XMLData, "<SMTPID>", "</SMTPID>"), Integer)
        Title = cHtml.ExtractString(XMLData, "<Title>", "</Title>")
        ReturnAddress = cHtml.ExtractString(XMLData, "<ReturnAddress>", "</ReturnAddress>")
        DisplayName = cHtml.ExtractString(XMLData, "<DisplayName>", "</DisplayName>")
        CheckAcc = cHtml.ExtractBool(XMLData, "<CheckAcc>", "</CheckAcc>")
        StopAtLast = cHtml.ExtractBool(XMLData, "<StopAtLast>", "</StopAtLast>")

    End Function

    Public Function DataAsXML() As String
        Dim sXML As New System.Text.StringBuilder
        Dim oLine As String

        sXML.AppendLine(vbTab & "<Account>")
        ' Field lines get two tabs and the wrapper one tab, nesting each account inside the
        ' <Accounts> element that clsAccounts.SaveAccounts writes.
        oLine = vbTab & vbTab & cHtml.EncloseInt(ID, "<ID>", "</ID>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseInt(POPID, "<POPID>", "</POPID>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseInt(SMTPID, "<SMTPID>", "</SMTPID>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseString(Title, "<Title>", "</Title>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseString(ReturnAddress, "<ReturnAddress>", "</ReturnAddress>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseString(DisplayName, "<DisplayName>", "</DisplayName>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseBool(CheckAcc, "<CheckAcc>", "</CheckAcc>")
        sXML.AppendLine(oLine)
        oLine = vbTab & vbTab & cHtml.EncloseBool(StopAtLast, "<StopAtLast>", "</StopAtLast>")
        sXML.AppendLine(oLine)
        ' No trailing newline is added here; SaveAccounts ends the block with AppendLine.
        sXML.Append(vbTab & "</Account>")
        Return sXML.ToString
    End Function

End Class
