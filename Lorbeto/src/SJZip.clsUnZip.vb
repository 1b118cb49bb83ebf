' Unpacks a whole zip into a folder.
Imports System.IO.Compression
Imports System.Reflection

Namespace SJZip

    Public Class clsUnZip

        ''' <summary>
        ''' Set once by the constructor; UnPackAll opens the zip read-only on each call.
        ''' </summary>
        Private ZipPath As String

        Public Sub New(ByVal ZipFile As String)
            ZipPath = ZipFile
        End Sub

        ''' <summary>Extracts every entry under Folder (sub-folders recreated, existing files replaced). False when the zip can't be read.</summary>
        Public Function UnPackAll(ByVal Folder As String) As Boolean
            Try
                ' Root ends in exactly one separator so the StartsWith test cannot match a sibling
                ' folder: for C:\out, a destination of C:\out2\a.txt does not start with C:\out\.
                Dim Root As String = Path.GetFullPath(Folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
                Using a As ZipArchive = ZipFile.OpenRead(ZipPath)
                    For Each e As ZipArchiveEntry In a.Entries
                        ' Leading slashes are stripped so Path.Combine does not treat the entry as
                        ' a rooted path and discard Root.
                        Dim Name As String = e.FullName.Replace("\"c, "/"c).TrimStart("/"c)
                        Dim Dest As String = Path.GetFullPath(Path.Combine(Root, Name.Replace("/"c, Path.DirectorySeparatorChar)))
                        ' An entry that resolves outside Root, such as ../x.txt, is skipped and
                        ' does not count as an error.
                        If Not Dest.StartsWith(Root, StringComparison.Ordinal) Then Continue For
                        If Name.EndsWith("/") Then
                            Directory.CreateDirectory(Dest)
                        Else
                            ' The parent folders are created first because ExtractToFile does not
                            ' create them; True lets it overwrite an existing file.
                            Directory.CreateDirectory(Path.GetDirectoryName(Dest))
                            e.ExtractToFile(Dest, True)
                        End If
                    Next
                End Using
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                ' An error stops the loop partway, and files already extracted stay in place.
                Return False
            End Try
        End Function

    End Class

End Namespace
