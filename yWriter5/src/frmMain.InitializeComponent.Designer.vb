Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtChapterDesc = New System.Windows.Forms.RichTextBox()
        Me.txtDesc = New System.Windows.Forms.RichTextBox()
        Me.txtBody = New System.Windows.Forms.RichTextBox()
        Me.lblGoal = New System.Windows.Forms.Label()
        Me.lblConflict = New System.Windows.Forms.Label()
        Me.lblOutcome = New System.Windows.Forms.Label()
        Me.txtSceneNotes = New System.Windows.Forms.RichTextBox()
        Me.txtOutcome = New System.Windows.Forms.TextBox()
        Me.txtConflict = New System.Windows.Forms.TextBox()
        Me.txtGoal = New System.Windows.Forms.TextBox()
        Me.ListChapters = New System.Windows.Forms.ListView()
        Me._ListChapters_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListChapters_ColumnHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListChapters_ColumnHeader_3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListChapters_ColumnHeader_4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxChapters = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmCopyChapters = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPasteChapters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxChapNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChapEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxChapToggleUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChapToggleType = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MarkAsStartOfMainMatterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChapMarkMiddle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChapMarkEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListScenes = New System.Windows.Forms.ListView()
        Me.colVP = New System.Windows.Forms.ColumnHeader()
        Me.colWords = New System.Windows.Forms.ColumnHeader()
        Me.colScene = New System.Windows.Forms.ColumnHeader()
        Me.colStatus = New System.Windows.Forms.ColumnHeader()
        Me.colAR = New System.Windows.Forms.ColumnHeader()
        Me.colFilename = New System.Windows.Forms.ColumnHeader()
        Me.colLetters = New System.Windows.Forms.ColumnHeader()
        Me.colChar = New System.Windows.Forms.ColumnHeader()
        Me.colLocations = New System.Windows.Forms.ColumnHeader()
        Me.colItems = New System.Windows.Forms.ColumnHeader()
        Me.colDateTime = New System.Windows.Forms.ColumnHeader()
        Me.colFiledate = New System.Windows.Forms.ColumnHeader()
        Me.ctxScenes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxAddNewScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxEditSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxScenesToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPasteScenesFromClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicateThisSceneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenRTFWithDefaultEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinishedWithExternalEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenContainingFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSetStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetDateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxToggleUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConvYW2Scn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRemoveSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCreateScenesAndChaptersFromScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListNotes = New System.Windows.Forms.ListView()
        Me._ListNotes_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxNotes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintSelectedNotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintAllNotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtNoteEditor = New System.Windows.Forms.RichTextBox()
        Me.TabControlScene = New System.Windows.Forms.TabControl()
        Me.tabSceneContent = New System.Windows.Forms.TabPage()
        Me.tabSceneDescription = New System.Windows.Forms.TabPage()
        Me.cmdSaveSceneDesc = New System.Windows.Forms.Button()
        Me.tabSceneCharacters = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListCharAll = New System.Windows.Forms.ListView()
        Me.ListCharCol1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListCharCol2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxAllListsRC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxAddToAllSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRemoveFromAllSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAddNewItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListCharUsed = New System.Windows.Forms.ListView()
        Me.ListChar0Col1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListChar0Col2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxListsRC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxSetVP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRemoveFromScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxEditListItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabSceneLocations = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListLocAll = New System.Windows.Forms.ListView()
        Me.__ListLoc_1_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListLocUsed = New System.Windows.Forms.ListView()
        Me.__ListLoc_0_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabSceneItems = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ListItemsAll = New System.Windows.Forms.ListView()
        Me.__ListItems_1_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListItemsUsed = New System.Windows.Forms.ListView()
        Me.__ListItems_0_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabSceneNotes = New System.Windows.Forms.TabPage()
        Me.cmdSaveSceneNotes = New System.Windows.Forms.Button()
        Me.tabSceneGoals = New System.Windows.Forms.TabPage()
        Me.cmdSaveGoals = New System.Windows.Forms.Button()
        Me.TableLayoutGoals = New System.Windows.Forms.TableLayoutPanel()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProjectGen = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarcreatetext = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLoadProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenProjectFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportSceneFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImportyWriter2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportyWriter3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportyWriter4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportCharactersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportLocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AppendYWriter5ProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ApplyOutlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbart = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportProj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportHTML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCombineFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportToRTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportRTFChapters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExportToLaTeX = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaTeXHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToEbookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToEbooktoChaptersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EbookHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportNano = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportOutline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveSynopsis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportTimeline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditCustomExportersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportSelectedChapters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToRTFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToYWriter5FormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSelectedScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportLocations = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportItems = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProjectNotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarm = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubar33 = New System.Windows.Forms.ToolStripSeparator()
        Me.LoadPreviousProjectOnStartupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConfirmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintWorkSched = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOnStatus0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOnStatus1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOnStatus2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOnStatus3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintOnStatus4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynopsisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSynopsis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintFullSynopsis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDailyWritingTargetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OneDayWritingWorksheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetReportWidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindPrev = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubar3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGlobalReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarxz = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNull = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPredefined = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindLy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindIng = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindThen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindTurned = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindGlanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindMuttered = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindSuddenly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindLooked = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.DuplicateWordsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUD = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnuUDW_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseF3ToFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseF5ToSwapForReplacementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChapters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChapterNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChapterMultiNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditChapter = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbardash = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMarkEndBeginning = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMarkEndMiddle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRenumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChapbar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMarkChaptersUnused = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToggleChapterOtherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CombineSelectedChaptersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveChapter = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupBooksAndPartsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmChapterReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSelectedChapters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintChapterNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportSingleChapter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportChapterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportChapterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddMultiScenes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarsc1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSetStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUsedUnused = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSetAllSceneFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFormattingFromAllScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenumberScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CombineSelectedScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteDuplicateScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteOrphanScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSceneReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSceneNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSceneCards = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintsScenesPerTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSceneListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyFirstLineToSceneTitleSelectedScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectedChaptersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewCharToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCharToScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticallyAddCharactersToScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuScenesPerCharacter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWordsPerCharacter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmCharReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintChar = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScenesPerCharacterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintCharactersPerTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocations = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewLocToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddLocToCurrentScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticallyAddLocationsToScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmLocReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintLocationList = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScenesPerLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintLocationsPerTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuItems = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddItemToCurrentScene = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomaticallyAddItemsToScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmItemReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintItemList = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintScenesPerItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItemsPerTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStoryboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSceneList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSceneGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWordUsageCount = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForceWordcountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.GlobalVariablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectVariablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pbarnone = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWordTarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDailyLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBackupMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackupProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureAlternativeBackupFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveToSingleFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetupAutobackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutobackups = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.DailyBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreAutobackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfigureFTPSitesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupToFTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfigureSMTPServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigureRecipientEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupToEmailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDebugMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForBETAVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenSettingsFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TriggerErrorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUIFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUIFontSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolsbar = New System.Windows.Forms.ToolStripSeparator()
        Me.CollaborationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConnectToServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.RequestCopyOfProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepCollab = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocalise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChooseLang = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateTemplatetxtFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RewriteAllLanguageFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.KeyboardShortcutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickstartGuidePDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualGermanHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbarhelp = New System.Windows.Forms.ToolStripSeparator()
        Me.ExternalLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuYWWebPage = New System.Windows.Forms.ToolStripMenuItem()
        Me.LikeYWriterOnFacebookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IxvoVikOnTwitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YWriterWikiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGoogleGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSepLinks = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWritingArticles = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecommendedBooksOnWritingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrameNoteControls = New System.Windows.Forms.Panel()
        Me.cmdDiscardProjectNote = New System.Windows.Forms.Button()
        Me.cmdEditProjectNote = New System.Windows.Forms.Button()
        Me.cmdSaveProjectNote = New System.Windows.Forms.Button()
        Me.cmdNewProjectNote = New System.Windows.Forms.Button()
        Me.txtNoteTitle = New System.Windows.Forms.TextBox()
        Me.txtSceneTitle = New System.Windows.Forms.TextBox()
        Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabChapterScenes = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.tabProjectNotes = New System.Windows.Forms.TabPage()
        Me.Splitter3 = New System.Windows.Forms.Splitter()
        Me.TabProjectChar = New System.Windows.Forms.TabPage()
        Me.ListProjectCharacters = New System.Windows.Forms.ListView()
        Me._ListItems_ColumnHeader_1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._ListItems_ColumnHeader_2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxListProjectChar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewCharToProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter4 = New System.Windows.Forms.Splitter()
        Me.txtCharDesc = New System.Windows.Forms.TextBox()
        Me.TabProjectLoc = New System.Windows.Forms.TabPage()
        Me.ListProjectLocations = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxListProjectLoc = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewLocationToProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter5 = New System.Windows.Forms.Splitter()
        Me.txtLocDesc = New System.Windows.Forms.TextBox()
        Me.TabProjectItem = New System.Windows.Forms.TabPage()
        Me.ListProjectItems = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ctxListProjectItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewItemToProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter6 = New System.Windows.Forms.Splitter()
        Me.txtItemDesc = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cmbBooks = New System.Windows.Forms.ComboBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssBackupButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.tssWordcount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssPrintProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.tsbCollab = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbApplyCollabChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbDeleteCollabChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerFillCharlist = New System.Windows.Forms.Timer(Me.components)
        Me.TimerCollab = New System.Windows.Forms.Timer(Me.components)
        Me.ctxChapters.SuspendLayout()
        Me.ctxScenes.SuspendLayout()
        Me.ctxNotes.SuspendLayout()
        Me.TabControlScene.SuspendLayout()
        Me.tabSceneContent.SuspendLayout()
        Me.tabSceneDescription.SuspendLayout()
        Me.tabSceneCharacters.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.ctxAllListsRC.SuspendLayout()
        Me.ctxListsRC.SuspendLayout()
        Me.tabSceneLocations.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tabSceneItems.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabSceneNotes.SuspendLayout()
        Me.tabSceneGoals.SuspendLayout()
        Me.TableLayoutGoals.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.FrameNoteControls.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        Me.TabChapterScenes.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabProjectNotes.SuspendLayout()
        Me.TabProjectChar.SuspendLayout()
        Me.ctxListProjectChar.SuspendLayout()
        Me.TabProjectLoc.SuspendLayout()
        Me.ctxListProjectLoc.SuspendLayout()
        Me.TabProjectItem.SuspendLayout()
        Me.ctxListProjectItem.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtChapterDesc
        '
        Me.txtChapterDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtChapterDesc.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtChapterDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtChapterDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChapterDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtChapterDesc.Location = New System.Drawing.Point(3, 3)
        Me.txtChapterDesc.MaxLength = 0
        Me.txtChapterDesc.Name = "txtChapterDesc"
        Me.txtChapterDesc.ReadOnly = True
        Me.txtChapterDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtChapterDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtChapterDesc.Size = New System.Drawing.Size(296, 159)
        Me.txtChapterDesc.TabIndex = 39
        Me.txtChapterDesc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtChapterDesc, "Chapter Description (Double click to edit)")
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(6, 6)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesc.Size = New System.Drawing.Size(510, 258)
        Me.txtDesc.TabIndex = 35
        Me.txtDesc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDesc, "Scene description. Click SAVE after editing.")
        '
        'txtBody
        '
        Me.txtBody.BackColor = System.Drawing.SystemColors.Control
        Me.txtBody.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBody.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBody.Location = New System.Drawing.Point(3, 3)
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ReadOnly = True
        Me.txtBody.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtBody.Size = New System.Drawing.Size(583, 144)
        Me.txtBody.TabIndex = 33
        Me.txtBody.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtBody, "Scene content (This panel is readonly. Double-click to edit)")
        '
        'lblGoal
        '
        Me.lblGoal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblGoal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGoal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblGoal.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGoal.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblGoal.Location = New System.Drawing.Point(3, 3)
        Me.lblGoal.Margin = New System.Windows.Forms.Padding(3)
        Me.lblGoal.Name = "lblGoal"
        Me.lblGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGoal.Size = New System.Drawing.Size(133, 21)
        Me.lblGoal.TabIndex = 26
        Me.lblGoal.Text = "Goal"
        Me.lblGoal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblGoal, "Goal")
        '
        'lblConflict
        '
        Me.lblConflict.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblConflict.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConflict.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblConflict.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConflict.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblConflict.Location = New System.Drawing.Point(3, 30)
        Me.lblConflict.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConflict.Name = "lblConflict"
        Me.lblConflict.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConflict.Size = New System.Drawing.Size(133, 20)
        Me.lblConflict.TabIndex = 25
        Me.lblConflict.Text = "Conflict"
        Me.lblConflict.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblConflict, "Conflict")
        '
        'lblOutcome
        '
        Me.lblOutcome.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblOutcome.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOutcome.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutcome.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblOutcome.Location = New System.Drawing.Point(3, 56)
        Me.lblOutcome.Margin = New System.Windows.Forms.Padding(3)
        Me.lblOutcome.Name = "lblOutcome"
        Me.lblOutcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutcome.Size = New System.Drawing.Size(133, 22)
        Me.lblOutcome.TabIndex = 24
        Me.lblOutcome.Text = "Outcome"
        Me.lblOutcome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblOutcome, "Outcome")
        '
        'txtSceneNotes
        '
        Me.txtSceneNotes.AcceptsTab = True
        Me.txtSceneNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSceneNotes.BackColor = System.Drawing.SystemColors.Window
        Me.txtSceneNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSceneNotes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSceneNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSceneNotes.Location = New System.Drawing.Point(3, 6)
        Me.txtSceneNotes.MaxLength = 0
        Me.txtSceneNotes.Name = "txtSceneNotes"
        Me.txtSceneNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSceneNotes.Size = New System.Drawing.Size(512, 258)
        Me.txtSceneNotes.TabIndex = 19
        Me.txtSceneNotes.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtSceneNotes, "Scene description. Click SAVE after editing, or you'll lose your work.")
        '
        'txtOutcome
        '
        Me.txtOutcome.AcceptsReturn = True
        Me.txtOutcome.AccessibleName = "Outcome"
        Me.txtOutcome.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutcome.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutcome.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutcome.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutcome.Location = New System.Drawing.Point(142, 56)
        Me.txtOutcome.MaxLength = 0
        Me.txtOutcome.Name = "txtOutcome"
        Me.txtOutcome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutcome.Size = New System.Drawing.Size(434, 23)
        Me.txtOutcome.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.txtOutcome, "Click SAVE after editing.")
        '
        'txtConflict
        '
        Me.txtConflict.AcceptsReturn = True
        Me.txtConflict.AccessibleName = "Conflict"
        Me.txtConflict.BackColor = System.Drawing.SystemColors.Window
        Me.txtConflict.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtConflict.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtConflict.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConflict.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtConflict.Location = New System.Drawing.Point(142, 29)
        Me.txtConflict.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.txtConflict.MaxLength = 0
        Me.txtConflict.Name = "txtConflict"
        Me.txtConflict.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConflict.Size = New System.Drawing.Size(434, 23)
        Me.txtConflict.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.txtConflict, "Click SAVE after editing.")
        '
        'txtGoal
        '
        Me.txtGoal.AcceptsReturn = True
        Me.txtGoal.AccessibleName = "Goal"
        Me.txtGoal.BackColor = System.Drawing.SystemColors.Window
        Me.txtGoal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGoal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGoal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGoal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGoal.Location = New System.Drawing.Point(142, 2)
        Me.txtGoal.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.txtGoal.MaxLength = 0
        Me.txtGoal.Name = "txtGoal"
        Me.txtGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGoal.Size = New System.Drawing.Size(434, 23)
        Me.txtGoal.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.txtGoal, "Click SAVE after editing.")
        '
        'ListChapters
        '
        Me.ListChapters.AccessibleName = "Chapters"
        Me.ListChapters.AllowDrop = True
        Me.ListChapters.BackColor = System.Drawing.SystemColors.Window
        Me.ListChapters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListChapters_ColumnHeader_1, Me._ListChapters_ColumnHeader_2, Me._ListChapters_ColumnHeader_3, Me._ListChapters_ColumnHeader_4, Me.colDesc})
        Me.ListChapters.ContextMenuStrip = Me.ctxChapters
        Me.ListChapters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListChapters.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListChapters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListChapters.FullRowSelect = True
        Me.ListChapters.HideSelection = False
        Me.ListChapters.Location = New System.Drawing.Point(3, 3)
        Me.ListChapters.Name = "ListChapters"
        Me.ListChapters.Size = New System.Drawing.Size(296, 428)
        Me.ListChapters.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.ListChapters, "Title, Words per chapter, Scenes per chapter, Progressive wordcount. Green/Orang" &
        "e/Red = Beginning/Middle/End")
        Me.ListChapters.UseCompatibleStateImageBehavior = False
        Me.ListChapters.View = System.Windows.Forms.View.Details
        '
        '_ListChapters_ColumnHeader_1
        '
        Me._ListChapters_ColumnHeader_1.Text = "Title"
        Me._ListChapters_ColumnHeader_1.Width = 75
        '
        '_ListChapters_ColumnHeader_2
        '
        Me._ListChapters_ColumnHeader_2.Text = "W"
        Me._ListChapters_ColumnHeader_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._ListChapters_ColumnHeader_2.Width = 46
        '
        '_ListChapters_ColumnHeader_3
        '
        Me._ListChapters_ColumnHeader_3.Text = "S"
        Me._ListChapters_ColumnHeader_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._ListChapters_ColumnHeader_3.Width = 40
        '
        '_ListChapters_ColumnHeader_4
        '
        Me._ListChapters_ColumnHeader_4.Text = "P"
        Me._ListChapters_ColumnHeader_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._ListChapters_ColumnHeader_4.Width = 70
        '
        'colDesc
        '
        Me.colDesc.Text = "Desc"
        '
        'ctxChapters
        '
        Me.ctxChapters.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCopyChapters, Me.tsmPasteChapters, Me.ToolStripSeparator22, Me.ctxChapNew, Me.ctxChapEdit, Me.ToolStripSeparator5, Me.ctxChapToggleUsed, Me.ctxChapToggleType, Me.ToolStripSeparator11, Me.MarkAsStartOfMainMatterToolStripMenuItem, Me.ctxChapMarkMiddle, Me.ctxChapMarkEnd})
        Me.ctxChapters.Name = "ctxChapters"
        Me.ctxChapters.Size = New System.Drawing.Size(322, 256)
        '
        'tsmCopyChapters
        '
        Me.tsmCopyChapters.Name = "tsmCopyChapters"
        Me.tsmCopyChapters.Size = New System.Drawing.Size(321, 26)
        Me.tsmCopyChapters.Text = "Copy to Clipboard"
        Me.tsmCopyChapters.ToolTipText = "Copy the selected chapters to the clipboard"
        '
        'tsmPasteChapters
        '
        Me.tsmPasteChapters.Name = "tsmPasteChapters"
        Me.tsmPasteChapters.Size = New System.Drawing.Size(321, 26)
        Me.tsmPasteChapters.Text = "Paste from Clipboard"
        Me.tsmPasteChapters.ToolTipText = "Paste chapters into this project"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(318, 6)
        '
        'ctxChapNew
        '
        Me.ctxChapNew.Name = "ctxChapNew"
        Me.ctxChapNew.Size = New System.Drawing.Size(321, 26)
        Me.ctxChapNew.Text = "Create new chapter"
        '
        'ctxChapEdit
        '
        Me.ctxChapEdit.Name = "ctxChapEdit"
        Me.ctxChapEdit.Size = New System.Drawing.Size(321, 26)
        Me.ctxChapEdit.Text = "Edit selected chapter"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(318, 6)
        '
        'ctxChapToggleUsed
        '
        Me.ctxChapToggleUsed.Name = "ctxChapToggleUsed"
        Me.ctxChapToggleUsed.Size = New System.Drawing.Size(321, 26)
        Me.ctxChapToggleUsed.Text = "Toggle Used/Unused"
        '
        'ctxChapToggleType
        '
        Me.ctxChapToggleType.Name = "ctxChapToggleType"
        Me.ctxChapToggleType.Size = New System.Drawing.Size(321, 26)
        Me.ctxChapToggleType.Text = "Toggle Chapter/Other"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(318, 6)
        '
        'MarkAsStartOfMainMatterToolStripMenuItem
        '
        Me.MarkAsStartOfMainMatterToolStripMenuItem.Name = "MarkAsStartOfMainMatterToolStripMenuItem"
        Me.MarkAsStartOfMainMatterToolStripMenuItem.Size = New System.Drawing.Size(321, 26)
        Me.MarkAsStartOfMainMatterToolStripMenuItem.Text = "Mark as last chapter of frontmatter"
        Me.MarkAsStartOfMainMatterToolStripMenuItem.ToolTipText = "Indicates the first chapter of the actual book, after the introduction, TOC, copy" &
    "right page, etc"
        '
        'ctxChapMarkMiddle
        '
        Me.ctxChapMarkMiddle.Name = "ctxChapMarkMiddle"
        Me.ctxChapMarkMiddle.Size = New System.Drawing.Size(321, 26)
        Me.ctxChapMarkMiddle.Text = "Mark as start of middle section"
        '
        'ctxChapMarkEnd
        '
        Me.ctxChapMarkEnd.Name = "ctxChapMarkEnd"
        Me.ctxChapMarkEnd.Size = New System.Drawing.Size(321, 26)
        Me.ctxChapMarkEnd.Text = "Mark as start of end section"
        '
        'ListScenes
        '
        Me.ListScenes.AccessibleName = "Scenes"
        Me.ListScenes.AllowColumnReorder = True
        Me.ListScenes.AllowDrop = True
        Me.ListScenes.BackColor = System.Drawing.SystemColors.Window
        Me.ListScenes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colVP, Me.colWords, Me.colScene, Me.colStatus, Me.colAR, Me.colFilename, Me.colLetters, Me.colChar, Me.colLocations, Me.colItems, Me.colDateTime, Me.colFiledate})
        Me.ListScenes.ContextMenuStrip = Me.ctxScenes
        Me.ListScenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListScenes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListScenes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListScenes.FullRowSelect = True
        Me.ListScenes.GridLines = True
        Me.ListScenes.HideSelection = False
        Me.ListScenes.Location = New System.Drawing.Point(0, 0)
        Me.ListScenes.Name = "ListScenes"
        Me.ListScenes.Size = New System.Drawing.Size(597, 156)
        Me.ListScenes.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.ListScenes, "Scene list")
        Me.ListScenes.UseCompatibleStateImageBehavior = False
        Me.ListScenes.View = System.Windows.Forms.View.Details
        '
        'colVP
        '
        Me.colVP.Text = "Viewpoint"
        Me.colVP.Width = 87
        '
        'colWords
        '
        Me.colWords.Text = "Words"
        Me.colWords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colWords.Width = 63
        '
        'colScene
        '
        Me.colScene.Text = "Scene"
        Me.colScene.Width = 330
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 66
        '
        'colAR
        '
        Me.colAR.Text = "A/R"
        Me.colAR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colAR.Width = 52
        '
        'colFilename
        '
        Me.colFilename.Text = "Filename"
        Me.colFilename.Width = 91
        '
        'colLetters
        '
        Me.colLetters.Text = "Letters"
        Me.colLetters.Width = 57
        '
        'colChar
        '
        Me.colChar.Text = "Characters"
        Me.colChar.Width = 117
        '
        'colLocations
        '
        Me.colLocations.Text = "Locations"
        Me.colLocations.Width = 84
        '
        'colItems
        '
        Me.colItems.Text = "Items"
        '
        'colDateTime
        '
        Me.colDateTime.Text = "Date/Time"
        '
        'colFiledate
        '
        Me.colFiledate.Text = "File Date"
        '
        'ctxScenes
        '
        Me.ctxScenes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxAddNewScene, Me.ctxEditSelected, Me.ToolStripSeparator34, Me.ctxScenesToClipboard, Me.ctxPasteScenesFromClipboard, Me.DuplicateThisSceneToolStripMenuItem, Me.ToolStripSeparator12, Me.OpenRTFWithDefaultEditorToolStripMenuItem, Me.FinishedWithExternalEditorToolStripMenuItem, Me.OpenContainingFolderToolStripMenuItem, Me.ToolStripSeparator1, Me.ctxSetStatus, Me.SetDateToolStripMenuItem, Me.ctxToggleUsed, Me.ToolStripSeparator2, Me.mnuConvYW2Scn, Me.ctxRemoveSelected, Me.tsbCreateScenesAndChaptersFromScene})
        Me.ctxScenes.Name = "ctxScenes"
        Me.ctxScenes.Size = New System.Drawing.Size(359, 392)
        '
        'ctxAddNewScene
        '
        Me.ctxAddNewScene.Name = "ctxAddNewScene"
        Me.ctxAddNewScene.Size = New System.Drawing.Size(358, 26)
        Me.ctxAddNewScene.Text = "Add scene"
        '
        'ctxEditSelected
        '
        Me.ctxEditSelected.Name = "ctxEditSelected"
        Me.ctxEditSelected.Size = New System.Drawing.Size(358, 26)
        Me.ctxEditSelected.Text = "Edit selected scene"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(355, 6)
        '
        'ctxScenesToClipboard
        '
        Me.ctxScenesToClipboard.Name = "ctxScenesToClipboard"
        Me.ctxScenesToClipboard.Size = New System.Drawing.Size(358, 26)
        Me.ctxScenesToClipboard.Text = "Copy to Clipboard"
        '
        'ctxPasteScenesFromClipboard
        '
        Me.ctxPasteScenesFromClipboard.Name = "ctxPasteScenesFromClipboard"
        Me.ctxPasteScenesFromClipboard.Size = New System.Drawing.Size(358, 26)
        Me.ctxPasteScenesFromClipboard.Text = "Paste from Clipboard"
        '
        'DuplicateThisSceneToolStripMenuItem
        '
        Me.DuplicateThisSceneToolStripMenuItem.Name = "DuplicateThisSceneToolStripMenuItem"
        Me.DuplicateThisSceneToolStripMenuItem.Size = New System.Drawing.Size(358, 26)
        Me.DuplicateThisSceneToolStripMenuItem.Text = "Clone selected scene(s)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(355, 6)
        '
        'OpenRTFWithDefaultEditorToolStripMenuItem
        '
        Me.OpenRTFWithDefaultEditorToolStripMenuItem.Name = "OpenRTFWithDefaultEditorToolStripMenuItem"
        Me.OpenRTFWithDefaultEditorToolStripMenuItem.Size = New System.Drawing.Size(358, 26)
        Me.OpenRTFWithDefaultEditorToolStripMenuItem.Text = "Open content with default RTF editor"
        '
        'FinishedWithExternalEditorToolStripMenuItem
        '
        Me.FinishedWithExternalEditorToolStripMenuItem.Name = "FinishedWithExternalEditorToolStripMenuItem"
        Me.FinishedWithExternalEditorToolStripMenuItem.Size = New System.Drawing.Size(358, 26)
        Me.FinishedWithExternalEditorToolStripMenuItem.Text = "Finished with external editor"
        '
        'OpenContainingFolderToolStripMenuItem
        '
        Me.OpenContainingFolderToolStripMenuItem.Name = "OpenContainingFolderToolStripMenuItem"
        Me.OpenContainingFolderToolStripMenuItem.Size = New System.Drawing.Size(358, 26)
        Me.OpenContainingFolderToolStripMenuItem.Text = "Open containing folder"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(355, 6)
        '
        'ctxSetStatus
        '
        Me.ctxSetStatus.Name = "ctxSetStatus"
        Me.ctxSetStatus.Size = New System.Drawing.Size(358, 26)
        Me.ctxSetStatus.Text = "Set Status"
        '
        'SetDateToolStripMenuItem
        '
        Me.SetDateToolStripMenuItem.Name = "SetDateToolStripMenuItem"
        Me.SetDateToolStripMenuItem.Size = New System.Drawing.Size(358, 26)
        Me.SetDateToolStripMenuItem.Text = "Set Date"
        Me.SetDateToolStripMenuItem.Visible = False
        '
        'ctxToggleUsed
        '
        Me.ctxToggleUsed.Name = "ctxToggleUsed"
        Me.ctxToggleUsed.Size = New System.Drawing.Size(358, 26)
        Me.ctxToggleUsed.Text = "Toggle Used/Unused"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(355, 6)
        '
        'mnuConvYW2Scn
        '
        Me.mnuConvYW2Scn.Name = "mnuConvYW2Scn"
        Me.mnuConvYW2Scn.Size = New System.Drawing.Size(358, 26)
        Me.mnuConvYW2Scn.Text = "Convert yWriter2 Scene"
        '
        'ctxRemoveSelected
        '
        Me.ctxRemoveSelected.Name = "ctxRemoveSelected"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()

    End Sub
End Class
End Namespace
