' Downloads from the web (or any address WebClient understands) to a file.
Imports System.Net
Imports System.Reflection

Namespace Lorbeto

    Public Class clsInternet

        ''' <summary>Downloads Address to Filename; True when a file arrived. The download goes to a temporary
        ''' file first, so a failed one leaves no partial file. Without Overwrite an existing file is kept and False returned.</summary>
        Public Function DownloadFile(ByVal Settings As clsSettings, ByVal Address As String, ByVal Filename As String, ByVal Overwrite As Boolean) As Boolean
            Dim TempFile As String = Filename & ".part"
            Try
                If File.Exists(Filename) AndAlso Not Overwrite Then Return False
                Dim Folder As String = Path.GetDirectoryName(Path.GetFullPath(Filename))
                If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
                Using wc As New WebClient
                    wc.DownloadFile(New Uri(Address), TempFile)
                End Using
                If File.Exists(Filename) Then File.Delete(Filename)
                File.Move(TempFile, Filename)
                SJVars.clsShared.cLog.AddAction("Downloaded " & Address & " to " & Filename)
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Try
                    If File.Exists(TempFile) Then File.Delete(TempFile)
                Catch
                End Try
                Return False
            End Try
        End Function

    End Class

End Namespace
