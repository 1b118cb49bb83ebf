' Lets the user edit a project's stage deadlines, four custom field titles, author name and bio,
' title and description. The constructor keeps the project object and groups the numbered controls
' into arrays. Load copies the project values into those controls and gives unset dates defaults.
' The date-label click handlers open a date picker and write the picked date straight into the
' project. Save writes everything back. BadValues re-checks the date order after each of these
' steps and colours conflicting labels dark red.
Option Strict Off
Option Explicit On

Imports SJVars

Imports System.Reflection

Imports yW5Lib.modConst
Imports yW5Lib.clsProject

Namespace yWriter5
Friend Class frmEditProject
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Project being edited; every read and write on this form goes through this one object.
    ''' </summary>
    Private cProject As yW5Lib.clsProject

    ''' <summary>
    ''' Control arrays are 0-based, while the project's date and field properties are 1-based, so
    ''' array slot i maps to project index i + 1.
    ''' </summary>
    Private lblFinish() As System.Windows.Forms.Label
    Private lblDeadlineEnd() As System.Windows.Forms.Label
    Private lblDeadlineStart() As System.Windows.Forms.Label

    Private txtField() As System.Windows.Forms.TextBox
	
	Public Sub New(ByRef ProjectClass As yW5Lib.clsProject)
		
		MyBase.New()
		InitializeComponent()
		
		' The form keeps this reference, so edits change the caller's project object rather than a
		' copy.
		cProject = ProjectClass
		
		' now setup arrays before any initialisation can mess with it!

		Try
		
	        ' Labels
	        lblFinish = New Label() {lblFinish0, lblFinish1, lblFinish2, lblFinish3, lblFinish4}
	        ' The arrays are built straight after InitializeComponent because Load, BadValues and
	        ' FixDates index into them.
	        lblDeadlineEnd = New Label() {lblDeadlineEnd0, lblDeadlineEnd1, lblDeadlineEnd2, lblDeadlineEnd3, lblDeadlineEnd4}
	        lblDeadlineStart = New Label() {lblDeadlineStart0, lblDeadlineStart1, lblDeadlineStart2, lblDeadlineStart3, lblDeadlineStart4}

	        ' Textboxes
	        txtField = New TextBox() {txtField0, txtField1, txtField2, txtField3}
	        
		Catch e As System.Exception
			clsShared.cLog.AddAction(e, MethodInfo.GetCurrentMethod)
		End Try
		
	End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub
	
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' If a step fails, the error handler logs the step name held in j plus the error, then
        ' resumes at the next statement, so a save can finish partly done.
        On Error GoTo PROCERR

        Dim i As Integer
        Dim j As String

        j = "Checking for invalid dates"
        ' check for bad dates
        If BadValues() Then
            ' Answering Yes returns the user to the form with nothing saved; answering No saves
            ' the conflicting dates anyway.
            If clsShared.cLang.TransMsgBox("You have invalid dates in your settings. Do you want to edit them?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        j = "Storing deadline dates"
        For i = 0 To StatusNames.Length - 1
            ' The labels' display text is parsed back into dates with DateValue, so the labels
            ' hold the only copy of the shown dates.
            cProject.DeadlineDate(i + 1) = DateValue(lblDeadlineEnd(i).Text)
            cProject.DeadlineStartDate(i + 1) = DateValue(lblDeadlineStart(i).Text)
        Next i

        j = "Storing field titles"
        For i = 0 To 3
            cProject.FieldTitle(i + 1) = txtField(i).Text
        Next i

        j = "Storing bio & author name"
        cProject.AuthorBio = txtBio.Text
        cProject.AuthorName = txtAuthor.Text

        j = "Storing title & description"
        cProject.Title = txtTitle.Text
        cProject.DescText = txtDesc.Text

        ' The form is hidden, not closed, so the instance and its control values remain.
        Me.Hide()

        Exit Sub
PROCERR:
        clsShared.cLog.AddAction(j, MethodInfo.GetCurrentMethod)
        clsShared.cLog.AddAction(Err, MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub frmEditProject_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo PROCERR

        Dim i As Integer

        Me.Icon = My.Resources.yWriter5_Ico
        ' The author box is placed exactly over the title box, and the bio box over the
        ' description box.
        txtAuthor.Left = txtTitle.Left
        txtAuthor.Top = txtTitle.Top
        txtBio.Left = txtDesc.Left
        txtBio.Top = txtDesc.Top

        ' Forces the last stage to start one day before it ends; for example, an end with OADate
        ' 45000 gives a start of 44999.
        If cProject.DeadlineStartDate(5) > cProject.DeadlineDate(5) Then
            cProject.DeadlineStartDate(5) = System.DateTime.FromOADate(cProject.DeadlineDate(5).ToOADate - 1)
        End If

        For i = 0 To StatusNames.Length - 1
            ' A zero OADate marks an unset date. Defaults lay stages out in 30-day blocks from
            ' today: stage 0 runs from today to today + 29, and stage 1 from today + 30 to today +
            ' 59.
            If cProject.DeadlineStartDate(i + 1) = System.DateTime.FromOADate(0) Then cProject.DeadlineStartDate(i + 1) = (Now.Date).AddDays(i * 30)
            If cProject.DeadlineDate(i + 1) = System.DateTime.FromOADate(0) Then cProject.DeadlineDate(i + 1) = (Now.Date).AddDays((i + 1) * 30 - 1)

            ' Every stage except the last is named from StatusNames, offset by one; the last is
            ' labelled "Final Edit".
            If i < StatusNames.Length - 1 Then
                lblFinish(i).Text = clsShared.cLang.GetTranslation(StatusNames(i + 1)) & ":"
            Else
                lblFinish(i).Text = clsShared.cLang.GetTranslation("Final Edit") & ":"
            End If

            lblDeadlineEnd(i).Text = clsShared.cDateSubs.ShortFormatDate(cProject.DeadlineDate(i + 1)) 
            lblDeadlineStart(i).Text = clsShared.cDateSubs.ShortFormatDate(cProject.DeadlineStartDate(i + 1)) 
        Next

        For i = 0 To 3
            txtField(i).Text = cProject.FieldTitle(i + 1)
        Next i

        txtBio.Text = cProject.AuthorBio()
        txtAuthor.Text = cProject.AuthorName()

        txtTitle.Text = cProject.Title()
        txtDesc.Text = cProject.DescText()

        ' The return value is ignored here; the call is made only to colour any conflicting dates
        ' on first display.
        BadValues()

        ' The literal strings are in English, so translation is skipped for that language.
        If Not clsShared.cLang.CurrentLanguage = "English" Then
            Me.Text = clsShared.cLang.GetTranslation(Me.Text)
            clsShared.cLang.TranslateForm(Me)
        End If

        clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", CDbl(DefaultUIFont.Size)))

        Exit Sub
PROCERR:
        clsShared.cLog.AddAction(Err, MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub lblDeadline_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDeadlineEnd4.Click, lblDeadlineEnd3.Click, lblDeadlineEnd2.Click, lblDeadlineEnd1.Click, lblDeadlineEnd0.Click
        ' handles clicking on any of the deadline boxes, followed by calling the popup calendar
        On Error GoTo PROCERR

        Dim sDay As Date
        Dim l As Integer
        Dim lbl As System.Windows.Forms.Label

        lbl = eventSender
        ' The label's Tag gives the 1-based stage index, used both for DeadlineDate and for
        ' StatusNames.
        l = lbl.Tag

        ' Unparsable label text is replaced with today so that DateValue below has a valid seed
        ' date for the picker.
        If Not IsDate(lbl.Text) Then lbl.Text = Now.Date()

        If l = 5 Then
            sDay = clsShared.cGetDate.GetDate(clsShared.cLang.GetTranslation("Project completion date"), DateValue(lbl.Text))
        Else
            sDay = clsShared.cGetDate.GetDate(clsShared.cLang.GetTranslation(StatusNames(l)) & " " & clsShared.cLang.GetTranslation("deadline date"), DateValue(lbl.Text))
        End If

        ' A picked date with a zero OADate is treated as no choice, and the label and project are
        ' left unchanged.
        If CLng(sDay.ToOADate) <> 0 Then
            lbl.Text = sDay.Date()
            ' The date is stored in the project at once, not only when Save is pressed.
            cProject.DeadlineDate(l) = sDay.Date
        End If

        BadValues()

        Exit Sub
PROCERR:
        clsShared.cLog.AddAction(Err, MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub
	
    Private Sub lblDeadlineStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDeadlineStart4.Click, lblDeadlineStart3.Click, lblDeadlineStart2.Click, lblDeadlineStart1.Click, lblDeadlineStart0.Click
        ' handles clicking on any of the deadline start boxes, followed by calling the popup calendar
        On Error GoTo PROCERR

        Dim sDay As Date
        Dim l As Integer
        Dim lbl As System.Windows.Forms.Label

        lbl = eventSender
        l = lbl.Tag

        If Not IsDate(lbl.Text) Then lbl.Text = Now.Date()

        ' Same flow as the deadline handler, but it sets the stage's start date.
        sDay = clsShared.cGetDate.GetDate(clsShared.cLang.GetTranslation(StatusNames(l)) & " " & clsShared.cLang.GetTranslation("start date"), DateValue(lbl.Text))

        If CLng(sDay.Date.ToOADate) <> 0 Then
            lbl.Text = sDay.Date()
            cProject.DeadlineStartDate(l) = sDay.Date()
        End If

        BadValues()

        Exit Sub
PROCERR:
        clsShared.cLog.AddAction(Err, MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub cmdDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefault.Click
        Dim K As Integer

        For K = 0 To txtField.Length - 1
            ' FieldDefault is 1-based, as FieldTitle is.
            txtField(K).Text = FieldDefault(K + 1)
        Next K
    End Sub

    ''' <summary>
    ''' Returns True if any stage ends before it starts, or any stage starts before the previous
    ''' stage ends. Equal dates pass. For example, if stage 1 starts one day before stage 0 ends,
    ''' stage 1's start label turns red.
    ''' </summary>
    Private Function BadValues() As Boolean
        On Error GoTo PROCERR

        Dim i As Integer

        BadValues = False

        ' Unparsable label text is replaced first so that the DateValue comparisons below have
        ' dates to work on.
        FixDates()
        For i = 0 To lblDeadlineEnd.Length - 1
            If DateValue(lblDeadlineEnd(i).Text) < DateValue(lblDeadlineStart(i).Text) Then
                lblDeadlineEnd(i).ForeColor = Lorbeto.cColours.DarkRedInk
                BadValues = True
            Else
                lblDeadlineEnd(i).ForeColor = System.Drawing.SystemColors.WindowText
            End If
        Next

        ' Starts at 1 because each start date is compared with the end date of the stage before
        ' it.
        For i = 1 To lblDeadlineStart.Length - 1
            If DateValue(lblDeadlineStart(i).Text) < DateValue(lblDeadlineEnd(i - 1).Text) Then
                lblDeadlineStart(i).ForeColor = Lorbeto.cColours.DarkRedInk
                BadValues = True
            Else
                lblDeadlineStart(i).ForeColor = System.Drawing.SystemColors.WindowText
            End If
        Next

        Exit Function
PROCERR:
        clsShared.cLog.AddAction(Err, MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    Private Sub FixDates()
        On Error GoTo PROCERR

        Dim i As Integer

        ' Checks the labels from index 1 upward and puts today's short-format date in any label
        ' whose text is not a date.
        For i = 1 To StatusNames.Length - 1
            If Not IsDate(lblDeadlineEnd(i).Text) Then lblDeadlineEnd(i).Text = clsShared.cDateSubs.ShortFormatDate(Now)
            If Not IsDate(lblDeadlineStart(i).Text) Then lblDeadlineStart(i).Text = clsShared.cDateSubs.ShortFormatDate(Now)
        Next i

        Exit Sub

PROCERR:
        clsShared.cLog.AddAction(Err, MethodInfo.GetCurrentMethod)
        Resume Next
    End Sub

    Private Sub _Frame_2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Frame_2.Enter

    End Sub

    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub
End Class
End Namespace
