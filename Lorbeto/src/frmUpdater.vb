' frmUpdater: checks the version file on the site, offers the changes and downloads the new version to the data folder.
Namespace Lorbeto

    Public Class frmUpdater
        Inherits System.Windows.Forms.Form

        Public Event NewVersionAvailable(ByVal VersionString As String)
        Public Event Status(ByVal Message As String)
        Public Event InstallFile(ByVal SaveToFolder As String, ByVal UpdateFilename As String)
        Public Event Finished()

        ''' <summary>
        ''' These are settings keys. The first holds the user's opt-out; the second holds the date
        ''' of the last successful fetch in yyyy-MM-dd form.
        ''' </summary>
        Private Const KeyNoAutoCheck As String = "UpdaterNoAutoCheck"
        Private Const KeyLastCheck As String = "UpdaterLastCheck"
        Private Const DaysBetweenChecks As Integer = 7
        Private mSettings As clsSettings
        Private mLog As clsLog
        Private mForceCheck As Boolean

        ''' <summary>ForceCheck makes DoCheckNow True whatever the date of the last check.</summary>
        Public Sub New(ByVal Settings As clsSettings, ByVal Log As clsLog, ByVal ForceCheck As Boolean)
            mSettings = Settings
            mLog = Log
            mForceCheck = ForceCheck
            InitializeComponent()
        End Sub

        ''' <summary>True when the user turned off the automatic check.</summary>
        Public ReadOnly Property NoAutoCheck As Boolean
            Get
                ' Returns False while the setting has never been saved. DoCheckNow does not read
                ' it, so a caller that needs both rules must test each one.
                Return mSettings.sGet(KeyNoAutoCheck, False)
            End Get
        End Property

        ''' <summary>True when the last check is more than a week old (or never happened).</summary>
        Public ReadOnly Property DoCheckNow As Boolean
            Get
                If mForceCheck Then Return True
                Dim dLast As Date
                Dim sLast As String = mSettings.sGet(KeyLastCheck, "")
                ' A missing or malformed stamp counts as never checked. Parsing uses the invariant
                ' culture, matching how the stamp is written.
                If Not Date.TryParseExact(sLast, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dLast) Then Return True
                ' Both dates fall at midnight, so the difference is in whole days: a stamp six
                ' days old gives False, and one seven days old gives True.
                Return (Date.Today - dLast).TotalDays >= DaysBetweenChecks
            End Get
        End Property

        ''' <summary>Reads the version file (first line: the latest version) and, when it is newer than Version, raises
        ''' NewVersionAvailable; unless SuppressForm, shows the changes and offers to download UpdateFilename (from the
        ''' version file's folder) into DataPath, then raises InstallFile. Finished is raised at the end.</summary>
        Public Sub CheckForUpdate(ByVal SuppressForm As Boolean, ByVal VersionLink As String, ByVal ChangesLink As String, ByVal UpdateFilename As String, ByVal DataPath As String, ByVal Version As String, ByVal ProductName As String)
            ' Every Exit Sub below leaves through Finally, so Finished is raised on the early
            ' paths as well.
            Try
                RaiseEvent Status("Checking for updates...")
                Dim sRemote As String
                Try
                    ' Only the first non-empty line, trimmed, is used. An empty file makes the (0)
                    ' index throw, which lands in the same Catch as a network failure.
                    sRemote = FetchText(VersionLink).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)(0).Trim()
                Catch ex As Exception
                    mLog.AddAction("Update check failed: " & ex.Message, VersionLink, "")
                    RaiseEvent Status("Could not check for updates")
                    If Not SuppressForm Then MsgBox("Could not check for updates:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, ProductName)
                    Exit Sub
                End Try
                ' The stamp is written only after a successful fetch, so a failed fetch leaves
                ' DoCheckNow True for the next start.
                mSettings.sSet(KeyLastCheck, Date.Today.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))

                Dim vRemote As System.Version = Nothing, vLocal As System.Version = Nothing
                ' Version.TryParse needs at least major and minor parts: 2.1 parses, but a bare 2
                ' does not.
                If Not System.Version.TryParse(sRemote, vRemote) Then
                    RaiseEvent Status("The version file holds no version")
                    If Not SuppressForm Then MsgBox("The version file holds no version: " & sRemote, MsgBoxStyle.Exclamation, ProductName)
                    Exit Sub
                End If
                ' An unreadable local version becomes 0.0, so any valid remote version counts as
                ' newer.
                If Not System.Version.TryParse(Version, vLocal) Then vLocal = New System.Version(0, 0)
                ' Versions compare part by part as numbers, so 1.10 is newer than 1.9 even though
                ' it sorts lower as text.
                If vRemote <= vLocal Then
                    RaiseEvent Status(ProductName & " is up to date")
                    If Not SuppressForm Then MsgBox("You have the latest version of " & ProductName & " (" & Version & ").", MsgBoxStyle.Information, ProductName)
                    Exit Sub
                End If

                RaiseEvent Status(ProductName & " " & sRemote & " is available")
                RaiseEvent NewVersionAvailable(ProductName & " " & sRemote)
                ' A silent check stops after announcing the version; the changes list and the
                ' dialog appear only for interactive checks.
                If SuppressForm Then Exit Sub

                Dim sChanges As String
                Try
                    sChanges = FetchText(ChangesLink)
                Catch ex As Exception
                    ' A missing changes list does not stop the update. The reason is shown in its
                    ' place, and the download can still go ahead.
                    sChanges = "(The list of changes could not be fetched: " & ex.Message & ")"
                End Try
                Me.Text = ProductName & " update"
                lblInfo.Text = ProductName & " " & sRemote & " is available. You have " & Version & "."
                ' Normalises line ends. CRLF is first folded to LF so the second Replace does not
                ' double it; for example, a LF b CRLF c ends as a CRLF b CRLF c.
                txtChanges.Text = sChanges.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                chkNoAutoCheck.Checked = NoAutoCheck
                Dim res As DialogResult = Me.ShowDialog()
                ' The box's state is saved however the dialog closed, including through Close.
                mSettings.sSet(KeyNoAutoCheck, chkNoAutoCheck.Checked)
                If res <> DialogResult.OK Then Exit Sub

                RaiseEvent Status("Downloading " & UpdateFilename & "...")
                ' Swaps the last path part of VersionLink for UpdateFilename, so the update is
                ' fetched from beside the version file. With no slash at all, the source is just
                ' UpdateFilename.
                Dim sSource As String = VersionLink.Substring(0, VersionLink.LastIndexOf("/"c) + 1) & UpdateFilename
                Try
                    IO.Directory.CreateDirectory(DataPath)
                    ' FileMode.Create overwrites any file of the same name left by an earlier
                    ' download.
                    DownloadTo(sSource, IO.Path.Combine(DataPath, UpdateFilename))
                Catch ex As Exception
                    mLog.AddAction("Update download failed: " & ex.Message, sSource, "")
                    RaiseEvent Status("The update could not be downloaded")
                    MsgBox("The update could not be downloaded:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, ProductName)
                    Exit Sub
                End Try
                RaiseEvent Status("Downloaded " & UpdateFilename)
                ' Raised only after the file has been fully written; installing it is left to the
                ' handler.
                RaiseEvent InstallFile(DataPath, UpdateFilename)
                MsgBox("The update has been downloaded and will be installed when you close " & ProductName & ".", MsgBoxStyle.Information, ProductName)
            Catch ex As Exception
                ' Other failures, such as from the settings or the dialog, are logged here instead
                ' of being thrown to the caller.
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            Finally
                RaiseEvent Finished()
            End Try
        End Sub

        Private Function OpenResponse(ByVal Address As String) As Net.WebResponse
            Dim req As Net.WebRequest = Net.WebRequest.Create(Address)
            ' Gives GetResponse 15000 ms, that is 15 seconds. A timeout throws, and the callers'
            ' Catch blocks handle it.
            req.Timeout = 15000
            Return req.GetResponse()
        End Function

        Private Function FetchText(ByVal Address As String) As String
            ' Using disposes both the reader and the response, even when reading throws.
            Using resp As Net.WebResponse = OpenResponse(Address), sr As New StreamReader(resp.GetResponseStream())
                Return sr.ReadToEnd()
            End Using
        End Function

        Private Sub DownloadTo(ByVal Address As String, ByVal Filename As String)
            Using resp As Net.WebResponse = OpenResponse(Address), fs As New FileStream(Filename, FileMode.Create)
                resp.GetResponseStream().CopyTo(fs)
            End Using
        End Sub

#Region " Windows Form Designer generated code "
        Friend WithEvents lblInfo As Label
        Friend WithEvents txtChanges As TextBox
        Friend WithEvents chkNoAutoCheck As CheckBox
        ''' <summary>
        ''' Its DialogResult of OK is the only way past the check that follows ShowDialog.
        ''' </summary>
        Friend WithEvents cmdDownload As Button
        Friend WithEvents cmdClose As Button

        Private Sub InitializeComponent()
            Me.lblInfo = New Label()
            Me.txtChanges = New TextBox()
            Me.chkNoAutoCheck = New CheckBox()
            Me.cmdDownload = New Button()
            Me.cmdClose = New Button()
            Me.SuspendLayout()
            Me.lblInfo.SetBounds(12, 12, 456, 20) : Me.lblInfo.Name = "lblInfo"
            Me.txtChanges.SetBounds(12, 38, 456, 220) : Me.txtChanges.Name = "txtChanges"
            Me.txtChanges.Multiline = True : Me.txtChanges.ReadOnly = True : Me.txtChanges.ScrollBars = ScrollBars.Vertical
            Me.chkNoAutoCheck.SetBounds(12, 268, 250, 24) : Me.chkNoAutoCheck.Name = "chkNoAutoCheck"
            Me.chkNoAutoCheck.Text = "Don't check for updates automatically"
            Me.cmdDownload.SetBounds(272, 266, 96, 26) : Me.cmdDownload.Text = "Download" : Me.cmdDownload.Name = "cmdDownload"
            Me.cmdDownload.DialogResult = DialogResult.OK
            Me.cmdClose.SetBounds(372, 266, 96, 26) : Me.cmdClose.Text = "Close" : Me.cmdClose.Name = "cmdClose"
            Me.cmdClose.DialogResult = DialogResult.Cancel
            Me.AcceptButton = Me.cmdDownload
            Me.CancelButton = Me.cmdClose
            Me.ClientSize = New Size(480, 302)
            Me.Controls.AddRange(New Control() {Me.lblInfo, Me.txtChanges, Me.chkNoAutoCheck, Me.cmdDownload, Me.cmdClose})
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmUpdater"
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Text = "Update"
            Me.ResumeLayout(False)
        End Sub
#End Region

    End Class

End Namespace
