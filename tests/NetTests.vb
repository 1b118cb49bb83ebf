' Test of the plain-text line channel (004) over loopback.
Imports WelvoTix

Public Class NetTests

    <Fact>
    Public Sub HostAndClientExchangeLinesBothWays()
        Dim port = FreePort()
        Dim host As New clsNetHost
        Assert.True(host.StartServer(port))
        Try
            Dim client As New clsNetClient("127.0.0.1", port)
            Dim join = Task.Run(Function() client.JoinServer())
            Assert.True(host.clientConnected.WaitOne(5000))
            Assert.True(join.Wait(5000))
            Assert.True(join.Result)

            client.SendString("PING")
            Assert.Equal("PING", host.GetString())
            host.SendString("PONG")
            Assert.Equal("PONG", client.GetString())

            ' A second client, as after the first one's program restarts, is taken by the same running host.
            Dim again = Task.Run(Function() New clsNetClient("127.0.0.1", port).JoinServer())
            Assert.True(again.Wait(5000))
            Assert.True(again.Result)
        Finally
            host.StopServer()
        End Try
    End Sub

End Class
