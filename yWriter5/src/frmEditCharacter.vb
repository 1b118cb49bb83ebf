' Provides a modal dialog for editing one character of a project. Edit looks up the character by
' ID, copies its fields into the controls and shows the dialog. Save writes the controls back to
' that character, calls its Save and hides the dialog with Saved set to True. Cancel hides it with
' Saved set to False and leaves the character untouched. After ShowDialog returns, the caller
' reads Saved to learn which button ended the edit.
Imports SJVars

Namespace yWriter5
Friend Class frmEditCharacter
    Inherits System.Windows.Forms.Form
    Public Event Finished(ByVal Cancelled As Boolean)

    Public Saved As Boolean
    Private CurrentChar As yW5Lib.clsCharacter
    Private cProject As yW5Lib.clsProject

    ''' <summary>
    ''' cProject must be assigned before DataToForm runs, because DataToForm passes it to
    ''' DisplayImage to show the picture.
    ''' </summary>
    Public Sub Edit(ByRef ProjectClass As yW5Lib.clsProject, ByVal CharID As Integer, ByVal WhichTab As Integer)
        Try
            cProject = ProjectClass
            CurrentChar = cProject.CharByID(CharID)
            DataToForm(CurrentChar)
            TabControl1.SelectTab(WhichTab)
            ' Any exception from focusing the text box is swallowed so that the dialog still
            ' opens.
            Try
                txtShortName.SelectAll()
                txtShortName.Focus()
            Catch ex As Exception
            End Try
            ' Saved is reset on every call, so it reads True only if Save was clicked during this
            ' showing.
            Saved = False
            txtShortName.SelectAll()
            Try
                txtShortName.Focus()
            Catch ex As Exception
            End Try
            Me.ShowDialog()
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Saved = False
        ' Hide ends the modal ShowDialog in Edit and keeps the instance alive, so the caller can
        ' still read Saved.
        Me.Hide()
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' FormToData has its own error handler that logs and resumes, so Saved becomes True even
        ' if some field assignments failed.
        FormToData(CurrentChar)
        Saved = True
        Me.Hide()
    End Sub

    Private Sub cmdSelectImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectImage.Click
        Try
            Dim sType As String

            sType = modSubs.SelectAndCopyImage(cProject)
            ' An empty result means no image was chosen, and the current image is kept.
            If sType <> "" Then
                txtImageFile.Text = sType
                modSubs.DisplayImage(cProject, txtImageFile.Text, Me.Picture1, Me.Image2, Me.TabImage)
            End If
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub frmEditCharacter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))
            ' Translation is skipped when the language is English.
            If clsShared.cLang.CurrentLanguage <> "English" Then clsShared.cLang.TranslateForm(Me)
            Saved = False
            ' The key "EditChar" matches the one used by StoreWindowSettings in FormToData, so the
            ' layout restored here is the one saved on the last Save.
            clsShared.cSettings.ReadWindowSettings("EditChar", Me, True)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub DataToForm(ByRef cChr As yW5Lib.clsCharacter)
        ' With Resume Next, each failing line is logged and the next one still runs, so one bad
        ' field does not block the others.
        On Error GoTo L0

        txtShortName.Text = cChr.Title
        txtBio.Text = cChr.Bio
        txtGoals.Text = cChr.Goals
        txtNotes.Text = cChr.Notes
        txtImageFile.Text = cChr.ImageFile
        txtFullname.Text = cChr.FullName
        txtAlternate.Text = cChr.AKA
        txtDesc.Text = cChr.DescText
        txtTags.Text = cChr.Tags
        txtShortName.SelectionStart = Len(txtShortName.Text)
        If cChr.Major = True Then
            optMajor.Checked = True
        Else
            optMinor.Checked = True
        End If
        modSubs.DisplayImage(cProject, txtImageFile.Text, Me.Picture1, Me.Image2, Me.TabImage)
        ' If Title is "Bob" and FullName is "Robert Smith", the caption is "Bob (Robert Smith)". A
        ' full name that is blank or only spaces gives just "Bob".
        If cChr.FullName.Trim = "" Then
            Me.Text = cChr.Title
        Else
            Me.Text = cChr.Title & " " & "(" & cChr.FullName & ")"
        End If
        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub FormToData(ByRef cChr As yW5Lib.clsCharacter)
        On Error GoTo L0

        cChr.Title = txtShortName.Text
        cChr.Bio = txtBio.Text
        cChr.Goals = txtGoals.Text
        cChr.FullName = txtFullname.Text
        cChr.Notes = txtNotes.Text
        cChr.ImageFile = txtImageFile.Text
        cChr.DescText = txtDesc.Text
        cChr.AKA = txtAlternate.Text
        cChr.Tags = txtTags.Text
        ' Anything other than a checked Major option is stored as a minor character.
        If optMajor.Checked Then
            cChr.Major = True
        Else
            cChr.Major = False
        End If
        cChr.Save()
        clsShared.cSettings.StoreWindowSettings("EditChar", Me)
        Exit Sub
L0:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    Private Sub cmdClearPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearPic.Click
        Image2.Image = Nothing
        ' This only clears the form. The character's ImageFile becomes empty only if Save is
        ' clicked afterwards.
        txtImageFile.Text = ""
    End Sub

    Private Sub Image2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image2.Click

    End Sub
End Class
End Namespace
