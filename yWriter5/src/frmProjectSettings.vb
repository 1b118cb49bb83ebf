' Edits one project's settings in a dialog: start and end dates for five deadline slots, custom
' field titles, author, title and description text, LaTeX and HTML export options, collaboration
' and password. The constructor takes the project and groups the designer's date labels and field
' boxes into arrays, where array index i maps to project slot i+1. Load copies project values and
' stored settings into the controls. Clicking a date label picks a new date and rechecks date
' order through BadValues, which first repairs unreadable label text through FixDates. Save checks
' the dates and password, writes the values back to the project, the shared settings store and the
' global collaboration object, then hides the form with an OK result.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports Lorbeto
Imports Lorbeto.WelvoTixUtils
Imports System.IO
Imports SJVars.clsShared
Imports yW5Lib.modShared


Namespace yWriter5
Friend Class frmProjectSettings
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' The project being edited; Save writes to it, and the date-label click handlers write to it
	''' as soon as a date is picked.
	''' </summary>
	Private cProject As yW5Lib.clsProject
	''' <summary>
	''' Five labels; Load sets the text of only the first four from the status names.
	''' </summary>
	Private lblFinish() As System.Windows.Forms.Label
	''' <summary>
	''' End-date labels, one per deadline slot; element i shows project DeadlineDate(i + 1).
	''' </summary>
	Private lblDeadlineEnd() As System.Windows.Forms.Label
	''' <summary>
	''' Start-date labels paired by index with lblDeadlineEnd; element i shows DeadlineStartDate(i +
	''' 1).
	''' </summary>
	Private lblDeadlineStart() As System.Windows.Forms.Label
    ''' <summary>
    ''' Four custom field-title boxes; element i holds project FieldTitle(i + 1).
    ''' </summary>
    Private txtField() As System.Windows.Forms.TextBox

    Sub New(ByRef ProjectClass As yW5Lib.clsProject)

        'continue startup tasks
        InitializeComponent()

        ' The form keeps this reference and changes the caller's project object directly.
        cProject = ProjectClass

        ' The arrays must be built here, before Load runs, because Load, Save, BadValues and
        ' FixDates loop over them by index.
        Try
            lblFinish = New System.Windows.Forms.Label() {lblFinish0, lblFinish1, lblFinish2, lblFinish3, lblFinish4}
            lblDeadlineEnd = New System.Windows.Forms.Label() {lblDeadlineEnd0, lblDeadlineEnd1, lblDeadlineEnd2, lblDeadlineEnd3, lblDeadlineEnd4}
            lblDeadlineStart = New System.Windows.Forms.Label() {lblDeadlineStart0, lblDeadlineStart1, lblDeadlineStart2, lblDeadlineStart3, lblDeadlineStart4}
            txtField = New System.Windows.Forms.TextBox() {txtField0, txtField1, txtField2, txtField3}

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())

        End Try

    End Sub

    '3.5.1.3 Clicking the Cancel Button does not return a DialogResult:Cancel - why not?
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Hide()
    End Sub

    ''' <summary>
    ''' Each assignment to sbName labels the current step, so a runtime error is logged with that
    ''' step name and then skipped by Resume Next; one failing field does not stop the rest from
    ''' saving.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        'check that the dates are okay before allowing the form to close
        'also store date values in project vars once they're confirmed to be valid
        On Error GoTo Errhandler
        Dim i As Integer

        Dim sbName As String = "Checking for invalid dates"
        ' When dates are out of order, answering Yes keeps the dialog open for editing; answering
        ' No goes on and saves the dates anyway.
        If BadValues() Then
            If cLang.TransMsgBox("You have invalid dates in your settings. Do you want to edit them?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' Unlike the date check, a bad password always blocks saving.
        If Not PasswordSettingsOkay() Then
            cLang.TransMsgBox("Your password is blank or the second entry doesn't match the first")
            Exit Sub

        End If

        sbName = "Storing deadline dates"
        ' Labels are zero-based and project slots are one-based: label 0 goes to slot 1, and label
        ' 4 to slot 5.
        For i = 0 To lblDeadlineEnd.Length - 1
            cProject.DeadlineDate(i + 1) = DateValue(lblDeadlineEnd(i).Text)
            cProject.DeadlineStartDate(i + 1) = DateValue(lblDeadlineStart(i).Text)
        Next i

        sbName = "Storing field titles"
        ' Store field titles if user changed
        For i = 0 To 3
            cProject.FieldTitle(i + 1) = txtField(i).Text
        Next i

        sbName = "Storing bio & author name"
        cProject.AuthorBio = txtBio.Text
        cProject.AuthorName = txtAuthor.Text

        sbName = "Storing title & description"
        cProject.Title = txtTitle.Text
        cProject.DescText = txtDesc.Text

        ' These three values go to the application-wide settings store rather than the project, so
        ' they carry across projects.
        cSettings.sSet("OverwriteExport", CBool(chkOverWrite.Checked))
        cSettings.sSet("CollabUser", txtCollabUser.Text)
        cSettings.sSet("CollabOffset", txtCollabOffset.Text)
        cProject.Collab = chkCollab.Checked
        cProject.CollabFolder = txtCollabFolder.Text

        cProject.LatexHeaderFile = txtLatexHeader.Text.Trim
        cProject.LatexSingleQuotes = chkLatexSingleQuotes.Checked
        cProject.LatexSuppressChapterTitles = chkLatexSuppressTitles.Checked
        ' The list's selected position is stored as the style number, so the order of the list
        ' items must match the style values.
        cProject.LatexSceneDividerStyle = cmbLatexSceneDivider.SelectedIndex
        cProject.HtmlSceneDivider = cmbHtmlSceneDivider.Text
        cProject.HtmlEncoding = cmbHTMLEncoding.Text
        cProject.HtmlUnicode = chkHTMLUnicode.Checked

        cProject.UsePassword = chkSetPassword.Checked
        ' Clearing the password when it is turned off means a later re-enable starts blank.
        If cProject.UsePassword = True Then
            cProject.Password = txtPassword.Text
        Else
            cProject.Password = ""
        End If

        'Set global collab values
        cCollab.CollabProject = cProject.Collab

        ' The project's collaboration values are copied to the shared collaboration object, so
        ' they take effect without reloading the project.
        cCollab.CollabFolder = cProject.CollabFolder

        DialogResult = System.Windows.Forms.DialogResult.OK
        Hide()

        Exit Sub
Errhandler:
        cLog.AddAction(sbName, System.Reflection.MethodBase.GetCurrentMethod())
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns True when password protection is off. When it is on, returns False if the password
    ''' is empty or differs from the confirmation box.
    ''' </summary>
    Private Function PasswordSettingsOkay() As Boolean
        PasswordSettingsOkay = True
        If chkSetPassword.Checked = True Then
            If txtPassword.Text.Length = 0 Then
                PasswordSettingsOkay = False
            ElseIf txtPassword.Text <> txtPasswordCopy.Text Then
                PasswordSettingsOkay = False
            End If
        End If
    End Function

    Private Sub frmProjectSettings_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        cSettings.StoreWindowSettings("Project", Me)
    End Sub

    Private Sub frmEditProject_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'initializes form design, display and settings
        On Error GoTo Err_Renamed
        Dim i As Integer

        Me.Icon = Global.My.Resources.Resources.yWriter5_Ico

        ' Restores the stored size and position; FormClosing saves them under the same "Project"
        ' key.
        cSettings.ReadWindowSettings("Project", Me, True)

        ' Keeps slot 5's start date before its end date. For example, an end date of 10 March with
        ' a start date of 12 March moves the start to 9 March.
        If cProject.DeadlineStartDate(5) > cProject.DeadlineDate(5) Then
            cProject.DeadlineStartDate(5) = Date.FromOADate(cProject.DeadlineDate(5).ToOADate - 1)
        End If


        ' The collaboration tab is removed entirely when collaboration is disabled; its controls
        ' still exist, so Save still reads them.
        If Not EnableCollab Then
            TabControl1.TabPages.Remove(TabPageCollab)
        End If

        For i = 0 To lblDeadlineEnd.Length - 1


            'set default dates if project doesn't have some
            If cProject.DeadlineStartDate(i + 1) = #12/30/1899# Then
                cProject.DeadlineStartDate(i + 1) = Now.Date.AddDays(i * 30)
            End If
            If cProject.DeadlineDate(i + 1) = #12/30/1899# Then
                ' Unset ends fall the day before the next slot's default start. For i = 0 this is
                ' today + 29 and for i = 1 it is today + 59, so default slots do not overlap.
                cProject.DeadlineDate(i + 1) = Now.Date.AddDays((i + 1) * 30 - 1)
            End If

            ' Get names for labels
            If i < lblDeadlineEnd.Length - 1 Then
                ' Only the first four labels are named, from StatusNames(1) to StatusNames(4).
                lblFinish(i).Text = cLang.GetTranslation(StatusNames(i + 1), ":")
            End If

            lblDeadlineEnd(i).Text = CDate(cProject.DeadlineDate(i + 1)).Date
            lblDeadlineStart(i).Text = CDate(cProject.DeadlineStartDate(i + 1)).Date

        Next i

        ' Password controls are shown only when the program is registered.
        If Not Registered Then
            pnlPassword.Visible = False
        Else
            pnlPassword.Visible = True
        End If


        For i = 0 To 3
            txtField(i).Text = cProject.FieldTitle(i + 1)
        Next i

        txtBio.Text = cProject.AuthorBio
        txtAuthor.Text = cProject.AuthorName
        txtTitle.Text = cProject.Title
        txtDesc.Text = cProject.DescText
        chkCollab.Checked = cProject.Collab
        txtCollabFolder.Text = cProject.CollabFolder

        ' Called for its side effect of colouring out-of-order date labels; the result is ignored
        ' here.
        BadValues()

        ' Setting Checked raises chkSetPassword_CheckedChanged, which shows or hides the password
        ' boxes to match.
        If cProject.UsePassword Then
            chkSetPassword.Checked = True
            txtPassword.Text = cProject.Password
            txtPasswordCopy.Text = cProject.Password
        Else
            chkSetPassword.Checked = False

        End If

        ' Controls are translated only for a language other than English.
        If cLang.CurrentLanguage <> "English" Then
            Me.Text = cLang.GetTranslation(Me.Text)
            cLang.TranslateForm(Me)
        End If

        chkOverWrite.Checked = CBool(cSettings.sGet("OverwriteExport", False))

        txtLatexHeader.Text = cProject.LatexHeaderFile
        chkLatexSingleQuotes.Checked = cProject.LatexSingleQuotes
        chkLatexSuppressTitles.Checked = cProject.LatexSuppressChapterTitles
        txtCollabUser.Text = cSettings.sGet("CollabUser", "")
        txtCollabOffset.Text = cSettings.sGet("CollabOffset", "")
        cmbLatexSceneDivider.SelectedIndex = cProject.LatexSceneDividerStyle
        cmbHtmlSceneDivider.Text = cProject.HtmlSceneDivider

        ' An empty stored encoding is treated as never set, so the form offers utf8 with Unicode
        ' turned on.
        If cProject.HtmlEncoding = "" Then
            cmbHTMLEncoding.Text = "utf8"
            chkHTMLUnicode.Checked = True

        Else
            cmbHTMLEncoding.Text = cProject.HtmlEncoding
            chkHTMLUnicode.Checked = cProject.HtmlUnicode


        End If


        ' Applies the user's chosen interface font and size, falling back to the default interface
        ' font.
        cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))

        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Shared by all five end-date labels; each label's Tag gives the one-based project slot it
    ''' edits.
    ''' </summary>
    Private Sub lblDeadline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDeadlineEnd0.Click, lblDeadlineEnd1.Click, lblDeadlineEnd2.Click, lblDeadlineEnd3.Click, lblDeadlineEnd4.Click
        On Error GoTo Err_Renamed
        Dim newdate As Date
        Dim index As Integer

        With CType(eventSender, Label)
            index = .Tag
            ' Unreadable label text is replaced with today so DateValue below has a valid starting
            ' date.
            If Not IsDate(.Text) Then .Text = Now.Date
            ' Tag 5 is the final slot, titled as the project completion date; the other slots are
            ' titled from their status name.
            If index = 5 Then
                newdate = cGetDate.GetDate(cLang.GetTranslation("Project completion date"), DateValue(.Text))
            Else
                newdate = cGetDate.GetDate(cLang.GetTranslation(StatusNames(index)) & " " & cLang.GetTranslation("deadline date"), DateValue(.Text))
            End If
            ' A picked date whose OA value truncates to zero is ignored and leaves the label and
            ' project unchanged.
            If CLng(newdate.ToOADate) <> 0 Then
                .Text = newdate.Date
                cProject.DeadlineDate(index) = newdate.Date
            End If
        End With
        BadValues()
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Same flow as lblDeadline_Click, but it writes DeadlineStartDate, and every slot is titled
    ''' from its status name.
    ''' </summary>
    Private Sub lblDeadlineStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDeadlineStart0.Click, lblDeadlineStart1.Click, lblDeadlineStart2.Click, lblDeadlineStart3.Click, lblDeadlineStart4.Click
        On Error GoTo Err_Renamed
        Dim newdate As Date
        Dim index As Integer

        With CType(eventSender, Label)
            index = .Tag
            If Not IsDate(.Text) Then .Text = Now.Date
            newdate = cGetDate.GetDate(cLang.GetTranslation(StatusNames(index)) & " " & cLang.GetTranslation("start date"), DateValue(.Text))

            If CLng(newdate.Date.ToOADate) <> 0 Then
                .Text = newdate.Date
                cProject.DeadlineStartDate(index) = newdate.Date
            End If
        End With
        BadValues()
        Exit Sub
Err_Renamed:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub

    ''' <summary>
    ''' Restores the four field titles in the boxes only; the project changes only when Save is
    ''' clicked.
    ''' </summary>
    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click

        For i As Integer = 0 To txtField.Length - 1
            txtField(i).Text = yW5Lib.modConst.FieldDefault(i + 1)
        Next
    End Sub

    ''' <summary>
    ''' Returns True if any date pair is out of order, and marks the offending label in dark red. It
    ''' checks two rules: within a slot, the end must not be before the start, and each slot's start
    ''' must not be before the previous slot's end. For example, if slot 1 ends on the 31st and slot
    ''' 2 starts on the 30th, slot 2's start label turns red.
    ''' </summary>
    Private Function BadValues() As Boolean
        'returns true if values were bad - back-the-wrong-end calling sig
        Dim i As Integer

        On Error GoTo Errhandler

        ' This runs first so each DateValue call below gets parseable text.
        FixDates()

        For i = 0 To lblDeadlineEnd.Length - 1
            If DateValue(lblDeadlineEnd(i).Text) < DateValue(lblDeadlineStart(i).Text) Then
                lblDeadlineEnd(i).ForeColor = cColours.DarkRedInk
                BadValues = True
            Else
                lblDeadlineEnd(i).ForeColor = System.Drawing.SystemColors.WindowText
            End If
        Next i
        For i = 1 To lblDeadlineStart.Length - 1
            If DateValue(lblDeadlineStart(i).Text) < DateValue(lblDeadlineEnd(i - 1).Text) Then
                lblDeadlineStart(i).ForeColor = cColours.DarkRedInk
                BadValues = True
            Else
                lblDeadlineStart(i).ForeColor = System.Drawing.SystemColors.WindowText
            End If
        Next i

        Exit Function
Errhandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    ''' <summary>
    ''' Replaces non-date text with today's date in the label pairs at indices 1 to 4.
    ''' </summary>
    Private Sub FixDates()

        On Error GoTo Errhandler
        Dim i As Integer

        For i = 1 To lblDeadlineEnd.Length - 1
            If Not IsDate(lblDeadlineEnd(i).Text) Then
                lblDeadlineEnd(i).Text = Now.Date
            End If
            If Not IsDate(lblDeadlineStart(i).Text) Then
                lblDeadlineStart(i).Text = Now.Date
            End If
        Next

        Exit Sub

Errhandler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub _Frame_2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    ''' <summary>
    ''' Opens the header file from the project folder; if the box holds an absolute path,
    ''' Path.Combine returns that path unchanged.
    ''' </summary>
    Private Sub cmdLoadLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditHeader.Click
        cFile.RunFile(System.IO.Path.Combine(cProject.ProjectPath, Me.txtLatexHeader.Text))
    End Sub

    Private Sub cmdSaveLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim filename As String
        filename = cFileSel.GetOutputFilename("Specify a layout file", cProject.ProjectPath, "Layout.txt", "*.txt")
        If filename <> "" Then
            cFile.WriteFileSysEncoded(filename, txtLatexHeader.Text)
        End If
    End Sub

    ''' <summary>
    ''' Writes the built-in LaTeX header into the project folder and points the header box at it by
    ''' bare file name, so the edit button finds it through Path.Combine.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultLatex.Click
        cFile.WriteFileSysEncoded(System.IO.Path.Combine(cProject.ProjectPath, "LaTeXDefaultHeader.txt"), My.Resources.LatexHeader)
        Me.txtLatexHeader.Text = "LaTeXDefaultHeader.txt"

    End Sub

    ''' <summary>
    ''' Opens the exporting help page in the browser.
    ''' </summary>
    Private Sub cmdLatex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLatex.Click
        cWWW.WebSiteVisit("https://docs.example/faq/exporting")
    End Sub

    Private Sub cmdSelectImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectImage.Click

        Try
            Dim header As String

            ' An empty result means no file was chosen, and the current header is kept.
            header = cFileSel.AskForFilename("Select a LaTeX header file", cProject.ProjectPath, "*.txt")

            If header <> "" Then
                Me.txtLatexHeader.Text = header
            End If

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the project folder itself.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        cFile.RunFile(cProject.ProjectPath)
    End Sub

    Private Sub chkSetPassword_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSetPassword.CheckedChanged
        If chkSetPassword.Checked = True Then
            Me.txtPassword.Visible = True
            Me.txtPasswordCopy.Visible = True
            Me.GroupBoxPW.Visible = True
        Else
            txtPassword.Visible = False
            txtPasswordCopy.Visible = False
            GroupBoxPW.Visible = False

        End If

    End Sub

    Private Sub cmbSceneDivider_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbLatexSceneDivider.SelectedIndexChanged

    End Sub

    Private Sub chkOverWrite_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkOverWrite.CheckedChanged

    End Sub

    ''' <summary>
    ''' Also runs when Load sets chkCollab.Checked, so the collaboration boxes start enabled or
    ''' disabled to match the project.
    ''' </summary>
    Private Sub chkCollab_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCollab.CheckedChanged
        If chkCollab.Checked = True Then
            txtCollabUser.Enabled = True
            txtCollabOffset.Enabled = True
            txtCollabFolder.Enabled = True
        Else
            txtCollabUser.Enabled = False
            txtCollabOffset.Enabled = False
            txtCollabFolder.Enabled = False
        End If

    End Sub

    Private Sub txtCollabUser_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCollabUser.TextChanged

    End Sub

    ''' <summary>
    ''' After the client settings dialog closes, the settings store is saved to disk at once rather
    ''' than waiting for the program to exit.
    ''' </summary>
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim client As New WelvoTix.frmClientSettings
        client.ShowDialog()
        cSettings.SaveSettings(SETTINGS_FILE)
    End Sub

    ''' <summary>
    ''' Same pattern for the server settings dialog.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim server As New WelvoTix.frmServerSettings
        server.ShowDialog()
        cSettings.SaveSettings(SETTINGS_FILE)
    End Sub

End Class
End Namespace
