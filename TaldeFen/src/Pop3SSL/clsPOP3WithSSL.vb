Imports SJVars
Imports System.IO
Imports System.Net.Security
Imports System.Text.RegularExpressions
Imports System.Net.Sockets

Namespace Pop3SSL
''' <summary>
''' Class to allow access to POP3 email, with or without SSL
''' </summary>
''' <remarks>
''' Main usage is:
''' OpenInbox(). Returns True if the inbox is open, False otherwise. Throws error on critical failure.
''' Loop through the inbox:
'''    Do While NextEmail(HeaderOnly)
'''        CurrentEmail = MessageData 'Where HeaderOnly determines if you get just the header, or the whole email message
'''        Go through email message and extract parts (taking note of attachments, etc) and put in your app.
'''    Loop
''' CloseConnection()
''' </remarks>
Public Class clsPOP3WithSSL
    ''' <summary>
    ''' Raised by DeleteAllEmail with the number of each message deleted.
    ''' </summary>
    Public Event Progress(ByVal strDetails As String, ByVal Counter As Integer)
    Private m_credential As clsPop3Credential

    ''' <summary>
    ''' Replaced by the socket's receive buffer size once connected.
    ''' </summary>
    Private MAX_BUFFER As Integer = 1024
    ''' <summary>
    ''' Number of the message last listed with LIST; 0 until one has been found.
    ''' </summary>
    Private m_inboxPosition As Long = 0
    ''' <summary>
    ''' -1 means no direct request. Otherwise it is one less than the message number asked for, and
    ''' the next NextEmail uses it once.
    ''' </summary>
    Private m_directPosition As Long = -1

    Private TCP1 As TcpClient = Nothing
    Private m_socket As Stream = Nothing
    ''' <summary>
    ''' Reads single-line replies. It is created after any TLS handshake, so it sees decrypted text.
    ''' </summary>
    Private Reader As StreamReader = Nothing
    ''' <summary>
    ''' Class to store information about messages
    ''' </summary>
    Public Class clsPop3MessageDataWithSSL
        Private m_client As Stream
        Private Reader As StreamReader
        Private mvarHeaderOnly As Boolean
        Private m_manualEvent As New System.Threading.ManualResetEvent(False)
        Private m_messageSize As Long = 0
        Private m_inboxPosition As Long = 0
        Private mvarContent As String = ""
        Private LastResponse As String = ""
        Private Sub Send(ByVal Data As String)
            Try
                Dim sendBytes As [Byte]() = Text.Encoding.ASCII.GetBytes(Data & vbCrLf)
                m_client.Write(sendBytes, 0, sendBytes.Length)
            Catch e As Exception
                Throw New Exception(e.ToString)
            End Try
        End Sub
        Private Sub ReadEmail()
            If mvarHeaderOnly Then
                ' TOP with 0 lines returns the header block only.
                Send("top " & m_inboxPosition & " 0")
            Else
                Send("retr " & m_inboxPosition)
            End If
            mvarContent = GetMultiLineResponse()
            ' The reply keeps its +OK status line at the top. GetMultiLineResponse adds the final
            ' "." line; removing three characters drops the dot and its CRLF and leaves the CRLF
            ' of the last content line.
            If mvarContent.EndsWith(vbCrLf & "." & vbCrLf) Then mvarContent = mvarContent.Substring(0, mvarContent.Length - 3)
        End Sub
        ''' <summary>
        ''' Creating one sends TOP or RETR at once and reads the whole reply before returning.
        ''' MsgLen is kept only for Size, because reading stops at the "." line, not after that many
        ''' bytes.
        ''' </summary>
        Public Sub New(ByVal MsgNum As Long, ByVal MsgLen As Long, ByVal Client As Stream, ByVal HeaderOnly As Boolean, ByVal Buffersize As Integer)
            m_inboxPosition = MsgNum
            m_messageSize = MsgLen
            m_client = Client
            mvarHeaderOnly = HeaderOnly
            Reader = New StreamReader(Client, System.Text.Encoding.ASCII)
            ReadEmail()
        End Sub
        Public Overrides Function toString() As String
            Return mvarContent
        End Function
        Public ReadOnly Property Size() As Long
            Get
                Return m_messageSize
            End Get
        End Property
        Private Function ProcessMultiLineResponse(ByRef Response As String) As Boolean

            Response = Reader.ReadLine

            ' Nothing means the stream ended, i.e. the server closed the connection.
            If Response Is Nothing Then
                Throw New Exception("Pop3 mail server has not responded. Maybe the connection timed out?")
            ElseIf Response.StartsWith(".") Then

                ' resource: rfc1939.txt page 1


                ' Look to see if the first char is a period. If it is
                ' then we may have hit the end of the message body or
                ' we may just be doing some transparency.
                If Response = "." Then
                    ' We'll assume everything is fine here back out of loop
                    ' we hit \r\n.\r\n (end of body).
                    Return False
                Else
                    ' need to do <CRLF> transparncy
                    ' this means that we strip the first . out of the line.
                    ' if the EMail body has a line come back with . only
                    ' then it would be stremed as \r\n..\r\n
                    ' we strip the extra \r\n from the EMail so if a user
                    ' wants to reply to it does not come up with an
                    ' extra blank line and they just were not sure what
                    ' to change it to (even though a good MUI will put
                    ' > in front for you).
                    Response = Response.Substring(1)
                End If

            End If
            ' We are still grabbing lines
            Return True

        End Function

        ''' <summary>
        ''' Only a reply starting "+OK" (case-sensitive) is read to its end. Any other reply returns
        ''' just its status line.
        ''' </summary>
        Private Function GetMultiLineResponse() As String
            Dim sb As New Text.StringBuilder
            LastResponse = Reader.ReadLine()
            sb.AppendLine(LastResponse)

            If LastResponse.StartsWith("+OK") Then
                Do While ProcessMultiLineResponse(LastResponse)
                    sb.AppendLine(LastResponse)
                Loop
                ' Adds the closing "." line that ended the loop; ReadEmail strips it.
                sb.AppendLine(LastResponse)
            End If
            Return sb.ToString

        End Function
    End Class
    ''' <summary>
    ''' Connection settings. SSL decides whether the stream is wrapped in an SslStream.
    ''' </summary>
    Private Class clsPop3Credential
        Private m_user As String
        Private m_pass As String
        Private m_server As String
        Private m_port As Integer
        Private mvarSSL As Boolean

        Public ReadOnly Property SendStrings() As String()
            Get
                Return m_sendStrings
            End Get
        End Property
        Public Property User() As String
            Get
                Return m_user
            End Get
            Set(ByVal Value As String)
                m_user = Value
            End Set
        End Property
        Public Property Pass() As String
            Get
                Return m_pass
            End Get
            Set(ByVal Value As String)
                m_pass = Value
            End Set
        End Property
        Public Property Server() As String
            Get
                Return m_server
            End Get
            Set(ByVal Value As String)
                m_server = Value
            End Set
        End Property
        Public Property Port() As Integer
            Get
                Return m_port
            End Get
            Set(ByVal Value As Integer)
                m_port = Value
            End Set
        End Property
        Public Property SSL() As Boolean
            Get
                Return mvarSSL
            End Get
            Set(ByVal Value As Boolean)
                mvarSSL = Value
            End Set
        End Property

        Private m_sendStrings As String() = New String() {"user", "pass"}
        Public Sub New(ByVal User As String, ByVal Pass As String, ByVal Server As String, ByVal Port As String, ByVal SSL As Boolean)

            m_user = User
            m_pass = Pass
            m_server = Server
            ' Port arrives as text, and a non-numeric value makes CInt throw.
            m_port = CInt(Port)
            mvarSSL = SSL
        End Sub
        Public Sub New()
            m_user = ""
            m_pass = ""
            m_server = ""
            ' Nothing assigned to an Integer stores 0.
            m_port = Nothing
            mvarSSL = False
        End Sub
    End Class

    Public Sub New(ByVal User As String, ByVal Password As String, ByVal Server As String, ByVal Port As Integer, ByVal SSL As Boolean)
        ' The port goes through CStr here and back through CInt in the credential.
        m_credential = New clsPop3Credential(User, Password, Server, CStr(Port), SSL)
    End Sub

    ''' <summary>
    ''' Returns True or throws. The rethrown exception keeps only the message of the original.
    ''' </summary>
    Private Function GetClientSocket() As Boolean
        m_socket = Nothing
        Try
            TCP1 = New TcpClient(m_credential.Server, m_credential.Port)
            If TCP1.Connected Then
                If m_credential.SSL Then
                    ' False here means closing the SslStream also closes the network stream.
                    m_socket = New SslStream(TCP1.GetStream(), False)
                    ' With no validation callback given, the server certificate must pass the
                    ' default .NET checks for this host name, or AuthenticationException is
                    ' thrown.
                    DirectCast(m_socket, SslStream).AuthenticateAsClient(m_credential.Server)
                Else
                    m_socket = TCP1.GetStream()
                End If
                Reader = New StreamReader(m_socket, System.Text.Encoding.ASCII)
            End If
        Catch ex As Exception
            m_socket = Nothing
            If TCP1 IsNot Nothing Then TCP1.Close()
            TCP1 = Nothing
            Throw New Exception(ex.Message)
        End Try
        ' Reached with m_socket still Nothing when the client reports it is not connected.
        If m_socket Is Nothing Then
            Throw New Exception("Error connecting to " & m_credential.Server)
        End If
        MAX_BUFFER = TCP1.ReceiveBufferSize
        Return True

    End Function
    Public Sub Send(ByVal strData As String)
        If m_socket Is Nothing Then Throw New Exception("Pop3 connection is closed")

        Try
            ' ASCII encoding turns any non-ASCII character, in a user name or password for
            ' instance, into "?".
            Dim sendBytes As [Byte]() = Text.Encoding.ASCII.GetBytes(strData & vbCrLf)
            m_socket.Write(sendBytes, 0, sendBytes.Length)

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Function GetPop3String() As String
        If m_socket Is Nothing Then Throw New Exception("Connection to POP3 server is closed")
        Dim cmdstr As String = ""
        Try
            ' Returns Nothing if the server has closed the stream.
            cmdstr = Reader.ReadLine
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
        Return cmdstr
    End Function

    ''' <summary>
    ''' Login to the pop3 server by sending the username AND password
    ''' </summary>
    Private Function Login() As Boolean
        ' Throws, rather than returning False, when either step is refused. The password goes out
        ' as given and is encrypted only when SSL is on.
        Send("user " & m_credential.User)
        Dim strResponse As String
        strResponse = GetPop3String()
        If Not (strResponse.StartsWith("+OK", StringComparison.CurrentCultureIgnoreCase)) Then

            Throw New Exception("Username not accepted")
        End If
        Send("pass " & m_credential.Pass)
        strResponse = GetPop3String()
        If Not (strResponse.StartsWith("+OK", StringComparison.CurrentCultureIgnoreCase)) Then
            Throw New Exception("login/password not accepted")
        End If
        Return True
    End Function
    Public Function MessageCount() As Long
        MessageCount = 0
        If m_socket Is Nothing Then
            Throw New Exception("Pop3 server not connected")
        End If
        Send("stat")
        Dim strResponse As String = GetPop3String()
        ' STAT replies "+OK count size", e.g. "+OK 3 1200" gives 3. A reply that does not match
        ' leaves the count at 0.
        If Regex.Match(strResponse, "^.*\+OK[ |\t]+([0-9]+)[ |\t]+.*$").Success Then
            MessageCount = Long.Parse(Regex.Replace(strResponse.Replace(vbCrLf, ""), "^.*\+OK[ |\t]+([0-9]+)[ |\t]+.*$", "$1"))
        End If
    End Function
    ''' <summary>
    ''' QUIT ends the session, and messages marked with DELE are removed only then. Errors are
    ''' ignored so m_socket is always cleared.
    ''' </summary>
    Public Sub CloseConnection()
        Try
            If Not m_socket Is Nothing Then
                Send("quit")
            End If
        Catch ex As Exception
            'Ignore errors
        End Try
        Try
            If Reader IsNot Nothing Then Reader.Close()
            If m_socket IsNot Nothing Then m_socket.Close()
            If TCP1 IsNot Nothing Then TCP1.Close()
        Catch ex As Exception
            'Ignore errors
        End Try
        Reader = Nothing
        TCP1 = Nothing
        m_socket = Nothing
    End Sub
    Public Function DeleteEmail() As Boolean
        DeleteEmail = False
        ' Marks the message NextEmail last listed, so call NextEmail first. Returns False for any
        ' reply without "+OK".
        Send("dele " & m_inboxPosition)
        Dim strResponse As String = GetPop3String()
        If Regex.Match(strResponse, "^.*\+OK.*$").Success Then
            DeleteEmail = True
        End If
    End Function

    Public Function DeleteAllEmail() As Boolean
        If m_socket Is Nothing Then
            Throw New Exception("Connection to POP3 server is closed")
        End If
        Try
            ' Message numbers keep their meaning after DELE until QUIT, so 1 to the starting count
            ' covers every message. On an error it logs and returns False.
            Dim numMsgs As Integer = CInt(MessageCount())

            For i As Integer = 1 To numMsgs
                ' Fetching the header sets m_inboxPosition to i, which DeleteEmail uses.
                If NextEmail(True, i) Then
                    DeleteEmail()
                    RaiseEvent Progress("Deleting message", i)
                End If
            Next
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function
    Private WithEvents mvarMessageData As clsPop3MessageDataWithSSL
    Public ReadOnly Property MessageData() As String
        Get
            ' Valid only after NextEmail returned True; otherwise mvarMessageData is Nothing.
            Return mvarMessageData.toString
        End Get
    End Property
    Public ReadOnly Property MessageSize() As Long
        Get
            Return mvarMessageData.Size
        End Get
    End Property
    ''' <summary>
    ''' Get the next email item
    ''' </summary>
    ''' <param name="HeaderOnly">True to get just the header block. False to get the entire email</param>
    ''' <returns>True if an Email was retrieved. False if NO email was retrieved - either because 
    ''' deletion was requested or the position is past the end of the in box, or because the position
    ''' doesn't contain an email.</returns>
    ''' <remarks>When a value is returned, MessageData() will return the particular email
    ''' the resulting text block will contain a single email message.
    ''' Set HeaderOnly to True to just get the top block of info about the email 
    ''' (e.g. Date, subject, to, from)
    '''</remarks>
    Public Function NextEmail(ByVal HeaderOnly As Boolean) As Boolean
        ' Cleared first so a False result leaves no earlier message behind.
        mvarMessageData = Nothing
        Dim tmpInboxPosition As Long
        ' A pending direct request wins and is used once. Otherwise the message after the last one
        ' listed is tried, starting from 1.
        If m_directPosition = -1 Then
            If m_inboxPosition = 0 Then
                tmpInboxPosition = 1
            Else
                tmpInboxPosition = m_inboxPosition + 1
            End If
        Else
            tmpInboxPosition = m_directPosition + 1
            m_directPosition = -1
        End If
        ' LIST n answers "+OK n size", or "-ERR" when there is no such message.
        Send("list " & tmpInboxPosition.ToString)
        Do
            Dim strResponse As String = GetPop3String()
            If strResponse Is Nothing Then Throw New Exception("Connection to POP3 server is closed")
            If strResponse.StartsWith("-ERR", StringComparison.CurrentCultureIgnoreCase) Then
                Return False
            ElseIf strResponse.StartsWith("+OK", StringComparison.CurrentCultureIgnoreCase) Then
                ' The position moves only on "+OK", so after "-ERR" the next call asks for the
                ' same number again.
                m_inboxPosition = tmpInboxPosition

                Dim accumulator() As String = strResponse.Split(CChar(vbCr))
                Dim subs() As String = accumulator(0).Split(" "c)

                Dim len As Long
                Try
                    ' The size is the third field. If it is missing or not a number, the size is
                    ' taken as 0.
                    len = Long.Parse(subs(2))
                Catch ex As Exception
                    len = 0
                End Try

                mvarMessageData = New clsPop3MessageDataWithSSL(m_inboxPosition, len, m_socket, HeaderOnly, MAX_BUFFER)
                Return True
            ElseIf strResponse = "" Then
                Exit Do
            End If
        Loop
    End Function
    Public Function NextEmail(ByVal HeaderOnly As Boolean, ByVal MsgNum As Long) As Boolean
        ' MsgNum 0 sets m_directPosition to -1, which means no direct request, so the next message
        ' in sequence is fetched instead.
        If MsgNum >= 0 Then
            m_directPosition = MsgNum - 1
            NextEmail = NextEmail(HeaderOnly)
        Else
            Throw New Exception("Tried to retrieve email item < zero")
        End If
    End Function

    ''' <summary>
    ''' Returns True once logged in. Every failure is rethrown as a plain Exception carrying the
    ''' original message.
    ''' </summary>
    Public Function OpenInbox() As Boolean
        Try
            If GetClientSocket() Then
                Dim greeting As String = GetPop3String()
                If Not greeting.StartsWith("+OK", StringComparison.CurrentCultureIgnoreCase) Then
                    Throw New Exception("Invalid initial POP3 response")
                End If
                Return Login()
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

End Class
End Namespace
