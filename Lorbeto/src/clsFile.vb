' File and path helpers; paths may use / or \ as separator.
Namespace Lorbeto

    Public Class clsFile

        Private cLog As clsLog
        Private Shared ReadOnly Seps As Char() = {"\"c, "/"c}
        Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)

        Public Sub New(ByVal LogClass As clsLog)
            cLog = LogClass
        End Sub

        ''' <summary>The path with \ turned into / where / is the separator, so Windows-style paths work.</summary>
        Friend Shared Function NativePath(ByVal Filename As String) As String
            If Filename Is Nothing Then Return ""
            If IO.Path.DirectorySeparatorChar = "/"c AndAlso Filename.Contains("\") Then Return Filename.Replace("\"c, "/"c)
            Return Filename
        End Function

        Private Sub LogErr(ByVal ex As Exception, ByVal Method As Reflection.MethodBase)
            If cLog IsNot Nothing Then cLog.AddAction(ex, Method)
        End Sub

#Region "Paths"

        ''' <summary>The folder part of a path, ending in its separator ("" when there is none).</summary>
        Public Function PathOnly(ByVal Filename As String) As String
            If Filename Is Nothing Then Return ""
            Dim p As Integer = Filename.LastIndexOfAny(Seps)
            If p < 0 Then Return ""
            Return Filename.Substring(0, p + 1)
        End Function

        ''' <summary>The name after the last / or \.</summary>
        Public Function FileOnly(ByVal Filename As String) As String
            If Filename Is Nothing Then Return ""
            Return Filename.Substring(Filename.LastIndexOfAny(Seps) + 1)
        End Function

        ''' <summary>The path without the extension of its file name (the folder is kept).</summary>
        Public Function FileWithoutExt(ByVal Filename As String) As String
            If Filename Is Nothing Then Return ""
            Dim d As Integer = Filename.LastIndexOf("."c)
            If d <= Filename.LastIndexOfAny(Seps) Then Return Filename
            Return Filename.Substring(0, d)
        End Function

        ''' <summary>The extension without the dot.</summary>
        Public Function ExtOnly(ByVal Filename As String) As String
            Dim f As String = FileOnly(Filename)
            Dim d As Integer = f.LastIndexOf("."c)
            If d < 0 Then Return ""
            Return f.Substring(d + 1)
        End Function

        ''' <summary>The file name without folder or extension.</summary>
        Public Function Fileroot(ByVal Filename As String) As String
            Return FileWithoutExt(FileOnly(Filename))
        End Function

        ''' <summary>The last folder name of a path.</summary>
        Public Function LastFolder(ByVal Folder As String) As String
            Return FileOnly(Folder.TrimEnd(Seps))
        End Function

        ''' <summary>The drive letter of a Windows path ("" for others).</summary>
        Public Function DriveOnly(ByVal Filename As String) As String
            If Filename IsNot Nothing AndAlso Filename.Length >= 2 AndAlso Filename(1) = ":"c Then Return Filename.Substring(0, 1)
            Return ""
        End Function

        Public Function AddSlashIfMissing(ByVal Folder As String) As String
            If Folder Is Nothing Then Folder = ""
            If Folder.Length > 0 AndAlso Folder.IndexOfAny(Seps, Folder.Length - 1) >= 0 Then Return Folder
            Dim sep As Char = IO.Path.DirectorySeparatorChar
            If Folder.Contains("\") AndAlso Not Folder.Contains("/") Then sep = "\"c
            Return Folder & sep
        End Function

        ''' <summary>Text with the characters a file name can't hold removed.</summary>
        Public Function StripBadFileChar(ByVal Text As String) As String
            If Text Is Nothing Then Return ""
            Dim sb As New System.Text.StringBuilder
            For Each c As Char In Text
                If "\/:*?""<>|".IndexOf(c) < 0 AndAlso AscW(c) >= 32 Then sb.Append(c)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Removes, in place, the characters a file name can't hold.</summary>
        Public Sub CleanString(ByRef Text As String)
            Text = StripBadFileChar(Text)
        End Sub

        Public Function DriveType(ByVal Filename As String) As IO.DriveType
            Filename = NativePath(Filename)
            Try
                Return New IO.DriveInfo(IO.Path.GetPathRoot(IO.Path.GetFullPath(Filename))).DriveType
            Catch ex As Exception
                Return IO.DriveType.Unknown
            End Try
        End Function

        Public Function DriveTypeString(ByVal Filename As String) As String
            Return DriveType(Filename).ToString()
        End Function

#End Region

#Region "Files and folders"

        Public Function FileExists(ByVal Filename As String) As Boolean
            Filename = NativePath(Filename)
            Return Not String.IsNullOrEmpty(Filename) AndAlso IO.File.Exists(Filename)
        End Function

        Public Function FolderExists(ByVal Folder As String) As Boolean
            Folder = NativePath(Folder)
            Return Not String.IsNullOrEmpty(Folder) AndAlso IO.Directory.Exists(Folder)
        End Function

        ''' <summary>The size in bytes; 0 for a missing file.</summary>
        Public Function FileSize(ByVal Filename As String) As Long
            Filename = NativePath(Filename)
            If Not FileExists(Filename) Then Return 0
            Return New IO.FileInfo(Filename).Length
        End Function

        ''' <summary>The time the file was last written.</summary>
        Public Function FileDate(ByVal Filename As String) As Date
            Filename = NativePath(Filename)
            Return IO.File.GetLastWriteTime(Filename)
        End Function

        ''' <summary>Creates the folder (and its parents) when missing.</summary>
        Public Sub MkMissingDir(ByVal Folder As String)
            Folder = NativePath(Folder)
            If Not String.IsNullOrEmpty(Folder) Then IO.Directory.CreateDirectory(Folder)
        End Sub

        ''' <summary>Deletes the file; True when it is gone.</summary>
        Public Function EraseFile(ByVal Filename As String) As Boolean
            Filename = NativePath(Filename)
            Try
                If FileExists(Filename) Then
                    IO.File.SetAttributes(Filename, IO.FileAttributes.Normal)
                    IO.File.Delete(Filename)
                End If
                Return Not FileExists(Filename)
            Catch ex As Exception
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>Deletes the files in Folder that match Pattern.</summary>
        Public Sub EraseMultiFiles(ByVal Folder As String, ByVal Pattern As String)
            Folder = NativePath(Folder)
            If Not FolderExists(Folder) Then Exit Sub
            For Each f As String In IO.Directory.GetFiles(Folder, Pattern)
                EraseFile(f)
            Next
        End Sub

        ''' <summary>Deletes the folder with everything in it; failures are logged when LogErrors.</summary>
        Public Sub EraseFolder(ByVal Folder As String, Optional ByVal LogErrors As Boolean = True)
            Folder = NativePath(Folder)
            Try
                If FolderExists(Folder) Then IO.Directory.Delete(Folder, True)
            Catch ex As Exception
                If LogErrors Then LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Copies a file, overwriting the target; True on success.</summary>
        Public Function CopyFile(ByVal Source As String, ByVal Destination As String) As Boolean
            Source = NativePath(Source)
            Destination = NativePath(Destination)
            Try
                MkMissingDir(PathOnly(Destination))
                IO.File.Copy(Source, Destination, True)
                Return True
            Catch ex As Exception
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>Copies the files of Source matching Pattern into Destination (created if missing), overwriting.</summary>
        Public Sub CopyFolder(ByVal Source As String, ByVal Destination As String, Optional ByVal Pattern As String = "*.*")
            Source = NativePath(Source)
            Destination = NativePath(Destination)
            If Not FolderExists(Source) Then Exit Sub
            MkMissingDir(Destination)
            For Each f As String In IO.Directory.GetFiles(Source, Pattern)
                CopyFile(f, IO.Path.Combine(Destination, IO.Path.GetFileName(f)))
            Next
        End Sub

        ''' <summary>Moves a folder; into an existing folder its files are moved over.</summary>
        Public Sub MoveFolder(ByVal Source As String, ByVal Destination As String)
            Source = NativePath(Source)
            Destination = NativePath(Destination)
            Try
                If Not FolderExists(Destination) Then
                    IO.Directory.Move(Source, Destination)
                    Exit Sub
                End If
                For Each f As String In IO.Directory.GetFiles(Source)
                    Dim target As String = IO.Path.Combine(Destination, IO.Path.GetFileName(f))
                    If IO.File.Exists(target) Then IO.File.Delete(target)
                    IO.File.Move(f, target)
                Next
                For Each d As String In IO.Directory.GetDirectories(Source)
                    MoveFolder(d, IO.Path.Combine(Destination, IO.Path.GetFileName(d)))
                Next
                IO.Directory.Delete(Source, True)
            Catch ex As Exception
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Adds the names (without folder) of the files in Folder matching Pattern (patterns may be joined with ;).</summary>
        Public Sub FillFiles(ByVal Folder As String, ByVal Pattern As String, ByVal Files As Collection)
            Folder = NativePath(Folder)
            If Not FolderExists(Folder) Then Exit Sub
            For Each p As String In Pattern.Split(";"c)
                For Each f As String In IO.Directory.GetFiles(Folder, p.Trim())
                    Files.Add(IO.Path.GetFileName(f))
                Next
            Next
        End Sub

        ''' <summary>Adds the paths, relative to Folder, of matching files in Folder and all its subfolders.</summary>
        Public Sub FillFilesRecursed(ByVal Folder As String, ByVal Pattern As String, ByVal Files As Collection)
            Folder = NativePath(Folder)
            If Not FolderExists(Folder) Then Exit Sub
            Dim root As Integer = IO.Path.GetFullPath(Folder).TrimEnd(Seps).Length + 1
            For Each f As String In IO.Directory.GetFiles(Folder, Pattern, IO.SearchOption.AllDirectories)
                Files.Add(IO.Path.GetFullPath(f).Substring(root))
            Next
        End Sub

        ''' <summary>Adds the names of the subfolders of Folder.</summary>
        Public Sub FillFolders(ByVal Folder As String, ByVal Folders As Collection)
            Folder = NativePath(Folder)
            If Not FolderExists(Folder) Then Exit Sub
            For Each d As String In IO.Directory.GetDirectories(Folder)
                Folders.Add(IO.Path.GetFileName(d))
            Next
        End Sub

#End Region

#Region "Reading text"

        ' Reads bytes as text: a BOM decides, else strict UTF-8, else Latin-1.
        Private Shared Function DecodeAuto(ByVal Bytes As Byte()) As String
            Using r As New IO.StreamReader(New IO.MemoryStream(Bytes), New System.Text.UTF8Encoding(False, True), True)
                Try
                    Return r.ReadToEnd()
                Catch ex As System.Text.DecoderFallbackException
                    Return Latin1.GetString(Bytes)
                End Try
            End Using
        End Function

        ''' <summary>Reads a text file in whatever encoding it has into Text; True on success.</summary>
        Public Function ReadTextAuto(ByVal Filename As String, ByRef Text As String, Optional ByVal LogErrors As Boolean = True) As Boolean
            Filename = NativePath(Filename)
            Try
                Text = DecodeAuto(IO.File.ReadAllBytes(Filename))
                Return True
            Catch ex As Exception
                Text = ""
                If LogErrors Then LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>As ReadTextAuto.</summary>
        Public Function LoadTextFile(ByVal Filename As String, ByRef Text As String, Optional ByVal LogErrors As Boolean = True) As Boolean
            Return ReadTextAuto(Filename, Text, LogErrors)
        End Function

        ''' <summary>Reads a text file into Text, in the given encoding or detected; True on success.</summary>
        Public Function ReadTextFile(ByVal Filename As String, ByRef Text As String, Optional ByVal Encoding As System.Text.Encoding = Nothing) As Boolean
            Filename = NativePath(Filename)
            If Encoding Is Nothing Then Return ReadTextAuto(Filename, Text)
            Try
                Text = IO.File.ReadAllText(Filename, Encoding)
                Return True
            Catch ex As Exception
                Text = ""
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>Reads a file as single-byte text (Latin-1); True on success.</summary>
        Public Function ReadAsciiForced(ByVal Filename As String, ByRef Text As String) As Boolean
            Return ReadTextFile(Filename, Text, Latin1)
        End Function

        ''' <summary>The lines of a text file (an empty array when it can't be read).</summary>
        Public Function ReadTextFileIntoArray(ByVal Filename As String) As String()
            Dim s As String = ""
            If Not ReadTextAuto(Filename, s) OrElse s = "" Then Return New String() {}
            Return s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
        End Function

        ''' <summary>True when the file is Unicode text (a BOM, or non-ASCII bytes that are valid UTF-8).</summary>
        Public Function IsUnicodeFile(ByVal Filename As String) As Boolean
            Filename = NativePath(Filename)
            Try
                Dim b As Byte() = IO.File.ReadAllBytes(Filename)
                If b.Length >= 2 AndAlso ((b(0) = &HFF AndAlso b(1) = &HFE) OrElse (b(0) = &HFE AndAlso b(1) = &HFF)) Then Return True
                If b.Length >= 3 AndAlso b(0) = &HEF AndAlso b(1) = &HBB AndAlso b(2) = &HBF Then Return True
                If Not b.Any(Function(x) x > 127) Then Return False
                Dim u As New System.Text.UTF8Encoding(False, True)
                u.GetString(b)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>A reader that detects the file's encoding (UTF-8 when it has no BOM).</summary>
        Public Function OpenAutoFile(ByVal Filename As String) As IO.StreamReader
            Filename = NativePath(Filename)
            Return New IO.StreamReader(Filename, System.Text.Encoding.UTF8, True)
        End Function

#End Region

#Region "Writing text"

        Private Function WriteWith(ByVal Filename As String, ByVal Text As String, ByVal Enc As System.Text.Encoding, ByVal Append As Boolean) As Boolean
            Filename = NativePath(Filename)
            Try
                MkMissingDir(PathOnly(Filename))
                If Append Then
                    IO.File.AppendAllText(Filename, If(Text, ""), Enc)
                Else
                    IO.File.WriteAllText(Filename, If(Text, ""), Enc)
                End If
                Return True
            Catch ex As Exception
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
                Return False
            End Try
        End Function

        ''' <summary>Writes Text to the file (UTF-8; with a byte-order mark when Unicode); True on success.</summary>
        Public Function WriteTextFile(ByVal Filename As String, ByVal Text As String, Optional ByVal Unicode As Boolean = False) As Boolean
            Return WriteWith(Filename, Text, New System.Text.UTF8Encoding(Unicode), False)
        End Function

        ''' <summary>As WriteTextFile.</summary>
        Public Function SaveTextFile(ByVal Filename As String, ByVal Text As String, Optional ByVal Unicode As Boolean = False) As Boolean
            Return WriteTextFile(Filename, Text, Unicode)
        End Function

        ''' <summary>Adds Text to the end of the file (created if missing).</summary>
        Public Sub AppendToTextFile(ByVal Filename As String, ByVal Text As String, Optional ByVal Unicode As Boolean = False)
            WriteWith(Filename, Text, New System.Text.UTF8Encoding(Unicode AndAlso Not FileExists(Filename)), True)
        End Sub

        ''' <summary>Writes Text in the system's default encoding; True on success.</summary>
        Public Function WriteFileSysEncoded(ByVal Filename As String, ByVal Text As String) As Boolean
            Return WriteWith(Filename, Text, System.Text.Encoding.Default, False)
        End Function

        ''' <summary>Writes Text as single-byte text (Latin-1).</summary>
        Public Sub WriteAsciiForced(ByVal Filename As String, ByVal Text As String)
            WriteWith(Filename, Text, Latin1, False)
        End Sub

        ''' <summary>Writes Text as UTF-8 with a byte-order mark.</summary>
        Public Sub WriteUnicodeForced(ByVal Filename As String, ByVal Text As String)
            WriteWith(Filename, Text, New System.Text.UTF8Encoding(True), False)
        End Sub

        ''' <summary>A writer to a new (overwritten) UTF-8 file.</summary>
        Public Function OpenOutputStream(ByVal Filename As String) As IO.StreamWriter
            Filename = NativePath(Filename)
            MkMissingDir(PathOnly(Filename))
            Return New IO.StreamWriter(Filename, False, New System.Text.UTF8Encoding(False))
        End Function

#End Region

#Region "Running"

        ''' <summary>Opens a file, folder or web address with the desktop's handler (xdg-open on Linux).</summary>
        Public Sub RunFile(ByVal Filename As String, Optional ByVal WorkingFolder As String = "")
            Filename = NativePath(Filename)
            WorkingFolder = NativePath(WorkingFolder)
            Try
                Dim psi As ProcessStartInfo
                If IO.Path.DirectorySeparatorChar = "/"c AndAlso Not IsMac() Then
                    psi = New ProcessStartInfo("xdg-open", """" & Filename.Replace("""", "\""") & """") With {.UseShellExecute = False}
                ElseIf IsMac() Then
                    psi = New ProcessStartInfo("open", """" & Filename & """") With {.UseShellExecute = False}
                Else
                    psi = New ProcessStartInfo(Filename) With {.UseShellExecute = True}
                End If
                If WorkingFolder <> "" AndAlso FolderExists(WorkingFolder) Then psi.WorkingDirectory = WorkingFolder
                Process.Start(psi)
            Catch ex As Exception
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Runs a program or script without a window, in WorkingFolder.</summary>
        Public Sub RunFileHidden(ByVal Filename As String, Optional ByVal WorkingFolder As String = "")
            Filename = NativePath(Filename)
            WorkingFolder = NativePath(WorkingFolder)
            Try
                Dim psi As New ProcessStartInfo(Filename) With {.UseShellExecute = False, .CreateNoWindow = True, .WindowStyle = ProcessWindowStyle.Hidden}
                If IO.Path.DirectorySeparatorChar = "\"c AndAlso (Filename.EndsWith(".bat", StringComparison.OrdinalIgnoreCase) OrElse Filename.EndsWith(".cmd", StringComparison.OrdinalIgnoreCase)) Then
                    psi = New ProcessStartInfo("cmd.exe", "/c """ & Filename & """") With {.UseShellExecute = False, .CreateNoWindow = True}
                End If
                If WorkingFolder <> "" AndAlso FolderExists(WorkingFolder) Then psi.WorkingDirectory = WorkingFolder
                Process.Start(psi)
            Catch ex As Exception
                LogErr(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        Private Shared Function IsMac() As Boolean
            Return IO.Directory.Exists("/System/Library/CoreServices") AndAlso IO.Directory.Exists("/Applications")
        End Function

#End Region

    End Class

End Namespace
