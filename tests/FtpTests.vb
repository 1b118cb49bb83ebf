' Tests of FTPUpload: the saved site list, and uploads to a pyftpdlib server started on 127.0.0.1.
Imports FTPUpload

Public Class FtpTests

    ''' <summary>
    ''' Builds a site on the loopback address with the same login and password that the test FTP
    ''' server is started with. Only the name, port and default destination differ between tests.
    ''' </summary>
    Private Shared Function NewSite(name As String, port As Integer, dest As String) As clsSite
        Return New clsSite With {.Name = name, .Address = "127.0.0.1", .Port = port, .Login = "writer", .Password = "s3cret pw", .DefaultDest = dest}
    End Function

    <Fact>
    Public Sub SiteAddedThroughSitesIsThereForNewMain()
        Dim data = NewTempDir()
        ' One clsSites instance adds the site and a separate clsMain then reads the same data
        ' folder. This proves the site list was written to disk and not just kept in memory.
        Assert.True(New clsSites(data).AddSite(NewSite("Backups", 2121, "/novels")))

        ' Assert.Single fails unless the saved list holds exactly one site, so an add that wrote a
        ' duplicate would also fail here.
        Dim site = Assert.Single(New clsMain(data).FTPSites.Cast(Of clsSite))
        Assert.Equal("Backups", site.Name)
        Assert.Equal(2121, site.Port)
        Assert.Equal("writer", site.Login)
        Assert.Equal("s3cret pw", site.Password)
        Assert.Equal("/novels", site.DefaultDest)
        ' The password is stored encoded, not as typed.
        Assert.DoesNotContain("s3cret pw", File.ReadAllText(Path.Combine(data, clsSites.SITES_FILENAME)))
    End Sub

    <Fact>
    Public Sub UploadFileSendsFileIntoSiteDefaultFolder()
        Dim root = NewTempDir()
        Directory.CreateDirectory(Path.Combine(root, "novels"))
        Dim port = FreePort()
        ' The server gets a free port and write permission (-w) on root. The site's relative
        ' destination "novels" then resolves under root, which is why that folder is created
        ' first.
        Dim server = StartPython(port, $"-m pyftpdlib -i 127.0.0.1 -p {port} -w -d {root} -u writer -P ""s3cret pw""")
        Try
            Dim data = NewTempDir()
            Call New clsSites(data).AddSite(NewSite("Local", port, "novels"))
            Dim backup = Path.Combine(NewTempDir(), "Novel-backup.zip")
            ' The bytes follow (i*7) mod 256, so the pattern is not uniform. For example, byte 37
            ' is 259 mod 256 = 3. A truncated or shuffled upload would not compare equal.
            Dim bytes = Enumerable.Range(0, 3000).Select(Function(i) CByte((i * 7) Mod 256)).ToArray()
            File.WriteAllBytes(backup, bytes)

            Assert.True(New clsMain(data).UploadFile("Local", backup, True))
            Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(root, "novels", "Novel-backup.zip")))
        Finally
            ' Stopping the server in Finally keeps a failed assertion from leaving the Python
            ' process holding the port.
            StopServer(server)
        End Try
    End Sub

    <Fact>
    Public Sub UploadToSiteThatDoesNotAnswerFails()
        Dim data = NewTempDir()
        ' FreePort gives a port with nothing listening, so the connection is refused and
        ' UploadFile is expected to return False instead of throwing.
        Call New clsSites(data).AddSite(NewSite("Gone", FreePort(), ""))
        Dim f = Path.Combine(data, "a.txt")
        File.WriteAllText(f, "text")
        Assert.False(New clsMain(data).UploadFile("Gone", f, True))
    End Sub

End Class
