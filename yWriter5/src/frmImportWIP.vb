' Dialog that asks for a txt, rtf or html file to import and reports the outcome through the
' public Cancelled flag. OK and the file picker both run WIPOK, and only a passing check clears
' Cancelled before hiding the form, leaving the chosen path in txtWipFile. Window placement is
' restored on load and saved on close under "ImportWIP".
Imports SJVars
Namespace yWriter5
	Friend Class frmImportWIP
		Inherits System.Windows.Forms.Form
		'
		' frmImportWIP -- collect basic info about a WIP file for importing
		'
        Public Cancelled As Boolean = True

        Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

            If WIPOK() Then
                Cancelled = False
                Me.Hide()
                Lorbeto.cDelay.DoEvents()
            End If

        End Sub

        Private Sub cmdPickWIP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPickWIP.Click

            Dim strFilter As String

            strFilter = "Supported Formats (txt,rtf,html)|*.txt;*.rtf;*.html;*.htm"
            Me.txtWipFile.Text = clsShared.cFileSel.AskForFilename("Select a file to import", "FileToImport.rtf", clsShared.cFile.PathOnly(Me.txtWipFile.Text), "*.txt;*.rtf;*.html", strFilter)
            ' The result is ignored; this runs only to warn straight away and to blank an
            ' unsupported pick.
            WIPOK()

        End Sub

        Private Sub frmImportWIP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            clsShared.cSettings.StoreWindowSettings("ImportWIP", Me)
        End Sub

        Private Sub frmImportWIP_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

            Me.Icon = My.Resources.yWriter5_Ico
            clsShared.cSettings.ReadWindowSettings("ImportWIP", Me, True)

        End Sub

        Private Function WIPOK() As Boolean

            Dim strExt As String

            ' Case is folded, so "Book.HTML" yields "html" and is accepted.
            strExt = LCase(clsShared.cFile.ExtOnly(Me.txtWipFile.Text))

            If Trim(Me.txtWipFile.Text) = "" Then
                WIPOK = False
                clsShared.cLang.TransMsgBox("You must select an import file")
            ElseIf strExt <> "txt" And strExt <> "htm" And strExt <> "html" And strExt <> "rtf" Then
                clsShared.cLang.TransMsgBox("Unsupported format. Please choose a txt, rtf or html file.")
                ' Clearing the box means a later OK fails with the "must select" message instead.
                Me.txtWipFile.Text = ""
                WIPOK = False
            Else
                WIPOK = True
            End If

            ' Checked only after the type passes, so the user sees at most one message per call.
            If WIPOK And Not clsShared.cFile.FileExists(Trim(Me.txtWipFile.Text)) Then
                WIPOK = False
                clsShared.cLang.TransMsgBox("Your import file does not exist.")
            End If

        End Function

        Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
            Cancelled = True
            Me.Hide()
        End Sub

	End Class
End Namespace
