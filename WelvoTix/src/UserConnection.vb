Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' Wraps one accepted TcpClient. Each DataReceived carries one read's worth of text, which may be
''' part of a message or several messages.
''' </summary>
Public Class UserConnection

    Const READ_BUFFER_SIZE As Integer = 5120

    Public client As TcpClient
    Public sExtraData As String
    Public sExtraValues As ValueType  'changed to ValueType allow adding of different value types
    Public readBuffer(READ_BUFFER_SIZE) As Byte

    Public Event DataReceived(ByVal sender As UserConnection, ByVal Data As String)
    Public Event ClientClose(ByVal sender As UserConnection)

    Public Sub New(ByVal client As TcpClient)
        Me.client = client
        ' Reading starts inside the constructor, before any handler can be attached.
        Me.client.GetStream().BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf StreamReceiver, Nothing)
    End Sub

    Public Sub CloseClientConnection()

        With client.GetStream()
            .Flush()
        End With

        client.Close()
        RaiseEvent ClientClose(Me)

    End Sub

    Public Sub SendData(ByVal Data As String)
        'use Synch to prevent multi-thread error of sending from server.

        Dim sw As StreamWriter

        SyncLock client.GetStream
            ' Text is written as UTF-8, the StreamWriter default, while received data is decoded
            ' as ASCII. Disposing this writer would close the network stream.
            sw = New System.IO.StreamWriter(client.GetStream)

            sw.Write(Data)
            sw.Flush()
        End SyncLock

    End Sub

    Public Sub SendFile(ByVal sFilename As String)
        Dim bytes() As Byte
        Dim Count As Integer
        Dim nBytesRead As Integer
        Dim f2 As FileInfo
        Dim bw As BinaryReader
        Dim fs As FileStream

        Dim mstream As NetworkStream = client.GetStream
        ' New Byte(n) has n+1 elements, so a SendBufferSize of 8192 gives 8193-byte reads.
        bytes = New Byte(client.SendBufferSize) {}
        f2 = New FileInfo(sFilename)
        fs = New FileStream(sFilename, FileMode.Open, FileAccess.Read)
        bw = New BinaryReader(fs)
        Try

        'Changed to Count < f2.Length as some data are not sent especially with large data. 
        While Count < (f2.Length)
            ' the filestream reads the file and it is then sent down the pipe
            nBytesRead = fs.Read(bytes, 0, bytes.Length)

            ' Only the bytes actually read are written, so the last chunk is usually shorter.
            mstream.Write(bytes, 0, nBytesRead)
            ' increments the bytes sent
            Count += nBytesRead

            ' and flush the output stream
            mstream.Flush()
        End While
        mstream.Flush()
        Finally
        fs.Close()
        bw.Close()
        End Try
    End Sub

    Private Sub StreamReceiver(ByVal ar As IAsyncResult)
        Dim Count As Integer
        Try

            SyncLock client.GetStream
                ' GetStream returns the same stream each time, so this lock is shared with
                ' SendData.
                Count = client.GetStream.EndRead(ar)
            End SyncLock

            ' A read of zero bytes means the remote side closed the connection.
            If Count < 1 Then
                RaiseEvent ClientClose(Me)
                Exit Sub
            End If

            Dim Data As String = System.Text.ASCIIEncoding.ASCII.GetString(readBuffer, 0, Count)
            RaiseEvent DataReceived(Me, Data)

            SyncLock client.GetStream
                ' The next read is queued only after the handlers return, so DataReceived calls
                ' for one connection never overlap.
                client.GetStream.BeginRead(readBuffer, 0, READ_BUFFER_SIZE, AddressOf StreamReceiver, Nothing)
            End SyncLock

        Catch ex As Exception
            RaiseEvent ClientClose(Me)
        End Try

    End Sub

End Class
