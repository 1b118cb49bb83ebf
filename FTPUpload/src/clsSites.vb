' The saved FTP sites, keyed by name and kept in a file in the data folder (password encoded).
Imports System.IO
Imports System.Text
Imports SJVars

''' <summary>
''' Sites are keyed by name in a VB Collection, whose keys ignore case, so "Home" and "HOME" count
''' as one site. Every AddSite or RemoveSite rewrites the whole file through SaveSites.
''' </summary>
Public Class clsSites
    Public Const SITES_FILENAME As String = "FTPSites.xml"
    Private colSites As New Collection
    ''' <summary>
    ''' SaveSites writes to this path, and only LoadSites sets it, so LoadSites must run before any
    ''' add or remove.
    ''' </summary>
    Private SitesFile As String = ""

    Public Sub New()
    End Sub

    ''' <summary>Loads the sites file of the given data folder.</summary>
    Public Sub New(ByVal DataPath As String)
        LoadSites(Path.Combine(DataPath, SITES_FILENAME))
    End Sub

    ''' <summary>Reads the sites from Filename, which later changes are saved to. A missing file gives an empty list.</summary>
    Public Function LoadSites(ByVal Filename As String) As Boolean
        ' The path is stored before the existence check, so with a missing file the first AddSite
        ' creates the file here.
        SitesFile = Filename
        ' Clearing first makes a reload replace the list rather than merge into it. If parsing
        ' fails partway, the sites read before the error stay in the list.
        colSites.Clear()
        If Not File.Exists(Filename) Then Return True
        Try
            Dim XMLData As String = ""
            Dim items As String() = Nothing
            clsShared.cFile.LoadTextFile(Filename, XMLData, False)
            clsShared.cHtml.ExtractXMLArray(XMLData, "<SITES>", "</SITES>", "</Site>", items)
            For Each item As String In items
                ' The match ignores case. Pieces with no opening Site tag are skipped, such as any
                ' text after the last closing tag.
                If InStr(1, item, "<Site>", CompareMethod.Text) = 0 Then Continue For
                Dim site As New clsSite
                With clsShared.cHtml
                    site.Name = .ExtractString(item, "<Name>", "</Name>")
                    site.Address = .ExtractString(item, "<Address>", "</Address>")
                    site.Port = .ExtractInt(item, "<Port>", "</Port>")
                    site.Login = .ExtractString(item, "<Login>", "</Login>")
                    ' SaveSites writes the password with EncryptThenWrapW, and this call reverses
                    ' it.
                    site.Password = clsShared.cDecrypt.DecryptWithUnwrapW(.ExtractString(item, "<Password>", "</Password>"))
                    site.DefaultDest = .ExtractString(item, "<DefaultDest>", "</DefaultDest>")
                End With
                ' Nameless entries are dropped. When two entries share a name (ignoring case), the
                ' first in the file is kept, and the next save leaves the later one out.
                If site.Name <> "" AndAlso Not colSites.Contains(site.Name) Then colSites.Add(site, site.Name)
            Next
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' Reached only after an exception has been logged.
        Return False
    End Function

    ''' <summary>
    ''' The file is rebuilt from colSites in list order, so a reload gives back the same order. On
    ''' an error the in-memory list is left as it was and False is returned.
    ''' </summary>
    Public Function SaveSites() As Boolean
        Try
            Dim bData As New StringBuilder
            bData.AppendLine("<SITES>")
            For Each site As clsSite In colSites
                With clsShared.cHtml
                    bData.AppendLine(vbTab & "<Site>")
                    bData.AppendLine(vbTab & vbTab & .EncloseString(site.Name, "<Name>", "</Name>"))
                    bData.AppendLine(vbTab & vbTab & .EncloseString(site.Address, "<Address>", "</Address>"))
                    bData.AppendLine(vbTab & vbTab & .EncloseInt(site.Port, "<Port>", "</Port>"))
                    bData.AppendLine(vbTab & vbTab & .EncloseString(site.Login, "<Login>", "</Login>"))
                    bData.AppendLine(vbTab & vbTab & .EncloseString(clsShared.cEncrypt.EncryptThenWrapW(site.Password), "<Password>", "</Password>"))
                    bData.AppendLine(vbTab & vbTab & .EncloseString(site.DefaultDest, "<DefaultDest>", "</DefaultDest>"))
                    bData.AppendLine(vbTab & "</Site>")
                End With
            Next
            bData.AppendLine("</SITES>")
            clsShared.cFile.WriteTextFile(SitesFile, bData.ToString, False)
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        Return False
    End Function

    Public ReadOnly Property SiteCount() As Integer
        Get
            Return colSites.Count
        End Get
    End Property

    ''' <summary>Index runs from 1 to SiteCount.</summary>
    Public Function SiteByIndex(ByVal Index As Integer) As clsSite
        ' Indexes start at 1; an index outside 1 to SiteCount throws.
        Return CType(colSites(Index), clsSite)
    End Function

    ''' <summary>Names match ignoring case; an unknown name gives Nothing.</summary>
    Public Function SiteByName(ByVal Name As String) As clsSite
        ' The Contains check turns an unknown name into Nothing instead of the error the
        ' Collection raises for a missing key.
        If Name Is Nothing OrElse Not colSites.Contains(Name) Then Return Nothing
        Return CType(colSites(Name), clsSite)
    End Function

    ''' <summary>Adds the site, replacing one of the same name, and saves the list.</summary>
    Public Function AddSite(ByVal Site As clsSite) As Boolean
        If Site Is Nothing OrElse Site.Name.Trim = "" Then Return False
        ' A replaced site is removed and added again, so it moves to the end: with A, B, C, adding
        ' a new B gives A, C, B.
        If colSites.Contains(Site.Name) Then colSites.Remove(Site.Name)
        colSites.Add(Site, Site.Name)
        ' The in-memory change stays even when the save fails and False is returned.
        Return SaveSites()
    End Function

    Public Sub RemoveSite(ByVal Site As clsSite)
        ' The removal goes by name, so it removes whichever stored site has that name, not
        ' necessarily this object.
        If Site IsNot Nothing Then RemoveSite(Site.Name)
    End Sub

    Public Sub RemoveSite(ByVal Name As String)
        ' An unknown name changes nothing and triggers no save.
        If Name Is Nothing OrElse Not colSites.Contains(Name) Then Exit Sub
        colSites.Remove(Name)
        SaveSites()
    End Sub

    ''' <summary>A new Collection holding the sites, in list order.</summary>
    Public Function Sites() As Collection
        ' The copy has no keys, and adding to or removing from it leaves colSites alone. It holds
        ' the same clsSite objects, so editing a field through it changes the stored site.
        Dim col As New Collection
        For Each site As clsSite In colSites
            col.Add(site)
        Next
        Return col
    End Function
End Class
