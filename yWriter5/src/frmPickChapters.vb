' Lets the user choose which chapters of a project to output: a contiguous range of chapters, one
' saved export preset, or all presets, with optional tag, viewpoint-character and printer choices.
' The constructor fills the range combos, the preset list and the viewpoint list from the given
' project, then shows the current printer. OK and All write the choice into the public fields and
' call Hide, so the caller reads those fields after the form returns. Callers show or hide the
' optional controls with the Enable/Hide methods before displaying the form.
Imports SJVars
Imports yW5Lib

Namespace yWriter5
Friend Class frmPickChapters
    Inherits System.Windows.Forms.Form
    Public Cancelled As Boolean
    ''' <summary>
    ''' Keyed by chapter ID, so adding the same ID twice raises an error.
    ''' </summary>
    Public PickedIDs As New Collection
    Public PickedScIDs As New Collection
    Public PickedFilename As String = ""
    Public UsePreset As Boolean
    Public UseAllPresets As Boolean
    Public WithUnused As Boolean = False
    ''' <summary>
    ''' One-based chapter positions, matching combo SelectedIndex + 1.
    ''' </summary>
    Friend FirstFile, LastFile As Integer
    Public Tags As String = ""
    Dim cP As New PrintDialog
    ''' <summary>
    ''' Viewpoint character chosen on OK; -1 is the "All" entry added by FillVP.
    ''' </summary>
    Public VPID As Integer = 0
    Dim cProject As clsProject

    Public ReadOnly Property PrintSettings() As Printing.PrinterSettings
        Get
            ' Comes from the same PrintDialog the user opens through lblPrinter, so it reflects
            ' any printer chosen there.
            PrintSettings = cP.PrinterSettings
        End Get
    End Property

    Public Sub EnableTagFilter()
        lblTags.Visible = True
        txtTags.Visible = True
    End Sub

    Public Sub HideTagFilter()
        lblTags.Visible = False
        txtTags.Visible = False
    End Sub

    Public Sub EnableVPFilter()
        lblVP.Visible = True
        cmbVP.Visible = True
    End Sub

    Public Sub EnableAllPresets()
        optAllPresets.Visible = True
    End Sub

    Public Sub HideVPFilter()
        lblVP.Visible = False
        cmbVP.Visible = False
    End Sub

    Public Sub EnablePrinterSelect()
        lblPrinter.Visible = True
        lblPrinterPrompt.Visible = True
    End Sub

    Public Sub HidePrinterSelect()
        lblPrinter.Visible = False
        lblPrinterPrompt.Visible = False
    End Sub

    ''' <summary>
    ''' The project must be stored before the fill calls, because each of them reads cProject.
    ''' </summary>
    Public Sub New(ByRef ProjectClass As clsProject)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        cProject = ProjectClass
        FillFiles()
        FillVP()
        DisplayPrinter()

    End Sub


    ''' <summary>
    ''' Selects the whole range whatever the combos show, so FirstFile is 1 and LastFile is the
    ''' chapter count.
    ''' </summary>
    Private Sub cmdAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAll.Click
        cmbFirstChapter.SelectedIndex = 0
        cmbLastChapter.SelectedIndex = cmbLastChapter.Items.Count - 1
        FirstFile = 1
        LastFile = cmbLastChapter.Items.Count
        WithUnused = chkUnused.Checked
        PickedFilename = ""
        UsePreset = False
        UseAllPresets = False
        ' Needs FirstFile, LastFile and WithUnused set first, because FillSelectedIDs reads all
        ' three.
        FillSelectedIDs()
        Tags = txtTags.Text
        Cancelled = False
        Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Cancelled = True
        Hide()
        PickedFilename = ""
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click


        WithUnused = chkUnused.Checked

        If optPresets.Checked Then
            UsePreset = True
            UseAllPresets = False
            ' SetPreset filters on WithUnused, which is set above.
            SetPreset(cmbPresets.Text)
        ElseIf optAllPresets.Checked Then
            UsePreset = True
            UseAllPresets = True
        Else
            PickedFilename = ""
            UsePreset = False
            UseAllPresets = False
            ' Picking the third combo entry (index 2) gives FirstFile = 3.
            FirstFile = cmbFirstChapter.SelectedIndex + 1
            LastFile = cmbLastChapter.SelectedIndex + 1
            FillSelectedIDs()
        End If

        ' Checked only in range mode. On failure the form stays open, but the fields set above
        ' keep their new values.
        If Not UsePreset AndAlso LastFile < FirstFile Then
            clsShared.cLang.TransMsgBox("Last file must come after first file. Please change one or the other.")
            Exit Sub
        End If

        Tags = txtTags.Text
        ' Every cmbVP item is a clsCharacter, so the cast holds once FillVP has selected an entry.
        VPID = CType(cmbVP.SelectedItem, clsCharacter).ID
        Cancelled = False
        Hide()

    End Sub


    ''' <summary>
    ''' Rebuilds PickedIDs from the one-based range. Any error, such as a duplicate key, ends the
    ''' loop silently and leaves the list partly filled.
    ''' </summary>
    Private Sub FillSelectedIDs()
        Dim i As Integer
        Dim ID As String
        On Error GoTo err_FillSelectedIDs
        PickedIDs.Clear()
        For i = FirstFile To LastFile
            ID = cProject.Chapters.ChapterByIndex(i).ID
            ' Reduces to "WithUnused Or Not Unused": unused chapters are dropped only when the box
            ' is unchecked.
            If WithUnused Or (Not WithUnused And Not cProject.ChapterByID(ID).Unused) Then
                PickedIDs.Add(ID, ID)
            End If
        Next
        Exit Sub
err_FillSelectedIDs:
    End Sub

    Private Sub frmPickChapters_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles MyBase.Load

        Me.Icon = My.Resources.yWriter5_Ico
        ' Translation is skipped when the UI language is English.
        If clsShared.cLang.CurrentLanguage <> "English" Then
            clsShared.cLang.TranslateForm(Me)
        End If
        clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))

    End Sub

    Private Sub FillFiles()
        Cancelled = False

        Dim cChapter As clsChapter
        Dim i As Integer = 0

        cmbFirstChapter.Items.Clear()
        cmbLastChapter.Items.Clear()
        ' Numbering starts at 1, so combo index k shows chapter k + 1, for example "1 - Title" at
        ' index 0.
        For Each cChapter In cProject.Chapters
            i += 1
            cmbFirstChapter.Items.Add(CStr(i) & " - " & cChapter.Title)
            cmbLastChapter.Items.Add(CStr(i) & " - " & cChapter.Title)
        Next

        ' With no chapters, both combos have no selection (SelectedIndex -1), and range mode would
        ' give FirstFile = LastFile = 0.
        If cmbFirstChapter.Items.Count > 0 Then
            cmbFirstChapter.SelectedIndex = 0
            cmbLastChapter.SelectedIndex = cmbLastChapter.Items.Count - 1
        End If

        LoadPresets()

    End Sub

    Private Sub FillVP()
        cmbVP.Items.Clear()
        Dim vp As clsCharacter
        Try
            ' Refreshes VPSceneCount before it is used to filter the list.
            Call UpdateScenesPerChar(cProject)

            cmbVP.DisplayMember = "Title"

            ' Sentinel entry at index 0 with ID -1, selected by default.
            vp = New clsCharacter
            vp.ID = -1
            vp.Title = "All"
            cmbVP.Items.Add(vp)

            For Each vp In cProject.Chars
                If vp.VPSceneCount > 0 Then 'Only show characters who do have scenes as Viewpoint char
                    cmbVP.Items.Add(vp)
                End If
            Next

            cmbVP.SelectedIndex = 0

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Private Sub DisplayPrinter()
        lblPrinter.Text = cP.PrinterSettings.PrinterName
    End Sub


    Private Sub lblPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPrinter.Click

        ' The dialog result is ignored; the name is read again whether the user confirmed or
        ' cancelled.
        cP.ShowDialog()
        lblPrinter.Text = cP.PrinterSettings.PrinterName

    End Sub

#Region "Presets"

    Private Sub LoadPresets()

        Dim cExp As clsExport

        cmbPresets.Items.Clear()
        ' Titles are listed in cExports order; SetPreset finds the preset again by its title.
        For Each cExp In cProject.cExports
            cmbPresets.Items.Add(cExp.Title)
        Next

    End Sub

    Private Sub cmbPresets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPresets.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Switches which group box is visible for the chapter-range option.
    ''' </summary>
    Private Sub optChapters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optChapters.CheckedChanged
        If optChapters.Checked Then
            GroupBoxChapters.Visible = True
            GroupBoxPresets.Visible = False
        Else
            GroupBoxChapters.Visible = False
            GroupBoxPresets.Visible = True
        End If
    End Sub

    Private Sub optPresets_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPresets.CheckedChanged
        If optPresets.Checked Then
            cmdAll.Visible = False
            GroupBoxChapters.Visible = False
            GroupBoxPresets.Visible = True
        Else
            cmdAll.Visible = True
            GroupBoxChapters.Visible = True
            GroupBoxPresets.Visible = False
        End If
    End Sub

    Private Sub cmdEditPresets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditPresets.Click
        Dim f As New frmExportCustom(cProject)
        f.ShowDialog()
        LoadPresets()
    End Sub

    ''' <summary>
    ''' Fills PickedIDs from the preset's AKAArray, treated here as chapter IDs and skipping blank
    ''' entries, then takes the preset's output file name.
    ''' </summary>
    Private Sub SetPreset(ByVal Fileonly As String)
        Dim cExp As clsExport
        Dim ExpID As Integer
        Dim ID As String

        PickedIDs.Clear()

        ExpID = cProject.cExports.IDByTitle(cmbPresets.Text)
        cExp = cProject.cExports.ByID(ExpID)

        For Each ID In cExp.AKAArray
            If ID.Trim <> "" Then
                If WithUnused Or (Not WithUnused And Not cProject.ChapterByID(ID).Unused) Then
                    PickedIDs.Add(ID, ID)
                End If
            End If
        Next

        PickedFilename = cExp.Filename

    End Sub

#End Region

    Private Sub chkUnused_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUnused.CheckedChanged

    End Sub

    ''' <summary>
    ''' Hides both group boxes while checked. Unchecking it changes nothing here, so the handlers of
    ''' the other options restore visibility.
    ''' </summary>
    Private Sub optAllPresets_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllPresets.CheckedChanged
        If optAllPresets.Checked Then
            GroupBoxChapters.Visible = False
            cmdAll.Visible = False
            GroupBoxPresets.Visible = False
        End If
    End Sub

End Class
End Namespace
