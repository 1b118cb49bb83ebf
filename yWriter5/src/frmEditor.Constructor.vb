#Region " Imports"

Option Strict On

Imports System.ComponentModel
Imports SJVars.clsShared
Imports yW5Lib
Imports Lorbeto
Imports Lorbeto.Spelling
Imports Lorbeto.cColours

#End Region

Namespace yWriter5
Partial Friend Class frmEditor
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Private WithEvents MainMenu1 As System.Windows.Forms.MenuStrip

#Region "Private constants and properties"

    Private WithEvents cPC As New clsPrintScene

    ' Most recent word count
    Private WPSWordsTyped As Integer = 0
    Private WPSSeconds As Integer = 0

    ' Highest count achieved in current session
    Private WPSPeak As Integer = 0


    Private cRTF As New Lorbeto.clsRTF(SJVars.clsShared.cLog)

    ' Off-screen copy of the text for search-and-replace speed
    Private TBHidden As New RichTextBox

    ' Tracking changes in the text
    Private strMainTextComparer As String = ""

    ' Auto-capitalisation patch
    Private CapitaliseFirst As Boolean = True   ' Capitalise first letter of every sentence
    Private CapitaliseI As Boolean = True       ' Always capitalise "I" pronoun
    Private CapPrePreChar As String = ""        ' Last Char - better
    Private CapPreChar As String = ""           ' Last Char - better
    Private CapPPChar As String = ""            ' Char before the last one
    Private CapPChar As String = ""             ' Invalid chars like "."

    ' Editor controls
    Private cmbFieldVal(4) As ComboBox         ' Edit Fields combos and labels
    ''' <summary>
    ''' Indexed the same way as cmbFieldVal, so index 2 is the label for combo 2.
    ''' </summary>
    Private lblFieldTitle(4) As Label

    ' Editor colors
    Private DefaultCharColour As cColours = BlueInk
    ''' <summary>
    ''' Instance field initialisers run in declaration order, so the default above is already set
    ''' here; the same holds for the other colour pairs.
    ''' </summary>
    Private CharColour As cColours = DefaultCharColour

    Private DefaultLocationsColour As Color = Color.Turquoise
    Private LocationsColour As Color = DefaultLocationsColour

    Private DefaultItemsColour As Color = Color.MediumOrchid
    Private ItemsColour As Color = DefaultItemsColour

    ' Spell checking
    Private DefaultSpellingcolour As cColours = DarkRedInk
    Private Spellingcolour As cColours = DefaultSpellingcolour

    ' Word sounds
    Private TypewriterSounds As Boolean = False

    ' Collection for undo
    Private colUndo As New Collection
    ' Collection pointer
    Private iUndo As Integer = 0

    ' Real-time backup detection
    ' Saves fortno redundant backups being written to the disk
    Private PreviousBackupContent As String = ""

    ' Word count - differences in text length
    Private WordCountTextlength As Integer = -1


#Region "Form-level colors"

    Private UseRightControl As Boolean = True

    Private AllowTabsInEditor As Boolean = False

    ' Saved in On_Load(), used in Enter_Scene() and SaveChanges()
    Private ProjectImageFolder As String = ""

    ' Raise event after 3 KeyPress events
    Private KeyPressCounter As Integer = 0

    ' Document margins
    Private MALeft As New Panel
    Private MARight As New Panel
    Private MATop As New Panel
    Private MABottom As New Panel

#End Region

#End Region

    Private WithEvents Find As Lorbeto.frmFind

    ''' <summary>
    ''' Plain wrapper over mvarDirty with no side effects; setting it does not save anything.
    ''' </summary>
    Private Property Dirty() As Boolean
        Get
            Return mvarDirty
        End Get
        Set(ByVal value As Boolean)
            mvarDirty = value
        End Set
    End Property

#Region "Constructor and Load handler"

    'Code added by the CodeSet to support Windows Forms Designer
    Public Sub New(ByRef ProjectClass As yW5Lib.clsProject, ByVal ScID As Integer)

        MyBase.New()

        Try

            ' Re-entry guard: a nested construction while one is in progress returns right after
            ' MyBase.New, before any controls are built.
            If Initialising Then Exit Sub
            Initialising = True

            ' Stop OnChange kicking in
            ' A further &Suppress& is set before populating and released after populating
            SuppressComboChange = True

            ' Stop Undo snapshots filling
            SuppressSnapshot = True

            ' Editor only edits 1 scene at a time.
            LocalScID = ScID

            'This call is required by the Windows Form Designer
            InitializeComponent()

            ' Must follow InitializeComponent, since the arrays are filled from controls that call
            ' creates.
            SetupControlArrays()

            cProject = ProjectClass
            cFill = New clsFillList

            ' Essential for word/line count in rich-text control
            DefaultBackgroundInk = txtMain.BackColor

            ' Maybe also set this at design time?
            ' Expand control to fill window
            txtMain.Dock = System.Windows.Forms.DockStyle.Fill

            'Translate Form
            If Not cLang.CurrentLanguage = "English" Then
                cLang.TranslateForm(Me)
            End If

            ReadEditorSettings()

            FillCombos()

            ' Create the search form used to simulate tabs
            Try
                Find = New Lorbeto.frmFind(cLog, cLang)
            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try

            ' OK to fill Undo collection now
            SuppressSnapshot = False
            ' All set up - Enable FocusScID.SetItem()
            Initialising = False

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region 'Constructor and Load handler

#Region " Form and control event handlers"

    Private Sub cmbAction_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' On any error the handler logs it and Resume Next continues with the statement after the
        ' one that failed.
        On Error GoTo L0

        ' Programmatic combo changes, such as filling or restoring values, return here and leave
        ' Dirty unset.
        If SuppressComboChange Then Exit Sub

        Me.Dirty = True

        SetGoalsLabels()

        Exit Sub
L0:
        ' Resume Next continues with the statement after the one that failed, so the rest of the
        ' handler still runs.
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmbChapter_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbChapter.SelectedIndexChanged

        If SuppressComboChange Then Exit Sub

        SwitchChapter(False)

    End Sub

#End Region

#Region " Scene switching methods"

    Private Sub SwitchScene()

        Dim CI As Lorbeto.clsComboItem
        Dim newID As Integer

        Try

            ' Get new Scene record ID
            CI = CType(cmbScene.SelectedItem, Lorbeto.clsComboItem)
            ' If no scene is selected, CI is Nothing; the resulting exception is caught and logged
            ' below, and no switch happens.
            newID = CInt(CI.ID)

            ' Picking the scene already open does nothing, so no save or hand-over runs.
            If newID <> LocalScID Then

                '''''''''''''''''''''''''''''''''''''''
                ' Stop the WC and Backup timer so they don't fire at the moment of scene change
                StopWCTimer()
                StopBackupTimer()

                ' Stop the form flickering as editors close
                TabControl2.SuspendLayout()

                ' Form settings are saved before EditorDone and SaveChanges, while this editor's
                ' layout is still the one on screen.
                SaveFormSettings()

                ' Finish this psuedo-modal form now without a Close() event
                ' The call chain will close this form automatically
                EditorDone = True

                ' The scene is saved before EditDifferentScene is raised, so the main window hands
                ' over the new scene only after this one is written.
                SaveChanges(False)

                TabControl2.ResumeLayout()

                ' The chain is: frmMain -> (modDirector) NewChapter -> (clsProject) NewChapter -> clsChapter.Open() -> (modDirector) NewScene -> clsScene.Open()
                ' Each module uses modDirector as a go-between to make sure the correct SJVars.clsShared. instance receives the data
                RaiseEvent EditDifferentScene(newID, TabControl2.SelectedIndex, CurrentSearchString)
                '''''''''''''''''''''''''''''''''''''''

                ' Give screen time to refresh
                TimerExit.Start()

            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

#End Region

End Class
End Namespace
