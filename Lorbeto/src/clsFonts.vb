' clsFonts (cFonts): lists the installed font families.
Namespace Lorbeto

    Public Class clsFonts

        Public Sub FillCombo(ByVal Items As ComboBox.ObjectCollection)
            Using fc As New Drawing.Text.InstalledFontCollection()
                For Each ff As FontFamily In fc.Families
                    ' The Contains check stops a repeated call, or names already in the combo,
                    ' from being added twice.
                    If Not Items.Contains(ff.Name) Then Items.Add(ff.Name)
                Next
            End Using
        End Sub

    End Class

End Namespace
