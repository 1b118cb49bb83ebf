' The user's special folders: documents, and the per-version local application folder.
Namespace Lorbeto

    Public Class clsSpecialFolders

        ''' <summary>The user's documents folder (the home folder when there is none).</summary>
        Public ReadOnly Property MyDocsFolder As String
            Get
                Dim d As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                If d = "" Then d = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                Return d
            End Get
        End Property

        ''' <summary>LocalApplicationData/Company/Product/Version of the program (where .NET keeps per-version user files).</summary>
        Public Function LocalAppFolderWithVersion() As String
            Dim a As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If a Is Nothing Then a = Reflection.Assembly.GetCallingAssembly()
            Dim company As Reflection.AssemblyCompanyAttribute = CType(Attribute.GetCustomAttribute(a, GetType(Reflection.AssemblyCompanyAttribute)), Reflection.AssemblyCompanyAttribute)
            Dim product As Reflection.AssemblyProductAttribute = CType(Attribute.GetCustomAttribute(a, GetType(Reflection.AssemblyProductAttribute)), Reflection.AssemblyProductAttribute)
            Dim c As String = If(company Is Nothing OrElse company.Company.Trim = "", App.Title, company.Company.Trim)
            Dim p As String = If(product Is Nothing OrElse product.Product.Trim = "", App.Title, product.Product.Trim)
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), c, p, a.GetName().Version.ToString())
        End Function

    End Class

End Namespace
