' Facts about the operating system the program runs on.
Namespace Lorbeto

    Public Class clsOSInfo

        ''' <summary>True when not on native Windows: under Wine, or on Mono on Linux/macOS (where rich-text indents and the like behave differently).</summary>
        Public Function IsWine() As Boolean
            If Environment.OSVersion.Platform = PlatformID.Unix OrElse Environment.OSVersion.Platform = PlatformID.MacOSX Then Return True
            Try
                Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Wine")
                    Return k IsNot Nothing
                End Using
            Catch
                Return False
            End Try
        End Function

    End Class

End Namespace
