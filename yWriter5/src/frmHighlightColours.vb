' Keeps an ordered list of highlight colours in settings under the numbered keys
' "HighlightColour1", "HighlightColour2" and so on, with each list row's background holding one
' colour. On load the keys are read in order into rows. Add, Edit and Delete change only the rows.
' OK replaces every stored key with the rows renumbered from 1, and Cancel hides the form without
' saving.
Imports SJVars.clsShared

Namespace yWriter5
Public Class frmHighlightColours

#Region "Form Load"

    Private Sub frmHighlightColours_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillList()
    End Sub

    Private Sub FillList()
        ListView1.Items.Clear()
        Dim i As Integer
        Dim g As Color

        i = 0
        Do
            i = i + 1
            ' Reading stops at the first index whose lookup yields Color.Empty, so if keys 1, 2
            ' and 4 were stored, only 1 and 2 are shown.
            g = cSettings.sGet("HighlightColour" & i, Color.Empty)
            If g <> Color.Empty Then
                AddColourToList(g)
            End If
        Loop Until g = Color.Empty
        ' With nothing stored, yellow is offered as the single default.
        If ListView1.Items.Count = 0 Then
            AddColourToList(Color.Yellow)
        End If
    End Sub

#End Region

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        SaveHighlightColours()
        Me.Hide()
        Application.DoEvents()
    End Sub

#Region "ADD/UPDATE COLOUR LIST"

    Private Sub SaveHighlightColours()
        Dim i As Integer
        ' Clearing first drops stale higher keys: if 5 were stored and 3 rows remain, keys 4 and 5
        ' would otherwise survive and load again.
        cSettings.DeleteSettingsStartingWith("HighlightColour")
        i = 0
        Dim li As ListViewItem
        For Each li In ListView1.Items
            i = i + 1
            ' The saved value is the row's BackColor, not its Tag.
            cSettings.sSet("HighlightColour" & i, li.BackColor)
        Next
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim NewColour As Color
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            NewColour = ColorDialog1.Color
            AddColourToList(NewColour)
        End If
    End Sub

    Private Sub AddColourToList(ByVal NewColour As Color)
        Dim li As ListViewItem
        ' The label number is the row count before adding.
        li = ListView1.Items.Add("Highlight Colour " & ListView1.Items.Count + 1)
        li.BackColor = NewColour
        li.Tag = NewColour.ToArgb
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        End If
        ColorDialog1.Color = ListView1.FocusedItem.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            ' update in place
            Dim NewColour As Color
            NewColour = ColorDialog1.Color
            ListView1.FocusedItem.BackColor = NewColour
            ListView1.FocusedItem.Tag = NewColour.ToArgb
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        End If
        ' Deleting every row saves no keys, so the next load falls back to yellow.
        ListView1.Items.RemoveAt(ListView1.FocusedItem.Index)
    End Sub

#End Region

End Class
End Namespace
