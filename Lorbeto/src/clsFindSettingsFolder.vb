' Picks the program's data folder (settings, log, word lists) under the user's home, creating it.
Namespace Lorbeto

    Public Class clsFindSettingsFolder

        Private cLog As clsLog

        Public Sub New(ByVal LogClass As clsLog)
            cLog = LogClass
        End Sub

        ''' <summary>The per-user data folder: LocalApplicationData/App.Title (on Linux $HOME/.local/share/Title).</summary>
        Public Shared Function DataFolder() As String
            Dim root As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            If root = "" Then root = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local", "share")
            Return IO.Path.Combine(root, App.Title)
        End Function

        ''' <summary>
        ''' Returns the data folder, created if missing. With PortableFirst True, a folder beside the
        ''' program that already holds IniName (a portable install) is used instead.
        ''' </summary>
        Public Function FindSettingsFolder(ByVal IniName As String, Optional ByVal PortableFirst As Boolean = False) As String
            If PortableFirst AndAlso IO.File.Exists(IO.Path.Combine(App.Path, IniName)) Then Return App.Path
            Dim folder As String = DataFolder()
            Try
                IO.Directory.CreateDirectory(folder)
            Catch ex As Exception
                If cLog IsNot Nothing Then cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
            Return folder
        End Function

    End Class

End Namespace
