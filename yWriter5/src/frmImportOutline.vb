Namespace yWriter5
Public Class frmImportOutline
    Private Sub txtMain_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMain.TextChanged
        ' Any edit invalidates the last preview, so Okay stays disabled until Preview succeeds
        ' again on the new text.
        cmdOkay.Enabled = False
        DidPreview = False
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The form is hidden rather than closed, and Cancelled records which button ended it.
        Cancelled = True
        Hide()
    End Sub

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        Preview()
    End Sub

    Private Sub cmdOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOkay.Click
        ' This guards against applying an outline whose tree no longer matches the text.
        If Not DidPreview Then
            MsgBox("You must preview your outline before applying it to the project")
            Exit Sub
        End If
        Cancelled = False
        Hide()
    End Sub

    Private DidPreview As Boolean
    Public Cancelled As Boolean
    ''' <summary>
    ''' Preview rebuilds the tree from the text, keeping each description in the Tag of its chapter
    ''' or scene node, and enables Okay only when no line produced an error.
    ''' </summary>
    Private Sub Preview()
        listErrors.Items.Clear()
        TreeView1.Nodes.Clear()
        Dim MyText As String = txtMain.Text
        Dim txtSlice() As String
        Dim InTreeNode, LastInTreeNode, InTreeClimb As TreeNode
        Dim InChapter As Boolean

        'Make sure the text is an outline
        If Not MyText.Contains("[") And Not MyText.Contains("]") Then MsgBox("Invalid outline. Please see the instructions on the Help tab") : Exit Sub

        'Change all crlf to lf
        MyText = SJVars.clsShared.cText.CRLF2LF(MyText)
        ' After normalising line endings, each text line is handled on its own.
        txtSlice = Split(MyText, vbLf)

        'Section looping. Loops for every line.
        InTreeNode = Nothing
        ' A single root node holds every chapter, and the last chapter added stays in
        ' LastInTreeNode so scenes attach to it.
        InTreeClimb = TreeView1.Nodes.Add("Project")
        LastInTreeNode = InTreeClimb
        For Each Line As String In txtSlice

            'Skip empty lines
            If Line.Trim <> "" Then

                ' Matching is case-insensitive, and the Replace with CompareMethod.Text removes
                ' the tag in any case, so "[Chapter] Arrival" becomes "Arrival".
                If Line.ToLower.StartsWith("[chapter]") Then
                    'chapter
                    InTreeNode = InTreeClimb.Nodes.Add( _
                          Replace(Line, "[chapter]", "", , , CompareMethod.Text).Trim)
                    ' An empty Tag means a chapter without a description shows blank text when
                    ' clicked.
                    InTreeNode.Tag = ""
                    LastInTreeNode = InTreeNode
                    InChapter = True
                ElseIf Line.ToLower.StartsWith("[scene]") Then
                    'It is a scene line. Treat as a Sub Node.
                    If InChapter = False Then
                        ' A scene has no chapter to hang under yet, so it is reported and left out
                        ' of the tree.
                        listErrors.Items.Add("[scene] appeared before first chapter")
                    Else
                        InTreeNode = LastInTreeNode.Nodes.Add( _
                             Replace(Line, "[scene]", "", , , CompareMethod.Text).Trim)
                        InTreeNode.Tag = ""
                    End If
                ElseIf Line.ToLower.StartsWith("[desc]") Then
                    'It's a desc line, add it to the parent node's tag
                    Try
                        ' The description goes to the most recent chapter or scene; before any
                        ' exists InTreeNode is Nothing, and the resulting exception becomes this
                        ' error entry.
                        InTreeNode.Tag = _
                             Replace(Line, "[desc]", "", , , CompareMethod.Text).Trim
                    Catch ex As Exception
                        listErrors.Items.Add("[desc] line appeared before first chapter")
                    End Try
                Else
                    ' An unrecognised line adds two entries, the message and the line, and both
                    ' count toward the total reported below.
                    listErrors.Items.Add("Line does not start with [chapter] or [scene] or [desc]:")
                    listErrors.Items.Add(Line)
                End If

            End If 'If Not clean line is empty
        Next 'Next Line
        If listErrors.Items.Count > 0 Then
            MsgBox(listErrors.Items.Count & " error(s) in your outline. See the Errors tab for details.")
        Else
            TreeView1.ExpandAll()
            DidPreview = True
            cmdOkay.Enabled = True
        End If
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Try
            txtDesc.Text = CStr(e.Node.Tag)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmImportOutline_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close while the form is still visible counts as a cancel; closing after Hide
        ' keeps the existing Cancelled value.
        If e.CloseReason = CloseReason.UserClosing And Me.Visible Then
            Cancelled = True
        End If
    End Sub
End Class
End Namespace
