' FTP client on a socket (passive mode): connect, change folder, set the transfer type, upload. Failures throw with the server's reply.
Imports System.Net.Sockets
Imports System.Text.RegularExpressions

Namespace Lorbeto

    ''' <summary>
    ''' OpenConnection must succeed before any other call; otherwise Command throws "Not connected".
    ''' Each upload opens its own passive data connection, separate from the control connection.
    ''' </summary>
    Public Class clsFTP

        ''' <summary>
        ''' NumBytes counts the bytes sent so far, capped at Integer.MaxValue. TotalBytes is the
        ''' whole file length.
        ''' </summary>
        Public Event TransferProgress(ByVal NumBytes As Integer, ByVal TotalBytes As Long)

        Private cLog As clsLog
        Private Control As TcpClient
        Private Reader As StreamReader
        Private Writer As NetworkStream
        Private Host As String
        ''' <summary>
        ''' Comes from OpenConnection's Debug flag. When it is set, every command and reply is
        ''' logged, with the PASS argument masked.
        ''' </summary>
        Private LogReplies As Boolean
        ''' <summary>
        ''' Applies to sends and receives on both the control socket and each data socket.
        ''' </summary>
        Private Const TIMEOUT_MS As Integer = 30000

        Public Sub New(ByVal LoggingClass As clsLog)
            cLog = LoggingClass
        End Sub

        ''' <summary>Connects and logs in. Debug logs every command and reply.</summary>
        Public Sub OpenConnection(ByVal Address As String, ByVal Port As Integer, ByVal Login As String, ByVal Password As String, ByVal Debug As Boolean)
            ' Drops any earlier connection, so the same instance can reconnect.
            CloseSocket()
            LogReplies = Debug
            ' A port of zero or less picks the standard FTP port 21.
            If Port <= 0 Then Port = 21
            Host = Address
            Control = New TcpClient()
            Control.ReceiveTimeout = TIMEOUT_MS
            Control.SendTimeout = TIMEOUT_MS
            Control.Connect(Address, Port)
            Writer = Control.GetStream()
            Reader = New StreamReader(Writer, Encoding.UTF8)
            Expect(ReadReply(), "220")
            Dim r As String = Command("USER " & Login)
            ' PASS is sent only when the server asks with 331. A 230 or 202 reply straight after
            ' USER counts as logged in.
            If r.StartsWith("331") Then r = Command("PASS " & Password)
            If Not (r.StartsWith("230") OrElse r.StartsWith("202")) Then
                CloseSocket()
                Throw New Exception("Login failed: " & r)
            End If
        End Sub

        Public Sub SetFTPDirectory(ByVal Folder As String)
            Expect(Command("CWD " & Folder), "250", "200")
        End Sub

        Public Sub SetTransferASCII()
            Expect(Command("TYPE A"), "200")
        End Sub

        Public Sub SetTransferBinary()
            Expect(Command("TYPE I"), "200")
        End Sub

        ''' <summary>Sends the local file into the current folder under its own name, raising TransferProgress as it goes.</summary>
        Public Sub UploadFile(ByVal FileWithPath As String)
            Dim Name As String = Path.GetFileName(FileWithPath.Replace("\"c, "/"c))
            ' FileShare.ReadWrite lets the file be read while another process still has it open
            ' for writing.
            Using Source As New FileStream(FileWithPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Dim Total As Long = Source.Length
                ' The data connection is opened before STOR; a 150 or 125 reply then means the
                ' server is ready to receive.
                Using Data As TcpClient = OpenPassive()
                    Expect(Command("STOR " & Name), "150", "125")
                    Dim ds As NetworkStream = Data.GetStream()
                    Dim Buf(32767) As Byte
                    Dim Sent As Long = 0
                    Dim n As Integer = Source.Read(Buf, 0, Buf.Length)
                    Do While n > 0
                        ds.Write(Buf, 0, n)
                        Sent += n
                        ' Raised after each chunk, which is at most 32768 bytes.
                        RaiseEvent TransferProgress(CInt(Math.Min(Sent, Integer.MaxValue)), Total)
                        n = Source.Read(Buf, 0, Buf.Length)
                    Loop
                    ds.Flush()
                End Using
            End Using
            ' The server sends this completion reply only after the data socket closes at End
            ' Using, so reading it must come after the Using blocks.
            Expect(ReadReply(), "226", "250")
            cLog.AddAction("Uploaded " & FileWithPath & " to " & Host)
        End Sub

        Public Sub CloseConnection()
            Try
                ' QUIT is sent only while connected, and the Finally closes the socket even if
                ' QUIT throws.
                If Control IsNot Nothing AndAlso Control.Connected Then Command("QUIT")
            Finally
                CloseSocket()
            End Try
        End Sub

        Private Function OpenPassive() As TcpClient
            Dim r As String = Command("PASV")
            Expect(r, "227")
            Dim m As Match = Regex.Match(r, "\d+,\d+,\d+,\d+,(\d+),(\d+)")
            If Not m.Success Then Throw New Exception("Bad passive reply: " & r)
            ' The data connection goes to the control host, as the address in the reply may be unreachable behind NAT.
            Dim ip As Net.IPAddress = CType(Control.Client.RemoteEndPoint, Net.IPEndPoint).Address
            ' For example, "227 Entering Passive Mode (192,168,1,5,195,80)" gives 195 * 256 + 80 =
            ' 50000.
            Dim DataPort As Integer = CInt(m.Groups(1).Value) * 256 + CInt(m.Groups(2).Value)
            Dim c As New TcpClient()
            c.ReceiveTimeout = TIMEOUT_MS
            c.SendTimeout = TIMEOUT_MS
            c.Connect(ip, DataPort)
            Return c
        End Function

        Private Function Command(ByVal Cmd As String) As String
            If Control Is Nothing OrElse Writer Is Nothing Then Throw New InvalidOperationException("Not connected")
            If LogReplies Then cLog.AddAction("FTP> " & If(Cmd.StartsWith("PASS "), "PASS ****", Cmd))
            ' Commands go out as UTF-8 ending in CRLF, matching the UTF-8 reader.
            Dim b As Byte() = Encoding.UTF8.GetBytes(Cmd & vbCrLf)
            Writer.Write(b, 0, b.Length)
            Return ReadReply()
        End Function

        ''' <summary>Reads one reply, joining the lines of a multi-line one ("123-...", ending "123 ...").</summary>
        Private Function ReadReply() As String
            Dim Line As String = Reader.ReadLine()
            If Line Is Nothing Then Throw New IOException("Connection closed by server")
            Dim Reply As String = Line
            ' A reply whose fourth character is "-" continues; lines are read until one starts
            ' with the same code followed by a space.
            If Line.Length >= 4 AndAlso Line(3) = "-"c Then
                Dim Code As String = Line.Substring(0, 3)
                Do
                    Line = Reader.ReadLine()
                    If Line Is Nothing Then Throw New IOException("Connection closed by server")
                    Reply &= vbCrLf & Line
                Loop Until Line.Length >= 4 AndAlso Line.StartsWith(Code) AndAlso Line(3) = " "c
                ' Replaces the leading "230-" with the closing line's "230 " so callers'
                ' StartsWith checks see a normal reply; "230-Hi" then "230 Ok" gives "230
                ' Hi\r\n230 Ok".
                Reply = Line.Substring(0, 4) & Reply.Substring(4)
            End If
            If LogReplies Then cLog.AddAction("FTP< " & Reply)
            Return Reply
        End Function

        ''' <summary>
        ''' A prefix match against any listed code passes. Otherwise the whole reply becomes the
        ''' exception message.
        ''' </summary>
        Private Shared Sub Expect(ByVal Reply As String, ByVal ParamArray Codes As String())
            For Each c As String In Codes
                If Reply.StartsWith(c) Then Exit Sub
            Next
            Throw New Exception(Reply)
        End Sub

        ''' <summary>
        ''' Close errors are ignored. Clearing the fields makes later commands fail with "Not
        ''' connected".
        ''' </summary>
        Private Sub CloseSocket()
            Try
                If Control IsNot Nothing Then Control.Close()
            Catch
            End Try
            Control = Nothing
            Reader = Nothing
            Writer = Nothing
        End Sub

    End Class

End Namespace
