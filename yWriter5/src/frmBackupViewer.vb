' Lets the user browse a project's autobackup folders and read the backed-up scenes. On load, the
' folders that cFile.FillFolders finds under the project's autobackups folder become children of
' one root tree node. Clicking a folder node fills the list view with that folder's loose .rtf
' files and the entries of its SequentialSceneBackups.zip, with columns parsed from each file
' name. Each list item's Tag holds the backup path, and a leading asterisk marks a zip entry.
' Selecting an item loads that text into the read-only rich text box, while the Suppress flag
' keeps selection events quiet during a list rebuild.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Reflection.MethodBase
Imports System.Windows.Forms.TreeNodeMouseClickEventArgs

Imports Lorbeto
Imports SJVars.clsShared
Imports yW5Lib

Namespace yWriter5
Friend Class frmBackupViewer
    Inherits System.Windows.Forms.Form

    Dim cProject As clsProject
    ''' <summary>
    ''' Set while FillSelectedFiles rebuilds the list, so ListView1_SelectedIndexChanged does not
    ''' try to display items as they are cleared and added.
    ''' </summary>
    Dim Suppress As Boolean

    Sub New(ByRef ProjectClass As clsProject)
        MyBase.New()

        InitializeComponent()

        cProject = ProjectClass

    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Hiding rather than closing keeps this instance and its loaded tree available.
        Me.Hide()
        cDelay.DoEvents()
    End Sub

    Private Sub frmBackupViewer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorTrap

        Me.Icon = My.Resources.yWriter5_Ico

        If cLang.CurrentLanguage <> "English" Then
            cLang.TranslateForm(Me)
        End If

        cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), _
                              cSettings.sGet("UIFontSize", DefaultUIFont.Size))

        Dim tmpCollection As New Collection, Folder As String
        cFile.FillFolders(cProject.AutobackupsFolder, tmpCollection)
        ' With no backup folders, even the root node is skipped and the tree stays empty.
        If tmpCollection.Count = 0 Then Exit Sub
        TreeView1.Nodes.Add("AutoBackups")
        For Each Folder In tmpCollection
            TreeView1.Nodes(0).Nodes.Add(Folder)
        Next
        TreeView1.Nodes(0).Expand()

        Exit Sub
ErrorTrap:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub FillSelectedFiles(ByRef ClickedNode As TreeNode)
        On Error GoTo ErrorTrap

        Suppress = True
        Dim tmpCollection As New Collection, DirPath As String
        Dim Filename As String, ClickedNodeText As String
        Dim tmpZipList As SJZip.clsList, File As String, tmpZipFileCollection As Collection

        ClickedNodeText = ClickedNode.Text

        ListView1.Items.Clear()
        ' The root node has no files of its own, so clicking it only leaves the list cleared.
        If cText.StringsEqual(ClickedNodeText, "autobackups") Then
            Exit Sub
        Else
            DirPath = System.IO.Path.Combine(cProject.AutobackupsFolder, ClickedNodeText)
            cFile.FillFiles(DirPath, "*.rtf", tmpCollection)
        End If
        For Each Filename In tmpCollection
            AddToList(Filename, DirPath)
        Next

        tmpZipList = New SJZip.clsList
        tmpZipFileCollection = tmpZipList.ListFilesInZip(System.IO.Path.Combine(DirPath, "SequentialSceneBackups.zip"))
        For Each File In tmpZipFileCollection
            ' The "*" prefix tells DisplaySelectedItem to extract this entry from the zip instead
            ' of reading a file on disk.
            AddToList(File, "*" & DirPath)
        Next


        cDelay.DoEvents()
        Suppress = False
        Exit Sub
ErrorTrap:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Splits a name such as "Sc12 Title Chapter Name 3.rtf": the scene title is "Title" (between
    ''' the first two spaces), the chapter title is "Chapter Name" (from after the second space up
    ''' to the last space), and the third column is "3.rtf". A name with no space makes Left get a
    ''' length of -1 and raise, which the caller's error trap logs.
    ''' </summary>
    Private Sub AddToList(ByVal Filename As String, ByVal BackupPath As String)
        Dim SceneTitle As String, MyLI As System.Windows.Forms.ListViewItem
        Dim SceneNumber As Integer, ChapterTitle As String, FrontBit As String
        Dim ChapterString As String

        Filename = cFile.FileOnly(Filename)
        FrontBit = VB.Left(Filename, InStr(Filename, " ") - 1)
        SceneNumber = Replace(FrontBit, "Sc", "")
        SceneTitle = Mid(Filename, InStr(Filename, " ") + 1)
        SceneTitle = VB.Left(SceneTitle, InStr(SceneTitle, " ") - 1)

        Dim RightBit As String = cFile.FileWithoutExt(Filename)
        ChapterString = Mid(RightBit, InStrRev(RightBit, " ") + 1).Trim & ".rtf"

        ChapterTitle = Mid(Filename, InStr(Filename, " ") + 1)
        ChapterTitle = Mid(ChapterTitle, InStr(ChapterTitle, " ") + 1)
        ChapterTitle = VB.Left(ChapterTitle, InStrRev(ChapterTitle, " ") - 1).Trim
        MyLI = ListView1.Items.Add(SceneTitle)

        MyLI.SubItems.Add(ChapterTitle)
        MyLI.SubItems.Add(ChapterString)

        ' For zip entries BackupPath starts with "*", so the Tag does too.
        MyLI.Tag = System.IO.Path.Combine(BackupPath, Filename)
    End Sub


    Private Sub TreeView1_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim ClickedNode As TreeNode = eventArgs.Node

        ' Clears the previous scene text so it is not shown beside a different folder's list.
        RichTextBox1.Clear()
        Me.FillSelectedFiles(ClickedNode)

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        On Error GoTo ErrorTrap

        If Suppress Then Exit Sub
        ' DisplaySelectedItem reads FocusedItem.Tag, so there must be a focused item.
        If ListView1.FocusedItem Is Nothing Then Exit Sub

        Me.DisplaySelectedItem()


        Exit Sub
ErrorTrap:
        cLog.AddAction(Err, GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub DisplaySelectedItem()
        Dim txt As String = ""
        Dim FilenameOrZip As String = ""

        FilenameOrZip = ListView1.FocusedItem.Tag

        If FilenameOrZip.StartsWith("*") Then
            FilenameOrZip = FilenameOrZip.Substring(1)

            Try
                Dim SceneBackupsZip As String
                ' The zip sits in the same folder as the tagged path, and the entry is named by
                ' the tag's file part.
                SceneBackupsZip = System.IO.Path.Combine(cFile.PathOnly(FilenameOrZip), "SequentialSceneBackups.zip")
                Dim tmpZipToString As New SJZip.clsUnzipToString
                txt = tmpZipToString.UnzipToString(SceneBackupsZip, cFile.FileOnly(FilenameOrZip))
            Catch ex As Exception
                cLog.AddAction(ex, GetCurrentMethod)
            End Try
        Else
            Try
                cFile.LoadTextFile(FilenameOrZip, txt, False)
            Catch ex As Exception
                cLog.AddAction(ex, GetCurrentMethod)
            End Try
        End If

        Try
            ' Assigning Rtf throws on text that is not valid RTF, so the fallback shows it as
            ' plain text.
            RichTextBox1.Rtf = txt
        Catch ex As Exception
            RichTextBox1.Text = txt
        End Try

        ' Also covers a failed read, because txt then stays an empty string.
        If RichTextBox1.Text.Trim = "" Then RichTextBox1.Text = "This file is empty"

        RichTextBox1.ReadOnly = True
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

    End Sub
End Class
End Namespace
