' Facts about the operating system the program runs on.
Namespace Lorbeto

    Public Class clsOSInfo

        ''' <summary>True only under Wine, whose registry holds HKCU\Software\Wine (Mono's registry does not).</summary>
        Public Function IsWine() As Boolean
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
