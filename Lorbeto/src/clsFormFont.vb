' clsFormFont (cFormFont): the user-interface font: sets it on forms and fills and ticks the font menu.
Namespace Lorbeto

    Public Class clsFormFont
        Private Const DefaultPrefix As String = "Windows Default"
        Private mCurrentFont As String = ""

        ''' <summary>The system's default user-interface font.</summary>
        Public ReadOnly Property DefaultUIFont As Font
            Get
                Return SystemFonts.MessageBoxFont
            End Get
        End Property

        ''' <summary>Sets the form's font; a "Windows Default…" or unknown name, or a size of 0 or less, falls back to the default font.</summary>
        Public Sub SetFormFont(ByVal Frm As Form, ByVal FontName As String, ByVal FontSize As Single)
            If FontName Is Nothing OrElse FontName = "" OrElse FontName.StartsWith(DefaultPrefix) Then FontName = DefaultUIFont.Name
            If FontSize <= 0 Then FontSize = DefaultUIFont.Size
            Dim f As New Font(FontName, FontSize)
            ' GDI+ substitutes another family for an unknown name.
            If f.Name <> FontName Then f = New Font(DefaultUIFont.Name, FontSize)
            mCurrentFont = f.Name
            Frm.Font = f
        End Sub

        ''' <summary>Fills the menu with the default entry and one entry per installed font family.</summary>
        Public Sub FillFontMenu(ByVal Menu As ToolStripMenuItem)
            Menu.DropDownItems.Clear()
            Menu.DropDownItems.Add(New ToolStripMenuItem(DefaultPrefix & " (" & DefaultUIFont.Name & ")"))
            Dim seen As New HashSet(Of String)
            Using fc As New Drawing.Text.InstalledFontCollection()
                For Each ff As FontFamily In fc.Families
                    If seen.Add(ff.Name) Then Menu.DropDownItems.Add(New ToolStripMenuItem(ff.Name))
                Next
            End Using
        End Sub

        ''' <summary>Ticks the entry of the font last set by SetFormFont (the default entry for the default font).</summary>
        Public Sub TickCurrentFont(ByVal Menu As ToolStripMenuItem)
            Dim sCurrent As String = If(mCurrentFont = "", DefaultUIFont.Name, mCurrentFont)
            Dim bDefault As Boolean = (sCurrent = DefaultUIFont.Name)
            For Each tsi As ToolStripItem In Menu.DropDownItems
                Dim mi As ToolStripMenuItem = TryCast(tsi, ToolStripMenuItem)
                If mi Is Nothing Then Continue For
                If mi.Text.StartsWith(DefaultPrefix) Then
                    mi.Checked = bDefault
                Else
                    mi.Checked = Not bDefault AndAlso mi.Text = sCurrent
                End If
            Next
        End Sub

    End Class

End Namespace
