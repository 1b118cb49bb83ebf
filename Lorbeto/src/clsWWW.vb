' clsWWW (cWWW): opens web pages in the desktop's browser and builds the addresses of the maker's site.
Namespace Lorbeto

    Public Class clsWWW
        ''' <summary>Settings key holding the site's base address (the update server's address for testing).</summary>
        Public Const BaseAddressKey As String = "WebBaseAddress"
        Public Const DefaultBaseAddress As String = "http://site.example/"

        ''' <summary>The base address from the settings file, ending in a slash.</summary>
        Public ReadOnly Property BaseAddress As String
            Get
                Dim sBase As String = DefaultBaseAddress
                Try
                    sBase = SJVars.clsShared.cSettings.sGet(BaseAddressKey, DefaultBaseAddress)
                Catch
                End Try
                If sBase = "" Then sBase = DefaultBaseAddress
                If Not sBase.EndsWith("/") Then sBase &= "/"
                Return sBase
            End Get
        End Property

        Public Sub WebSiteVisit(ByVal Address As String)
            SJVars.clsShared.cFile.RunFile(Address)
        End Sub

        Public Sub VisitSpacejockCom(ByVal Page As String)
            WebSiteVisit(BaseAddress & Page)
        End Sub

        Public Sub VisitSpacejockComAu(ByVal Page As String)
            WebSiteVisit(BaseAddress & Page)
        End Sub

        Public Sub VisitLorbetoComAu(ByVal Page As String)
            WebSiteVisit(BaseAddress & Page)
        End Sub

        ''' <summary>Address of the text file whose first line is the latest version of ProgName.</summary>
        Public Function GenVersionLink(ByVal ProgName As String, ByVal Beta As Boolean) As String
            Return BaseAddress & "updates/" & ProgName & If(Beta, "Beta", "") & "Version.txt"
        End Function

        ''' <summary>Address of the text file listing the changes in the latest version of ProgName.</summary>
        Public Function GenDetailsLink(ByVal ProgName As String, ByVal Beta As Boolean) As String
            Return BaseAddress & "updates/" & ProgName & If(Beta, "Beta", "") & "Changes.txt"
        End Function

    End Class

End Namespace
