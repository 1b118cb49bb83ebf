' Loads editor preferences from the shared settings store into the form's controls and writes them
' back only when OK is clicked. The preferences are backup mode and frequency, the plain-text copy
' option, the punctuation set, and the dictionary and thesaurus lookup addresses. Both OK and
' Cancel hide the form rather than close it. Because Load runs only on first display, a reused
' instance keeps its control values between showings.
Option Strict Off
Option Explicit On
Imports SJVars
Namespace yWriter5
Friend Class frmEditorSettings
    Inherits System.Windows.Forms.Form

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        'Save settings and hide form

        If optSameFile.Checked = True Then
            ' The frequency is stored only in sequential mode, so choosing same-file mode leaves
            ' any earlier frequency untouched in the store.
            clsShared.cSettings.sSet("AutoBackupSequential", False)
        Else
            clsShared.cSettings.sSet("AutoBackupSequential", True)
            clsShared.cSettings.sSet("SequentialFrequency", txtFreq.Text)
        End If
        ' IIf turns the checkbox state into a Boolean, so Checked stores True and any other state
        ' stores False.
        clsShared.cSettings.sSet("CreateTextToo", IIf(chkCreateTextToo.CheckState = System.Windows.Forms.CheckState.Checked, True, False))
        clsShared.cSettings.sSet("PunctuationChars", txtPunctuationChar.Text)
        clsShared.cSettings.sSet("DictionaryURL", txtDictURL.Text)
        clsShared.cSettings.sSet("ThesaurusURL", txtThesURL.Text)
        Me.Hide()
    End Sub

    Private Sub frmEditorSettings_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim strLang, strFontName As String
        Dim intFontSize As Single

        Me.Icon = My.Resources.yWriter5_Ico
        ' The default of True means a missing setting selects sequential mode.
        If clsShared.cSettings.sGet("AutoBackupSequential", True) = False Then
            optSameFile.Checked = True
        Else
            optSequential.Checked = True
            ' txtFreq is filled only in sequential mode, with 5 when nothing is stored.
            Me.txtFreq.Text = clsShared.cSettings.sGet("SequentialFrequency", 5)
        End If
        Me.chkCreateTextToo.CheckState = IIf(clsShared.cSettings.sGet("CreateTextToo", False), System.Windows.Forms.CheckState.Checked, System.Windows.Forms.CheckState.Unchecked)

        'Localise form
        strLang = clsShared.cLang.CurrentLanguage
        ' Translation is skipped for English.
        If strLang <> "English" Then clsShared.cLang.TranslateForm(Me)

        txtPunctuationChar.Text = clsShared.cSettings.sGet("PunctuationChars", "!,.:;{}[]\|~`@#$%^&*()_+-=<>?/¿¡‘’")

        'Set font
        strFontName = clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name)
        ' Option Strict Off lets the stored value convert implicitly to Single.
        intFontSize = clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size)
        clsShared.cFormFont.SetFormFont(Me, strFontName, intFontSize)

        Me.txtDictURL.Text = clsShared.cSettings.sGet("DictionaryURL", "http://dictionary.reference.com/search?q=@@@")
        Me.txtThesURL.Text = clsShared.cSettings.sGet("ThesaurusURL", "http://thesaurus.reference.com/search?q=@@@")

    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub chkCreateTextToo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCreateTextToo.CheckedChanged

    End Sub

    ''' <summary>
    ''' Default buttons only refill their text box; nothing reaches the store until OK is clicked.
    ''' </summary>
    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        txtPunctuationChar.Text = "!,.:;{}[]\|~`@#$%^&*()_+-=<>?/¿¡‘’"
    End Sub

    Private Sub cmdDefaultDict_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultDict.Click
        txtDictURL.Text = "http://dictionary.reference.com/search?q=@@@"
    End Sub

    Private Sub cmdDefaultThes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultThes.Click
        txtThesURL.Text = "http://thesaurus.reference.com/search?q=@@@&db=roget"
    End Sub
End Class
End Namespace
