' Tests of TaldeFen: the stored server list, parsing a message, and sending it to an aiosmtpd server on 127.0.0.1.
Imports TaldeFen
Imports TaldeFen.SMTPSSL

Public Class MailTests

    ' Mail text uses CRLF line ends whatever the checkout did to the file.
    Private Shared Function ReadMail(name As String) As String
        ' Converting CRLF to LF first and then every LF to CRLF gives exactly one CRLF per break.
        ' Converting LF alone would turn existing CRLFs into CR CR LF.
        Return File.ReadAllText(DataPath("mail", name)).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

    <Fact>
    Public Sub ServersSaveTwoServersAndLoadThemBack()
        ' Each clsServers is tied to one file path, which SaveServers and LoadServers both use.
        Dim file = Path.Combine(NewTempDir(), "MailServers.xml")
        Dim servers As New clsServers(file)
        ' The third constructor argument sets AuthorisationRqd. The second server leaves it out,
        ' and it loads back as False.
        Dim work As New clsServer("smtp.example.test", 587, True) With {.Title = "Work", .Username = "ann", .Password = "first secret"}
        Dim home As New clsServer("mail.example.test", 25) With {.Title = "Home", .Username = "bob", .Password = "second secret"}
        Assert.True(servers.AddReplace(work))
        Assert.True(servers.AddReplace(home))
        Assert.True(servers.SaveServers())
        Dim text = IO.File.ReadAllText(file)
        Assert.DoesNotContain("first secret", text)
        Assert.DoesNotContain("second secret", text)

        ' A second instance reading the same file proves the list was persisted.
        Dim loaded As New clsServers(file)
        Assert.True(loaded.LoadServers())
        Assert.Equal(2, loaded.Servers.Count)
        ' The default indexer looks servers up by ID, and the ID set at construction must survive
        ' the save and reload.
        Dim w = loaded(work.ID)
        ' Comparing tuples checks every field in one assertion and shows both tuples on a
        ' mismatch.
        Assert.Equal(("Work", "smtp.example.test", 587, True, "ann", "first secret"), (w.Title, w.Address, w.Port, w.AuthorisationRqd, w.Username, w.Password))
        Dim h = loaded.ServerByTitle("Home")
        Assert.Equal((home.ID, "mail.example.test", 25, False, "bob", "second secret"), (h.ID, h.Address, h.Port, h.AuthorisationRqd, h.Username, h.Password))
    End Sub

    <Fact>
    Public Sub CreateFromTextReadsMultipartHeadersAndParts()
        Dim msg As New clsMessage
        msg.CreateFromText(ReadMail("multipart.eml"), False)
        Assert.Equal("Ann Writer <ann@example.test>", msg.From)
        Assert.Equal("Bob Reader <bob@example.test>", msg.To_Email)
        Assert.Equal("Chapter notes", msg.Subject)
        ' The two parts, then the multipart container.
        Assert.Equal(3, msg.MimePartCount)
        ' MimePart is 1-based, and part 1 is the first body part.
        Assert.Equal("text/plain", msg.MimePart(1).ContentType)
        Assert.Equal("Here are my notes.", msg.MimePart(1).Content.Trim())
        Assert.Equal("notes.txt", msg.MimePart(2).Filename)
        ' Each attachment name is followed by " * ", so a single attachment gives "notes.txt * ".
        Assert.Equal("notes.txt * ", msg.AttachmentFilenames)
        Assert.Equal("Here are my notes.", msg.StrippedBody.Trim())
    End Sub

    <Fact>
    Public Sub CreateFromTextDecodesQuotedPrintableBodyAndSendDate()
        Dim msg As New clsMessage
        ' The subject is an encoded word in UTF-8, where =C3=A9 is é. The body is quoted-printable
        ' ISO-8859-1, where =AB, =BB and =E9 are «, » and é.
        msg.CreateFromText("From: ann@example.test" & vbCrLf & "Subject: Re: =?utf-8?Q?Caf=C3=A9?=" & vbCrLf & "Date: Mon, 2 Jun 2025 10:00:00 -0330" & vbCrLf &
                           "Content-Type: text/plain; charset=iso-8859-1" & vbCrLf & "Content-Transfer-Encoding: quoted-printable" & vbCrLf & vbCrLf &
                           "=ABQui?=BB demanda Ren=E9e_Martin." & vbCrLf, False)
        ' The underscore stays an underscore because only encoded-word headers treat _ as a space.
        Assert.Equal("«Qui?» demanda Renée_Martin.", msg.MimePart(1).Content.Trim())
        Assert.Equal("Re: Café", msg.Subject)
        ' An offset of -0330 puts UTC 3h30 later, so 10:00 becomes 13:30 UTC. The machine's
        ' current UTC offset is then added to get local time.
        Assert.Equal(New Date(2025, 6, 2, 13, 30, 0).Add(TimeZone.CurrentTimeZone.GetUtcOffset(Now)), msg.SendDateInLocalZone)
        ' A part without a charset keeps its text as it is.
        msg.CreateFromText("From: ann@example.test" & vbCrLf & "Content-Transfer-Encoding: quoted-printable" & vbCrLf & vbCrLf &
                           "See chapter_one.txt?" & vbCrLf, False)
        ' The text has no = escapes, so the ? and _ come through untouched.
        Assert.Equal("See chapter_one.txt?", msg.MimePart(1).Content.Trim())
    End Sub

    <Fact>
    Public Sub RawMessageOfAMessageBuiltFromItsParts()
        Dim zip = Path.Combine(NewTempDir(), "backup.zip")
        ' 300 bytes run 0 to 255 and then 0 to 43, so every byte value goes through the base64
        ' round trip.
        Dim bytes = Enumerable.Range(0, 300).Select(Function(i) CByte(i Mod 256)).ToArray
        IO.File.WriteAllBytes(zip, bytes)
        Dim msg As New clsMessage With {.From = "ann@example.test", .To_Email = "bob@example.test", .CC = "cy@example.test", .Subject = "Backup", .MessageBody = "The backup is attached."}
        msg.AddAttachment(zip)
        Dim back As New clsMessage
        ' RawMessage output is parsed straight back, which checks that the builder and the parser
        ' agree.
        back.CreateFromText(msg.RawMessage(), False)
        ' To is compared through ExtractEmail, so only the address has to match, not the form
        ' around it.
        Assert.Equal(("ann@example.test", "bob@example.test", "cy@example.test", "Backup"), (back.From, ExtractEmail(back.To_Email), back.CC, back.Subject))
        Assert.Equal("The backup is attached.", back.StrippedBody.Trim())
        Assert.Equal("backup.zip * ", back.AttachmentFilenames)
        ' Part 2 holds the attachment as base64 text, and decoding it must give the original
        ' bytes.
        Assert.Equal(bytes, Convert.FromBase64String(back.MimePart(2).Content))
    End Sub

    <Fact>
    Public Sub SmtpConnectAndSendEmailDeliverMessage()
        Dim port = FreePort()
        Dim received = Path.Combine(NewTempDir(), "received.txt")
        ' The sink script is given the port, output file, user and password, and its received
        ' session is read back from that file.
        Dim server = StartPython(port, $"{DataPath("mail", "smtpsink.py")} {port} {received} tester ""pass word""")
        Try
            Dim msg As New clsMessage
            msg.CreateFromText("From: Ann Writer <ann@example.test>" & vbCrLf & "To: bob@example.test" & vbCrLf &
                               "Subject: Backup of my novel" & vbCrLf & vbCrLf & "The backup is attached." & vbCrLf & "...and more to come." & vbCrLf, False)
            Dim smtp As New clsSMTPWithSSL
            ' True requires login, so the credentials must match those the sink was started with.
            Dim account As New clsServer("127.0.0.1", port, True) With {.Username = "tester", .Password = "pass word"}
            Assert.True(smtp.Connect(account))
            ' The Date header is in English whatever the user's language.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' Under fr-FR, a Date header built from the current culture would get French day and
            ' month names, which the regex below would reject.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
            Try
                Assert.True(smtp.SendEmail(msg))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            smtp.CloseConnection()

            ' WaitFor polls because the sink writes the file from its own process.
            WaitFor(Function() IO.File.Exists(received))
            Dim got = IO.File.ReadAllText(received)
            Assert.Contains("MAIL FROM: ann@example.test", got)
            Assert.Contains("RCPT TO: bob@example.test", got)
            Assert.Contains("AUTH: True", got)
            Assert.Contains("Subject: Backup of my novel", got)
            ' The second body line starts with dots, so SMTP dot-stuffing must be undone for the
            ' text to arrive unchanged.
            Assert.Contains("The backup is attached." & vbCrLf & "...and more to come.", got)
            ' The pattern requires English day and month abbreviations and a numeric zone offset.
            Assert.Matches("Date: (Mon|Tue|Wed|Thu|Fri|Sat|Sun), \d{1,2} (Jan|Feb|Mar|Apr|May|Jun|Jul|Aug|Sep|Oct|Nov|Dec) \d{4} \d\d:\d\d:\d\d [+-]\d{4}", got)
        Finally
            StopServer(server)
        End Try
    End Sub

End Class
