Option Strict On
Option Explicit On


Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System
Imports yW5Lib


Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' The class is Friend, so Public here reaches no further than Friend does, and any code in the
    ''' assembly can read or replace this member.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblUnusedIndicator As System.Windows.Forms.Label
    Friend WithEvents tabGoals As System.Windows.Forms.TabPage
    Friend WithEvents AddSelectionAsNewCharacterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateLocationFromSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateItemFromSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssToday As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ReplaceWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmAddListItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLeftAlign As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAlignRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAlignCentre As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tssSpeed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerSpeed As System.Windows.Forms.Timer
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PanelExportCondAll As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanelSpecificExportOpts As System.Windows.Forms.Panel
    Friend WithEvents chkWhenHTML As System.Windows.Forms.CheckBox
    Friend WithEvents chkWhenText As System.Windows.Forms.CheckBox
    Friend WithEvents chkWhenRTF As System.Windows.Forms.CheckBox
    Friend WithEvents chkWhenLatex As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optConditions As System.Windows.Forms.RadioButton
    Friend WithEvents optAlways As System.Windows.Forms.RadioButton
    Friend WithEvents SpecialCodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssClearSelectedFormatting As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewInReverseOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkWhenRTFChapters As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutMainDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelMainTextPadding As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PanelTabs As System.Windows.Forms.Panel
    Friend WithEvents CapitaliseFirstLetterOfSentenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlwaysCapitaliseIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


#Region "Fields"
    Private cFill As clsFillList                 'object for filling combos and listboxes with characters and locations
    Private iReminder As Integer
    Private SuppressReadSettings As Boolean
    ''' <summary>
    ''' With Option Strict On, this file cannot call members on an Object late-bound. Any use of the
    ''' speech engine here must cast it first or go through reflection, such as CallByName. It is
    ''' Nothing until assigned.
    ''' </summary>
    Private SpeechEngine As Object
    Private EditorDone As Boolean                'for closing
    ''' <summary>
    ''' RaiseEvent on any of this form's events does nothing when no handler is attached, so the
    ''' form runs without a subscriber. Handlers that are attached run synchronously, in the order
    ''' they were added, before RaiseEvent returns.
    ''' </summary>
    Public Event Finished As FinishedEventHandler     'for returning data

    'when split windows are visible, need to update them when current form is active if anything changes
    'So events are fired for the NewWindow Form to take advantage of
    Public Event TriggerTiledWindows As TriggerTiledWindowsEventHandler    'for triggering main form to tile windows
    Public Event TriggerUntiledWindows As TriggerUntiledWindowsEventHandler    'for triggering main form to return to normal windows
    Public Event EditDifferentScene As EditDifferentSceneEventHandler    'for main form to take over and change scenes + open an ENew Form
    Public Event CreateNewScene As CreateNewSceneEventHandler    'for Main form to take over and create new form with nothing done to it for tiling purposes
    Public Event SettingsChanged As SettingsChangedEventHandler       'For when ShowTags property is changed or the Editor's font or font size changes
    Private Initialising As Boolean             'Prevents repopulation of text boxes with Textchanged events firing during initialisation
    Private Talking As Boolean
    Private DraggingChar As Boolean
    Private DraggingLocation As Boolean
    Private DraggingItem As Boolean
    Private WithDescription As Boolean
    ''' <summary>
    ''' A plain field, not a property, so a caller that sets it runs no code in this form. Being
    ''' Public on a Friend class, it is writable from anywhere in the assembly.
    ''' </summary>
    Public Saved As Boolean                     'So that the parent form can know if text has been saved
    Private CurrentIndent As Integer
    ''' <summary>
    ''' Private Const, fixed at compile time and visible only inside this class.
    ''' </summary>
    Private Const DictURL As String = "http://internode.dl.sourceforge.net/project/wordlist/12Dicts/5.0/12dicts-5.0.zip"
    Private CurrentPos As Integer
    Private mvarDirty As Boolean
    Private SuppressComboChange As Boolean
    Private DefaultBackgroundInk As System.Drawing.Color
    Private LocalScID As Integer
    Private Maxed As Boolean             'True when the Find window is maximised
    ''' <summary>
    ''' Public field on a Friend class: any code in the assembly can read or overwrite it. It is
    ''' Nothing until first set.
    ''' </summary>
    Public CurrentSearchString As String
    Private CurrentSensitive As Boolean
    Private SequentialBackupTimer As Integer
    Private FirstBackup As Boolean
    ''' <summary>
    ''' Private Const, so the value is fixed at compile time and only this class can read it.
    ''' </summary>
    Private Const MAXUNDO As Integer = 50
    Private SuppressSnapshot As Boolean
    Private AlreadySpellChecking As Boolean
    ''' <summary>
    ''' Like the colour fields above, these start as Color.Empty rather than any named colour.
    ''' </summary>
    Private BGColour As System.Drawing.Color
    Private FGColour As System.Drawing.Color
    ''' <summary>
    ''' Nothing until a project is assigned, so member calls on it before then throw
    ''' NullReferenceException.
    ''' </summary>
    Private cProject As yW5Lib.clsProject    'The underlying project
    ''' <summary>
    ''' A Date field starts as Date.MinValue, so until the first keypress time is stored, any
    ''' interval measured from it is vast rather than near zero.
    ''' </summary>
    Private LastKeypress As Date                       'For slimy underline and word count hack which stops a keypress being able to do stuff when it happens too quickly after the last one.
#End Region

End Class
End Namespace
