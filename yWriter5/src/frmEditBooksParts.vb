' Edits the project's books and parts as a tree, with parts nested under the book they belong to.
' Each node's key and Tag hold the object's ID as a string, and its image key, "Book" or "Part",
' marks its kind. The buttons create a book at the root, or a part under the selected book, using
' the text in txtNew.
Option Strict Off
Option Explicit On
Imports yW5Lib
Namespace yWriter5
Public Class frmEditBooksParts


    Private cProject As clsProject

    Public Sub New(ByRef ProjectClass As clsProject)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        cProject = ProjectClass
    End Sub

    Private Sub frmSetupBooks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillTree()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch by scanning every part for each book. A part whose
    ''' BelongsToBookID matches no book is not shown.
    ''' </summary>
    Private Sub FillTree()
        TreeView1.Nodes.Clear()
        Dim PartNode As TreeNode
        For Each Book As clsBook In cProject.Books
            Dim BookNode As TreeNode = TreeView1.Nodes.Add(CStr(Book.ID), Book.Title, "Book")
            ' The Tag holds the ID that cmdPart_Click passes to BookByID.
            BookNode.Tag = CStr(Book.ID)
            BookNode.ContextMenuStrip = ctxMenu
            For Each Part As clsPart In cProject.Parts
                If Part.BelongsToBookID = Book.ID Then
                    PartNode = BookNode.Nodes.Add(CStr(Part.ID), Part.Title, "Part")
                    PartNode.Tag = CStr(Part.ID)
                    PartNode.ContextMenuStrip = ctxMenu
                End If
            Next
        Next
        TreeView1.ExpandAll()
    End Sub

    Private Sub cmdBook_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBook.Click
        Dim Book As New clsBook
        Book.Title = txtNew.Text
        cProject.AddBook(Book)
        ' Appends the node directly instead of rebuilding the tree with FillTree.
        Dim BookNode As TreeNode = TreeView1.Nodes.Add(CStr(Book.ID), Book.Title, "Book")
        BookNode.Tag = CStr(Book.ID)
    End Sub

    Private Sub cmdPart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPart.Click
        Dim Part As New clsPart
        Dim BookNode As TreeNode = TreeView1.SelectedNode
        If BookNode Is Nothing Then
            MsgBox("Please select a book to add this part to")
            Exit Sub
        End If
        ' Only book nodes carry the "Book" image key, so this rejects a selected part.
        If BookNode.ImageKey = "Part" Then
            MsgBox("You can't add a part to another part. Please select a book instead.")
            Exit Sub
        End If
        Dim Book As clsBook = cProject.BookByID(BookNode.Tag)
        Part.BelongsToBookID = Book.ID
        Part.Title = txtNew.Text
        cProject.AddPart(Part)
        Dim PartNode As TreeNode = BookNode.Nodes.Add(CStr(Part.ID), Part.Title, "Part")
    End Sub
End Class
End Namespace
