Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdFindNext As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindPrev As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnubar3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuGlobalReplace As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pbarxz As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFindAs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindLy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindIng As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindThen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindTurned As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindGlanced As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindMuttered As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindSuddenly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFindLooked As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPredefined As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuUDW_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUD As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents UseF3ToFindNext As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuNull As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChapterNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChapterMultiNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditChapter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pbardash As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuMarkEndBeginning As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMarkEndMiddle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRenumber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChapbar As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuMarkChaptersUnused As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRemoveChapter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChapters As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddMultiScenes As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pbarsc1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSetAllSceneFont As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRemoveScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDeleteScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditChar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddCharToScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuScenesPerCharacter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWordsPerCharacter As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddLocation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddLocToCurrentScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLocations As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAddItemToCurrentScene As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuItems As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStoryboard As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuChart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Pbarnone As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuWordTarget As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents sep1 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
