' Runs a step-by-step wizard for a new project, using the tabs of TabControl1 as pages tracked by
' CurrentPage. Next checks the current page with ConfirmPageOK before advancing, and Back steps
' back without any checks. Both routes end in DisplayCurrentPage, which clamps the index, selects
' the tab and sets the focus. Typing a title rebuilds the project path under DefaultPath. Finish
' or Cancel sets Cancelled and hides the form rather than closing it.
Imports VB = Microsoft.VisualBasic
Imports SJVars.clsShared
Imports yW5Lib


Namespace yWriter5
Friend Class frmProjectWizard
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True by Cancel or by a user close while visible, and False only by Finish on the last
    ''' page.
    ''' </summary>
    Public Cancelled As Boolean
    ''' <summary>
    ''' Zero-based tab index; both Select Case blocks hard-code pages 0 to 4, so they must match the
    ''' tab order.
    ''' </summary>
    Private CurrentPage As Integer
    ''' <summary>
    ''' Base folder under which a folder named after the title is proposed; the picker can replace
    ''' it.
    ''' </summary>
    Private DefaultPath As String

    Private Sub cmdBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBack.Click
        'move back one page
        CurrentPage = CurrentPage - 1
        DisplayCurrentPage()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Cancelled = True
        Me.Hide()
    End Sub

    Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
        If ConfirmPageOK() = True Then
            cLog.LogEvent("Currentpage: " & CurrentPage & " number pages: " & TabControl1.TabPages.Count, False)
            'OK to accept fields, move next page
            If CurrentPage = TabControl1.TabPages.Count - 1 Then
                'we were on last page, must be finished
                Cancelled = False
                Me.Hide()
            Else
                ' DisplayCurrentPage clamps the index, so it can never pass the last tab.
                CurrentPage = CurrentPage + 1
                DisplayCurrentPage()
            End If
        End If
    End Sub

    Private Sub cmdPickPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPickPath.Click
        Try
            Dim TempPath As String = cFileSel.GetPath(DefaultPath, True)
            ' An empty result means no folder was chosen, and the current path is kept.
            If TempPath <> "" Then
                ' Storing the trailing separator here keeps the later title-based concatenation
                ' well formed.
                DefaultPath = cFile.AddSlashIfMissing(TempPath)
                txtProjectpath.Text = DefaultPath
            End If
        Catch e As Exception
            cLog.AddAction(e, Reflection.MethodBase.GetCurrentMethod())
        End Try
    End Sub

    Private Sub frmProjectWizard_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico

        'Set default path
        Try
            ' Falls back to the Program Files drive root when the documents folder is missing.
            If cFile.FolderExists(cSpecialFolders.MyDocsFolder) Then
                DefaultPath = IO.Path.Combine(cSpecialFolders.MyDocsFolder, "yWriter Projects")
            Else
                DefaultPath = cFile.DriveOnly(My.Computer.FileSystem.SpecialDirectories.ProgramFiles) & ":\yWriter Projects"
            End If
            txtProjectpath.Text = DefaultPath
            ' Creating the default folder at load lets the page-3 check find it already existing.
            cFile.MkMissingDir(txtProjectpath.Text)
        Catch e As Exception
            cLog.AddAction(e, Reflection.MethodBase.GetCurrentMethod())
        End Try

        CurrentPage = 0
        'display the page
        DisplayCurrentPage()

        Try
            'translate if needed
            If cLang.CurrentLanguage <> "English" Then
                cLang.TranslateForm(Me)
            End If
        Catch e As Exception
            cLog.AddAction(e, Reflection.MethodBase.GetCurrentMethod())
        End Try

        ' Applied after translation so the font settings cover the translated text.
        cFormFont.SetFormFont(Me, cSettings.sGet("FormFont", DefaultUIFont.Name), cSettings.sGet("UIFontSize", DefaultUIFont.Size))
    End Sub

    Private Sub DisplayCurrentPage()
        'Ensure CurrentPage is within limits
        If CurrentPage < 0 Then CurrentPage = 0
        ' An empty TabControl would leave this at -1.
        If CurrentPage >= TabControl1.TabPages.Count Then CurrentPage = TabControl1.TabPages.Count - 1

        'Set button text
        cmdNext.Text = "Next >>"

        If CurrentPage = 0 Then
            cmdBack.Visible = False
        ElseIf CurrentPage = TabControl1.TabPages.Count - 1 Then
            ' The last page leaves cmdBack.Visible unchanged, so it keeps its value from the
            ' previous page.
            cmdNext.Text = "Finish"
        Else
            cmdBack.Visible = True
        End If

        'display the page
        TabControl1.SelectTab(CurrentPage)

        'Fill in labels, set focus
        Select Case CurrentPage
            Case 1 'project title
                txtProjTitle.Focus()
            Case 2 'author
                txtAuthor.Focus()
            Case 3 'project path
                txtProjectpath.Focus()
            Case 4 'finished
                lblAuthor.Text = "Author: " & txtAuthor.Text
                lblTitle.Text = "Title: " & txtProjTitle.Text
                ' Gives, e.g., "C:\P\My Book\" + "My Book" + ".yw5", the title cleaned as frmMain names the file.
                lblPath.Text = cFile.AddSlashIfMissing(txtProjectpath.Text) + cFile.StripBadFileChar(txtProjTitle.Text) + ".yw5"
        End Select

        ' Pumps pending UI messages so the tab switch and focus take effect at once.
        Lorbeto.cDelay.DoEvents()
    End Sub

    Private Function ConfirmPageOK() As Boolean
        ' With Resume Next, a failing statement sets the result to False and execution continues
        ' after it; nothing later sets True again.
        On Error GoTo ErrHandler
        ConfirmPageOK = True
        'Confirm data input before going to next page
        Select Case CurrentPage
            Case 0 'welcome
            Case 1 'title
                If Trim(txtProjTitle.Text) = "" Then
                    ConfirmPageOK = False
                    cLang.TransMsgBox("Please specify a project title")
                End If
            Case 2 'author
                If Trim(txtAuthor.Text) = "" Then
                    ConfirmPageOK = False
                    cLang.TransMsgBox("Please specify the author's name")
                End If
            Case 3 'path
                If txtProjectpath.Text.Trim = "" Then
                    ConfirmPageOK = False
                    cLang.TransMsgBox("Please specify a path to store the project in")
                ElseIf txtProjectpath.Text.Length <= 3 Then
                    ConfirmPageOK = False
                    cLang.TransMsgBox("Please specify a path to store the project in (E.g. C:\My Documents\New Project\")
                ElseIf txtProjectpath.Text.StartsWith("\") And Not txtProjectpath.Text.StartsWith("\\") Then
                    ConfirmPageOK = False
                    cLang.TransMsgBox("You must specify the FULL path. E.g. 'C:\yWriter Projects\My Project\', not just '\My Project\'")
                ElseIf Not cFile.FolderExists(txtProjectpath.Text) Then
                    If cLang.TransMsgBox("The project path does not exist. Do you want to create it?", VB.MsgBoxStyle.YesNo) = VB.MsgBoxResult.No Then
                        ConfirmPageOK = False
                    Else
                        cFile.MkMissingDir(txtProjectpath.Text)
                        txtProjectpath.Text = cFile.AddSlashIfMissing(txtProjectpath.Text)
                    End If
                ElseIf cFile.FolderExists(RTFPathV5(txtProjectpath.Text)) Then 'can't use the MakeFullPath version since project not open yet
                    cLang.TransMsgBox("There's already a project in that folder. Please choose another location.")
                    ConfirmPageOK = False
                Else
                    txtProjectpath.Text = cFile.AddSlashIfMissing(txtProjectpath.Text)
                End If
        End Select
        Exit Function

ErrHandler:
        ' Only the path page can reach this message, through a failed directory creation.
        If CurrentPage = 3 Then
            cLang.TransMsgBox("Unable to create directory. Please check your entry and try again.")
        End If
        ConfirmPageOK = False
        Resume Next
    End Function

    Private Sub frmProjectWizard_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Requiring Visible lets a close after Finish or Cancel (the form is hidden by then) keep
        ' the Cancelled value already set.
        If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing And Me.Visible Then
            'treat like 'cancel' button
            cLog.AddAction("Wizard form closed", "", "")
            Cancelled = True
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'Override user tab selection
        TabControl1.SelectedIndex = CurrentPage
    End Sub

    Private Function CleanFile() As String

        ' Returns a file name of up to 30 chars

        Try
            CleanFile = cFile.StripBadFileChar(txtProjTitle.Text).Trim
            ' A 35-character title keeps its first 30 characters; the cut can leave a trailing
            ' space.
            If Len(CleanFile) > 30 Then CleanFile = Microsoft.VisualBasic.Left(CleanFile, 30)
        Catch
            ' Any failure yields a fixed fallback name instead of an empty folder.
            CleanFile = "NewProject"
        End Try

    End Function

    Private Sub txtProjTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProjTitle.TextChanged
        Try
            ' Every title keystroke overwrites the path, including manual edits. For example,
            ' DefaultPath "D:\Books" with title "My Book" gives "D:\Books\My Book\". The extra
            ' Trim removes a space left at the 30-character cut.
            txtProjectpath.Text = cFile.AddSlashIfMissing(DefaultPath) + cFile.AddSlashIfMissing(CleanFile.Trim)
        Catch
            'do nothing
        End Try
    End Sub
End Class
End Namespace
