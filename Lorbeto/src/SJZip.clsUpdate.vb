' Adds or refreshes a set of files in a zip, keeping their paths relative to a base folder.
Imports System.IO.Compression
Imports System.Reflection

Namespace SJZip

    Public Class clsUpdate

        ''' <summary>Each file goes in under its path relative to BaseFolder (its bare name when outside it). An entry is
        ''' rewritten only when the file's date differs from the entry's. Missing files are logged and skipped. False on an error.</summary>
        Public Function AddOrUpdateMultipleFiles(ByVal ZipFile As String, ByVal BaseFolder As String, ByVal FilesWithPaths As Microsoft.VisualBasic.Collection) As Boolean
            Try
                clsZip.MakeFolderFor(ZipFile)
                Dim Base As String = Path.GetFullPath(BaseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
                Using a As ZipArchive = clsZip.OpenForUpdate(ZipFile)
                    For Each o As Object In FilesWithPaths
                        Dim f As String = CStr(o)
                        If Not File.Exists(f) Then
                            SJVars.clsShared.cLog.AddAction("Not backed up (missing): " & f)
                            Continue For
                        End If
                        Dim Full As String = Path.GetFullPath(f)
                        Dim Name As String = If(Full.StartsWith(Base, StringComparison.OrdinalIgnoreCase), Full.Substring(Base.Length), Path.GetFileName(Full))
                        Name = Name.Replace("\"c, "/"c)
                        If a.Mode = ZipArchiveMode.Update Then
                            Dim Old As ZipArchiveEntry = clsZip.FindEntry(a, Name)
                            If Old IsNot Nothing AndAlso Math.Abs((Old.LastWriteTime.DateTime - File.GetLastWriteTime(f)).TotalSeconds) < 2 AndAlso Old.Length = New FileInfo(f).Length Then Continue For
                        End If
                        clsZip.AddEntry(a, f, Name)
                    Next
                End Using
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

    End Class

End Namespace
