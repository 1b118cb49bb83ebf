' clsListItemHighlight: draws a drop-target frame round the ListView item under a drag.
Namespace Lorbeto

    Public Class clsListItemHighlight

        ''' <summary>Frames the item under the drag point; Highlighted holds the framed area (Empty if none).</summary>
        Public Sub HighlightTarget(ByVal e As DragEventArgs, ByVal List As ListView, ByRef Highlighted As Rectangle)
            Dim pt As Point = List.PointToClient(New Point(e.X, e.Y))
            Dim lvi As ListViewItem = List.GetItemAt(pt.X, pt.Y)
            Dim target As Rectangle = Rectangle.Empty
            If lvi IsNot Nothing Then target = New Rectangle(0, lvi.Bounds.Top, List.ClientSize.Width, lvi.Bounds.Height)
            If target = Highlighted Then Exit Sub
            If Highlighted <> Rectangle.Empty Then List.Invalidate(Highlighted) : List.Update()
            Highlighted = target
            If target = Rectangle.Empty Then Exit Sub
            Using g As Graphics = List.CreateGraphics(), p As New Pen(SystemColors.Highlight, 2)
                g.DrawRectangle(p, target.X + 1, target.Y + 1, target.Width - 2, target.Height - 2)
            End Using
        End Sub

    End Class

End Namespace
