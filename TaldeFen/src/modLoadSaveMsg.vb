' Turns stored mail into clsMessage objects and writes them back to disk, reading either a plain
' message file or an entry inside a zip archive. The four public read functions all pass through
' ReadMessage. It takes the zip path when a container name is given and the plain-file path
' otherwise. Both paths end in clsMessage.CreateFromText, for the header only or the full text.
' SaveMessage records whether a message has been read in the letter case of its file name, and it
' erases the file when the message text is empty. ReadFromEML and SaveMessage log exceptions
' through cLog instead of raising them.
Imports System.IO
Imports System.Text
Imports SJVars.clsShared

' Handles reading/writing messages to/from the disk
Public Module modLoadSaveMsg

    Private Const Modulename As String = "modLoadSaveMsg"

    Public Function ReadMessageHeader(ByVal MessageFilename As String) As clsMessage
        ReadMessageHeader = ReadMessage(MessageFilename, True, "")
    End Function
    Public Function ReadMessageHeader(ByVal MessageFilename As String, ByVal FromZipFilename As String) As clsMessage
        ReadMessageHeader = ReadMessage(MessageFilename, True, FromZipFilename)
    End Function
    Public Function ReadFullMessage(ByVal MessageFilename As String) As clsMessage
        ReadFullMessage = ReadMessage(MessageFilename, False, "")
    End Function
    Public Function ReadFullMessage(ByVal MessageFilename As String, ByVal FromZipFilename As String) As clsMessage
        ReadFullMessage = ReadMessage(MessageFilename, False, FromZipFilename)
    End Function

    ''' <summary>
    ''' An empty FromZipFilename selects the plain-file reader; any other value selects the zip
    ''' reader.
    ''' </summary>
    Private Function ReadMessage(ByVal MessageFilename As String, ByVal HeaderOnly As Boolean, ByVal FromZipFilename As String) As clsMessage
        If FromZipFilename = "" Then
            ReadMessage = ReadFromEML(MessageFilename, HeaderOnly)
        Else
            ReadMessage = ReadFromZip(MessageFilename, HeaderOnly, FromZipFilename)
        End If

    End Function
    Private Function ReadFromZip(ByVal MessageFilename As String, ByVal HeaderOnly As Boolean, ByVal FromZipFilename As String) As clsMessage
        Dim cUnzip As SJZip.clsUnzipToString = New SJZip.clsUnzipToString

        ' The archive is looked for in the message file's own folder, and only the file part of
        ' FromZipFilename is kept, so any folder given with it is ignored.
        FromZipFilename = IO.Path.Combine(cFile.PathOnly(MessageFilename), cFile.FileOnly(FromZipFilename))
        MessageFilename = cFile.FileOnly(MessageFilename)
        Dim msgString As String = cUnzip.UnzipToString(FromZipFilename, cFile.FileOnly(MessageFilename))
        ReadFromZip = New clsMessage
        ReadFromZip.CreateFromText(msgString, HeaderOnly)
        ReadFromZip.Zipped = True
        ' ZipContainer gets the archive's bare file name, with no folder.
        ReadFromZip.ZipContainer = cFile.FileOnly(FromZipFilename)
    End Function
    Private Function ReadFromEML(ByVal MessageFilename As String, ByVal HeaderOnly As Boolean) As clsMessage

        Dim FileReader As StreamReader
        Dim FileText As StringBuilder = New StringBuilder()
        Dim BodyStart As Integer ' Where the Body starts
        Dim FileSize As Long
        Dim UniFile As Boolean = False

        ' The message is created before the Try, so the caller still gets an object when the file
        ' is missing or reading throws.
        ReadFromEML = New clsMessage

        Try
            ' A missing file returns the empty message and logs nothing.
            If Not cFile.FileExists(MessageFilename) Then Exit Function

            If cFile.IsUnicodeFile(MessageFilename) Then
                UniFile = True
            Else
                UniFile = False
            End If

            ' Size comes from the file on disk, not from the length of the decoded text.
            FileSize = cFile.FileSize(MessageFilename)
            If UniFile Then
                FileReader = New StreamReader(MessageFilename, Encoding.UTF8)
            Else
                FileReader = New StreamReader(MessageFilename, Encoding.ASCII)
            End If

            ' In header-only mode, reading stops at end of file or after the second empty line
            ' seen. Empty lines are counted anywhere, not only in a row, so part of the body may
            ' also be read.
            If HeaderOnly Then
                Dim line As String
                Dim breaks As Integer = 0

                Do
                    line = FileReader.ReadLine
                    If line Is Nothing Then ' hit EOF
                        Exit Do
                    End If
                    FileText.AppendLine(line)
                    ' End of the header
                    If line = "" Then
                        breaks += 1
                    End If
                Loop Until breaks = 2

                Dim sText As String = FileText.ToString()
                ' BodyStart is zero only when the file held no lines.
                BodyStart = sText.Length

            Else
                FileText.Append(FileReader.ReadToEnd())
                BodyStart = InStr(FileText.ToString(), vbCrLf + vbCrLf)
            End If
            FileReader.Close()

            Dim Message As String = FileText.ToString()

            ' If we are only reading the header, put the final element in
            If HeaderOnly Then
                ' A blank line and a single space are appended, so the trimmed text still ends
                ' with a header/body separator and a non-empty body.
                If BodyStart > 0 Then
                    Message += vbCrLf + vbCrLf + " "
                Else
                    If InStr(Message, vbCrLf) = 0 Then
                        Message = Replace(Message, vbLf, vbCrLf)
                    End If
                    Message += vbCrLf + vbCrLf + " "
                End If
            End If

            ReadFromEML.CreateFromText(Message, HeaderOnly)
            ReadFromEML.Filename = MessageFilename

            ' When the text gives no receive date, the file's date is used, formatted as
            ' yyyy-MM-dd HH:mm:ss.
            If ReadFromEML.ReceiveDate = "" Then
                ReadFromEML.ReceiveDate = Format(cFile.FileDate(MessageFilename), "yyyy-MM-dd HH:mm:ss")
            End If
            ' Size is in kilobytes, rounded with Math.Round's default half-to-even rule. For
            ' example, 1536 bytes gives 1.5, which rounds to 2, and 2560 bytes gives 2.5, which
            ' also rounds to 2. A file of 512 bytes gives 0, which the next line raises to 1.
            ReadFromEML.Size = CSng(System.Math.Round(FileSize / 1024, 0))
            If ReadFromEML.Size = 0 Then ReadFromEML.Size = 1

            ReadFromEML.FileDate = cFile.FileDate(MessageFilename)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Sub SaveMessage(ByVal cMessage As clsMessage)
        Try
            Dim WriteFilename As String = cMessage.Filename
            Dim Message As String = ""

            If cMessage.Read Then
                ' A read message gets a lower-case file part and an unread one an upper-case file
                ' part; the folder is kept as given.
                WriteFilename = IO.Path.Combine(cFile.PathOnly(cMessage.Filename), cFile.FileOnly(cMessage.Filename).ToLower)
            Else
                WriteFilename = IO.Path.Combine(cFile.PathOnly(cMessage.Filename), cFile.FileOnly(cMessage.Filename).ToUpper)
            End If

            Message = cMessage.RawMessage()

            If Message.Length > 0 Then
                cLog.AddAction("Writing message to " + WriteFilename, "", "")
                ' The test is an exact, case-sensitive substring match anywhere in the text,
                ' headers or body.
                If Message.Contains("Content-Transfer-Encoding: 8bit") Then
                    cFile.WriteUnicodeForced(WriteFilename, Message)
                Else
                    cFile.WriteAsciiForced(WriteFilename, Message)
                End If
            Else
                ' When the text is empty, the file at the case-adjusted name is erased instead of
                ' written.
                cFile.EraseFile(WriteFilename)
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Module
