' clsFileSel (cFileSel): asks the user for files and folders with the common dialogs; "" (or an empty collection) means cancelled.
Namespace Lorbeto

    Public Class clsFileSel

        ''' <summary>Picks one existing file.</summary>
        Public Function GetFile(ByVal Folder As String, ByVal DefaultFile As String, ByVal Title As String, ByVal Pattern As String) As String
            ' The Using block disposes the dialog on every exit path, including the early Return
            ' of the chosen name.
            Using dlg As New OpenFileDialog()
                ' Prepare applies the title, filter, start folder and default name before the
                ' dialog opens.
                Prepare(dlg, Title, Folder, DefaultFile, MakeFilter(Pattern))
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
            End Using
            Return ""
        End Function

        Public Function GetFile(ByVal Folder As String, ByVal Pattern As String) As String
            ' A shortcut overload with a fixed title and no preselected name; Pattern still goes
            ' through MakeFilter.
            Return GetFile(Folder, "", "Select a file", Pattern)
        End Function

        ''' <summary>Picks one or more existing files; returns their full paths.</summary>
        Public Function GetFiles(ByVal Folder As String, ByVal Title As String, ByVal Pattern As String) As Collection
            ' The collection is created before the dialog, so a cancel returns it empty. Paths are
            ' added in the dialog's order and, as a VB Collection, are indexed from 1.
            Dim col As New Collection
            Using dlg As New OpenFileDialog()
                Prepare(dlg, Title, Folder, "", MakeFilter(Pattern))
                ' This is set after Prepare because Prepare only handles the settings that the
                ' single-file and multi-file pickers share.
                dlg.Multiselect = True
                If dlg.ShowDialog() = DialogResult.OK Then
                    For Each s As String In dlg.FileNames
                        col.Add(s)
                    Next
                End If
            End Using
            Return col
        End Function

        ''' <summary>Picks a folder; ShowNewFolder lets the user create one.</summary>
        Public Function GetPath(ByVal Folder As String, ByVal Title As String, ByVal ShowNewFolder As Boolean) As String
            Using dlg As New FolderBrowserDialog()
                dlg.Description = Title
                dlg.ShowNewFolderButton = ShowNewFolder
                ' A start folder that is empty or does not exist is not passed on, so the dialog
                ' keeps its own start location.
                If Folder <> "" AndAlso IO.Directory.Exists(Folder) Then dlg.SelectedPath = Folder
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.SelectedPath
            End Using
            Return ""
        End Function

        Public Function GetPath(ByVal Folder As String, ByVal ShowNewFolder As Boolean) As String
            Return GetPath(Folder, "Select a folder", ShowNewFolder)
        End Function

        ''' <summary>Asks for an existing file to open.</summary>
        Public Function AskForFilename(ByVal Title As String, ByVal Folder As String, ByVal Pattern As String) As String
            ' Passes a filter built from Pattern into the five-argument overload, with no default
            ' file name.
            Return AskForFilename(Title, "", Folder, Pattern, MakeFilter(Pattern))
        End Function

        Public Function AskForFilename(ByVal Title As String, ByVal DefaultFile As String, ByVal Folder As String, ByVal Pattern As String, ByVal Filter As String) As String
            ' An explicit Filter string wins and Pattern is then ignored; only an empty Filter
            ' falls back to building one from Pattern.
            If Filter = "" Then Filter = MakeFilter(Pattern)
            Using dlg As New OpenFileDialog()
                Prepare(dlg, Title, Folder, DefaultFile, Filter)
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
            End Using
            Return ""
        End Function

        ''' <summary>Asks for a file to write; OverwritePrompt asks before an existing file is chosen.</summary>
        Public Function GetOutputFilename(ByVal Title As String, ByVal Folder As String, ByVal DefaultFile As String, ByVal Pattern As String, Optional ByVal OverwritePrompt As Boolean = True) As String
            Using dlg As New SaveFileDialog()
                Prepare(dlg, Title, Folder, DefaultFile, MakeFilter(Pattern))
                dlg.OverwritePrompt = OverwritePrompt
                ' Lets the user type a name that does not exist yet, which saving a new file
                ' needs.
                dlg.CheckFileExists = False
                If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
            End Using
            Return ""
        End Function

        ''' <summary>
        ''' It takes the FileDialog base type so the open and save dialogs share one setup; callers
        ''' then set Multiselect, OverwritePrompt and similar options themselves.
        ''' </summary>
        Private Sub Prepare(ByVal dlg As FileDialog, ByVal Title As String, ByVal Folder As String, ByVal DefaultFile As String, ByVal Filter As String)
            dlg.Title = Title
            dlg.Filter = Filter
            If Folder <> "" AndAlso IO.Directory.Exists(Folder) Then dlg.InitialDirectory = Folder
            ' A DefaultFile with a wildcard is treated as a pattern and skipped. Otherwise only
            ' its name part is shown, so "docs/notes.txt" preselects "notes.txt"; the start folder
            ' comes from Folder alone.
            If DefaultFile <> "" AndAlso Not DefaultFile.Contains("*") Then dlg.FileName = IO.Path.GetFileName(DefaultFile)
        End Sub

        ''' <summary>"*.txt;*.rtf" becomes "Files (*.txt;*.rtf)|*.txt;*.rtf;*.TXT;*.RTF|All files (*.*)|*.*" (Linux names are case-sensitive).</summary>
        Private Function MakeFilter(ByVal Pattern As String) As String
            ' An empty pattern or "*.*" gives just the all-files entry, without a separate "Files"
            ' entry.
            If Pattern = "" OrElse Pattern = "*.*" Then Return "All files (*.*)|*.*"
            Dim parts As New List(Of String)
            For Each sp As String In Pattern.Split(";"c)
                ' Each trimmed piece is added in lower and upper case, skipping repeats, so
                ' "*.txt; *.TXT" yields only "*.txt" and "*.TXT". A mixed-case piece such as
                ' "*.Txt" is not kept in its own spelling.
                For Each v As String In {sp.Trim().ToLower(), sp.Trim().ToUpper()}
                    If v <> "" AndAlso Not parts.Contains(v) Then parts.Add(v)
                Next
            Next
            ' The label shows Pattern exactly as passed, spaces included, while the filter half
            ' uses the cleaned list.
            Return "Files (" & Pattern & ")|" & String.Join(";", parts) & "|All files (*.*)|*.*"
        End Function

    End Class

End Namespace
