' Small program-wide helpers: the busy cursor, whether a debugger runs, the program version.
Namespace Lorbeto

    Public Class clsSubs

        ''' <summary>Shows the wait cursor over the program.</summary>
        Public Sub BusyMouse()
            SetCursor(Cursors.WaitCursor)
        End Sub

        ''' <summary>Shows the "working in background" cursor.</summary>
        Public Sub BusyBGmouse()
            SetCursor(Cursors.AppStarting)
        End Sub

        Public Sub NormalMouse()
            SetCursor(Cursors.Default)
        End Sub

        Private Shared Sub SetCursor(ByVal c As Cursor)
            Try
                Cursor.Current = c
                For Each f As Form In Application.OpenForms
                    f.Cursor = c
                Next
            Catch
            End Try
        End Sub

        ''' <summary>True when running under a debugger (the developer's environment).</summary>
        Public Function InIDE() As Boolean
            Return Debugger.IsAttached
        End Function

        ''' <summary>The program's version, e.g. "5.1.0.0".</summary>
        Public Function AppVersion() As String
            Dim a As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            If a Is Nothing Then a = Reflection.Assembly.GetCallingAssembly()
            Return a.GetName().Version.ToString()
        End Function

    End Class

End Namespace
