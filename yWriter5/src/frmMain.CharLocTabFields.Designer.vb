Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ImportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportCharactersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportLocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintSceneNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfigureFTPSitesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupToFTPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxChapMarkMiddle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxChapMarkEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveToSingleFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenRTFWithDefaultEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinishedWithExternalEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadPreviousProjectOnStartupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DailyBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportSelectedChapters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents colDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuDailyWritingTargetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OneDayWritingWorksheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateTemplatetxtFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RewriteAllLanguageFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportSelectedScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdSaveGoals As System.Windows.Forms.Button
    Friend WithEvents cmdSaveSceneNotes As System.Windows.Forms.Button
    Friend WithEvents cmdSaveSceneDesc As System.Windows.Forms.Button
    Friend WithEvents mnuChooseLang As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ScenesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AppendYWriter5ProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuickstartGuidePDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecommendedBooksOnWritingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabProjectChar As System.Windows.Forms.TabPage
    Friend WithEvents ListProjectCharacters As System.Windows.Forms.ListView
    Friend WithEvents _ListItems_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents _ListItems_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtCharDesc As System.Windows.Forms.TextBox
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents TabProjectLoc As System.Windows.Forms.TabPage
    Friend WithEvents ListProjectLocations As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter5 As System.Windows.Forms.Splitter
End Class
End Namespace
