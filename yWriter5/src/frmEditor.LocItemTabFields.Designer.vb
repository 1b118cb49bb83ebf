Namespace yWriter5
Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    Public WithEvents txtNotes As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmHighlight As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ClearSelectedHighlightToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TimerFillFontCombo As System.Windows.Forms.Timer
    Friend WithEvents UndoCtrlZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoCtrlYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ListLocAll As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListLocUsed As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabItems As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ListItemsAll As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Public WithEvents listItemsUsed As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListView2 As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Public WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optReaction As System.Windows.Forms.RadioButton
    Friend WithEvents optAction As System.Windows.Forms.RadioButton
    Friend WithEvents optSubplot As System.Windows.Forms.RadioButton
    Friend WithEvents optPlot As System.Windows.Forms.RadioButton
    Friend WithEvents StatusRatingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tssStrikeThru As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssFilename As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuMarkKnownLocations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkKnownItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyboardShortcutsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkAppendToPrev As System.Windows.Forms.CheckBox
    Friend WithEvents tssPrintStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ClickableHyperlinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomColoursToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetCharacterHighlightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetLocationsColourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetItemsColourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetSpellCheckColourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetHighlightColourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDefaultSpellColour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TypewriterSoundsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TiledEditorWindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
