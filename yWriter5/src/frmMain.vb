' Declares the main window's control fields and the private state it keeps between events: the
' loaded project, the editor collections, the displayed and selected scene IDs, the drag flags and
' the search position. None of these fields is initialised here, so each starts at its type's
' default until assigned: reference fields are Nothing, Integers 0, Booleans False and Rectangles
' empty. Option Strict Off lets this file use late binding and implicit narrowing conversions,
' such as assigning a Long to an Integer without CInt.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports yW5Lib
Imports Lorbeto.Miscellaneous
Imports Lorbeto.Gui
Imports Lorbeto.Text
Imports Lorbeto.Configuration
Imports Lorbeto.Logging
Imports Lorbeto.Net
Imports yWriter5.Ftp
Imports Lorbeto.SpeechUtils


Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and assigning a
    ''' new object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ForceWordcountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenContainingFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colFiledate As System.Windows.Forms.ColumnHeader
    Friend WithEvents DuplicateThisSceneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmExportRTFChapters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GlobalVariablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProjectVariablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfigureSMTPServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupToEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigureRecipientEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToEbooktoChaptersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExternalLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditCustomExportersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConfigureAlternativeBackupFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly, and it stays silent until Enabled is set or Start is called.
    ''' </summary>
    Friend WithEvents TimerCollab As System.Windows.Forms.Timer
    Friend WithEvents CollaborationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RequestCopyOfProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepCollab As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCollab As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbApplyCollabChanges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDeleteCollabChanges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StopServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator

	' constants
	Private Const MAXRECENT As Integer = 12
	' private module level variables
	Private cProject As yW5Lib.clsProject
	Private cFill As clsFillList
	''' <summary>
	''' As an Integer, this count starts at 0 and can hold at most 2,147,483,647.
	''' </summary>
	Private TotalWords As Integer
	Private cUploader As FTPUpload.clsMain
	''' <summary>
	''' Starts False and stays so until something assigns it.
	''' </summary>
	Private Quitting As Boolean
	' public variables and properties
	Public colEditors As Collection
	''' <summary>
	''' A Microsoft.VisualBasic Collection indexes from 1, not 0, and this field is Nothing until a
	''' Collection is assigned to it.
	''' </summary>
	Public colSpareEditors As Collection

	' not all dialogs are always declared, some are only
	' created in code when (if) they are actually needed

	' globally defined forms - these can be declared with
	' WithEvents to allow the form to detect events

	Private SuppressUpdate As Boolean
	''' <summary>
	''' Held apart from mvarSelectedSceneID, so the scene shown and the scene selected can carry
	''' different IDs, and both start at 0.
	''' </summary>
	Private mvarDisplayedSceneID As Integer
	Private mvarSelectedSceneID As Integer

	Private RTBHidden As System.Windows.Forms.RichTextBox

	' startup splash screen
	Private Splash As Lorbeto.frmSplash
	Private GenEbookAndQuit As Boolean

	''' <summary>
	''' Each drag flag is its own field starting False, so nothing in these declarations keeps two
	''' of them from being True at once.
	''' </summary>
	Private DraggingScene As Boolean, DraggingChapter As Boolean, DraggingChar As Boolean, DraggingItems As Boolean
	Private DraggingLoc As Boolean, DraggingNote As Boolean
	''' <summary>
	''' Rectangle is a structure, so each highlight starts as Rectangle.Empty, with X, Y, Width and
	''' Height all 0, rather than Nothing.
	''' </summary>
	Private HighlightedChapter As Rectangle, HighlightedScene As Rectangle, HighlightedNote As Rectangle

	''' <summary>
	''' A Const is compiled into each place it is used, so changing it needs this class rebuilt.
	''' </summary>
	Private Const ProgName As String = "yWriter5"

	Private RunOnExit As String

	''' <summary>
	''' These strings start as Nothing rather than an empty string.
	''' </summary>
	Private SearchString As String, SearchRegexFound As String, ProblemWordReplacement As String
	''' <summary>
	''' The search position is spread over chapter index, scene index, scene ID and location fields,
	''' each starting at 0.
	''' </summary>
	Private SearchChapterIndex As Integer
	Private SearchSceneIndex As Integer
	Private SearchSceneID As Integer
	Private SearchLoc As Integer
	''' <summary>
	''' Both search options start False.
	''' </summary>
	Private CaseSensitive As Boolean, UseRegex As Boolean

End Class
End Namespace
