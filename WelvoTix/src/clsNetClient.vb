' Connects to a line-based text server over TCP and checks a two-step handshake. Constructors or
' Setup fill a private credential holder from arguments or saved settings. JoinServer then opens
' the socket through GetClientSocket, reads the greeting line, and lets Login read a second line;
' each line must begin with +OK. Once joined, SendString and GetString share the one stream and
' its ASCII reader, so both raise an error if called before JoinServer has connected.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO

Public Class clsNetClient

#Region " Private members "
    Private Class clsCredential
        Private m_server As String = ""
        Private m_user As String = ""
        Private m_password As String = ""
        Private m_port As Integer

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

        Public Property Password() As String
            Get
                Return m_password
            End Get
            Set(ByVal Value As String)
                m_password = Value
            End Set
        End Property

        Public Property User() As String
            Get
                Return m_user
            End Get
            Set(ByVal Value As String)
                m_user = Value
            End Set
        End Property

        ''' <summary>
        ''' Port arrives as text and is converted implicitly when stored in the Integer field, so
        ''' text that is not a number raises a cast error here. The Integer ports passed by the
        ''' outer constructors make a round trip through String.
        ''' </summary>
        Public Sub New(ByVal Server As String, ByVal Port As String)
            m_server = Server
            m_port = Port
        End Sub
        Public Sub New(ByVal Server As String, ByVal Port As String, _
           ByVal User As String, ByVal Password As String)
            m_server = Server
            m_port = Port
            m_user = User
            m_password = Password
        End Sub
        Public Sub New()
            m_server = ""
            m_port = 0
        End Sub
    End Class

    Private m_credential As clsCredential
    Private TCP1 As TcpClient = Nothing
    Private m_socket As Stream = Nothing
    Private Reader As StreamReader = Nothing
    Private MAX_BUFFER As Integer = 1024
#End Region

#Region " Constructors and initializers "
    Public Sub New()
        ' Falls back to port 6969 and an empty address when the settings hold no values; CInt
        ' turns the returned setting into a number.
        Dim p As Integer = CInt(SJVars.clsShared.cSettings.sGet("ServerPort", 6969))
        Dim ip As String = SJVars.clsShared.cSettings.sGet("ServerIP", "")
        m_credential = New clsCredential(ip, p)
    End Sub

    Public Sub New(ByVal ServerIP As String, ByVal Port As Integer)
        m_credential = New clsCredential(ServerIP, Port)
    End Sub

    Public Sub New(ByVal ServerIP As String, ByVal Port As Integer, _
          ByVal User As String, ByVal Password As String)
        m_credential = New clsCredential(ServerIP, Port, User, Password)
    End Sub

    Public Sub Setup(ByVal ServerIP As String, ByVal Port As Integer, _
        ByVal User As String, ByVal Password As String)
        ' Only replaces the stored details. An open connection stays as it is, and the new values
        ' take effect at the next JoinServer.
        m_credential = New clsCredential(ServerIP, Port, User, Password)
    End Sub
#End Region

#Region " Public Functions "
    Public Function JoinServer() As Boolean
        Try
            ' GetClientSocket either returns True or throws, so failures reach the Catch below and
            ' come back out as a plain Exception holding just the message.
            If GetClientSocket() Then
                ' First response from the server must start with +OK
                Dim Response As String = GetString()
                If Not Response.StartsWith("+OK", StringComparison.CurrentCultureIgnoreCase) Then
                    Throw New Exception("Invalid server response: " & Response)
                End If

                Return Login()
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Function
#End Region

#Region " Private Functions "
    Private Function GetClientSocket() As Boolean
        m_socket = Nothing
        Try
            ' This constructor resolves the host and connects synchronously, blocking until the
            ' connection succeeds or fails.
            TCP1 = New TcpClient(m_credential.Server, m_credential.Port)
            If TCP1.Connected Then
                m_socket = TCP1.GetStream()
                ' One reader is kept for the life of the connection because it buffers ahead;
                ' creating a new one for each read could lose lines already pulled from the
                ' stream.
                Reader = New StreamReader(m_socket, Encoding.ASCII)
            End If
        Catch ex As Exception
            m_socket = Nothing
            Throw New Exception(ex.Message)
        End Try

        If m_socket Is Nothing Then
            Throw New Exception("Error connecting to " & m_credential.Server)
        End If

        MAX_BUFFER = TCP1.ReceiveBufferSize

        Return True
    End Function
    ''' <summary>
    ''' Reads the line after the greeting and requires +OK. It sends nothing itself, so it succeeds
    ''' whenever the server sends two +OK lines unprompted.
    ''' </summary>
    Private Function Login() As Boolean
        Dim strResponse As String

        strResponse = GetString()

        If Not strResponse.StartsWith("+OK", StringComparison.CurrentCultureIgnoreCase) Then
            Throw New Exception("Name not accepted")
        Else
            Return True
        End If
    End Function
#End Region

#Region " Public Methods "
    ''' <summary>Send a string to the server
    ''' </summary>
    ''' <param name="strData">The string to send</param>
    Public Sub SendString(ByVal strData As String)
        If m_socket Is Nothing Then
            Throw New Exception("Connection is closed")
        End If

        Try
            ' Each call sends one line ending in CR LF; ASCII encoding turns characters outside 0
            ' to 127 into question marks.
            Dim Data As Byte() = Encoding.ASCII.GetBytes(strData & vbCrLf)
            m_socket.Write(Data, 0, Data.Length)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary> Get a string of characters from the server.</summary>
    ''' <returns>The string sent by the host</returns>
    Public Function GetString() As String
        If m_socket Is Nothing Then
            Throw New Exception("Connection to server is closed")
        End If

        Dim strData As String = ""
        Try
            ' Blocks until a full line arrives. The returned text excludes the line ending and is
            ' Nothing once the stream has ended.
            strData = Reader.ReadLine()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
        Return strData
    End Function
#End Region

End Class
