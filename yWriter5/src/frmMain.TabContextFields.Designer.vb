Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents TabControlScene As System.Windows.Forms.TabControl
    Friend WithEvents tabSceneDescription As System.Windows.Forms.TabPage
    Friend WithEvents tabSceneContent As System.Windows.Forms.TabPage
    Friend WithEvents tabSceneCharacters As System.Windows.Forms.TabPage
    Friend WithEvents tabSceneLocations As System.Windows.Forms.TabPage
    Friend WithEvents tabSceneItems As System.Windows.Forms.TabPage
    Friend WithEvents tabSceneGoals As System.Windows.Forms.TabPage
    Friend WithEvents tabSceneNotes As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutGoals As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabChapterScenes As System.Windows.Forms.TabPage
    Friend WithEvents tabProjectNotes As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ListChapters As System.Windows.Forms.ListView
    Friend WithEvents _ListChapters_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _ListChapters_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _ListChapters_ColumnHeader_3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _ListChapters_ColumnHeader_4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents ctxAllListsRC As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxAddToAllSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxRemoveFromAllSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxListsRC As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxEditListItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxRemoveFromScene As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSetVP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssWordcount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssPrintProgress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToggleChapterOtherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxScenes As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxAddNewScene As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxEditSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxSetStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxToggleUsed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxRemoveSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUsedUnused As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CombineSelectedChaptersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteDuplicateScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colChar As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLocations As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItems As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxChapters As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxChapNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxChapEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxChapToggleUsed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxChapToggleType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssBackupButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuSceneList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
End Namespace
