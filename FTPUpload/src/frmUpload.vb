' Uploads a list of local files to a named FTP site and shows progress on this form. DoUpload
' looks up the site and connects, with one retry offered when not silent. It then changes to the
' destination folder, sets ASCII or binary mode and sends each file in turn. The FTP object's
' TransferProgress event feeds cFTP_TransferProgress, which updates the bar and labels and passes
' status text out through FTPProgress. With Silent set, failures go out through FTPErrorMsg
' instead of message boxes. ClearForm resets the display on load, before a retry and at the end.
Imports Lorbeto

Friend Class frmUpload

    ''' <summary>
    ''' Set only when the site record lacks an address, login or password; the final result of
    ''' DoUpload is its negation.
    ''' </summary>
    Private FTPError As Boolean
    ''' <summary>
    ''' Holds the text of the latest failure, reused for logging, message boxes and the FTPErrorMsg
    ''' event.
    ''' </summary>
    Private FTPErrorMessage As String = ""

    Public Event ClosedForm()
    Public Event FTPErrorMsg(ByVal ErrorMessage As String)
    Public Event FTPFinished()
    ''' <summary>
    ''' Carries a one-line status such as "Uploading File 2 of 5 (Binary) - 40 of 120kb" for a
    ''' caller that cannot see this form.
    ''' </summary>
    Public Event FTPProgress(ByVal strMessage As String)

    ''' <summary>
    ''' Tells the owner the window was closed, whatever the outcome of any upload.
    ''' </summary>
    Private Sub frmUpload_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        RaiseEvent ClosedForm()

    End Sub

    Private Sub frmUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ClearForm()

    End Sub

    ''' <summary>
    ''' Returns True only when the file loop finishes and FTPError is still False; each early Exit
    ''' Function returns False. FilesWithPaths is ByRef because a retry removes the files already
    ''' sent from the caller's collection.
    ''' </summary>
    Public Function DoUpload(ByVal SiteName As String, ByVal DestFolder As String, ByRef FilesWithPaths As Collection, _
                            ByVal AsciiUpload As Boolean, ByVal Silent As Boolean, ByVal PASV As Boolean) As Boolean

        Dim DoneOK As Boolean = False
        Dim cFTP As New Lorbeto.clsFTP(SJVars.clsShared.cLog)
        Dim cSite As clsSite
        ' Attached before connecting so that progress from the first file reaches the form; it is
        ' removed on the normal path and after a directory failure.
        AddHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress

        FTPError = False

        Me.Text = "Uploading to: " & SiteName
        lblSiteAndPath.Text = "Dest: " & DestFolder
        ' Lets the new caption and label paint before the blocking connection attempt.
        Application.DoEvents()

        Dim NumFilesToUpload As Integer = FilesWithPaths.Count

        cSite = cSites.SiteByName(SiteName)

        Dim strFileWithPath As String
        Dim I As Integer
        Dim strType As String

        If AsciiUpload Then
            strType = " (Ascii)"
        Else
            strType = " (Binary)"
        End If

        ' All three fields are checked. If any is blank, no connection is tried and control falls
        ' through to the common cleanup, so FTPFinished is still raised and False is returned.
        If cSite.Address = "" Or cSite.Login = "" Or cSite.Password = "" Then
            FTPError = True
            FTPErrorMessage = "Site details incomplete - " & SiteName & " - upload failed."
            SJVars.clsShared.cLog.LogEvent(FTPErrorMessage, False)
            If Silent = False Then
                MsgBox(FTPErrorMessage)
            Else
                RaiseEvent FTPErrorMsg(FTPErrorMessage)
            End If
        Else

            If DestFolder = "" Then
                ' An empty DestFolder falls back to the site's default folder.
                DestFolder = cSite.DefaultDest
            End If

            Try

                cFTP.OpenConnection(cSite.Address, cSite.Port, cSite.Login, cSite.Password, False)

            Catch ex As Exception

                FTPErrorMessage = ex.Message
                SJVars.clsShared.cLog.LogEvent(FTPErrorMessage, False)

                If Silent = True Then
                    RaiseEvent FTPErrorMsg(FTPErrorMessage)
                    Me.Hide()
                    Exit Function
                Else

                    ' Interactive mode offers exactly one retry; a second failure is reported and
                    ' abandons the upload.
                    If MsgBox("Could not connect to " & cSite.Address & " (" & FTPErrorMessage & ")", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then

                        Try
                            cFTP.OpenConnection(cSite.Address, cSite.Port, cSite.Login, cSite.Password, False)

                        Catch ex2 As Exception

                            FTPErrorMessage = ex2.Message
                            SJVars.clsShared.cLog.LogEvent(FTPErrorMessage, False)
                            MsgBox("Failed on second attempt to connect to " & cSite.Address & " (" & FTPErrorMessage & ")")
                            Me.Hide()
                            Exit Function

                        End Try

                    Else

                        Me.Hide()
                        Exit Function

                    End If

                End If

            End Try

            ' Skipped when both DestFolder and the site default are empty, which leaves the
            ' server's starting folder in use.
            If Not DestFolder = "" Then
                'change folder to DestFolder
                Try
                    cFTP.SetFTPDirectory(DestFolder)
                Catch ex As Exception
                    FTPErrorMessage = ex.Message
                    SJVars.clsShared.cLog.LogEvent(FTPErrorMessage, False)
                    If Silent Then
                        RaiseEvent FTPErrorMsg("Could not change directory to " & DestFolder & " (" & FTPErrorMessage & ")")
                    Else
                        MsgBox("Could not change directory to " & DestFolder & " (" & FTPErrorMessage & ")")
                    End If
                    ' Close errors are swallowed so that the directory failure stays the one
                    ' reported.
                    Try
                        cFTP.CloseConnection()
                    Catch ex2 As Exception
                    End Try
                    Try
                        RemoveHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
                    Catch ex2 As Exception
                    End Try
                    Me.Hide()
                    Exit Function
                End Try
            End If


            'set asc / binary xfer mode
            Try
                If AsciiUpload Then
                    cFTP.SetTransferASCII()
                Else
                    cFTP.SetTransferBinary()
                End If
            Catch ex As Exception
                FTPErrorMessage = ex.Message
                SJVars.clsShared.cLog.LogEvent(FTPErrorMessage, False)
                If Silent Then
                    RaiseEvent FTPErrorMsg("Could not set FTP mode")
                Else
                    MsgBox("Could not set FTP mode")
                End If
                Try
                    cFTP.CloseConnection()
                Catch ex2 As Exception
                End Try
                Me.Hide()
                Exit Function
            End Try


            For I = 1 To FilesWithPaths.Count
                strFileWithPath = FilesWithPaths(I)

                lblFileXofY.Text = "File " & I & " of " & FilesWithPaths.Count & strType
                lblFileWithPath.Text = strFileWithPath
                ' Shows the size in kilobytes rounded to a whole number; for example, 1536 bytes
                ' gives 2kb.
                lblMbDone.Text = "0 of " & Math.Round(SJVars.clsShared.cFile.FileSize(strFileWithPath) / 1024, 0) & "kb"

                RaiseEvent FTPProgress("Uploading " & lblFileXofY.Text & " - " & lblMbDone.Text)

                Application.DoEvents()

                SJVars.clsShared.cLog.AddAction("Uploading " & strFileWithPath & " to " & cSite.Address, "", "")

                Try
                    cFTP.UploadFile(strFileWithPath)
                Catch ex As Exception
                    Try
                        cFTP.CloseConnection()
                    Catch ex2 As Exception
                    End Try
                    FTPErrorMessage = ex.Message
                    ' Raised in both modes, so a non-silent caller also hears of the failure
                    ' before the retry prompt.
                    RaiseEvent FTPErrorMsg(FTPErrorMessage)
                    If Silent = False Then
                        If MsgBox("Upload failed: " & SJVars.clsShared.cFile.FileOnly(strFileWithPath) & " (" & ex.Message & ")", MsgBoxStyle.RetryCancel) _
                            = MsgBoxResult.Retry Then
                            ' Resets the display before the recursive call. That call opens a
                            ' fresh connection and raises its own FTPFinished, so this level
                            ' returns its result without further cleanup.
                            ClearForm()
                            Dim J As Integer
                            ' Drops the I-1 files already sent so that the failed file becomes
                            ' item 1. With I = 3 of 5, items 1 and 2 are removed and the retry
                            ' resends the original files 3 to 5. Each Remove(1) shifts the rest
                            ' down, which is why the index stays 1.
                            For J = 1 To I - 1
                                FilesWithPaths.Remove(1)
                            Next
                            'now re-try with the files left in the collection

                            DoneOK = DoUpload(SiteName, DestFolder, FilesWithPaths, AsciiUpload, Silent, PASV)
                            Return DoneOK

                        Else
                            'raise event
                            RaiseEvent FTPFinished()
                            DoneOK = False
                            Exit Function
                        End If
                    Else
                        'raise event
                        RaiseEvent FTPFinished()
                        DoneOK = False
                        Exit Function
                    End If

                End Try


            Next  'file in files to upload

        End If

        Try
            cFTP.CloseConnection()
        Catch ex As Exception
        End Try

        Try
            RemoveHandler cFTP.TransferProgress, AddressOf cFTP_TransferProgress
        Catch ex As Exception
        End Try

        ClearForm()

        ' Connection, folder, mode and upload failures leave by early exits, so only the
        ' incomplete-site case reaches here with FTPError True.
        DoneOK = Not FTPError

        RaiseEvent FTPFinished()

        Return DoneOK

    End Function

    Private Sub cFTP_TransferProgress(ByVal NumBytes As Integer, ByVal TotalBytes As Long)

        Try
            ' The bar is rescaled to the current file's total, so it restarts for each file. For
            ' example, 51200 of 102400 bytes shows "50 of 100kb". A total above Integer.MaxValue
            ' makes CInt throw; that is logged rather than stopping the transfer.
            ProgressBar1.Maximum = CInt(TotalBytes)
            ProgressBar1.Value = NumBytes

            lblMbDone.Text = Math.Round(NumBytes / 1024, 0) & " of " & Math.Round(TotalBytes / 1024, 0) & "kb"

            RaiseEvent FTPProgress("Uploading " & lblFileXofY.Text & " - " & lblMbDone.Text)
            ' Lets the form repaint between progress callbacks, since the upload runs on the same
            ' thread as the form.
            Application.DoEvents()

        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub ClearForm()
        lblFileXofY.Text = ""
        lblFileWithPath.Text = ""
        lblSiteAndPath.Text = ""
        lblMbDone.Text = ""
        ' A Maximum of 1 with a Value of 0 keeps the value in range and shows an empty bar.
        ProgressBar1.Maximum = 1
        ProgressBar1.Value = 0
    End Sub

End Class
