' Parses one mail message held as text into header fields, MIME parts and attachment names, and
' rebuilds raw text from the stored state. CreateFromText is the entry point: it clears
' per-message state, splits the headers from the body at the first blank line and maps each header
' into a field by its lowercased name. Unless only headers are wanted, it then passes the whole
' text to NewDecodePart, which reads each part's header with the Extract helpers and either walks
' a multipart body through DecodeMultiPart or stores a clsMimeType through AddMimePart;
' CreateStrippedBody then flattens the chosen part into search text. RawMessage returns the stored
' text, or text built by MessageFromParts when none is stored, with the X-Message and
' X-Receive-Date status headers brought in line with the current properties. AsMail turns the
' parsed state into a System.Net.Mail.MailMessage.
Imports SJVars.clsShared
Imports System.Text

Public Class clsMessage
    ''' <summary>
    ''' Module label passed to cLog when an error is logged by method name.
    ''' </summary>
    Const Modulename As String = "clsMessage"

    ''' <summary>
    ''' Full message text as given to CreateFromText, or as set by ReplaceRawMessage; TagAsSpam and
    ''' RemoveReceiveDate edit it in place, while RawMessage only returns an adjusted copy and never
    ''' writes back here.
    ''' </summary>
    Private m_RawMessage As String = ""
    ''' <summary>
    ''' One clsMimeType per decoded part, 1-based, in the order NewDecodePart stores them; it stays
    ''' Nothing until DeleteMimeParts first creates it, which is why MimePart and MimePartCount test
    ''' for Nothing.
    ''' </summary>
    Private MimeParts As Collection
    ''' <summary>
    ''' Attachment names found while parsing, or file paths added through AddAttachment;
    ''' MessageFromParts reads each entry from disk, so entries added by hand must be real paths.
    ''' </summary>
    Private mvarAttachmentNames As Collection
    ''' <summary>
    ''' Copied from CreateFromText's second argument; when True no MIME parts are decoded and
    ''' StrippedBody and HtmlStrippedBody stay empty.
    ''' </summary>
    Public HeaderOnly As Boolean
    Public StrippedBody As String = ""
    Public HtmlStrippedBody As String = ""
    Public SpamSplit As String = ""
    ''' <summary>
    ''' First Content-Type value of the top-level header block with semicolons removed, e.g.
    ''' "multipart/mixed;" gives "multipart/mixed"; cleared at the start of each parse.
    ''' </summary>
    Public ContentTypeMain As String = ""

#Region "Variables"
    ''' <summary>
    ''' Header fields below are filled by CreateFromText or the property setters; each holds the
    ''' value from the first line of its header plus, for some fields, its continuation lines.
    ''' </summary>
    Private m_strReturnPath As String = ""
    ''' <summary>
    ''' Every Received header value joined with a leading space, continuation lines included;
    ''' cleared per parse.
    ''' </summary>
    Private m_strReceived As String = ""
    Private m_strReceiveDate As String = ""
    Private m_strSendDate As String = ""
    Private m_strUserAgent As String = ""
    Private m_strOrigIP As String = ""
    Private m_strMessageID As String = ""
    Private m_strMessageTo As String = ""
    Private m_strFrom As String = ""
    Private m_strSubject As String = ""
    Private m_strReplyTo As String = ""
    ''' <summary>
    ''' Display form "Name &lt;address&gt;" of the To header as built by the parser, or the decoded
    ''' value when set through To_Email.
    ''' </summary>
    Private m_To As String = ""
    ''' <summary>
    ''' Decoded Delivered-To value, used by To_Email as the fallback when no To value is held.
    ''' </summary>
    Private m_DeliveredTo As String = ""
    Private m_strSender As String = ""
    Private m_strCC As String = ""
    Private m_strBCC As String = ""
    Private m_strInReplyTo As String = ""
    Private m_strReferences As String = ""
    Private m_strKeywords As String = ""
    Private m_strComments As String = ""
    Private m_strEncrypted As String = ""
    Private m_strMessageText As String = ""
    ''' <summary>
    ''' Everything after the first blank line of the message, undecoded; AsMail sends this as the
    ''' body text.
    ''' </summary>
    Private m_strMessageBody As String = ""
    ''' <summary>
    ''' Everything before the first blank line, without the separator itself.
    ''' </summary>
    Private m_strHeaders As String = ""
    Private m_iFromAccountID As Integer
    ''' <summary>
    ''' Message size in kilobytes, rounded, never below 1 after a parse.
    ''' </summary>
    Private m_sSize As Single
    Private m_lColour As System.Drawing.Color
    Private m_strFilename As String = ""
    Private m_strZipContainer As String = ""
    Private mvarZipped As Boolean
    Private m_strDestFolder As String = ""
#End Region

    Private m_bHasAttachment As Boolean
    ''' <summary>
    ''' The Encoded fields keep each header value exactly as read or set, before MIME word decoding,
    ''' next to the decoded copies above.
    ''' </summary>
    Private mvarEncodedSubject As String = "" 'local copy
    Private mvarEncodedReplyTo As String = "" 'local copy
    Private mvarEncodedSender As String = "" 'local copy
    Private mvarEncodedFrom As String = "" 'local copy
    Private mvarEncodedTo_Email As String = "" 'local copy
    Private mvarEncodedDeliveredTo As String = "" 'local copy
    Public YMLFilename As String = "" 'local copy
    Public IdxRec As Integer
    Public YMLFileLoc As Integer
    Public YMLFileEndLoc As Integer
    Public InYMLFile As Boolean
    Private mvarUnicode As Boolean
    Private mvarDeleted As Boolean
    Private mvarRead As Boolean
    ''' <summary>
    ''' Comma-separated tag list read from X-Message-Tags, written back by RawMessage and searched
    ''' by TagsPresent.
    ''' </summary>
    Private mvarTAGS As String = ""
    Private mvarXEnvelopeTo As String = ""
    Public Replied As Boolean
    Public HighPriority As Boolean
    Public XSpamStatus As String = ""
    Public XSpamReport As String = ""
    Public XMailer As String = ""

    Public FilterReason As String = ""

    Public Ignored As Boolean
    Public Suspicious As Boolean
    Public Bayes As Single
    Public BlockedSender As Boolean
    Public BlockedRecip As Boolean

    Public DomainKey As String = ""

    Public ReturnReceiptTo As String = ""
    Public FileDate As Date

    Public MessageNumThisAcc As Short

    Public AttachmentsFolder As String = ""

    Public RunThisFile As String = ""
    Private mvarSpamTestsFailed As String = ""
    ''' <summary>
    ''' Counter used to number unnamed attached messages; reset at each parse so numbering starts at
    ''' 1 per message.
    ''' </summary>
    Private AttachedEmailCount As Short

    ''' <summary>
    ''' Builds a MailMessage from the parsed fields: To, From and Sender are split into address and
    ''' display name by ExtractEmail and ExtractName, CC and BCC are passed as address lists, and
    ''' every stored MIME part becomes an attachment.
    ''' </summary>
    Public Function AsMail() As System.Net.Mail.MailMessage
        'Create message object
        Dim msg As New System.Net.Mail.MailMessage()

        'Add standard stuff to message
        msg.Subject = Me.Subject

        ' dont change To_Email - there is code assuming it is string format
        msg.To.Add(New System.Net.Mail.MailAddress(ExtractEmail(Me.To_Email), ExtractName(Me.To_Email)))
        ' From is always set, so an empty or unparsable From makes the MailAddress constructor
        ' throw; this method has no error handler.
        msg.[From] = New System.Net.Mail.MailAddress(ExtractEmail(Me.From), ExtractName(Me.From))
        If Me.CC.Trim() <> "" Then
            msg.CC.Add(Replace(Me.CC, ";", ","))
        End If
        If Me.BCC.Trim() <> "" Then
            msg.Bcc.Add(Replace(Me.BCC, ";", ","))
        End If
        If Me.ReplyTo.Trim() <> "" Then
            ' ReplyTo is passed whole rather than split, so it has to parse as a single address.
            msg.ReplyTo = New System.Net.Mail.MailAddress(Me.ReplyTo)
        End If
        If Me.Sender.Trim() <> "" Then
            msg.Sender = New System.Net.Mail.MailAddress(ExtractEmail(Me.Sender), ExtractName(Me.Sender))
        End If

        ' set the body content
        msg.Body = Me.MessageBody.Trim()
        ' The body is encoded with the platform default encoding, the same one used below for
        ' non-base64 part content.
        msg.BodyEncoding = System.Text.Encoding.[Default]

        Dim attachment As System.Net.Mail.Attachment

        ' NewDecodePart clears Encoding to "" once it decodes a text part, so only named
        ' attachment parts still read "base64" here and are turned back into bytes; all other
        ' parts become the bytes of their text content.
        For Each mime As clsMimeType In Me.MimeParts
            attachment = System.Net.Mail.Attachment.CreateAttachmentFromString(mime.Content, mime.SectionName, System.Text.Encoding.[Default], mime.ContentType)
            ' The MemoryStream is handed to the Attachment, which owns it from here and releases
            ' it when the MailMessage is disposed.
            Dim ms As System.IO.Stream = New System.IO.MemoryStream(If(mime.Encoding = "base64", System.Convert.FromBase64String(mime.Content), System.Text.Encoding.[Default].GetBytes(mime.Content)))
            msg.Attachments.Add(New System.Net.Mail.Attachment(ms, mime.Filename, mime.ContentType))
        Next

        'Finally return the message
        Return msg
    End Function

    Public Function PopulateFromMail(cMail As System.Net.Mail.MailMessage) As Boolean
        cLog.AddAction("Stub", System.Reflection.MethodBase.GetCurrentMethod())
    End Function


    ''' <summary>
    ''' Takes the message ByRef, so the removal of a leading "+OK " line also changes the caller's
    ''' string; the steps run in order reset, store, size, split, header mapping, MIME decoding and
    ''' stripped body, and the error handler logs and resumes at the next statement.
    ''' </summary>
    Public Sub CreateFromText(ByRef strMessage As String, ByVal vHeaderOnly As Boolean)
        Dim lngLoop As Integer
        Dim lCRLFLoc As Integer
        Dim strPrevField As String = ""
        Dim strFromLine As String

        On Error GoTo CreateFromText_Error

        ' A POP3 status line left at the front is removed; Replace removes every copy of that
        ' exact line, not only the first.
        If strMessage.StartsWith("+OK " & vbCrLf) Then
            strMessage = Replace(strMessage, "+OK " & vbCrLf, "")
        End If

        AttachedEmailCount = 0
        StrippedBody = ""
        HtmlStrippedBody = ""

        ' Both calls also create their collections when they are Nothing, which the later Add
        ' calls in NewDecodePart and AddMimePart rely on; fields not cleared in this block keep
        ' values from a previous parse unless the new message has that header.
        DeleteMimeParts()
        ClearAttachments()
        Me.HeaderOnly = vHeaderOnly

        m_strReceived = ""
        XSpamStatus = ""
        XSpamReport = ""
        DomainKey = ""

        mvarRead = False
        mvarTAGS = ""

        HighPriority = False
        m_bHasAttachment = False

        strFromLine = ""
        ContentTypeMain = ""

        m_RawMessage = strMessage

        ' Size counts characters, not bytes; e.g. 2560 characters give 2.5, which Math.Round takes
        ' to 2 by rounding to even, and 100 characters give 0.098, rounded to 0 and then raised to
        ' 1.
        m_sSize = Len(strMessage) / 1024
        m_sSize = Math.Round(m_sSize, 0)
        If m_sSize < 1 Then m_sSize = 1

        ' InStr is 1-based and points at the first CR of the blank line; e.g. "A: b\r\n\r\nHi" has
        ' the separator at 5, so the headers are the first 4 characters "A: b" and the body is the
        ' last 10-5-3 = 2 characters "Hi".
        lCRLFLoc = InStr(1, strMessage, vbCrLf + vbCrLf)
        If lCRLFLoc <> 0 Then
            m_strHeaders = Left(strMessage, lCRLFLoc - 1)
            m_strMessageBody = Right(strMessage, Len(strMessage) - lCRLFLoc - 3)
            m_strMessageText = strMessage
        Else
            ' Without a blank line the raw text and size are already stored, but no header is
            ' mapped and no part is decoded.
            cLog.AddAction("Invalid message format", System.Reflection.MethodBase.GetCurrentMethod().Name, Modulename)
            Exit Sub
        End If

        Dim strEachLine As String
        Dim strField As String
        Dim strRealValue As String
        Dim aLines As Object
        Dim lUpperBound As Integer

        ' Split on CRLF gives one entry per physical line, so folded continuation lines arrive as
        ' separate entries.
        aLines = Split(m_strHeaders, vbCrLf)
        lUpperBound = aLines.Length - 1

        For lngLoop = 0 To lUpperBound
            strEachLine = aLines(lngLoop)
            If strEachLine <> "" Then
                ' The field name is the text before the first colon, lowercased and trimmed, so
                ' matching is case-insensitive.
                lCRLFLoc = InStr(1, strEachLine, ":")
                If lCRLFLoc <> 0 Then
                    strField = Trim(LCase(Left(strEachLine, lCRLFLoc - 1)))
                Else
                    strField = ""
                End If
                ' With no colon the position is 0, so the value is the whole trimmed line.
                strRealValue = Trim(Right(strEachLine, Len(strEachLine) - lCRLFLoc))

                ' A line with no colon is treated as a continuation of the previous header, which
                ' is why the cc, bcc and subject cases look at strPrevField to append instead of
                ' replace.
                If strField = "" Then strField = strPrevField
                ' A continuation line such as "h=Received:From" splits at its first colon into the
                ' name "h=received", so it is sent back to the previous header instead of starting
                ' a new field.
                If Trim(strField) = "h=received" Then strField = strPrevField ' fix issue with some old outlook script

                Select Case strField
                    Case "to"
                        ' The To header fills three fields: the display form, the undecoded copy
                        ' and MessageTo with the value as read.
                        m_To = ExtractName(strRealValue) + " <" & ExtractEmail(strRealValue) & ">"
                        mvarEncodedTo_Email = strRealValue
                        m_strMessageTo = strRealValue
                    Case "return-path"
                        m_strReturnPath = strRealValue
                    Case "delivered-to"
                        m_DeliveredTo = DecodeMime(strRealValue)
                        mvarEncodedDeliveredTo = strRealValue
                    Case "received"
                        ' Every Received line adds on, continuation lines included, because they
                        ' inherit the field name.
                        m_strReceived = m_strReceived & " " & strRealValue
                    Case "from"
                        'no need to decode if
                        If InStr(strRealValue, "=?") > 0 Then
                            m_strFrom = ExtractName(strRealValue) + " <" & ExtractEmail(strRealValue) & ">"
                        Else
                            m_strFrom = DecodeMime(strRealValue)
                        End If
                        mvarEncodedFrom = strRealValue
                    Case "sender"
                        m_strSender = DecodeMime(strRealValue)
                        mvarEncodedSender = strRealValue
                    Case "reply-to"
                        m_strReplyTo = DecodeMime(strRealValue)
                        mvarEncodedReplyTo = strRealValue
                    Case "to"
                        m_strMessageTo = strRealValue
                    Case "cc"
                        If strPrevField = "cc" Then
                            m_strCC = m_strCC + strRealValue
                        Else
                            m_strCC = strRealValue
                        End If
                    Case "bcc"
                        If strPrevField = "bcc" Then
                            m_strBCC = m_strBCC + strRealValue
                        Else
                            m_strBCC = strRealValue
                        End If
                    Case "domainkey-signature"
                        ' All lines of the signature header build up into DomainKey, which was
                        ' cleared before the loop.
                        DomainKey = DomainKey & strRealValue
                    Case "message-id"
                        m_strMessageID = strRealValue
                    Case "in-reply-to"
                        m_strInReplyTo = strRealValue
                    Case "user-agent"
                        m_strUserAgent = strRealValue
                    Case "x-originating-ip"
                        m_strOrigIP = strRealValue
                    Case "references"
                        m_strReferences = strRealValue
                    Case "return-receipt-to"
                        Me.ReturnReceiptTo = strRealValue
                    Case "keywords"
                        m_strKeywords = strRealValue
                    Case "subject"
                        ' Folded subjects are joined with a space on the decoded side and with
                        ' nothing on the undecoded side.
                        If strPrevField = "subject" Then
                            m_strSubject = m_strSubject + " " + DecodeMime(strRealValue)
                            mvarEncodedSubject = mvarEncodedSubject + strRealValue
                        Else
                            m_strSubject = DecodeMime(strRealValue)
                            mvarEncodedSubject = strRealValue
                        End If
                        ' Removes any line break left in the decoded subject.
                        m_strSubject = Replace(m_strSubject, vbCrLf, "")
                    Case "comments"
                        m_strComments = strRealValue
                    Case "encrypted"
                        m_strEncrypted = strRealValue
                    Case "date"
                        m_strSendDate = strRealValue
                        cText.EatCrapFromEnd(m_strSendDate)
                    ' LCase on the constant matches it against the already lowercased field name;
                    ' X-Receive-Date is the header RawMessage adds.
                    Case LCase("X-Receive-Date")
                        m_strReceiveDate = strRealValue
                        cText.EatCrapFromEnd(m_strReceiveDate)
                    Case "content-type"
                        ' Only the first Content-Type of the top-level block is kept; its
                        ' parameter lines inherit the field name but are ignored here.
                        If ContentTypeMain = "" Then
                            ContentTypeMain = Replace(strRealValue, ";", "")
                        End If
                    Case LCase("X-Message-Read")
                        ' Val("1") is 1, so only a numeric 1 sets the flag; blank or any other
                        ' value clears it. The same rule holds for the HighPriority and Replied
                        ' headers that RawMessage writes back.
                        If Val(strRealValue) = 1 Then
                            mvarRead = True
                        Else
                            mvarRead = False
                        End If
                    Case LCase("X-Message-Tags")
                        ' Drops any stray CR left after the split on CRLF.
                        mvarTAGS = Replace(strRealValue, vbCr, "")
                    Case LCase("X-Message-HighPriority")
                        If Val(strRealValue) = 1 Then
                            HighPriority = True
                        Else
                            HighPriority = False
                        End If
                    Case LCase("X-Message-Replied")
                        If Val(strRealValue) = 1 Then
                            Replied = True
                        Else
                            Replied = False
                        End If
                    Case "x-mailer"
                        XMailer = strRealValue
                    Case "x-spam-status"
                        ' Spam status and report build up over their continuation lines with no
                        ' separator; both were cleared before the loop.
                        XSpamStatus += strRealValue
                    Case "x-spam-report"
                        XSpamReport += strRealValue
                    Case "x-envelope-to"
                        mvarXEnvelopeTo = strRealValue
                    Case "x-spam-tests-failed"
                        mvarSpamTestsFailed = strRealValue
                End Select
                ' Saving the resolved name, not the raw one, lets a run of continuation lines all
                ' map to the header they follow.
                strPrevField = strField
            End If   'End of headers. Begin mime processing
        Next lngLoop

        'content comes before message-id (in this release)
        If Not HeaderOnly Then
            ' The whole message goes in, so the top-level headers act as the first part's header;
            ' a single-part message becomes one stored part whose content is the body.
            NewDecodePart(strMessage)
            CreateStrippedBody()
        End If

        Exit Sub
' Resume Next goes back to the statement after the one that failed, so one bad header line does
' not stop the rest of the parse.
CreateFromText_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Records a file path for MessageFromParts to read and attach; creates the collection when
    ''' none exists.
    ''' </summary>
    Sub AddAttachment(Filename As String)
        If mvarAttachmentNames Is Nothing Then
            mvarAttachmentNames = New Collection
        End If
        mvarAttachmentNames.Add(Filename)
    End Sub

    ''' <summary>
    ''' Only the first "Subject: " in the raw header block is prefixed, and only when it does not
    ''' already start with "SPAM:".
    ''' </summary>
    Sub TagAsSpam()
        Dim lSubjPos As Integer = InStr(m_RawMessage, "Subject: ")
        Dim lBodyPos As Integer = InStr(m_RawMessage, vbCrLf & vbCrLf)
        ' The match is case-sensitive and counts only when it lies before the first blank line, so
        ' a "Subject: " inside the body is never changed.
        If lSubjPos > 0 And (lBodyPos = 0 Or lSubjPos < lBodyPos) Then
            If Mid(m_RawMessage, lSubjPos, 14) <> "Subject: SPAM:" Then
                ' Left(pos+8) keeps "Subject: " (9 characters) and Mid(pos+9) keeps the rest, e.g.
                ' "Subject: Hi" becomes "Subject: SPAM: Hi".
                m_RawMessage = Left(m_RawMessage, lSubjPos + 8) & "SPAM: " & Mid(m_RawMessage, lSubjPos + 9)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces the stored text without parsing it again, so the header fields and parts keep their
    ''' earlier values.
    ''' </summary>
    Sub ReplaceRawMessage(NewRawMessage As String)
        m_RawMessage = NewRawMessage
    End Sub
    ''' <summary>
    ''' Returns the stored or built text with status headers matched to the current properties,
    ''' adding each missing header just before the first blank line; the result is not stored, so
    ''' each call works from the stored text again.
    ''' </summary>
    Function RawMessage() As String
        Dim Start As Integer
        Dim lEndLoc As Integer

        On Error GoTo RawMessage_Error

        RawMessage = m_RawMessage
        ' A message built through its properties has no raw text until it is made from its parts.
        If RawMessage = "" Then RawMessage = MessageFromParts()

        If Not Read Then
            ' The copy with its CRLF is removed first, then any bare copy, such as one at the very
            ' end of the text.
            RawMessage = RawMessage.Replace("X-Message-Read: 1" & vbCrLf, "")
            RawMessage = RawMessage.Replace("X-Message-Read: 1", "")
        Else
            ' Adds the header only when the exact "X-Message-Read: 1" line is absent.
            If InStr(RawMessage, "X-Message-Read: 1" & vbCrLf) = 0 Then
                ' Insertion example: for "A: b\r\n\r\nHi" the blank line starts at 5, giving "A:
                ' b\r\nX-Message-Read: 1\r\n\r\nHi"; Mid(Start+4) skips the 4-character separator.
                Start = InStr(RawMessage, vbCrLf + vbCrLf)
                ' Text with no blank line gets no header added.
                If Start > 0 Then
                    Dim sbRawMessage As StringBuilder = New StringBuilder()
                    sbRawMessage.Append(Left(RawMessage, Start - 1))
                    sbRawMessage.Append(vbCrLf)
                    sbRawMessage.Append("X-Message-Read: 1")
                    sbRawMessage.Append(vbCrLf + vbCrLf)
                    sbRawMessage.Append(Mid(RawMessage, Start + 4))
                    RawMessage = sbRawMessage.ToString()
                End If
            End If
        End If

        If Not Replied Then
            RawMessage = RawMessage.Replace("X-Message-Replied: 1" & vbCrLf, "")
            RawMessage = RawMessage.Replace("X-Message-Replied: 1", "")
        Else
            If InStr(RawMessage, "X-Message-Replied: 1" & vbCrLf) = 0 Then
                Start = InStr(RawMessage, vbCrLf + vbCrLf)
                If Start > 0 Then
                    Dim sbRawMessage As StringBuilder = New StringBuilder()
                    sbRawMessage.Append(Left(RawMessage, Start - 1))
                    sbRawMessage.Append(vbCrLf)
                    sbRawMessage.Append("X-Message-Replied: 1")
                    sbRawMessage.Append(vbCrLf + vbCrLf)
                    sbRawMessage.Append(Mid(RawMessage, Start + 4))
                    RawMessage = sbRawMessage.ToString()
                End If
            End If
        End If

        ' Any "X-Receive-Date" anywhere in the text, body included, stops the insert; otherwise
        ' the current local time is added, and since the result is not stored back, calls on such
        ' text each carry a new time.
        If InStr(RawMessage, "X-Receive-Date") = 0 Then
            Start = InStr(RawMessage, vbCrLf + vbCrLf)
            If Start > 0 Then
                Dim sbRawMessage As StringBuilder = New StringBuilder()
                sbRawMessage.Append(Left(RawMessage, Start - 1))
                sbRawMessage.Append(vbCrLf)
                sbRawMessage.Append("X-Receive-Date: " & Format(Now, "yyyy-MM-dd HH:mm:ss"))
                sbRawMessage.Append(vbCrLf + vbCrLf)
                sbRawMessage.Append(Mid(RawMessage, Start + 4))
                RawMessage = sbRawMessage.ToString()
            End If


        End If

        If Not HighPriority Then
            RawMessage = RawMessage.Replace("X-Message-HighPriority: 1" & vbCrLf, "")
            RawMessage = RawMessage.Replace("X-Message-HighPriority: 1", "")
        Else
            If InStr(RawMessage, "X-Message-HighPriority: 1" & vbCrLf) = 0 Then
                Start = InStr(RawMessage, vbCrLf + vbCrLf)
                If Start > 0 Then
                    Dim sbRawMessage As StringBuilder = New StringBuilder()
                    sbRawMessage.Append(Left(RawMessage, Start - 1))
                    sbRawMessage.Append(vbCrLf)
                    sbRawMessage.Append("X-Message-HighPriority: 1")
                    sbRawMessage.Append(vbCrLf + vbCrLf)
                    sbRawMessage.Append(Mid(RawMessage, Start + 4))
                    RawMessage = sbRawMessage.ToString()
                End If
            End If
        End If

        Dim lTagPos As Integer
        ' An existing tags header is rewritten from its name up to the next CRLF with the current
        ' Tags, and the function ends there.
        lTagPos = InStr(RawMessage, "X-Message-Tags")
        If lTagPos > 0 Then
            lEndLoc = InStr(lTagPos, RawMessage, vbCrLf)
            Dim sbRawMessage As StringBuilder = New StringBuilder()
            sbRawMessage.Append(Left(RawMessage, lTagPos - 1))
            sbRawMessage.Append("X-Message-Tags: " & Tags)
            ' Mid from lEndLoc keeps the CRLF that ended the old value.
            sbRawMessage.Append(Mid(RawMessage, lEndLoc))
            RawMessage = sbRawMessage.ToString()
            Exit Function
        End If

        ' With no tags header present one is always added, even when Tags is empty, which gives a
        ' line "X-Message-Tags: ".
        Start = InStr(RawMessage, vbCrLf + vbCrLf)

        If Start > 0 Then
            Dim sbRawMessage As StringBuilder = New StringBuilder()
            sbRawMessage.Append(Left(RawMessage, Start - 1))
            sbRawMessage.Append(vbCrLf)
            sbRawMessage.Append("X-Message-Tags: " & Tags)
            sbRawMessage.Append(vbCrLf + vbCrLf)
            sbRawMessage.Append(Mid(RawMessage, Start + 4))
            RawMessage = sbRawMessage.ToString()
        End If

        Exit Function
' Errors are logged and Resume Next carries on, so text changed up to the failing step is still
' returned.
RawMessage_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' The text of a message built through its properties: From, To, CC (when set) and Subject
    ''' headers, then a multipart/mixed body holding MessageBody as plain text and each attached
    ''' file base64-encoded under its file name.
    ''' </summary>
    Private Function MessageFromParts() As String
        ' The GUID in "N" format is 32 hex digits, so the boundary is new on each call and will
        ' not collide with text in the parts.
        Dim Boundary As String = "----=_Part_" & Guid.NewGuid().ToString("N")
        Dim sbRawMessage As StringBuilder = New StringBuilder()
        sbRawMessage.Append("From: " & From & vbCrLf & "To: " & To_Email & vbCrLf)
        If CC <> "" Then sbRawMessage.Append("Cc: " & CC & vbCrLf)
        sbRawMessage.Append("Subject: " & Subject & vbCrLf & "MIME-Version: 1.0" & vbCrLf)
        sbRawMessage.Append("Content-Type: multipart/mixed; boundary=""" & Boundary & """" & vbCrLf & vbCrLf)
        sbRawMessage.Append("--" & Boundary & vbCrLf & "Content-Type: text/plain" & vbCrLf & vbCrLf & MessageBody & vbCrLf)
        If mvarAttachmentNames IsNot Nothing Then
            For Each sFilename As String In mvarAttachmentNames
                ' Only the file name from cFile.FileOnly goes into the part headers, while the
                ' full path is read below.
                Dim sName As String = cFile.FileOnly(sFilename)
                sbRawMessage.Append("--" & Boundary & vbCrLf & "Content-Type: application/octet-stream; name=""" & sName & """" & vbCrLf)
                sbRawMessage.Append("Content-Transfer-Encoding: base64" & vbCrLf & "Content-Disposition: attachment; filename=""" & sName & """" & vbCrLf & vbCrLf)
                ' InsertLineBreaks wraps the base64 text at 76 characters; a file that cannot be
                ' read throws here, and the exception is logged by RawMessage's handler, which
                ' called this function.
                sbRawMessage.Append(Convert.ToBase64String(IO.File.ReadAllBytes(sFilename), Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
            Next
        End If
        ' The boundary with two trailing dashes closes the multipart body.
        sbRawMessage.Append("--" & Boundary & "--")
        Return sbRawMessage.ToString()
    End Function

    ''' <summary>
    ''' Removes the first "X-Receive-Date" line from the stored text, from the name through its
    ''' CRLF, so RawMessage will add a fresh date on its next call; e.g. "A\r\nX-Receive-Date:
    ''' x\r\nB" becomes "A\r\nB".
    ''' </summary>
    Sub RemoveReceiveDate()
        Dim lStartLoc As Integer
        Dim lEndLoc As Integer
        lStartLoc = InStr(m_RawMessage, "X-Receive-Date")
        If lStartLoc > 0 Then
            lEndLoc = InStr(lStartLoc, m_RawMessage, vbCrLf)
            m_RawMessage = Left(m_RawMessage, lStartLoc - 1) & Mid(m_RawMessage, lEndLoc + 2)
        End If
    End Sub

    Private Sub CreateStrippedBody()
        '.StrippedBody takes the first mime and removes carriage returns, maximum is first 120,000 chars thereafter
        '.StrippedBodyHtml takes html, ignores plain text version - this is used for search results display                  
        Dim strTEmpBody As String = ""
        Dim strContentType As String = ""

        On Error GoTo CreateStrippedBody_Error

        If MimePartCount > 0 Then
            ' MimePart is 1-based, so part 1 is the first leaf part stored; a multipart container
            ' is stored after its children.
            strTEmpBody = Me.MimePart(1).Content
            strContentType = Me.MimePart(1).ContentType
            'NOTES: Emails get a little complex!
            '-plain text version of html can come first with html version as second mime so we should use the first mime
            '-however some incoming mail has no preceding plain part so this code takes the html version when available
            If Trim(strTEmpBody) = "" Then
                ' Each later part is put through DecodeMime before its blank test, which part 1 is
                ' not; the first one with text wins.
                For sNum As Short = 2 To MimePartCount
                    strTEmpBody = Me.MimePart(sNum).Content
                    strContentType = Me.MimePart(sNum).ContentType
                    If strTEmpBody <> "" Then strTEmpBody = DecodeMime(strTEmpBody)
                    If Trim(strTEmpBody) <> "" Then Exit For
                Next
            End If
        Else
            strTEmpBody = m_strMessageBody
            'limit to slightly over 100k
            If Len(strTEmpBody) > 120000 Then
                strTEmpBody = ""
            End If
        End If
        ' Application types give an empty body, so binary attachment data never becomes search
        ' text.
        If strContentType.StartsWith("application") = True Then
            strTEmpBody = ""
        End If

        StrippedBody = strTEmpBody
        If Len(StrippedBody) > 0 Then
            ' CRLF pairs go first so each becomes one space rather than two; RemoveDblSpaces then
            ' collapses runs of spaces before the HTML conversions.
            StrippedBody = Replace(StrippedBody, vbCrLf, " ")
            StrippedBody = Replace(StrippedBody, vbCr, " ")
            StrippedBody = Replace(StrippedBody, vbLf, " ")
            StrippedBody = cText.RemoveDblSpaces(StrippedBody)
            cHtml.HTMLConstToChar(StrippedBody)
            cHtml.HTMLToChar(StrippedBody)
        End If

        'html only
        HtmlStrippedBody = strTEmpBody
        ' With no MIME parts the content type stays "", so HtmlStrippedBody is empty for a
        ' single-part message even when StrippedBody has text.
        If (Len(HtmlStrippedBody) > 0) And (strContentType.ToLower.Contains("html") Or strContentType.ToLower.Contains("text")) Then
            ' Line breaks are removed outright here, unlike StrippedBody, which turns them into
            ' spaces.
            HtmlStrippedBody = Replace(HtmlStrippedBody, vbCrLf, "")
            HtmlStrippedBody = Replace(HtmlStrippedBody, vbCr, "")
            HtmlStrippedBody = Replace(HtmlStrippedBody, vbLf, "")
            cHtml.HTMLConstToChar(HtmlStrippedBody)
            cHtml.HTMLToChar(HtmlStrippedBody)
            cHtml.StripHTML(HtmlStrippedBody)
        Else
            HtmlStrippedBody = ""
        End If

        Exit Sub

CreateStrippedBody_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Sub

    ''' <summary>
    ''' Fills every ByRef output from one part header; the BoundaryString output is what
    ''' NewDecodePart keeps as the section name and passes to DecodeMultiPart.
    ''' </summary>
    Private Sub DecodeHeader(ByRef Header As String, ByRef ContentType As String, ByRef ContentEncoding As String, ByRef CharSet As String, ByRef BoundaryString As String, ByRef Format As String)
        'Extracts data from the passed header

        'Examples 
        'Nested multiparts sample from section 5.1.7 of RFC 2049

        'Example1:  
        ' For most cases, this more common form of simple message will be:
        'MIME-Version: 1.0
        'Content-Type: text/html; charset=us-ascii
        'Content-Transfer-Encoding: 7bit

        'Content-Type: Message/External-body; name="BodyFormats.rtf";
        '   site="thumper.bellcore.com"; access-type=anon-ftp;
        '   directory="pub"; mode="image"

        'Content-Type: Message/External-body; name="BodyFormats.rtf";
        '   site="thumper.bellcore.com"; access-type=anon-ftp;
        '   directory="pub"; mode="image"

        'Example2: 
        'MIME-Version: 1.0
        'Content-Type: multipart/mixed; boundary="simple boundary"

        'This is the preamble.  It is to be ignored, though it
        'is a handy place for composition agents to include an
        'explanatory note to non-MIME conformant readers.

        '--simple boundary

        'This is implicitly typed plain US-ASCII text.
        'It does NOT end with a linebreak.
        '--simple boundary
        'Content-type: text/plain; charset=us-ascii

        'This is explicitly typed plain US-ASCII text.
        'It DOES end with a linebreak.

        'Tests needed. Handle these variations too
        '   Content-Transfer-Encoding: quoted-printable
        '   Content-type: text/plain; charset=UTF-8
        '   Content-ID: <222@rfc2049.bar>

        '   Content-Type: multipart/mixed;
        '   boundary="===============2941577617373480804=="

        On Error GoTo DecodeHeader_Error
        ' ContentType uses the first match in the header while encoding, charset and format use
        ' the last, because those three helpers search with InStrRev.
        ContentType = ExtractContentType(Header)
        ContentEncoding = ExtractContentEncoding(Header)
        CharSet = ExtractCharSet(Header)
        Format = ExtractFormat(Header)

        'avoids problems later if content type missing but encoding present
        If ContentType = "" And ContentEncoding <> "" Then ContentType = "text/plain"

        ' Boundary stays "" for leaf parts, which have no boundary parameter.
        BoundaryString = ExtractBoundaryString(Header)

        Exit Sub

DecodeHeader_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns the value after the first "boundary=", found case-insensitively, or "" when there is
    ''' none.
    ''' </summary>
    Private Function ExtractBoundaryString(ByRef StringToSearch As String) As String
        'Returns the Mime boundary string

        '     Sample Header: 
        '   boundary - the mime separator string for multipart messages

        '     Conventions for parsing these header fields:

        'Use a carriage return (CR-'\r'  - char 13 AND a linefeed (LF='\l' - char 10)
        'to end all header fields so that when they are transferred via TCP/IP
        'they can be used by clients on differnet platforms.
        'Only strings and parameters may be defined on more than one line:

        '  Content-type: wordstring/wordstring
        '  (folded string) More text; param=" test string"

        'Names of wordstrings and parameters are case insensitive

        Dim lLocation As Integer
        Dim strRealValue As String
        Dim strChar As String

        ExtractBoundaryString = ""
        strRealValue = ""
        On Error GoTo ExtractBoundaryString_Error

        lLocation = InStr(1, StringToSearch, "boundary=", CompareMethod.Text)
        If lLocation > 0 Then
            lLocation = lLocation + 9
            ' An opening quote is skipped so that the first character read belongs to the value.
            If Mid(StringToSearch, lLocation, 1) = """" Then lLocation = lLocation + 1 ' look for exception case
            Do
                strChar = Mid(StringToSearch, lLocation, 1)
                strRealValue = strRealValue & strChar
                lLocation = lLocation + 1
            Loop Until strChar = """" Or strChar = "" Or strChar = vbCr

            strRealValue = Replace(strRealValue, """", "")
            strRealValue = Replace(strRealValue, vbCr, "")
            strRealValue = Trim(strRealValue)

            ExtractBoundaryString = strRealValue
        End If

        Exit Function

ExtractBoundaryString_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' Returns the lowercased media type of the first Content-Type in the header block, without
    ''' parameters, or "" when none is found.
    ''' </summary>
    Private Function ExtractContentType(StringToSearch As String) As String
        Dim lLocation As Integer
        Dim lNewLocation As Integer
        Dim strRealValue As String
        Dim lBodyLocation As Integer
        Dim lAlt As Integer

        ExtractContentType = ""
        strRealValue = ""
        On Error GoTo ExtractContentType_Error

        ' The header block ends at the first blank line; with no blank line this is 0, so every
        ' match below counts as body and gives "". NewDecodePart passes headers that keep the
        ' blank line for this reason.
        lBodyLocation = InStr(StringToSearch, vbCrLf & vbCrLf)

        'Detect content headers in the body of the message.
        'These should only appear at the top of a MIME part.
        lLocation = InStr(1, StringToSearch, "content-type: ", CompareMethod.Text)
        ' Falls back to a header written with no space after the colon, matched only at the start
        ' of a line.
        If lLocation = 0 Then lLocation = InStr(1, StringToSearch, vbLf & "content-type:", CompareMethod.Text)
        lAlt = InStr(1, StringToSearch, "prev-content-type", CompareMethod.Text)
        ' A "prev-content-type" found later than the first match replaces it.
        If lAlt > lLocation Then lLocation = lAlt

        'If content type is in the message body do not read it
        If lLocation > lBodyLocation Then
            Exit Function
        End If

        If lLocation = 0 Then
            Exit Function
        End If

        ' The value runs from after the colon to the next CRLF, so parameters on folded lines are
        ' not read; e.g. "Content-Type: Text/HTML; charset=x" gives "text/html" once cut at the
        ' semicolon.
        lNewLocation = InStr(lLocation, StringToSearch, ":") + 1
        lLocation = InStr(lNewLocation + 1, StringToSearch, vbCrLf)
        strRealValue = LCase(Mid(StringToSearch, lNewLocation, lLocation - lNewLocation))

        Dim lSemicolonLoc As Integer
        lSemicolonLoc = InStr(strRealValue, ";")
        If lSemicolonLoc <> 0 Then
            strRealValue = Left(strRealValue, lSemicolonLoc - 1)
        End If

        ExtractContentType = Trim(strRealValue)

        Exit Function

ExtractContentType_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    Private Function ExtractContentEncoding(StringToSearch As String) As String
        Dim lLocation As Integer
        Dim lNewLocation As Integer
        Dim strRealValue As String
        Dim lBodyLocation As Integer

        ExtractContentEncoding = ""
        strRealValue = ""

        On Error GoTo ExtractContentEncoding_Error

        lBodyLocation = InStr(StringToSearch, vbCrLf & vbCrLf)

        ' The last Content-Transfer-Encoding in the text is used; e.g. "Content-Transfer-Encoding:
        ' Base64" gives "base64".
        lLocation = InStrRev(StringToSearch, "content-transfer-encoding:", , CompareMethod.Text)
        If lLocation > 0 Then
            lNewLocation = InStr(lLocation, StringToSearch, ":") + 1
            lLocation = InStr(lNewLocation + 1, StringToSearch, vbCrLf)
        Else
            Exit Function
        End If

        'If content encoding is in the message body do not read it
        If lLocation > lBodyLocation Then
            ' A match whose line ends past the header block, or a block with no blank line, gives
            ' "".
            Exit Function
        End If

        If lLocation = 0 Then
            Exit Function
        End If

        strRealValue = LCase(Mid(StringToSearch, lNewLocation, lLocation - lNewLocation))

        Dim lSemicolonLoc As Integer
        lSemicolonLoc = InStr(strRealValue, ";")
        If lSemicolonLoc <> 0 Then
            strRealValue = Left(strRealValue, lSemicolonLoc - 1)
        End If

        ExtractContentEncoding = Replace(Trim(strRealValue), """", "")

        Exit Function

ExtractContentEncoding_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' Returns the last charset parameter, lowercased and unquoted, e.g. charset="UTF-8" gives
    ''' "utf-8"; NewDecodePart uppercases it again for the encoded word.
    ''' </summary>
    Private Function ExtractCharSet(StringToSearch As String) As String
        Dim lLocation As Integer
        Dim lNewLocation As Integer
        Dim strRealValue As String
        Dim lBodyLocation As Integer

        ExtractCharSet = ""
        strRealValue = ""
        On Error GoTo ExtractCharSet_Error

        lBodyLocation = InStr(StringToSearch, vbCrLf & vbCrLf)

        lLocation = InStrRev(StringToSearch, "charset=", , CompareMethod.Text)
        If lLocation > 0 Then
            ' The value starts after the "=" and runs to the next CRLF, then is cut at any
            ' semicolon.
            lNewLocation = InStr(lLocation, StringToSearch, "=") + 1
            lLocation = InStr(lNewLocation + 1, StringToSearch, vbCrLf)
        Else
            Exit Function
        End If

        'If content type is in the message body do not read it
        If lLocation > lBodyLocation Then
            Exit Function
        End If

        If lLocation = 0 Then
            Exit Function
        End If

        strRealValue = LCase(Mid(StringToSearch, lNewLocation, lLocation - lNewLocation))

        Dim lSemicolonLoc As Integer
        lSemicolonLoc = InStr(strRealValue, ";")
        If lSemicolonLoc <> 0 Then
            strRealValue = Left(strRealValue, lSemicolonLoc - 1)
        End If
        ExtractCharSet = Replace(Trim(strRealValue), """", "")

        Exit Function

ExtractCharSet_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' Same scheme as ExtractCharSet for the format parameter, e.g. format=flowed gives "flowed".
    ''' </summary>
    Private Function ExtractFormat(StringToSearch As String) As String
        Dim lLocation As Integer
        Dim lNewLocation As Integer
        Dim strRealValue As String
        Dim lBodyLocation As Integer

        ExtractFormat = ""
        strRealValue = ""
        On Error GoTo ExtractFormat_Error

        lBodyLocation = InStr(StringToSearch, vbCrLf & vbCrLf)

        lLocation = InStrRev(StringToSearch, "format=", , CompareMethod.Text)
        If lLocation > 0 Then
            lNewLocation = InStr(lLocation, StringToSearch, "=") + 1
            lLocation = InStr(lNewLocation + 1, StringToSearch, vbCrLf)
        Else
            Exit Function
        End If

        'If Format is in the message body do not read it
        If lLocation > lBodyLocation Then
            Exit Function
        End If

        If lLocation = 0 Then
            Exit Function
        End If

        strRealValue = LCase(Mid(StringToSearch, lNewLocation, lLocation - lNewLocation))

        Dim lSemicolonLoc As Integer
        lSemicolonLoc = InStr(strRealValue, ";")
        If lSemicolonLoc <> 0 Then
            strRealValue = Left(strRealValue, lSemicolonLoc - 1)
        End If
        ExtractFormat = Replace(Trim(strRealValue), """", "")

        Exit Function

ExtractFormat_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' Returns the part's file name, a fixed name for some unnamed HTML parts, or "" when the part
    ''' is not treated as an attachment.
    ''' </summary>
    Private Function ExtractFilename(StringToSearch As String, ContentType As String, ContentEncoding As String) As String
        'name= is also found in the body of text
        'start key reader at beginning of line. Start body reader after header key is found
        Dim lHeaderEndLoc As Integer
        Dim lLocation As Integer
        Dim lStartSearch As Integer
        Dim strRealValue As String
        Dim strChar As String

        ExtractFilename = ""
        strRealValue = ""

        On Error GoTo ExtractFilename_Error
        ' Search is case-insensitive and also matches inside "filename="; the "name*1=" form is
        ' tried only when no "name=" exists.
        lLocation = InStr(LCase(StringToSearch), "name=")
        ' lStartSearch is the length of the matched key, so adding it points at the first
        ' character of the value.
        lStartSearch = 5
        If lLocation = 0 Then
            lLocation = InStr(LCase(StringToSearch), "name*1=")
            lStartSearch = 7
        End If

        lHeaderEndLoc = InStr(StringToSearch, vbCrLf & vbCrLf)
        ' A name found past the header block belongs to the body and is ignored.
        If lLocation > lHeaderEndLoc Then
            Exit Function
        End If

        If lLocation = 0 Then
            'No filename in header, now do a hack test for content-type of html and add dummy filename
            'This caused a lot of trouble with spammers using an 'html part' to contain their malicious code in send emails!

            If ContentType = "text/html" Then
                ' Unnamed HTML that is unencoded or quoted-printable gets a fixed name so it is
                ' listed as an attachment; base64 HTML does not.
                If ContentEncoding = "" Or ContentEncoding = "quoted-printable" Then
                    ExtractFilename = "View email as web page.html"
                End If

            End If

            Exit Function
        End If

        lLocation = lLocation + lStartSearch

        strRealValue = ""
        ' Quotes and "=" are dropped and do not end the loop; reading stops at a semicolon, a CR
        ' or the end of the text, e.g. name="a b.pdf"; reads "a b.pdf;" and the semicolon is
        ' removed below.
        Do
            strChar = Mid(StringToSearch, lLocation, 1)
            If strChar <> """" And strChar <> "=" Then strRealValue = strRealValue & strChar Else strChar = ""
            lLocation = lLocation + 1
        Loop Until strChar = ";" Or strChar = vbCr Or strChar = """" Or lLocation > Len(StringToSearch)
        strRealValue = Replace(strRealValue, """", "")
        strRealValue = Replace(strRealValue, vbCr, "")
        strRealValue = Replace(strRealValue, ";", "")
        ' Any "Attachment:" text picked up in the value is removed.
        strRealValue = Replace(strRealValue, "Attachment:", "")
        ExtractFilename = Trim(strRealValue)
        'hack for xslx files incorrectly stored with no extension - added 29/12/2019
        If StringToSearch.Contains(".xlsx" & """") And Not ExtractFilename.Contains(".") Then ExtractFilename += ".xlsx"

        Exit Function

ExtractFilename_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' Adds an extension only to names with no dot, chosen by content type, e.g. "photo" with
    ''' image/jpeg becomes "photo.jpg"; other types keep the name as it is.
    ''' </summary>
    Private Function AppendExtension(ByVal Filename As String, ByVal ContentType As String) As String
        On Error GoTo AppendExtension_Error


        If InStr(Filename, ".") = 0 Then
            Select Case ContentType
                Case "text/msword", "application/msword"
                    If cFile.ExtOnly(LCase(Filename)) <> "doc" Then Filename = Filename & ".doc"
                Case "image/jpeg", "image/jpg", "image/pjpeg"
                    If cFile.ExtOnly(LCase(Filename)) <> "jpg" Then
                        Filename = Filename & ".jpg"
                    End If
                Case "message/rfc822"
                    If cFile.ExtOnly(LCase(Filename)) <> "eml" Then
                        Filename = Filename & ".eml"
                    End If
            End Select
        End If

        'REM get rid of invalid filename chars so program won't crash 
        'when writing files/folders to disks
        cFile.CleanString(Filename)

        AppendExtension = Filename
        Exit Function

AppendExtension_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Function

    ''' <summary>
    ''' Creates the parts collection on first use, otherwise empties it.
    ''' </summary>
    Sub DeleteMimeParts()
        If MimeParts Is Nothing Then
            MimeParts = New Collection
            Exit Sub
        End If
        MimeParts.Clear()
    End Sub

    ''' <summary>
    ''' Empties or creates the names collection and clears HasAttachment, so both stay in step.
    ''' </summary>
    Sub ClearAttachments()
        If mvarAttachmentNames IsNot Nothing Then
            mvarAttachmentNames.Clear()
        Else
            mvarAttachmentNames = New Collection
        End If
        Me.HasAttachment = False
    End Sub

    ''' <summary>
    ''' Wraps one decoded part in a clsMimeType and adds it to the end of MimeParts.
    ''' </summary>
    Private Sub AddMimePart(ContentType As String, ByRef Content As String, Filename As String, SectionName As String, Encoding As String, Charset As String, Format As String)
        Dim clsMime As clsMimeType

        On Error GoTo AddMimePart_Error

        clsMime = New clsMimeType
        clsMime.ContentType = ContentType
        clsMime.Filename = Filename
        clsMime.SectionName = SectionName
        ' Any CR left on the encoding value is removed before it is stored.
        clsMime.Encoding = Replace(Encoding, vbCr, "")
        clsMime.Charset = Charset
        clsMime.Format = Format

        cText.EatCrapFromEnd(Content)
        clsMime.Content = Content

        ' Size is the character count of the content as stored.
        clsMime.Size = Len(Content)

        MimeParts.Add(clsMime)
        Exit Sub
AddMimePart_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod().Name, Modulename)
        Resume Next

    End Sub

    ''' <summary>
    ''' Walks the parts between "--" plus Boundary delimiters and sends each one back through
    ''' NewDecodePart, so nested multiparts are handled by recursion.
    ''' </summary>
    Private Sub DecodeMultiPart(ByRef PieceOfText As String, ByRef Boundary As String)
        'Decodes a multipart MIME message, redirecting each piece of text to the advanced MIME decoder
        Dim lBoundary1Pos As Integer 'Position of boundary text characters for start of each mime section
        Dim lPartStartPos As Integer 'The first cvharactr of a mime part after its boundary text
        Dim lPartCount As Short 'Number of mime parts found

        Dim strTempText As String

        lBoundary1Pos = 0 'Parts will have gaps between them where there are no characters, this is not an error
        lPartStartPos = InStr(PieceOfText, "--" + Boundary)

        'Extract each chunk of text and decode
        Do While lPartStartPos > 0
            ' Skips the delimiter line: 2 for "--", the boundary itself and 2 for its CRLF; e.g.
            ' boundary "b" found at 10 gives part text from 15.
            lBoundary1Pos = lPartStartPos + Len(Boundary) + 4
            lPartStartPos = InStr(lBoundary1Pos, PieceOfText, "--" + Boundary)

            If lBoundary1Pos > 0 And lPartStartPos > 0 Then
                lPartCount = lPartCount + 1
                ' The part ends one character before the next delimiter, which leaves out the LF
                ' just before it.
                strTempText = Mid(PieceOfText, lBoundary1Pos, lPartStartPos - lBoundary1Pos - 1)
                NewDecodePart(strTempText)

            ElseIf lBoundary1Pos > 0 And InStr(lBoundary1Pos, PieceOfText, "--") = 0 AndAlso Len(PieceOfText) - lBoundary1Pos > 50 Then
                '==29/07/2016 fix / IndexOutOfRangeException was unhandled by user code  System.ArgumentOutOfRangeException: 'Index and length must refer to a location within the String.

                strTempText = Mid(PieceOfText, lBoundary1Pos)
                ' The text after the last delimiter is decoded only when no further "--" follows
                ' and more than 50 characters remain; otherwise the loop ends with lPartStartPos
                ' at 0.
                NewDecodePart(strTempText)

            End If
        Loop

    End Sub

    ''' <summary>
    ''' Decodes one block: a multipart body is split further, a named part is stored undecoded as an
    ''' attachment, and any other part is decoded from quoted-printable or base64 before AddMimePart
    ''' stores it.
    ''' </summary>
    Private Sub NewDecodePart(ByRef PieceOfText As String)
        'Decodes one block of text
        'Split the text at 2 continuous line feeds
        Dim sHeader As String
        Dim sBody As String
        Dim sSectionName As String
        Dim strContentType As String
        Dim strContentEncoding As String
        Dim sCharSet As String
        Dim sFilename As String
        Dim strFormat As String

        Dim lBodyStart As Integer
        Dim vFoundBoundary As Boolean

        On Error GoTo NewDecodePart_Error

        'Get the basic fields for the new mime part
        strFormat = ""
        sSectionName = ""
        strContentEncoding = ""
        sCharSet = ""
        sFilename = ""
        strContentType = ""
        sBody = ""

        ' With no blank line this is 0, so the header becomes the first 3 characters and the body
        ' starts at the 4th.
        lBodyStart = InStr(PieceOfText, vbCrLf & vbCrLf)
        ' The header keeps its closing blank line so the Extract helpers can find where the header
        ' block ends.
        sHeader = Left(PieceOfText, lBodyStart + 3)
        sBody = Mid(PieceOfText, lBodyStart + 4)
        If Left(sBody, 4) = vbCrLf + vbCrLf Then sBody = Mid(sBody, 5) 'can be a spurious empty line here

        DecodeHeader(sHeader, strContentType, strContentEncoding, sCharSet, sSectionName, strFormat)

        ' After DecodeMultiPart stores the child parts, execution still reaches AddMimePart below,
        ' so the container itself is stored after its children with its raw body as content.
        If InStr(1, strContentType, "multipart/", CompareMethod.Text) = 1 Then
            DecodeMultiPart(sBody, sSectionName)
        Else
            ' Named parts keep their raw, still-encoded body; only unnamed parts are decoded
            ' below.
            sFilename = ExtractFilename(sHeader, strContentType, strContentEncoding)
            If sFilename <> "" Then
                sFilename = AppendExtension(sFilename, strContentType)
                mvarAttachmentNames.Add(sFilename)
                m_bHasAttachment = True
            Else
                Select Case strContentType
                    Case "message/rfc822"
                        'shows up as empty file if create with missing name but works otherwise
                        If sFilename = "" Then
                            ' Unnamed attached messages are numbered per parse, e.g. the first
                            ' becomes "Attached_Msg 1.eml".
                            AttachedEmailCount += 1
                            sFilename = "Attached_Msg " & Trim(AttachedEmailCount) & ".eml"
                            mvarAttachmentNames.Add(sFilename)
                            m_bHasAttachment = True
                        End If
                    Case Else
                        ' Soft line breaks "=" plus CRLF or CR are removed first, then every LF,
                        ' so hard line breaks remain only as bare CRs.
                        If strContentEncoding = "quoted-printable" Then
                            cText.EatCrapFromEnd(sBody)
                            cText.EatCrapFromStart(sBody)

                            sBody = Replace(sBody, "=" & vbCrLf, "")
                            sBody = Replace(sBody, "=" & vbCr, "")
                            sBody = Replace(sBody, Chr(10), "")
                            ' A "?" before an escape is written as =3F so it cannot close the
                            ' wrapping encoded-word early. The whole body is then decoded as one
                            ' Q-encoded word in the part's charset.
                            sBody = Replace(sBody, "?=", "=3F=")
                            ' e.g. charset "utf-8" wraps the body as "=?UTF-8?Q?" plus the body
                            ' plus "?=" for DecodeMime.
                            sBody = DecodeMime("=?" + sCharSet.ToUpper() + "?Q?" + sBody + "?=")

                            ' Clearing the encoding marks the stored content as already decoded;
                            ' AsMail decodes base64 again only when Encoding still reads "base64".
                            strContentEncoding = ""

                        ElseIf strContentEncoding = "base64" Then
                            sBody = cHtml.DecodeMime64String(sBody)
                            strContentEncoding = ""
                        End If
                        ' Applied to every unnamed part that is not an attached message, whether
                        ' or not it was decoded above.
                        sBody = cText.RemoveDblSpaces(sBody)
                End Select
            End If
        End If

        AddMimePart(strContentType, sBody, sFilename, sSectionName, strContentEncoding, sCharSet, strFormat)

        vFoundBoundary = True
        Exit Sub

NewDecodePart_Error:
        cLog.AddAction(Err.Description, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns True for an empty filter, or when any non-empty comma-separated entry appears
    ''' anywhere in the tag list, ignoring case; otherwise the default False. Entries are not
    ''' trimmed and match as substrings, e.g. "work" matches "homework" and "a, b" looks for " b"
    ''' with its space.
    ''' </summary>
    Public Function TagsPresent(TagFilter As String) As Boolean
        'Return true if any of the filtered tags is present
        Dim oneTag As String
        Dim iLoop As Short
        Dim arrFilterTags() As String


        If TagFilter = "" Then
            TagsPresent = True
        Else
            arrFilterTags = Split(TagFilter, ",")

            For iLoop = 0 To UBound(arrFilterTags)
                oneTag = arrFilterTags(iLoop)
                If oneTag <> "" Then
                    If InStr(1, mvarTAGS, oneTag, CompareMethod.Text) > 0 Then
                        TagsPresent = True
                        Exit For
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Joins the names with " * " after each, including the last, e.g. "a.pdf * b.jpg * "; an empty
    ''' or missing collection gives "".
    ''' </summary>
    Public ReadOnly Property AttachmentFilenames() As String
        Get
            Dim iLoop As Short
            Dim sFilenames As String
            If mvarAttachmentNames Is Nothing Then
                Return ""
            End If

            Dim sb As System.Text.StringBuilder
            sb = New System.Text.StringBuilder()
            For iLoop = 1 To mvarAttachmentNames.Count
                sb.Append(mvarAttachmentNames(iLoop) & " * ")
            Next
            sFilenames = sb.ToString()

            Return sFilenames
        End Get
    End Property

    ''' <summary>
    ''' Converts the raw Date header through a new clsTimezone on each read.
    ''' </summary>
    Public ReadOnly Property SendDateInLocalZone() As Date
        Get
            Dim cTzone As clsTimezone
            cTzone = New clsTimezone
            SendDateInLocalZone = cTzone.ConvertToLocalTimeZone(m_strSendDate)
        End Get
    End Property

    ''' <summary>
    ''' Default, 1-based property; with no collection or an index past the count it returns a new
    ''' empty clsMimeType instead of failing, but the index has to be 1 or more for Collection.Item.
    ''' </summary>
    Default Public ReadOnly Property MimePart(Index As Short) As clsMimeType
        Get
            If MimeParts Is Nothing Then
                MimePart = New clsMimeType
                Exit Property
            End If

            If Index <= MimeParts.Count Then
                MimePart = MimeParts.Item(Index)
            Else
                MimePart = New clsMimeType
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns 0, the Short default, while the collection is Nothing.
    ''' </summary>
    ReadOnly Property MimePartCount() As Short
        Get
            If MimeParts Is Nothing Then Exit Property
            MimePartCount = MimeParts.Count
        End Get
    End Property

    Property SpamTestsFailed() As String
        Get
            SpamTestsFailed = Me.mvarSpamTestsFailed
        End Get
        Set(Value As String)
            Me.mvarSpamTestsFailed = Value
        End Set
    End Property

    Property XEnvelopeTo() As String
        Get
            XEnvelopeTo = mvarXEnvelopeTo
        End Get
        Set(Value As String)
            mvarXEnvelopeTo = Value
        End Set
    End Property

    Property Deleted() As Boolean
        Get
            Deleted = mvarDeleted
        End Get
        Set(Value As Boolean)
            mvarDeleted = Value
        End Set
    End Property

    Property HasAttachment() As Boolean
        Get
            HasAttachment = m_bHasAttachment
        End Get
        Set(Value As Boolean)
            m_bHasAttachment = Value
        End Set
    End Property

    Property Read() As Boolean
        Get
            Read = mvarRead
        End Get
        Set(Value As Boolean)
            mvarRead = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter trims, turns a lone "," into "", and drops one leading comma, e.g. ",a,b" becomes
    ''' "a,b"; trailing commas stay.
    ''' </summary>
    Property Tags() As String
        Get
            Tags = mvarTAGS
        End Get
        Set(Value As String)
            mvarTAGS = Trim(Value)
            If mvarTAGS = "," Then mvarTAGS = ""
            If Len(mvarTAGS) > 1 Then
                If Left(mvarTAGS, 1) = "," Then mvarTAGS = Mid(mvarTAGS, 2)
            End If
        End Set
    End Property

    Property FromAccountID() As Integer
        Get
            FromAccountID = m_iFromAccountID
        End Get
        Set(Value As Integer)
            m_iFromAccountID = Value
        End Set
    End Property

    Property Colour() As System.Drawing.Color
        Get
            Colour = m_lColour
        End Get
        Set(Value As System.Drawing.Color)
            m_lColour = Value
        End Set
    End Property

    ''' <summary>
    ''' Kilobytes as set by CreateFromText unless a caller sets it.
    ''' </summary>
    Property Size() As Single
        Get
            Size = m_sSize
        End Get
        Set(Value As Single)
            m_sSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live collection itself, so changes made by a caller show up in this message;
    ''' Nothing before the first parse or AddAttachment.
    ''' </summary>
    ReadOnly Property AttachmentNames() As Collection
        Get
            AttachmentNames = mvarAttachmentNames
        End Get
    End Property

    Property Headers() As String
        Get
            Headers = m_strHeaders
        End Get
        Set(strNewValue As String)
            m_strHeaders = strNewValue
        End Set
    End Property

    ''' <summary>
    ''' The case of the returned name shows read state, lowercase when read and uppercase when not;
    ''' the stored value is unchanged. ZipContainer follows the same rule.
    ''' </summary>
    Property Filename() As String
        Get
            If Read Then
                Filename = LCase(m_strFilename)
            Else
                'no read? need some way of letting the user know
                Filename = UCase(m_strFilename)
            End If
        End Get
        Set(strNewValue As String)
            m_strFilename = strNewValue
        End Set
    End Property

    Property ZipContainer() As String
        Get
            If Read Then
                ZipContainer = LCase(m_strZipContainer)
            Else
                'no read? need some way of letting the user know
                ZipContainer = UCase(m_strZipContainer)
            End If
        End Get
        Set(strNewValue As String)
            m_strZipContainer = strNewValue
        End Set
    End Property

    Property Zipped() As Boolean
        Get
            Zipped = mvarZipped
        End Get
        Set(blZipped As Boolean)
            mvarZipped = blZipped
        End Set
    End Property

    Property DestFolder() As String
        Get
            DestFolder = m_strDestFolder
        End Get
        Set(strNewValue As String)
            m_strDestFolder = strNewValue
        End Set
    End Property

    ''' <summary>
    ''' Raw body after the first blank line, undecoded.
    ''' </summary>
    Property MessageBody() As String
        Get
            MessageBody = m_strMessageBody
        End Get
        Set(strNewValue As String)
            m_strMessageBody = strNewValue
        End Set
    End Property

    ''' <summary>
    ''' Full text as given to the last successful split in CreateFromText.
    ''' </summary>
    Property Messagetext() As String
        Get
            Messagetext = m_strMessageText
        End Get
        Set(strNewValue As String)
            m_strMessageText = strNewValue
        End Set
    End Property

    Property Encrypted() As String
        Get
            Encrypted = m_strEncrypted
        End Get
        Set(strNewValue As String)
            m_strEncrypted = strNewValue
        End Set
    End Property

    Property Comments() As String
        Get
            Comments = m_strComments
        End Get
        Set(strNewValue As String)
            m_strComments = strNewValue
        End Set
    End Property

    Property Keywords() As String
        Get
            Keywords = m_strKeywords
        End Get
        Set(strNewValue As String)
            m_strKeywords = strNewValue
        End Set
    End Property

    Property References() As String
        Get
            References = m_strReferences
        End Get
        Set(strNewValue As String)
            m_strReferences = strNewValue
        End Set
    End Property

    Property InReplyTo() As String
        Get
            InReplyTo = m_strInReplyTo
        End Get
        Set(strNewValue As String)
            m_strInReplyTo = strNewValue
        End Set
    End Property

    Property OrigIP() As String
        Get
            OrigIP = m_strOrigIP
        End Get
        Set(strIP As String)
            m_strOrigIP = strIP
        End Set
    End Property

    Property UserAgent() As String
        Get
            UserAgent = m_strUserAgent
        End Get
        Set(strNewValue As String)
            m_strUserAgent = strNewValue
        End Set
    End Property

    Property To_Email() As String
        Get
            To_Email = m_To
            ' Falls back to the decoded Delivered-To value whenever no To value is held.
            If To_Email = "" Then
                'complicated to explain (spurious to for some files like 3102pgzd.sjm
                To_Email = DeliveredTo_Email
            End If
        End Get
        Set(strNewValue As String)
            ' The setter stores the value as given in the undecoded copy and the DecodeMime
            ' result, rather than the parser's "Name <address>" form.
            mvarEncodedTo_Email = strNewValue
            m_To = DecodeMime(strNewValue)
        End Set
    End Property

    ''' <summary>
    ''' Setter keeps the value as given and its decoded form, like the other address setters.
    ''' </summary>
    Property DeliveredTo_Email() As String
        Get
            DeliveredTo_Email = m_DeliveredTo
        End Get
        Set(strNewValue As String)
            mvarEncodedDeliveredTo = strNewValue
            m_DeliveredTo = DecodeMime(strNewValue)
        End Set
    End Property

    Property BCC() As String
        Get
            BCC = m_strBCC
        End Get
        Set(strNewValue As String)
            m_strBCC = strNewValue
        End Set
    End Property

    Property CC() As String
        Get
            CC = m_strCC
        End Get
        Set(strNewValue As String)
            m_strCC = strNewValue
        End Set
    End Property

    Property Sender() As String
        Get
            Sender = m_strSender
        End Get
        Set(strNewValue As String)
            mvarEncodedSender = strNewValue
            m_strSender = DecodeMime(strNewValue)
        End Set
    End Property

    Property ReplyTo() As String
        Get
            ReplyTo = m_strReplyTo
        End Get
        Set(strNewValue As String)
            mvarEncodedReplyTo = strNewValue
            m_strReplyTo = DecodeMime(strNewValue)
        End Set
    End Property

    ''' <summary>
    ''' Subject, From, Sender and ReplyTo setters all keep the value as given in the Encoded copy
    ''' and store the DecodeMime result for reading.
    ''' </summary>
    Property Subject() As String
        Get
            Subject = m_strSubject
        End Get
        Set(strNewValue As String)
            mvarEncodedSubject = strNewValue
            m_strSubject = DecodeMime(strNewValue)
        End Set
    End Property

    Property From() As String
        Get
            From = m_strFrom
        End Get
        Set(strNewValue As String)
            mvarEncodedFrom = strNewValue
            m_strFrom = DecodeMime(strNewValue)
        End Set
    End Property

    Property MessageTo() As String
        Get
            MessageTo = m_strMessageTo
        End Get
        Set(strNewValue As String)
            m_strMessageTo = strNewValue
        End Set
    End Property

    Property MessageID() As String
        Get
            MessageID = m_strMessageID
        End Get
        Set(strNewValue As String)
            m_strMessageID = strNewValue
        End Set
    End Property

    Property SendDate() As String
        Get
            SendDate = m_strSendDate
        End Get
        Set(strNewValue As String)
            m_strSendDate = strNewValue
        End Set
    End Property

    Property Received() As String
        Get
            Received = m_strReceived
        End Get
        Set(strNewValue As String)
            m_strReceived = strNewValue
        End Set
    End Property

    Property ReceiveDate() As String
        Get
            ReceiveDate = m_strReceiveDate
        End Get
        Set(strNewValue As String)
            m_strReceiveDate = strNewValue
        End Set
    End Property

    Property ReturnPath() As String
        Get
            ReturnPath = m_strReturnPath
        End Get
        Set(strNewValue As String)
            m_strReturnPath = strNewValue
        End Set
    End Property

    ''' <summary>
    ''' Returns SourceData encoded as bytes of the named charset by converting its UTF-16 bytes with
    ''' Encoding.Convert; GetEncoding throws for a charset name it does not know.
    ''' </summary>
    Private Function DecodeString(ByRef SourceData As String, ByRef CharSet As String) As Byte()
        Dim data() As Byte = System.Text.Encoding.Unicode.GetBytes(SourceData)
        Dim sourceEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(CharSet)
        Return System.Text.Encoding.Convert(System.Text.Encoding.Unicode, sourceEnc, data)
    End Function

    ''' <summary>
    ''' The Encoded properties return each header value as read or set, before MIME word decoding.
    ''' </summary>
    ReadOnly Property EncodedSubject() As String
        Get
            EncodedSubject = mvarEncodedSubject
        End Get
    End Property

    ReadOnly Property EncodedTo_Email() As String
        Get
            EncodedTo_Email = mvarEncodedTo_Email
        End Get
    End Property

    ReadOnly Property EncodedFrom() As String
        Get
            EncodedFrom = mvarEncodedFrom
        End Get
    End Property

    ReadOnly Property EncodedReplyTo() As String
        Get
            EncodedReplyTo = mvarEncodedReplyTo
        End Get
    End Property

    ReadOnly Property EncodedDeliveredTo() As String
        Get
            EncodedDeliveredTo = mvarEncodedDeliveredTo
        End Get
    End Property

    ReadOnly Property EncodedSender() As String
        Get
            EncodedSender = mvarEncodedSender
        End Get
    End Property

    ReadOnly Property isUnicode() As Boolean
        Get
            isUnicode = mvarUnicode
        End Get
    End Property

End Class
