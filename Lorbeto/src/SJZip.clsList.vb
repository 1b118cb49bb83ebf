' Lists the files held in a zip.
Imports System.IO.Compression

Namespace SJZip

    Public Class clsList

        ''' <summary>The entry names (folders left out) in zip order; empty when the zip is missing.</summary>
        Public Function ListFilesInZip(ByVal ZipFile As String) As Microsoft.VisualBasic.Collection
            Dim Result As New Microsoft.VisualBasic.Collection
            If Not File.Exists(ZipFile) Then Return Result
            Using a As ZipArchive = System.IO.Compression.ZipFile.OpenRead(ZipFile)
                For Each e As ZipArchiveEntry In a.Entries
                    If Not e.FullName.EndsWith("/") Then Result.Add(e.FullName)
                Next
            End Using
            Return Result
        End Function

    End Class

End Namespace
