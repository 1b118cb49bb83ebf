' The part's entry for the program: sets up the data folder and shared objects, shows the site list and uploads files.
Imports System.IO

Public Class clsMain

    Public Sub New(ByVal DataPath As String)
        cLog = SJVars.clsShared.cLog
        cSettings = SJVars.clsShared.cSettings
        cFile = SJVars.clsShared.cFile
        cText = SJVars.clsShared.cText
        cSubs = SJVars.clsShared.cSubs
        cHTML = SJVars.clsShared.cHtml
        cEncrypt = SJVars.clsShared.cEncrypt
        cDecrypt = SJVars.clsShared.cDecrypt
        cDelay = New Lorbeto.clsDelay
        App = New Lorbeto.clsApp
        DATAPATH = DataPath
        SITESFILE = Path.Combine(DATAPATH, clsSites.SITES_FILENAME)
        cSites.LoadSites(SITESFILE)
    End Sub

    ''' <summary>The saved sites (clsSite), in list order.</summary>
    Public ReadOnly Property FTPSites() As Collection
        Get
            Return cSites.Sites()
        End Get
    End Property

    ''' <summary>Shows the site list, where sites are added, edited and deleted; returns when it closes.</summary>
    Public Sub ShowMainForm()
        Using f As New frmMain
            f.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Sends one file to the named site's default folder in binary mode. Silent shows no window
    ''' or message box. Returns True when the file was sent.
    ''' </summary>
    Public Function UploadFile(ByVal SiteName As String, ByVal Filename As String, ByVal Silent As Boolean) As Boolean
        If cSites.SiteByName(SiteName) Is Nothing OrElse Not File.Exists(Filename) Then
            cLog.LogEvent("Upload of " & Filename & " to " & SiteName & " failed: no such site or file", False)
            Return False
        End If
        Dim files As New Collection
        files.Add(Filename)
        Using f As New frmUpload
            If Not Silent Then f.Show()
            Return f.DoUpload(SiteName, "", files, False, Silent, True)
        End Using
    End Function

End Class
