' clsCombo (cCombo): selects the clsComboItem with a given ID in a combo box.
Namespace Lorbeto

    Public Class clsCombo

        ''' <summary>Selects the item whose ID matches; with no match the selection is cleared.</summary>
        Public Sub FindIDinCombo(ByVal ID As Integer, ByVal Combo As ComboBox)
            For i As Integer = 0 To Combo.Items.Count - 1
                Dim ci As clsComboItem = TryCast(Combo.Items(i), clsComboItem)
                If ci IsNot Nothing AndAlso ci.ID = ID Then
                    Combo.SelectedIndex = i
                    Exit Sub
                End If
            Next
            Combo.SelectedIndex = -1
        End Sub

    End Class

End Namespace
