' Holds the connection settings of one mail server and converts them to and from a tab-indented
' XML fragment. CreateFromXML resets the fields through Clear, then reads each tag with the shared
' extraction helpers and decrypts the user name and password. DataAsXML writes the same tags back
' through the matching enclose helpers and encrypts the credentials. clsServers keeps its server
' list in this form.
Imports SJVars
Imports System.Text

Public Class clsServer
    Public ID As Integer = 0
    Private mvarTitle As String = ""
    Public Address As String = ""
    Public Port As Integer = 0
    Public Username As String = ""
    Public Password As String = ""
    Public AuthorisationRqd As Boolean
    Public SSLRqd As Boolean
    Public DeleteOnRetrieve As Boolean
    Public StopAtLast As Boolean

    Public Sub New()
    End Sub

    Public Property Title() As String
        Get
            Return mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the title alone when Username is empty or only whitespace; otherwise it appends the
    ''' user in brackets, so Title "Work" with Username "ops" gives "Work (ops)".
    ''' </summary>
    Public ReadOnly Property TitleAndUser() As String
        Get
            If Username.Trim = "" Then
                Return mvarTitle
            Else
                Return mvarTitle & " (" & Username & ")"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs before CreateFromXML parses, so values from an earlier load do not survive a tag that
    ''' fails to read. StopAtLast is not reset here; CreateFromXML assigns it later.
    ''' </summary>
    Private Sub Clear()
        DeleteOnRetrieve = False
        ID = 0
        Title = ""
        Address = ""
        Port = 0
        Username = ""
        Password = ""
        AuthorisationRqd = False
        SSLRqd = False
    End Sub

    ''' <summary>
    ''' These constructors leave ID at 0, which makes clsServers.AddReplace assign a generated ID.
    ''' </summary>
    Public Sub New(ByVal strAddress As String, ByVal intPort As Integer)
        Address = strAddress
        Port = intPort
        AuthorisationRqd = False
        SSLRqd = False
    End Sub

    Public Sub New(ByVal strAddress As String, ByVal intPort As Integer, ByVal bAuthorisation As Boolean)
        Address = strAddress
        Port = intPort
        AuthorisationRqd = bAuthorisation
        SSLRqd = False
    End Sub

    Public Sub New(ByVal strAddress As String, ByVal intPort As Integer, ByVal bAuthorisation As Boolean, ByVal UsesSSL As Boolean)
        Address = strAddress
        Port = intPort
        AuthorisationRqd = bAuthorisation
        SSLRqd = UsesSSL
    End Sub

    ''' <summary>
    ''' Returns True only when every field is read without an exception. On failure the error is
    ''' logged, the fields read so far keep their values and the rest stay cleared.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        CreateFromXML = False
        Clear()
        Try
            Address = clsShared.cHtml.ExtractString(XMLData, "<Address>", "</Address>")
            Title = clsShared.cHtml.ExtractString(XMLData, "<Title>", "</Title>")
            Port = CInt(clsShared.cHtml.ExtractInt(XMLData, "<Port>", "</Port>"))
            ID = CInt(clsShared.cHtml.ExtractInt(XMLData, "<ID>", "</ID>"))
            AuthorisationRqd = clsShared.cHtml.ExtractBool(XMLData, "<AuthorisationRqd>", "</AuthorisationRqd>")
            DeleteOnRetrieve = clsShared.cHtml.ExtractBool(XMLData, "<DeleteOnRetrieve>", "</DeleteOnRetrieve>")
            StopAtLast = clsShared.cHtml.ExtractBool(XMLData, "<StopAtLast>", "</StopAtLast>")
            SSLRqd = clsShared.cHtml.ExtractBool(XMLData, "<SSLRqd>", "</SSLRqd>")
            Username = clsShared.cDecrypt.DecryptWithUnwrap(clsShared.cHtml.ExtractString(XMLData, "<Username>", "</Username>"))
            Password = clsShared.cDecrypt.DecryptWithUnwrapW(clsShared.cHtml.ExtractString(XMLData, "<PasswordV2>", "</PasswordV2>"))
            ' An empty PasswordV2 result falls back to the older Password tag and its plain
            ' decryptor, so fragments that hold only that tag still load.
            If Password = "" Then
                Password = clsShared.cDecrypt.DecryptWithUnwrap(clsShared.cHtml.ExtractString(XMLData, "<Password>", "</Password>"))
            End If
            CreateFromXML = True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Function

    ''' <summary>
    ''' Only PasswordV2 is written, never the older Password tag.
    ''' </summary>
    Public Function DataAsXML() As String
        Dim bData As New StringBuilder
        bData.AppendLine(vbTab & "<Server>")
        Try
            Dim strLine As String = vbTab & vbTab & clsShared.cHtml.EncloseInt(ID, "<ID>", "</ID>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseString(Address, "<Address>", "</Address>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseString(Title, "<Title>", "</Title>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseInt(Port, "<Port>", "</Port>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseBool(AuthorisationRqd, "<AuthorisationRqd>", "</AuthorisationRqd>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseBool(DeleteOnRetrieve, "<DeleteOnRetrieve>", "</DeleteOnRetrieve>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseBool(StopAtLast, "<StopAtLast>", "</StopAtLast>")
            bData.AppendLine(strLine)
            strLine = vbTab & vbTab & clsShared.cHtml.EncloseBool(SSLRqd, "<SSLRqd>", "</SSLRqd>")
            bData.AppendLine(strLine)
            ' The inner try keeps a failure to encrypt the credentials from losing the other
            ' fields. That failure is logged, and the block is finished without those lines.
            Try
                strLine = vbTab & vbTab & clsShared.cHtml.EncloseString(clsShared.cEncrypt.EncryptThenWrap(Username), "<Username>", "</Username>")
                bData.AppendLine(strLine)
                strLine = vbTab & vbTab & clsShared.cHtml.EncloseString(clsShared.cEncrypt.EncryptThenWrapW(Password), "<PasswordV2>", "</PasswordV2>")
                bData.AppendLine(strLine)
            Catch ex As Exception
                clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
        ' Appended outside both try blocks, so the closing tag is present even when a field
        ' failed.
        bData.Append(vbTab & "</Server>")
        Return bData.ToString
    End Function
End Class
