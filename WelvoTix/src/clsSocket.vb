' Wraps a TCP client connection for a line-based text protocol. Connect opens the socket,
' optionally layers TLS on it, and builds one ASCII StreamReader that every read goes through.
' SendData writes ASCII bytes in chunks sized to the socket's receive buffer. ReadLine and
' GetMultiLineResponse pull replies through that shared reader; the latter collects lines until a
' lone ".". Connect must succeed before any other call, because each one needs the stream or
' reader it creates, and Disconnect clears the stream so later sends and single reads throw.
Option Explicit On 

Imports System.Text
Imports System.IO
Imports System.Net.Sockets
Imports System.Net.Security

Public Class clsSocket

    Private TCP1 As TcpClient = Nothing
    Private mSocket As Stream = Nothing
    Private Reader As StreamReader = Nothing
    Private mCredential As clsCredentials
    ''' <summary>
    ''' Chunk size for SendData; 1024 until Connect replaces it with the socket's receive buffer
    ''' size.
    ''' </summary>
    Private MaxBuffer As Integer = 1024

    Public Event Status(ByVal StatusString As String)

    Public Function Connect(ByVal Username As String, _
                            ByVal Password As String, _
                            ByVal Server As String, _
                            ByVal Port As Integer) As Boolean


        ' Cleared first so a failed connect leaves the instance marked closed.
        mSocket = Nothing
        mCredential = New clsCredentials(Username, Password, Server, Port, False)

        Try
            TCP1 = New TcpClient(mCredential.Server, mCredential.Port)

            If TCP1.Connected Then
                RaiseEvent Status("Connected to socket")

                If mCredential.SSL Then
                    mSocket = New SslStream(TCP1.GetStream, False)
                    DirectCast(mSocket, SslStream).AuthenticateAsClient(mCredential.Server)
                Else
                    mSocket = TCP1.GetStream
                End If

                ' Reads must use this reader rather than mSocket directly, since it buffers bytes
                ' ahead of the current line.
                Reader = New StreamReader(mSocket, System.Text.ASCIIEncoding.ASCII)
            End If

        Catch ex As Exception
            ' Any failure is rethrown as a plain Exception that keeps only the original message.
            mSocket = Nothing
            Throw New Exception(ex.Message)
        End Try

        ' Reached without an exception when the client reports not connected, leaving mSocket
        ' unset.
        If mSocket Is Nothing Then
            Throw New Exception("Error connecting to " & mCredential.Server)
        End If

        MaxBuffer = TCP1.ReceiveBufferSize
        Return True
    End Function

    Public Sub Disconnect()

        ' Calling Disconnect twice throws on the second call.
        If mSocket Is Nothing Then
            Throw New Exception("Connection to server is closed")
        Else
            mSocket.Flush()
            mSocket.Close()
            TCP1.Close()
            mSocket = Nothing
            TCP1 = Nothing
        End If
    End Sub

    Public Function SendData(ByVal sData As String) As Boolean
        If mSocket Is Nothing Then
            Throw New Exception("Connection to server is closed")
        End If

        Dim iStart As Integer = 0
        Dim iSize As Integer

        ' ASCII encoding turns any non-ASCII character into '?'.
        Dim buffer() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(sData)
        iSize = buffer.Length

        ' With MaxBuffer 1024 and 2500 bytes, writes go 1024, 1024, then 452, with iStart
        ' advancing 0, 1024, 2048.
        While iSize > 0
            If iSize <= MaxBuffer Then
                mSocket.Write(buffer, iStart, iSize)
                iSize = 0
            Else
                mSocket.Write(buffer, iStart, MaxBuffer)
                iStart += MaxBuffer
                iSize -= MaxBuffer
            End If
        End While
        mSocket.Flush()
        Return True
    End Function

    Public Function ReadLine() As String
        If mSocket Is Nothing Then Throw New Exception("Connection to server is closed")

        Dim sData As String = ""

        Try
            ' StreamReader.ReadLine returns Nothing at end of stream, which is passed back as is.
            sData = Reader.ReadLine()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

        Return sData
    End Function

    ''' <summary>
    ''' With server lines "+OK", "a", "." the result is "+OK", "a", "." each followed by a newline,
    ''' so the terminator is kept.
    ''' </summary>
    Public Function GetMultiLineResponse() As String
        Dim s As New StringBuilder
        LastResponse = Reader.ReadLine
        s.AppendLine(LastResponse)

        Do While ProcessMultiLineResponse(LastResponse) = True
            s.AppendLine(LastResponse)
        Loop
        ' LastResponse now holds the "." that ended the loop.
        s.AppendLine(LastResponse)

        Return s.ToString
    End Function

    Private LastResponse As String = ""
    ''' <summary>
    ''' Takes its argument ByRef, so passing LastResponse updates that field with each line read.
    ''' </summary>
    Private Function ProcessMultiLineResponse(ByRef Response As String) As Boolean
        'process the data back from RETR and LIST and other multi-line commands
        Response = Reader.ReadLine
        ' A closed stream yields Nothing, turned into an exception instead of looping forever.
        If Response Is Nothing Then Throw New Exception("The server has not responded. Maybe the connection timed out?")
        If Response = "." Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Class clsCredentials
        Private m_user As String
        Private m_pass As String
        Private m_server As String
        Private m_port As Integer
        Private mvarSSL As Boolean

        Private m_sendStrings() As String = {"user", "pass"}

        ReadOnly Property SendStrings() As String()
            Get
                Return Me.m_sendStrings
            End Get
        End Property

        Property User() As String
            Get
                User = m_user
            End Get
            Set(ByVal value As String)
                m_user = value
            End Set
        End Property

        Property Pass() As String
            Get
                Pass = m_pass
            End Get
            Set(ByVal Value As String)
                m_pass = Value
            End Set
        End Property


        Property Server() As String
            Get
                Server = m_server
            End Get

            Set(ByVal Value As String)
                m_server = Value
            End Set
        End Property

        Property Port() As Integer

            Get
                Port = m_port
            End Get

            Set(ByVal Value As Integer)
                m_port = Value
            End Set

        End Property

        Property SSL() As Boolean

            Get
                SSL = mvarSSL
            End Get

            Set(ByVal Value As Boolean)
                mvarSSL = Value
            End Set

        End Property

        Sub New(ByVal User As String, ByVal Pass As String, _
                ByVal Server As String, ByVal Port As String, ByVal SSL As Boolean)

            Me.m_user = User
            Me.m_pass = Pass
            Me.m_server = Server
            ' CInt converts the string port and throws if it is not numeric.
            Me.m_port = CInt(Port)
            Me.mvarSSL = SSL

        End Sub

        Sub New()
            Me.m_user = ""
            Me.m_pass = ""
            Me.m_server = ""
            Me.m_port = 0
            Me.mvarSSL = False
        End Sub

    End Class

End Class
