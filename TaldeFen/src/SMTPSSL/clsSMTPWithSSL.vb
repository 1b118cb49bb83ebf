' Sends mail over SMTP on a TCP connection that can be wrapped in TLS. Connect stores the server
' details, opens the stream, checks the 220 greeting and logs in with HELO, or with EHLO followed
' by AUTH LOGIN. SendEmail needs an open connection. It cleans the addresses, removes any Bcc
' header from the raw message and normalises line endings. It then sends RSET, MAIL FROM, one RCPT
' TO per recipient and DATA. Every command goes out through SendData, and GetSMTPString reads one
' reply line from the same Reader. Progress and failures are reported through the Status and
' SendError events, and CloseConnection sends QUIT and releases everything.
Imports System.Net
Imports System.Net.Mail
Imports System.IO
Imports System.IO.Stream
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Text

Namespace SMTPSSL
''' <summary>
''' Holds one connection at a time. GetClientSocket sets m_socket and Reader, and CloseConnection
''' clears them.
''' </summary>
Public Class clsSMTPWithSSL
    Private TCP1 As TcpClient = Nothing
    ''' <summary>
    ''' Holds either the raw network stream or an SslStream over it. Nothing means closed, which
    ''' SendData and GetSMTPString both check.
    ''' </summary>
    Private m_socket As Stream = Nothing
    ''' <summary>
    ''' Reads server replies as ASCII lines from m_socket, so with SSL the replies are decrypted
    ''' before they are parsed.
    ''' </summary>
    Private Reader As StreamReader = Nothing
    Private m_credential As clsSMTPCredential
    ''' <summary>
    ''' Overwritten with the socket's receive buffer size once a connection is made.
    ''' </summary>
    Private MAX_BUFFER As Integer = 1024

    Private mvarFrom As String = ""
    Private mvarRecipient As String = ""
    Private mvarSubject As String = ""
    Private mvarInReplyTo As String = ""
    Private mvarCCRecipient As String = ""
    Private mvarBCCRecipient As String = ""
    Private mvarRawMessage As String = ""
    ''' <summary>
    ''' Separator for the cleaned CC and BCC lists. SendEmail joins the addresses with it, and
    ''' SendCC and SendBCC split on it.
    ''' </summary>
    Private Delimiter As String = ";"
    ''' <summary>
    ''' Computed once in the constructor and added to every Date header, so it is the UTC offset in
    ''' force when the object was created.
    ''' </summary>
    Private strTimeZoneBias As String = ""

    Public Event SendError(ByVal strError As String)
    Public Event SendCancelled()
    Public Event SentMessage(ByVal Subject As String)
    Public Event Status(ByVal strStatus As String)

    Public Sub New()
        Dim cTZ As New clsTimezone()
        strTimeZoneBias = cTZ.GetTimezoneBias()

    End Sub

#Region " Connect "
    '------------------------------------------------------------------------------------
    'Name:          Connect
    'Inputs:        Server
    '               Username
    '               Password
    '               SSL Credentials?
    'Returns:       Boolean for success/failure
    'Description:   Connect & Login to server
    '------------------------------------------------------------------------------------
    Public Function Connect(ByVal cServer As clsServer) As Boolean

        Try

            ' GetClientSocket, SendHELO, SendUSER and SendPASS all read the details stored here
            ' later.
            m_credential = New clsSMTPCredential(cServer.Username, cServer.Password, cServer.Address, CStr(cServer.Port), cServer.SSLRqd)

            If GetClientSocket() Then
                Dim strReply As String = GetSMTPString()
                ' The server greets with 220 as soon as the connection opens. The greeting must be
                ' read before any command, or every later reply would be paired with the wrong
                ' command.
                If Not strReply.StartsWith("220") Then Throw New Exception("Invalid initial SMTP response")
                Return Login(cServer.AuthorisationRqd)
            Else
                Return False

            End If

        Catch ex As Exception
            ' Every failure, including a bad greeting or a bad port string, reaches the caller as
            ' a plain Exception that carries only the original message.
            Throw New System.Exception(ex.Message)

        End Try

    End Function

    Private Function GetClientSocket() As Boolean
        m_socket = Nothing
        Try
            Dim m_iphost As IPHostEntry = Nothing
            m_iphost = Dns.GetHostEntry(m_credential.Server)
            ' A previous connection is closed before it is replaced, so calling Connect again does
            ' not leave the old socket open.
            If TCP1 IsNot Nothing Then TCP1.Close()
            TCP1 = New System.Net.Sockets.TcpClient(m_credential.Server, m_credential.Port)
            If TCP1.Connected Then
                If m_credential.SSL Then
                    ' Passing False closes the network stream when the SslStream is closed.
                    m_socket = New SslStream(TCP1.GetStream(), False)
                    ' Runs the TLS handshake with the server name as the target host. A failed
                    ' handshake throws, and the Catch below resets the state.
                    CType(m_socket, SslStream).AuthenticateAsClient(m_credential.Server)

                Else
                    m_socket = TCP1.GetStream()

                End If
                ' The Reader is built on whichever stream was chosen, so reads and writes always
                ' go through the same layer.
                Reader = New System.IO.StreamReader(m_socket, System.Text.Encoding.ASCII)

            End If
        Catch ex As Exception
            m_socket = Nothing
            If TCP1 IsNot Nothing Then TCP1.Close()
            Throw New Exception(ex.Message)

        End Try

        ' If TCP1 is not connected, m_socket stays Nothing and this throws, so this function
        ' either returns True or throws.
        If m_socket Is Nothing Then Throw New Exception("Error connecting to " & m_credential.Server)
        MAX_BUFFER = TCP1.ReceiveBufferSize

        Return True

    End Function
#End Region

#Region " SendEmail "

    '------------------------------------------------------------------------------------
    'Name:          Email
    'Input:         Server object
    '               Message object
    'Returns:       Boolean (success)
    'Description:   Send the email
    '------------------------------------------------------------------------------------
    Public Function SendEmail(ByVal cMessage As clsMessage) As Boolean

        Dim toks() As String
        Dim strBCC As String
        Dim ccToks() As String
        Dim strCC As String
        Dim deleteFrom As Integer
        Dim deleteUntil As Integer
        Dim lX As Integer
        Dim SendEmailOK As Boolean = False

        ' From and To go through ExtractEmail, while the subject, reply id and raw text are copied
        ' as they are.
        mvarFrom = ExtractEmail(cMessage.From)
        mvarRecipient = ExtractEmail(cMessage.To_Email)
        mvarSubject = cMessage.Subject
        mvarInReplyTo = cMessage.InReplyTo
        mvarRawMessage = cMessage.RawMessage()

        ' A list that contains ";" is split only on ";", and any other list is split on ",". For
        ' example, "a@x;b@y,c@z" gives the two tokens "a@x" and "b@y,c@z".
        If cMessage.CC.Contains(Delimiter) Then
            ccToks = Split(cMessage.CC, Delimiter)
        Else
            ccToks = Split(cMessage.CC, ",")
        End If

        strCC = ""
        ' Each token goes through ExtractEmail and is rejoined with ";", so SendCC always receives
        ' one consistent separator.
        If cMessage.CC.Trim() = "" Then
            mvarCCRecipient = ""
        Else
            For lX = 0 To ccToks.Length - 1
                strCC = strCC & ExtractEmail(ccToks(lX))
                If lX < ccToks.Length - 1 Then
                    strCC = strCC & Delimiter
                End If
            Next
            Me.mvarCCRecipient = strCC
        End If

        If cMessage.BCC.Contains(Delimiter) Then
            toks = Split(cMessage.BCC, Delimiter)
        Else
            toks = Split(cMessage.BCC, ",")
        End If
        strBCC = ""

        If cMessage.BCC.Trim() = "" Then
            mvarBCCRecipient = ""
        Else
            For lX = 0 To toks.Length - 1
                strBCC = strBCC & ExtractEmail(toks(lX))
                If lX < toks.Length - 1 Then
                    strBCC = strBCC & Delimiter
                End If
            Next

            mvarBCCRecipient = strBCC

            ' The search ignores case and finds the first "Bcc:". For "To: a" CRLF "Bcc: b" CRLF
            ' "Subject: s", the next colon is the one in "Subject:". InStrRev then moves back to
            ' the CRLF that ends the Bcc line, and the Bcc line with any folded continuation is
            ' cut out, leaving "To: a" CRLF "Subject: s".
            deleteFrom = InStr(1, mvarRawMessage, "Bcc:", CompareMethod.Text)
            If deleteFrom > 0 Then
                deleteUntil = InStr(deleteFrom + 5, mvarRawMessage, ":")
                ' The headers end at the first blank line; a colon past it belongs to the body.
                Dim headerEnd As Integer = InStr(deleteFrom, mvarRawMessage, vbCrLf & vbCrLf)
                ' The +1 lets InStrRev find the CRLF at headerEnd itself, so Mid keeps the second
                ' CRLF and the blank line that separates headers from body survives.
                If headerEnd > 0 AndAlso (deleteUntil = 0 OrElse deleteUntil > headerEnd) Then deleteUntil = headerEnd + 1
                If deleteUntil > 0 Then
                    deleteUntil = InStrRev(mvarRawMessage, vbCrLf, deleteUntil)
                    mvarRawMessage = Left$(mvarRawMessage, deleteFrom - 1) & Mid$(mvarRawMessage, deleteUntil + 2)
                End If
            End If
        End If

        SJVars.clsShared.cText.RemoveCRLFFromEnd(mvarRawMessage)
        ' Removing every LF and then turning every CR into CRLF makes all line ends CRLF. For
        ' example, "a" CRLF "b" LF "c" becomes "a" CRLF "bc".
        mvarRawMessage = Replace(mvarRawMessage, vbLf, "")
        mvarRawMessage = Replace(mvarRawMessage, vbCr, vbCrLf)


        Try

            'send email addresses
            ' An earlier send may have left a transaction open, so it is reset first.
            SendData("RSET")
            ' The RSET reply is read and discarded so that the next read pairs with MAIL FROM.
            GetSMTPString()
            ' Each stage stops the send at the first rejection and returns False without an
            ' exception, because the helper has already raised SendError.
            If Not SendFROM(mvarFrom) Then Return False
            If Not SendTO(mvarRecipient) Then Return False
            ' SendCC tries every address even after a rejection, but SendEmail then stops before
            ' DATA.
            If Not SendCC(mvarCCRecipient) Then Return False
            If Not SendBCC(mvarBCCRecipient) Then Return False

            If Not SendBODY() Then Return False

            SendEmailOK = True

        Catch ex As Exception
            SendEmailOK = False
            ' An exception is shown in a message box, raised as SendError, and gives False.
            MsgBox(ex.Message)
            RaiseEvent SendError(ex.Message)

        End Try

        Return SendEmailOK

    End Function
#End Region

#Region " Connection "
    ''' <summary>
    ''' Adds CRLF to the data. Because the text is encoded as ASCII, characters outside ASCII are
    ''' sent as "?". A closed connection or a write failure is reported only through SendError, and
    ''' the caller carries on.
    ''' </summary>
    Private Sub SendData(ByVal strData As String)
        If m_socket Is Nothing Then
            RaiseEvent SendError("SMTP connection is closed")
            Exit Sub
        End If
        Try
            Dim byt() As Byte = System.Text.Encoding.ASCII.GetBytes(strData & vbCrLf)
            m_socket.Write(byt, 0, byt.Length)
        Catch ex As Exception
            RaiseEvent SendError(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Consumes exactly one reply line. Extra lines of a multi-line reply such as EHLO stay unread,
    ''' and SendAUTH skips them by reading until it sees 334 or an error code.
    ''' </summary>
    Private Function GetSMTPString() As String
        If m_socket Is Nothing Then Throw New Exception("Connection to SMTP server is closed")
        Dim sT As String = ""
        Try
            sT = Reader.ReadLine()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return sT

    End Function

    ''' <summary>
    ''' Runs HELO or EHLO, then AUTH, the user name and the password in that order, and each step
    ''' must succeed. If a step fails, control falls out without reaching a Return and the function
    ''' gives its default False. Exceptions are logged and also give False.
    ''' </summary>
    Private Function Login(ByVal AuthRequired As Boolean) As Boolean
        If SendHELO(AuthRequired) Then
            Try
                If AuthRequired Then
                    If SendAUTH() Then
                        If SendUSER() Then
                            If SendPASS() Then
                                Return True
                            End If
                        End If
                    End If
                Else
                    Return True
                End If
            Catch ex As Exception
                Login = False
                SJVars.clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End If
    End Function

    ''' <summary>
    ''' Each step has its own Try, so a failure while sending QUIT or closing the Reader still lets
    ''' the TCP connection close. QUIT is sent only while the stream is open, and no reply is read.
    ''' </summary>
    Public Sub CloseConnection()
        Try
            If Not m_socket Is Nothing Then SendQUIT()
        Catch ex As Exception
        End Try
        Try
            If Reader IsNot Nothing Then Reader.Close()
        Catch ex As Exception
        End Try
        Try
            If TCP1 IsNot Nothing Then TCP1.Close()
        Catch ex As Exception
        End Try
        Reader = Nothing
        TCP1 = Nothing
        m_socket = Nothing
    End Sub
    Private Class clsSMTPCredential
        Private m_user, m_pass, m_server As String
        Private m_port As Integer
        Private mvarSSL As Boolean
        Private m_sendStrings() As String = {"user", "pass"}

        Public ReadOnly Property SendStrings() As String()
            Get
                SendStrings = m_sendStrings
            End Get
        End Property
        Public Property User() As String
            Get
                User = m_user
            End Get
            Set(ByVal value As String)
                m_user = value
            End Set
        End Property
        Public Property Pass() As String
            Get
                Pass = m_pass
            End Get
            Set(ByVal value As String)
                m_pass = value
            End Set
        End Property
        Public Property Server() As String
            Get
                Server = m_server
            End Get
            Set(ByVal value As String)
                m_server = value
            End Set
        End Property
        Public Property Port() As Integer
            Get
                Port = m_port
            End Get
            Set(ByVal value As Integer)
                m_port = value
            End Set
        End Property
        Public Property SSL() As Boolean
            Get
                SSL = mvarSSL
            End Get
            Set(ByVal value As Boolean)
                mvarSSL = value
            End Set
        End Property


        Public Sub New(ByVal User As String, ByVal Pass As String, ByVal Server As String, ByVal Port As String, ByVal SSL As Boolean)
            m_user = User
            m_pass = Pass
            m_server = Server
            ' A non-numeric port throws here, inside Connect's Try.
            m_port = CInt(Port)
            mvarSSL = SSL
        End Sub

        Public Sub New()
            m_user = ""
            m_pass = ""
            m_server = ""
            m_port = 0
            mvarSSL = False
        End Sub
    End Class
#End Region

#Region " SMTP Commands "
    ''' <summary>
    ''' EHLO is used when authentication is needed because AUTH is an extension announced only after
    ''' EHLO. The stored user name is sent as the greeting argument. "250-", the first line of a
    ''' multi-line reply, also passes the check.
    ''' </summary>
    Private Function SendHELO(ByVal AuthRequired As Boolean) As Boolean
        Dim strReply As String
        Dim strUser As String
        Dim Success As Boolean
        Dim Sending As String

        If AuthRequired Then
            Sending = "EHLO "
        Else
            Sending = "HELO "
        End If

        RaiseEvent Status("Sending " & Sending.Trim())
        strUser = m_credential.User
        SJVars.clsShared.cLog.AddAction("Sending " & Sending & strUser, "", "")
        SendData(Sending & strUser)
        strReply = GetSMTPString()
        If strReply.StartsWith("250") Then
            Success = True
        Else
            RaiseEvent SendError(strReply)
        End If

        Return Success

    End Function

    Private Function SendFROM(ByVal FromAddress As String) As Boolean
        Dim strReply As String
        Dim Success As Boolean

        RaiseEvent Status("Sending FROM:")
        SJVars.clsShared.cLog.AddAction("Sending From: " & FromAddress, "", "")
        SendData("MAIL FROM: <" & FromAddress & ">")
        strReply = GetSMTPString()

        If strReply.StartsWith("250") Then
            Success = True
        Else
            RaiseEvent SendError(strReply)
        End If

        Return Success

    End Function

    Private Function SendAUTH() As Boolean
        Dim strReply As String
        Dim Success As Boolean

        RaiseEvent Status("Sending LOGIN:")
        SendData("AUTH LOGIN")
        strReply = ""

        ' Skips lines until 334 or an error code arrives. A read failure leaves the loop with the
        ' last line read, which is then reported.
        Do Until strReply.StartsWith("334") OrElse strReply.StartsWith("4") OrElse strReply.StartsWith("5")
            Try
                strReply = Reader.ReadLine()
            Catch ex As Exception
                Exit Do
            End Try
        Loop

        If strReply.StartsWith("334") Then
            Success = True
        Else
            RaiseEvent SendError(strReply)
        End If

        Return Success

    End Function

    Private Function SendUSER() As Boolean
        Dim strReply As String
        Dim Success As Boolean

        RaiseEvent Status("Sending USER:")
        ' AUTH LOGIN expects the user name in base64. The server then answers 334 to ask for the
        ' password.
        SendData(SJVars.clsShared.cHtml.EncodeMime64String(m_credential.User))
        strReply = GetSMTPString()
        If strReply.StartsWith("334") Then
            Success = True
        Else
            RaiseEvent SendError(strReply)
        End If

        Return Success

    End Function

    Private Function SendPASS() As Boolean
        Dim strReply As String
        Dim Success As Boolean

        RaiseEvent Status("Sending PASS:")
        SendData(SJVars.clsShared.cHtml.EncodeMime64String(m_credential.Pass))
        strReply = GetSMTPString()
        ' 235 means the server accepted the credentials.
        If strReply.StartsWith("235") Then
            Success = True
        Else
            RaiseEvent SendError(strReply)
        End If

        Return Success

    End Function

    Private Function SendTO(ByVal ToAddress As String) As Boolean
        Dim strReply As String
        Dim Success As Boolean

        RaiseEvent Status("Sending TO:")
        SendData("RCPT TO: <" & ToAddress.Trim & ">")
        strReply = GetSMTPString()

        If strReply.StartsWith("250") Then
            Success = True
        Else
            RaiseEvent SendError(strReply)
        End If

        Return Success

    End Function

    Private Function SendCC(ByVal CCAddress As String) As Boolean
        Dim toks() As String
        Dim lLoop As Integer
        Dim strReply As String
        Dim Success As Boolean = True

        toks = Split(CCAddress, Delimiter)

        For lLoop = 0 To toks.Length - 1

            ' Empty tokens are skipped, for example the last one after a trailing ";". The "of"
            ' count still includes them.
            If toks(lLoop).Trim() <> "" Then

                RaiseEvent Status("Sending CC " & (lLoop + 1) & " of " & toks.Length)
                SendData("RCPT TO: <" & toks(lLoop).Trim & ">")
                strReply = GetSMTPString()

                If Not strReply.StartsWith("250") Then
                    Success = False
                    RaiseEvent SendError(strReply)
                End If
            End If
        Next

        Return Success

    End Function

    Private Function SendBCC(ByVal BCCAddress As String) As Boolean
        Dim toks() As String
        Dim lLoop As Integer
        Dim strReply As String
        Dim Success As Boolean = True

        toks = Split(BCCAddress, Delimiter)

        For lLoop = 0 To toks.Length - 1

            If toks(lLoop).Trim() <> "" Then

                RaiseEvent Status("Sending BCC " & (lLoop + 1) & " of " & toks.Length)
                SendData("RCPT TO: <" & toks(lLoop).Trim & ">")
                strReply = GetSMTPString()
                If Not strReply.StartsWith("250") Then
                    Success = False
                    RaiseEvent SendError(strReply)
                End If

            End If
        Next

        Return Success

    End Function

    Private Function SendBODY() As Boolean
        Dim strReply As String
        Dim Success As Boolean = False

        SendData("DATA")

        strReply = GetSMTPString()

        If strReply.StartsWith("354") Then
            RaiseEvent Status("Sending BODY")
            ' The Date header is sent as its own line before the message, with English day and
            ' month names, 24-hour time and the stored offset. The body is prefixed with CRLF so
            ' that a dot on its first line is doubled too, and Mid from position 3 removes that
            ' prefix: ".x" becomes "..x".
            SendData("Date: " & Now().ToString("ddd, d MMM yyyy HH:mm:ss ", System.Globalization.CultureInfo.InvariantCulture) & strTimeZoneBias)
            ' SendData adds the last CRLF, making the CRLF "." CRLF sequence that ends DATA.
            ' Lines starting with "." get the dot doubled so the server keeps them as content.
            SendData(Mid$(Replace(vbCrLf & mvarRawMessage, vbCrLf & ".", vbCrLf & ".."), 3) & vbCrLf & vbCrLf & ".")
            strReply = GetSMTPString()
            If strReply.StartsWith("250") Then
                Success = True
            End If
        Else
            RaiseEvent Status("Unable to send BODY")
        End If

        ' Whether DATA was refused or the final reply was not 250, the last reply received is
        ' reported once.
        If Not Success Then RaiseEvent SendError(strReply)

        Return Success

    End Function

    ''' <summary>
    ''' QUIT goes out without reading the reply, and CloseConnection closes the stream straight
    ''' after.
    ''' </summary>
    Private Sub SendQUIT()
        RaiseEvent Status("Sending QUIT")
        SendData("QUIT")

    End Sub
#End Region

End Class
End Namespace
