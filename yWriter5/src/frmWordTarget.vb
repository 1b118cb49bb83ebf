' Shows a dialog for setting a project's word-count target between two dates and recalculates the
' required daily pace whenever an input changes. The constructor stores the project, Load fills
' the controls from it, and each text change or date pick calls Recalc, which updates only labels
' and the progress bar. SuppressChange and IsBusy are shared flags that keep Recalc from running
' during setup or while it is already running. Save writes the four values back to the project and
' saves it; Exit only hides the form.
Namespace yWriter5
Friend Class frmWordTarget
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	Public Sub New(ByRef ProjectClass As yW5Lib.clsProject)
		MyBase.New()
		'This call is required by the Windows Form Designer.
		SuppressChange = True
		InitializeComponent()
		SuppressChange = False
		'Add any initialization after the InitializeComponent() call.
		Me.cProject = ProjectClass
	End Sub
	
	Private SuppressChange As Boolean
	
    Private cProject As yW5Lib.clsProject
	
	Private Sub cmdCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCopy.Click
		
		' Making the current project count the start count sets the words done so far to zero.
		txtStartCount.Text = lblProjCount.Text
		Call Recalc()
		
	End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		
		' Hides without calling SaveValues, so edits are kept only in the form's controls.
		Me.Hide()
		Lorbeto.cDelay.DoEvents()
		
	End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		
		Call SaveValues()
		
		Me.Hide()
		Lorbeto.cDelay.DoEvents()
		
	End Sub
	
	Private Sub frmWordTarget_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		On Error GoTo frmWordTarget_Load_Error
		
		' Filling the two text boxes raises TextChanged; the flag turns those calls into no-ops so
		' Recalc runs just once, after every control has its value.
		SuppressChange = True
		lblStatus.Text = ""
        Me.Icon = My.Resources.yWriter5_Ico
		
		lblProjCount.Text = CStr(cProject.Wordcount())
		' A date whose OLE value is not positive is treated as unset, so the end date defaults to
		' 30 days from today.
		If CLng(cProject.WordTargetEndDate.ToOADate()) > 0 Then
			lblEndDate.Text = CStr(cProject.WordTargetEndDate)
		Else
			lblEndDate.Text = CStr(Now.Date.AddDays(30))
		End If
		If CLng(cProject.WordTargetStartDate.ToOADate()) > 0 Then
			lblStartDate.Text = CStr(cProject.WordTargetStartDate)
		Else
			lblStartDate.Text = CStr((Now).Date)
		End If
		txtEndCount.Text = CStr(cProject.WordTarget)
		txtStartCount.Text = CStr(cProject.WordCountStart)
		
		SuppressChange = False
		
		Call Recalc()
		
		Exit Sub

frmWordTarget_Load_Error:
        ' Resume Next continues with the statement after the one that failed, so one bad field
        ' does not stop the rest of the form from filling.
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
		
	End Sub
	
	Private IsBusy As Boolean
	
	Private Sub Recalc()
		
		On Error GoTo Recalc_Error
		
		If SuppressChange Then Exit Sub
		
		' Prevents a nested run while a calculation is already in progress; every exit path below
		' clears the flag.
		If IsBusy Then Exit Sub
		IsBusy = True

        Dim cProgress As New Lorbeto.clsProgress
		
		'add progress bar
		ProgressBar1.Minimum = 0
		ProgressBar1.Maximum = 1
		ProgressBar1.Value = 0
		
		lblStart.Text = ""
		lblMid.Text = ""
		lblEnd.Text = ""
		lblTotalWords.Text = ""
		lblEnd.ForeColor = System.Drawing.SystemColors.WindowText
		lblWordsPerDay.Text = "N/A"
		lblNumDays.Text = "N/A"
		lblStatus.Text = ""
		
		Dim lngBase As Integer
        Dim NumDays As Integer
		Dim lngPerDay As Integer
		Dim lngFrom As Integer
		Dim lngTo As Integer
		Dim sngPercent As Single
		
		lngBase = CInt(Val(txtStartCount.Text))
		' Once the start date has arrived, days are counted from today to the end date; before
		' that, from the start date. Both the first and end days are included. Example: a start on the 1st and an end
		' on the 30th of a month gives 30.
		If Now > DateValue(lblStartDate.Text) Then
			' Fix drops the time of day, so today counts as a whole day.
			NumDays = CInt(DateValue(lblEndDate.Text).ToOADate() - CInt(Fix(Now.ToOADate())) + 1)
		Else
			NumDays = CInt(DateValue(lblEndDate.Text).ToOADate() - DateValue(lblStartDate.Text).ToOADate() + 1)
		End If
		If NumDays <= 0 Then
			lblStatus.Text = "Please ensure the end date is ahead of today's date"
			lblEnd.ForeColor = Lorbeto.cColours.RedInk
			IsBusy = False
			Exit Sub
		End If
		
		lblNumDays.Text = CStr(NumDays)
		If CDbl(txtEndCount.Text) = 0 Then
			lblStatus.Text = "Need a TARGET word count"
			IsBusy = False
			Exit Sub
		End If
		
		' Words written since the start count, not the project total.
		lngFrom = CInt(CDbl(lblProjCount.Text) - Val(txtStartCount.Text))
		lngTo = CInt(Val(txtEndCount.Text))
		' The tiny addend keeps the divisor from being zero.
		sngPercent = CSng(lngFrom / (lngTo + 0.0001))
		' Example: start 1000, project 3500, target 5000, 30 days gives lngFrom 2500, 50.0%, and
		' (5000 - 2500) / 30 = 83.3, rounded to 83 per day.
		lngPerDay = CInt((lngTo - lngFrom) / NumDays)
		' Negative only when more words than the target have been written; an exact match gives 0
		' per day and carries on.
		If lngPerDay < 0 Then
			lblStatus.Text = "Word count achieved"
			IsBusy = False
			Exit Sub
		End If
		
		lblWordsPerDay.Text = CStr(lngPerDay)
		' The target is the number of words still to write, so the finished length is the start
		' count plus the target, for example 1000 + 5000 = 6000.
		lblTotalWords.Text = CStr(lngBase + lngTo)
		
		lblMid.Text = lngFrom & " done (" & Format(sngPercent, "0.0%") & ")"
		
		ProgressBar1.Minimum = 0
		ProgressBar1.Maximum = lngTo
		ProgressBar1.Value = lngFrom
		lblStatus.Text = "You need to write " & (lngTo - lngFrom) & " more words"
		
		lblStart.Text = CStr(lngBase)
		lblEnd.Text = CStr(lngBase + lngTo)
		
		IsBusy = False
		
		Exit Sub

Recalc_Error:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
		
	End Sub
	
	Private Sub SaveValues()
		
		' Each assignment is attempted on its own, so a text box that is not a valid integer skips
		' only that field and the project is still saved.
		On Error Resume Next
		
		cProject.WordTargetEndDate = DateValue(lblEndDate.Text)
		cProject.WordTargetStartDate = DateValue(lblStartDate.Text)
		cProject.WordCountStart = CInt(txtStartCount.Text)
		cProject.WordTarget = CInt(txtEndCount.Text)
        cProject.QuickSaveYW5(False)
		
	End Sub
	
	
	Private Sub frmWordTarget_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub lblEndDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblEndDate.Click
		
		On Error GoTo lblEndDate_Error

        Dim dtDate As Date
		
		' Text that does not parse as a date is reset to today so DateValue below cannot fail.
		If Not IsDate(lblEndDate.Text) Then
			lblEndDate.Text = CStr((Now).Date)
		End If
        dtDate = SJVars.clsShared.cGetDate.GetDate("End date", DateValue(lblEndDate.Text))
		' A returned date with an OLE value of 0 leaves the label unchanged.
		If CLng(dtDate.ToOADate()) <> 0 Then
			lblEndDate.Text = CStr(dtDate.Date)
		End If
		Call Recalc()

        Exit Sub

lblEndDate_Error:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
		
	End Sub
	
	Private Sub lblStartDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblStartDate.Click
		On Error GoTo lblStartDate_Error
        Dim dtDate As Date
		
		If Not IsDate(lblStartDate.Text) Then
			lblStartDate.Text = CStr((Now).Date)
		End If
        ' Same flow as the end date: any valid label date is passed as the dialog's initial value,
        ' and Recalc runs even when the date is unchanged.
        dtDate = SJVars.clsShared.cGetDate.GetDate("Start date", DateValue(lblStartDate.Text))
		If CLng(dtDate.ToOADate()) <> 0 Then
			lblStartDate.Text = CStr(dtDate.Date)
		End If
		Call Recalc()
		Exit Sub

lblStartDate_Error:
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
		
	End Sub
	
	Private Sub txtEndCount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtEndCount.TextChanged
		Call Recalc()
	End Sub
	
	Private Sub txtStartCount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartCount.TextChanged
		Call Recalc()
	End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        SJVars.clsShared.cLang.TransMsgBox("Enter the start and end dates, number of words to write and your starting word count.(Target is the number of words you have to write between the given dates, NOT the finished word count.")

    End Sub
#End Region
End Class
End Namespace
