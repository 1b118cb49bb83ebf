' Zip files on System.IO.Compression: builds a zip from a list of files, or adds one file to a zip.
Imports System.IO.Compression
Imports System.Reflection

Namespace SJZip

    Public Class clsZip

        Private Files As New List(Of String)
        Public Property ZipFilename As String = ""

        ''' <summary>Starts a new list of files.</summary>
        Public Sub Setup()
            Files.Clear()
            ZipFilename = ""
        End Sub

        Public Sub AddSingleFile(ByVal FileWithPath As String)
            Files.Add(FileWithPath)
        End Sub

        ''' <summary>Writes a new ZipFilename holding the listed files (by name only); files that don't exist are left out.
        ''' Returns 0 on success, 1 when no zip name is set, 2 on an error.</summary>
        Public Function MakeZipFile() As Integer
            If String.IsNullOrEmpty(ZipFilename) Then Return 1
            Try
                MakeFolderFor(ZipFilename)
                If File.Exists(ZipFilename) Then File.Delete(ZipFilename)
                Using a As ZipArchive = ZipFile.Open(ZipFilename, ZipArchiveMode.Create)
                    For Each f As String In Files
                        If File.Exists(f) Then
                            AddEntry(a, f, Path.GetFileName(f))
                        Else
                            SJVars.clsShared.cLog.AddAction("Not zipped (missing): " & f)
                        End If
                    Next
                End Using
                Return 0
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return 2
            End Try
        End Function

        ''' <summary>Creates ZipFile (replacing any old one) holding FileWithPath.</summary>
        Public Function Zip(ByVal ZipFile As String, ByVal FileWithPath As String) As Boolean
            If Not File.Exists(FileWithPath) Then Return False
            Setup()
            ZipFilename = ZipFile
            AddSingleFile(FileWithPath)
            Return MakeZipFile() = 0
        End Function

        ''' <summary>Adds FileWithPath (by name) to ZipFile, replacing an entry of the same name; the zip is created if missing.</summary>
        Public Function AddFileToZip(ByVal ZipFile As String, ByVal FileWithPath As String) As Boolean
            If Not File.Exists(FileWithPath) Then Return False
            Try
                MakeFolderFor(ZipFile)
                Using a As ZipArchive = OpenForUpdate(ZipFile)
                    AddEntry(a, FileWithPath, Path.GetFileName(FileWithPath))
                End Using
                Return True
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        Friend Shared Function OpenForUpdate(ByVal ZipPath As String) As ZipArchive
            If File.Exists(ZipPath) Then Return System.IO.Compression.ZipFile.Open(ZipPath, ZipArchiveMode.Update)
            Return System.IO.Compression.ZipFile.Open(ZipPath, ZipArchiveMode.Create)
        End Function

        Friend Shared Sub MakeFolderFor(ByVal FileWithPath As String)
            Dim Folder As String = Path.GetDirectoryName(Path.GetFullPath(FileWithPath))
            If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)
        End Sub

        Friend Shared Function FindEntry(ByVal a As ZipArchive, ByVal EntryName As String) As ZipArchiveEntry
            EntryName = EntryName.Replace("\"c, "/"c)
            For Each e As ZipArchiveEntry In a.Entries
                If String.Equals(e.FullName.Replace("\"c, "/"c), EntryName, StringComparison.OrdinalIgnoreCase) Then Return e
            Next
            Return Nothing
        End Function

        ''' <summary>Copies a file into the archive under EntryName (replacing an old entry), reading it even while another program has it open.</summary>
        Friend Shared Sub AddEntry(ByVal a As ZipArchive, ByVal FileWithPath As String, ByVal EntryName As String)
            If a.Mode = ZipArchiveMode.Update Then
                Dim Old As ZipArchiveEntry = FindEntry(a, EntryName)
                If Old IsNot Nothing Then Old.Delete()
            End If
            Dim e As ZipArchiveEntry = a.CreateEntry(EntryName.Replace("\"c, "/"c), CompressionLevel.Optimal)
            e.LastWriteTime = File.GetLastWriteTime(FileWithPath)
            Using src As New FileStream(FileWithPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete),
                  dst As Stream = e.Open()
                src.CopyTo(dst)
            End Using
        End Sub

    End Class

End Namespace
