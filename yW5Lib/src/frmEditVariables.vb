' A dialog for editing a collection of clsVar objects, each with a title and a rich-text
' description. DisplayVar must run first: it stores the collection and fills the sorted list,
' which holds the clsVar objects themselves and shows each by its Title. Selecting an item loads
' it into the two edit boxes. Add/Update either changes a listed variable with the same title or
' adds a new one. Delete, Add/Update and OK all write straight to the stored collection, and both
' closing buttons only hide the form.
Imports yW5Lib

Public Class frmEditVariables

#Region " Variables "

    ''' <summary>
    ''' Set only by DisplayVar; FillList and the add and delete handlers all use it.
    ''' </summary>
    Private cVars As clsVars


#End Region


#Region " Setting up / display "
    Public Sub DisplayVar(VarClass As clsVars, Title As String)

        ' Store the instance
        Me.Text = Title
        cVars = VarClass
        FillList()

    End Sub
    Private Sub FillList()

        ' Put all the variables in the class into the list
        ListVar.Items.Clear()

        Dim cActualVar As clsVar
        ' Each list item is the clsVar object itself, not a copy of its text.
        For Each cActualVar In cVars
            ListVar.Items.Add(cActualVar)
        Next

    End Sub

#End Region


#Region " List changes "

    Private Sub ListVar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListVar.SelectedIndexChanged

        Dim cActualVar As clsVar = ListVar.SelectedItem
        ' Nothing is selected, for example after FillList clears the list.
        If cActualVar Is Nothing Then Exit Sub
        txtVariable.Text = cActualVar.Title
        Try
            ' DescText may hold plain text, and setting Rtf to non-RTF text throws, so the catch
            ' shows it as plain text.
            txtValue.Rtf = cActualVar.DescText
        Catch ex As Exception
            txtValue.Text = cActualVar.DescText
        End Try
    End Sub


#End Region


#Region " Add / Update in list control "

    Private Sub cmdAddUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddUpdate.Click

        AddUpdate()

    End Sub


    Private Sub AddUpdate()

        Dim bFound As Boolean

        ' A blank or whitespace-only title does nothing, so pressing OK with empty boxes adds
        ' nothing.
        If txtVariable.Text.Trim <> "" Then
            Dim cActualVar As clsVar

            ' See if it's in the list
            For Each cActualVar In ListVar.Items
                ' The match is exact and case-sensitive on the untrimmed text, so " Name" does not
                ' update "Name". The loop does not stop at a match, so every item with that title
                ' is updated.
                If cActualVar.Title = txtVariable.Text Then
                    ' Update current variable values
                    cActualVar.DescText = txtValue.Rtf
                    bFound = True
                End If
            Next

            If bFound = False Then
                ' Add the new variable
                Dim newVar As New clsVar
                newVar.Title = txtVariable.Text
                newVar.DescText = txtValue.Rtf
                ' The list gets the new variable only if the collection accepts it.
                If cVars.Added(newVar) = True Then
                    ListVar.Items.Add(newVar)
                End If
            End If

        End If

    End Sub

#End Region


#Region " Form events "

    Private Sub frmVar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ListVar.DisplayMember = "Title"
        ListVar.Sorted = True

    End Sub


#End Region


#Region " Deleting from backrefs and Idrefs "


    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        Dim i As Integer
        For i = 0 To ListVar.SelectedItems.Count - 1
            Dim cActualVar As clsVar
            cActualVar = ListVar.SelectedItems(i)
            cVars.RemoveByID(cActualVar.ID)
            ' Clearing the boxes stops a later OK from adding the deleted variable back through
            ' AddUpdate.
            txtVariable.Text = ""
            txtValue.Clear()
        Next
        ' Only the collection was changed in the loop, so the list is rebuilt from it here.
        FillList()

    End Sub


#End Region

#Region " Buttons Okay / Cancel "

    Private Sub cmdOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOkay.Click

        ' Run through any add / updates on the way out
        AddUpdate()

        ' And close
        Me.Hide()

    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel does not undo earlier Add/Update or Delete changes, which are already in the
        ' collection.
        Me.Hide()
    End Sub

#End Region

    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged

    End Sub
End Class
