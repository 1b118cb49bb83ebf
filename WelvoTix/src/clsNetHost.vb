Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Threading.Thread
Imports System.Threading

Public Class clsNetHost

#Region " Private members "
    Private mvarPort As String = ""
    Private TCP1 As TcpListener = Nothing
    Private RC As TcpClient = Nothing
    Private m_socket As Stream = Nothing
    Private Reader As StreamReader = Nothing
    Private MAX_BUFFER As Integer = 1024
    Private Connected As Boolean
    ''' <summary>
    ''' Signalled once a client is accepted. Nothing in this class resets it.
    ''' </summary>
    Public clientConnected As New ManualResetEvent(False)
#End Region

#Region " Public Methods "
    Public Sub StopServer()
        ' Does nothing before a listener exists, so StartServer can call it unconditionally.
        If TCP1 Is Nothing Then Return

        ' Each step has its own Try, so a failure closing one part still lets the later parts
        ' close.
        Try
            ' Close the client stream
            If m_socket IsNot Nothing Then
                m_socket.Close()
                m_socket = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            'terminate client connection socket
            If RC IsNot Nothing Then
                RC.Client.Disconnect(False)
                RC = Nothing
            End If
        Catch ex As Exception
        End Try

        Try
            'stop listening
            TCP1.Stop()
        Catch ex As Exception
        End Try

        TCP1 = Nothing
    End Sub
    Public Function StartServer(ByVal Port As Integer) As Boolean
        mvarPort = Port

        Try
            ' Close the connection if already running
            StopServer()

            ' Listens on every local interface.
            TCP1 = New TcpListener(IPAddress.Any, Port)
            TCP1.Start()

            ' Accept an incoming connection asynchronously
            TCP1.BeginAcceptTcpClient(AddressOf DoAcceptClientCallback, TCP1)
            ' Each accepted client posts the next accept, so every client that comes is taken.
            Return True
        Catch ex As Exception
            Throw New Exception("Unable to start server")
        End Try
    End Function
    Public Sub DoAcceptClientCallback(ByVal ar As IAsyncResult)
        ' The listener comes from the async state, so the callback uses the listener that started
        ' it even if TCP1 has since been replaced.
        Dim listen As TcpListener = CType(ar.AsyncState, TcpListener)
        ' Stopping the listener completes the pending accept and EndAcceptTcpClient throws; the
        ' empty Catch absorbs that.
        Try
            ' Save the connection
            RC = listen.EndAcceptTcpClient(ar)
            listen.BeginAcceptTcpClient(AddressOf DoAcceptClientCallback, listen)
            ' Get the client stream
            m_socket = RC.GetStream()
            Reader = New StreamReader(m_socket, Encoding.ASCII)
            Console.WriteLine("Client connected completed")
            ' Signal the calling thread to continue.
            clientConnected.Set()

            'Responds +OK to the greeting, then +OK to the login that JoinServer reads next
            SendString("+OK")
            SendString("+OK")

            ' clientConnected is already signalled before +OK is written, so a waiting thread may
            ' run before the greeting goes out.
            Connected = True

        Catch ex As Exception
            'Ignore exceptions from aborted connections
        End Try
    End Sub
    ''' <summary>Send a string to the client</summary>
    ''' <param name="strData">The string to send</param>
    Public Sub SendString(ByVal strData As String)
        If m_socket Is Nothing Then
            Throw New Exception("Connection to client is closed")
        End If

        Try
            Dim Data As Byte() = Encoding.ASCII.GetBytes(strData & vbCrLf)
            m_socket.Write(Data, 0, Data.Length)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary> Get a string of characters from the client.</summary>
    ''' <returns>The string sent by the client</returns>
    Public Function GetString() As String
        ' Before a client is accepted m_socket is Nothing, so a read throws here instead of
        ' blocking.
        If m_socket Is Nothing Then
            Throw New Exception("Connection to client is closed")
        End If

        Dim strData As String = ""
        Try
            strData = Reader.ReadLine()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
        Return strData
    End Function
#End Region

End Class
