Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtLocDesc As System.Windows.Forms.TextBox
    Friend WithEvents TabProjectItem As System.Windows.Forms.TabPage
    Friend WithEvents ListProjectItems As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter6 As System.Windows.Forms.Splitter
    Friend WithEvents txtItemDesc As System.Windows.Forms.TextBox
    Friend WithEvents AddNewCharToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewLocToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmAddNewItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxListProjectChar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewCharToProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxListProjectLoc As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewLocationToProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxListProjectItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewItemToProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForBETAVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerFillCharlist As System.Windows.Forms.Timer
    Friend WithEvents mnuSceneGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SynopsisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintAllNotesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintScenesPerItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintScenesPerLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintScenesPerCharacterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteOrphanScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TriggerErrorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenSettingsFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetReportWidthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomaticallyAddItemsToScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomaticallyAddLocationsToScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomaticallyAddCharactersToScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToRTFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToYWriter5FormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintsScenesPerTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintCharactersPerTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintLocationsPerTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintItemsPerTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetDateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreAutobackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFormattingFromAllScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
