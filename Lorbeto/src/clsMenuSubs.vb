' clsMenuSubs (cMenuSubs): enables or disables every item of a menu's dropdown or a context menu.
Namespace Lorbeto

    ''' <summary>
    ''' Enables or disables the items at one level of a menu or tool strip.
    ''' </summary>
    Public Class clsMenuSubs

        Public Sub DisableDropdownItems(ByVal Menu As ToolStripDropDownItem)
            SetItems(Menu.DropDownItems, False)
        End Sub

        Public Sub DisableDropdownItems(ByVal Menu As ToolStrip)
            SetItems(Menu.Items, False)
        End Sub

        Public Sub EnableDropdownItems(ByVal Menu As ToolStripDropDownItem)
            SetItems(Menu.DropDownItems, True)
        End Sub

        Public Sub EnableDropdownItems(ByVal Menu As ToolStrip)
            SetItems(Menu.Items, True)
        End Sub

        ''' <summary>
        ''' Only the direct items change. Submenus under those items keep their own Enabled state.
        ''' </summary>
        Private Sub SetItems(ByVal Items As ToolStripItemCollection, ByVal Enabled As Boolean)
            For Each tsi As ToolStripItem In Items
                tsi.Enabled = Enabled
            Next
        End Sub

    End Class

End Namespace
