' Edits one chapter of a project: its title, description, section-start flag and book/part
' assignment, plus a summary of its scene descriptions. The constructor finds the chapter, fills
' the controls through DataToForm and FillCombos, and builds the scene summary. OK, Previous and
' Next all go through SaveOK, which rejects a blank title and then calls FormToData to copy the
' controls back and save the chapter. The form then hides instead of closing, and Cancelled tells
' the caller how it was left. Previous and Next also raise an event with the chapter's ID, and
' SuppressComboChange keeps the book combo's handler quiet while FillCombos rebuilds both lists.
Option Strict On
Option Explicit On

Imports SJVars.clsShared
Namespace yWriter5
Friend Class frmEditChapter
    Inherits System.Windows.Forms.Form

    'Public variables to let the calling program
    'know what happened to the form
    Public NewTitle As String
    Public NewDesc As String
    Public NewSectionStart As Boolean

    'Event and handler for next and previous chapter buttons:
    Public Event NextChapter(ByVal CurrentID As Integer)
    ''' <summary>
    ''' Both events fire only after a successful save and hide, carrying the ID of the chapter just
    ''' saved.
    ''' </summary>
    Public Event PrevChapter(ByVal CurrentID As Integer)

    'Local copy of the chapter being edited
    Private cProject As yW5Lib.clsProject
    Private CurrentChapter As yW5Lib.clsChapter

    ''' <summary>
    ''' True only while FillCombos runs, so the selections it makes do not trigger a second parts
    ''' refill through cmbBooks_SelectedIndexChanged.
    ''' </summary>
    Private SuppressComboChange As Boolean

    'Flag to ensure we've saved everything OK before
    'we huck the form
    Public Cancelled As Boolean

    Public Sub New(ByRef ProjectClass As yW5Lib.clsProject, ByVal ChID As Integer)
        Call Me.InitializeComponent()
        cProject = ProjectClass
        ' For an unknown ID no controls are filled and CurrentChapter stays Nothing.
        If Not cProject.Chapters.IDUsed(ChID) Then
            Exit Sub
        End If
        Try
            CurrentChapter = cProject.ChapterByID(ChID)
            Call DataToForm()
            Call FillSceneSummary()
            ' A separate Try, so a focus failure is logged without undoing the data already
            ' loaded.
            Try
                txtTitle.Focus()
                txtTitle.SelectAll()
            Catch excep As Exception
                Call cLog.AddAction(excep, System.Reflection.MethodInfo.GetCurrentMethod())
            End Try
        Catch exc As Exception
            Call cLog.AddAction(exc, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Private Sub DataToForm()
        'Fill the form with data from the chapter object
        Try
            txtTitle.Text = CurrentChapter.Title
            txtDesc.Text = CurrentChapter.DescText
			chkSectionStart.Checked = CurrentChapter.SectionStart
            FillCombos()
            ' Loading fresh data resets the flag, so a previous cancel does not carry over.
            Cancelled = False
        Catch exc As Exception
            Call cLog.AddAction(exc, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Private Sub FormToData()
        'Copy data from form to chapter object
        'Validate and clean user input if necessary
        Try
            CurrentChapter.Title = txtTitle.Text
            CurrentChapter.DescText = txtDesc.Text
			CurrentChapter.SectionStart = chkSectionStart.Checked
            ' An index of -1 means nothing is selected, for example when the combo is empty and
            ' disabled, and the stored ID is then left unchanged.
            If Me.cmbBooks.SelectedIndex <> -1 Then
                CurrentChapter.BookID = CType(cmbBooks.SelectedItem, yW5Lib.clsBook).ID
            End If
            If Me.cmbParts.SelectedIndex <> -1 Then
                CurrentChapter.PartID = CType(cmbParts.SelectedItem, yW5Lib.clsPart).ID
            End If
        Catch exc As Exception
            Call cLog.AddAction(exc, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
        ' Save sits outside the Try, so it still runs after a logged copy failure; an exception
        ' from Save reaches SaveOK's handler and makes it return False.
        CurrentChapter.Save()
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Cancelled = True
        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If SaveOK() Then
            Cancelled = False
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' The result starts False and becomes True only after FormToData returns, so a blank or
    ''' whitespace-only title or any exception keeps the form open.
    ''' </summary>
    Private Function SaveOK() As Boolean
        'Returns TRUE on successful save, FALSE for error
        Try
            If Trim(txtTitle.Text) = "" Then
                cLang.TransMsgBox("You must specify a title")
                Exit Function
            End If
            FormToData()
            SaveOK = True
        Catch excep As Exception
            Call cLog.AddAction(excep, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Function

    Private Sub frmEditChapter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            If cLang.CurrentLanguage <> "English" Then
                cLang.TranslateForm(Me)
            End If
            cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))
            ' The books tab page is removed on every load, so it is never shown.
            TabControl1.TabPages.Remove(TabBooks)
        Catch excep As Exception
            Call cLog.AddAction(excep, System.Reflection.MethodInfo.GetCurrentMethod())
        End Try
    End Sub

    Private Sub frmEditChapter_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user, such as the title-bar button, counts as a cancel; other close
        ' reasons leave the flag as it is.
        If eventArgs.CloseReason = CloseReason.UserClosing Then
            Cancelled = True
        End If
    End Sub

    Private Sub txtTitle_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTitle.Enter
        cText.HighlightText(txtTitle)
    End Sub

    Private Sub FillSceneSummary()
        'Create scene summary from individual scene's description
        'templates could be utilised, but this would look cluttered
        'to the user - i.e. see all the scene tags
        Dim i As Integer
        ' Text is appended, so this relies on being called once. With two scenes it builds "Scene:
        ' 1", a line break, the first description, a blank line, then "Scene: 2", a line break and
        ' the second description, with no separator after the last.
        For i = 1 To CurrentChapter.SceneCount
            txtSceneSummary.Text = txtSceneSummary.Text & "Scene: " & CStr(i) & vbCrLf
            txtSceneSummary.Text = txtSceneSummary.Text & cProject.SceneByChID(CurrentChapter.ID, i).DescText
            If i < CurrentChapter.SceneCount Then
                txtSceneSummary.Text = txtSceneSummary.Text & vbCrLf & vbCrLf
            End If
        Next
    End Sub

    Private Sub cmdSetupBooks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetupBooks.Click
        Using frmEditBooks As New frmEditBooksParts(cProject)
            frmEditBooks.ShowDialog()
        End Using
        ' The books and parts may have changed in the dialog, so both lists are rebuilt.
        Call FillCombos()
    End Sub

    Private Sub FillCombos()
        Dim cBook As yW5Lib.clsBook
        Dim Count As Integer
        SuppressComboChange = True
        cmbBooks.Items.Clear()
        cmbParts.Items.Clear()
        cmbBooks.DisplayMember = "Title"
        For Each cBook In cProject.Books
            cmbBooks.Items.Add(cBook)
        Next
        If cmbBooks.Items.Count = 0 Then
            cmbBooks.Enabled = False
        Else
            cmbBooks.Enabled = True
            ' A positive BookID is matched by title; with duplicate titles the first match wins.
            If CurrentChapter.BookID > 0 Then
                Count = cmbBooks.FindStringExact(cProject.BookByID(CurrentChapter.BookID).Title)
                cmbBooks.SelectedIndex = Count
            Else
                ' An unassigned chapter shows the first book, and FormToData writes that book's ID
                ' on save.
                cmbBooks.SelectedIndex = 0
            End If
            Call FillPartsCombo()
        End If
        SuppressComboChange = False
    End Sub

    Private Sub FillPartsCombo()
        Dim cPart As yW5Lib.clsPart
        Dim cBook As yW5Lib.clsBook = CType(Me.cmbBooks.SelectedItem, yW5Lib.clsBook)
        Dim Count As Integer
        cmbParts.Items.Clear()
        cmbParts.DisplayMember = "Title"
        For Each cPart In cProject.Parts
            ' Only parts whose owning book is the selected one are listed.
            If cPart.BelongsToBookID = cBook.ID Then
                cmbParts.Items.Add(cPart)
            End If
        Next
        If cmbParts.Items.Count = 0 Then
            cmbParts.Enabled = False
        Else
            cmbParts.Enabled = True
            If CurrentChapter.PartID > 0 Then
                ' Yields -1, leaving no part selected, when none of this book's parts has that
                ' title.
                Count = cmbParts.FindStringExact(cProject.PartByID(CurrentChapter.PartID).Title)
                cmbParts.SelectedIndex = Count
            Else
                cmbParts.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub cmbBooks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBooks.SelectedIndexChanged
        If Me.SuppressComboChange Then
            Return
        End If
        ' A user-chosen book rebuilds the parts list, and the chapter's part is selected again
        ' only if its title is among that book's parts.
        Call FillPartsCombo()
    End Sub

    Private Sub cmdPrevChapter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevChapter.Click
        If SaveOK() Then
            Cancelled = False
            Me.Hide()
            ' The event is raised after Cancelled is set to False and the form is hidden.
            RaiseEvent PrevChapter(CurrentChapter.ID)
        End If
    End Sub

    Private Sub cmdNextChapter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextChapter.Click
        If SaveOK() Then
            Cancelled = False
            Me.Hide()
            RaiseEvent NextChapter(CurrentChapter.ID)
        End If
    End Sub
End Class
End Namespace
