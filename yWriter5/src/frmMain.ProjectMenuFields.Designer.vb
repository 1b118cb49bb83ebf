Namespace yWriter5

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuConvYW2Scn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintWorkSched As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintOnStatus0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintOnStatus1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintOnStatus2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintOnStatus3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintOnStatus4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintSynopsis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintFullSynopsis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintScene As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintSceneCards As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintLocationList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintChar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintItemList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLoadProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenRecent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCloseProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbarcreatetext As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProjectGen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbart As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pbarm As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportProj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCombineFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportToRTF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportNano As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportOutline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveSynopsis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTimeline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnubar33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuConfirmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportyWriter2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportyWriter3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxNotes As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PrintSelectedNotesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUIFontSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportyWriter4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExportChar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExportLocations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmExportItems As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportSceneFile As System.Windows.Forms.ToolStripMenuItem

End Class

End Namespace
