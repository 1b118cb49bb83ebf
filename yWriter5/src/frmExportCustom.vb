' A dialog for choosing which chapters go into a named custom export: the user drags chapters
' between an export list and a do-not-export list. The collection colExpIDs holds the chosen
' chapter IDs as string keys. FillLists rebuilds both lists from it, and each drop handler changes
' it and then calls FillLists. A drag carries the selected IDs as a tab-separated string. Choosing
' a saved export in the combo loads its title, filename and IDs. Save and Delete pass the typed
' name to the project and then refill the combo.
Imports yW5Lib

Namespace yWriter5
Public Class frmExportCustom

    Dim cProject As clsProject

    ''' <summary>
    ''' Starts True so the combo handler ignores selection changes until FillCombo has run.
    ''' FillCombo also raises it while it rebuilds, so clearing or refilling the combo never loads
    ''' an export.
    ''' </summary>
    Private SuppressUpdate As Boolean = True

    ''' <summary>
    ''' Keyed by chapter ID as a string. A chapter shows in lstExport only when its key is present.
    ''' Collection.Add fails on a duplicate key, which is why the add paths check Contains first.
    ''' </summary>
    Private colExpIDs As New Collection

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If txtExportName.Text.Length = 0 Then
            MsgBox("Please set the export name first")
            Exit Sub
        End If
        ' The combo is refilled afterwards so a newly stored name shows up.
        cProject.StoreCustomExport(txtExportName.Text, colExpIDs, txtExportFilename.Text)
        FillCombo()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If txtExportName.Text.Length = 0 Then
            MsgBox("Please set the export name first")
            Exit Sub
        End If
        cProject.DeleteCustomExport(txtExportName.Text)
        FillCombo()
    End Sub

    Private Sub cmbSaved_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSaved.SelectedIndexChanged
        If SuppressUpdate Then Exit Sub
        Dim lID As Integer
        ' Only a positive ID counts as a match, so an unmatched title leaves the form unchanged.
        lID = cProject.cExports.IDByTitle(cmbSaved.SelectedItem.ToString)
        If lID > 0 Then
            With cProject.cExports.ByID(lID)
                txtExportName.Text = .Title
                txtExportFilename.Text = .Filename
                ' The selection is replaced, not merged. Each non-empty array entry becomes both
                ' the value and the key.
                colExpIDs.Clear()
                For Each shItem As String In .AKAArray
                    If shItem.Length > 0 Then colExpIDs.Add(shItem, shItem)
                Next
                FillLists()
            End With
        End If
    End Sub

    Private Sub lstExport_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstExport.DragDrop
        If e.Effect = DragDropEffects.Move Then

            Dim strIndexArray() As String
            ' StartDrag ends every ID with a tab, so "3\t7\t" splits into "3", "7" and "". The
            ' empty entry is skipped below.
            strIndexArray = Split(CStr(e.Data.GetData(DataFormats.Text)), vbTab)

            For Each strIndex As String In strIndexArray
                If strIndex.Length = 0 Then Continue For
                ' IDs that are not chapters of this project are ignored.
                If Not cProject.Chapters.Contains(CInt(strIndex)) Then Continue For
                If colExpIDs.Contains(strIndex) Then Continue For
                colExpIDs.Add(strIndex, strIndex)
            Next
            FillLists()
        End If
    End Sub

    ''' <summary>
    ''' Reads each selected item's Name, which FillLists set to the chapter ID. For example, two
    ''' selected items give "3\t7\t".
    ''' </summary>
    Private Sub StartDrag(ByRef List As ListView)
        Dim lItemID As Integer
        Dim lsIDString As String = ""
        For Each lstItem As ListViewItem In List.SelectedItems
            lItemID = CInt(lstItem.Name)
            lsIDString &= lItemID & vbTab
        Next
        Me.DoDragDrop(New DataObject(DataFormats.StringFormat, lsIDString), DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Every chapter starts out selected for export before any saved export is chosen.
    ''' </summary>
    Private Sub frmExportCustom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each loChapter As clsChapter In cProject.Chapters
            colExpIDs.Add(loChapter.ID, CStr(loChapter.ID))
        Next
        FillCombo()
        FillLists()
    End Sub

    Private Sub FillLists()
        lstExport.Items.Clear()
        lstDoNotExport.Items.Clear()
        Dim oListViewItem As ListViewItem
        ' Both lists follow the project's chapter order, whatever order the IDs were added in.
        For Each oChapter As clsChapter In cProject.Chapters
            If colExpIDs.Contains(CStr(oChapter.ID)) Then
                oListViewItem = lstExport.Items.Add(oChapter.Title)
            Else
                oListViewItem = lstDoNotExport.Items.Add(oChapter.Title)
            End If
            ' Setting Name to the ID is what lets StartDrag recover the chapter from a list item.
            oListViewItem.Name = CStr(oChapter.ID)
        Next
    End Sub

    ''' <summary>
    ''' The project must be given here because Load reads its chapters straight away.
    ''' </summary>
    Public Sub New(ByRef Project As clsProject)
        InitializeComponent()
        cProject = Project
    End Sub

    ''' <summary>
    ''' Only string data gets the Move effect. Any other drag keeps its default effect, and the
    ''' DragDrop handler then does nothing because it acts only on Move.
    ''' </summary>
    Private Sub lstExport_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstExport.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lstExport_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstExport.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            StartDrag(lstExport)
        End If
    End Sub

    Private Sub lstDoNotExport_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDoNotExport.DragDrop
        If e.Effect = DragDropEffects.Move Then

            Dim strIndexArray() As String
            strIndexArray = Split(CStr(e.Data.GetData(DataFormats.Text)), vbTab)

            For Each strIndex As String In strIndexArray
                If strIndex.Length = 0 Then Continue For
                If Not cProject.Chapters.Contains(CInt(strIndex)) Then Continue For
                ' Only IDs that are currently selected are removed, since Remove fails on a
                ' missing key.
                If Not colExpIDs.Contains(strIndex) Then Continue For
                colExpIDs.Remove(strIndex)
            Next
            FillLists()
        End If
    End Sub

    Private Sub lstDoNotExport_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDoNotExport.DragOver
        If e.Data.GetDataPresent(DataFormats.StringFormat, False) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lstDoNotExport_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstDoNotExport.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            StartDrag(lstDoNotExport)
        End If
    End Sub

    Private Sub lstExport_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstExport.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Lists the project's saved exports by title for the user to pick from.
    ''' </summary>
    Private Sub FillCombo()
        SuppressUpdate = True
        cmbSaved.Items.Clear()
        For Each oExport As clsExport In cProject.cExports
            cmbSaved.Items.Add(oExport.Title)
        Next
        SuppressUpdate = False
    End Sub

End Class
End Namespace
