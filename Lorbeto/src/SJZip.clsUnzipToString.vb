' Reads one entry of a zip as text.
Imports System.IO.Compression

Namespace SJZip

    Public Class clsUnzipToString

        ''' <summary>The text of EntryName (matched on its full name, then on its file name, case ignored); "" when the zip or entry is missing.
        ''' A byte-order mark picks the encoding, otherwise UTF-8.</summary>
        Public Function UnzipToString(ByVal ZipFile As String, ByVal EntryName As String) As String
            If Not File.Exists(ZipFile) Then Return ""
            Using a As ZipArchive = System.IO.Compression.ZipFile.OpenRead(ZipFile)
                Dim e As ZipArchiveEntry = clsZip.FindEntry(a, EntryName)
                If e Is Nothing Then
                    Dim Wanted As String = Path.GetFileName(EntryName.Replace("\"c, "/"c))
                    e = a.Entries.FirstOrDefault(Function(x) String.Equals(x.Name, Wanted, StringComparison.OrdinalIgnoreCase))
                End If
                If e Is Nothing Then Return ""
                Using r As New StreamReader(e.Open(), Encoding.UTF8, True)
                    Return r.ReadToEnd()
                End Using
            End Using
        End Function

    End Class

End Namespace
