Namespace yWriter5
''' <summary>
''' The application main window
''' </summary>
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' These fields are WithEvents, so any Handles clause naming one follows whatever control the
    ''' field holds. Assigning a new control to a field detaches the handlers from the old one and
    ''' attaches them to the new one.
    ''' </summary>
    Public WithEvents mnuBackupProject As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSetupAutobackup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAutobackups As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuBackupMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCreateDebug As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuViewLog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDebugMenu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUIFont As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWordUsageCount As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLocalise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuManual As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pbarhelp As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuYWWebPage As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGoogleGroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWritingArticles As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolsbar As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCheckVersion As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Public on members of a Friend class still limits access to this assembly, so other forms in
    ''' the project can read and change these controls directly.
    ''' </summary>
    Public WithEvents cmdDiscardProjectNote As System.Windows.Forms.Button
    Public WithEvents cmdEditProjectNote As System.Windows.Forms.Button
    Public WithEvents cmdSaveProjectNote As System.Windows.Forms.Button
    Public WithEvents cmdNewProjectNote As System.Windows.Forms.Button
    Public WithEvents txtNoteTitle As System.Windows.Forms.TextBox
    Public WithEvents FrameNoteControls As System.Windows.Forms.Panel
    Public WithEvents txtNoteEditor As System.Windows.Forms.RichTextBox
    Public WithEvents _ListNotes_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListNotes As System.Windows.Forms.ListView
    Public WithEvents txtChapterDesc As System.Windows.Forms.RichTextBox
    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents txtBody As System.Windows.Forms.RichTextBox
    Public WithEvents ListChar0Col1 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListChar0Col2 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListCharUsed As System.Windows.Forms.ListView
    Public WithEvents ListCharCol1 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListCharCol2 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListCharAll As System.Windows.Forms.ListView
    Public WithEvents txtConflict As System.Windows.Forms.TextBox
    Public WithEvents txtOutcome As System.Windows.Forms.TextBox
    Public WithEvents txtGoal As System.Windows.Forms.TextBox
    Public WithEvents lblGoal As System.Windows.Forms.Label
    Public WithEvents lblConflict As System.Windows.Forms.Label
    Public WithEvents lblOutcome As System.Windows.Forms.Label
    Public WithEvents txtSceneNotes As System.Windows.Forms.RichTextBox
    Public WithEvents txtSceneTitle As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The double leading underscore is part of the identifier. Any Handles clause or reference
    ''' must use the name exactly as written.
    ''' </summary>
    Public WithEvents __ListLoc_0_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents ListLocUsed As System.Windows.Forms.ListView
    Public WithEvents __ListLoc_1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
#End Region
End Class
End Namespace
