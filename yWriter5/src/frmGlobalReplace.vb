' A dialog that replaces one piece of text with another in each scene of the project passed to its
' constructor, covering the scene's rich text, description and title. Pressing OK reads the case
' option into a shared flag and refuses to start if any scene is locked. It then rewrites and
' saves each scene that holds a match, and reports the total. CountMatches reads the same flag, so
' ReadCaseSensitive must run before any counting or replacing.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SJVars
Namespace yWriter5
Friend Class frmGlobalReplace
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' True when the case box is checked; chooses Binary over Text comparison for the RTF replace,
	''' the description and title replace, and CountMatches.
	''' </summary>
	Private Sensitive As Boolean
    Private cProject As yW5Lib.clsProject
	
    ''' <summary>
    ''' OK walks the project's Scenes and saves changed scenes to its ProjectPath.
    ''' </summary>
    Public Sub New(ByRef ProjectClass As yW5Lib.clsProject)
        MyBase.New()
        InitializeComponent()
        cProject = ProjectClass
    End Sub
	
	Private Sub chkCaseSensitive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCaseSensitive.CheckStateChanged
		ReadCaseSensitive()
	End Sub
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		' The form is hidden rather than closed, so it can be shown again.
		Me.Hide()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim LocalScene As yW5Lib.clsScene
        Dim ReplaceCount As Integer

        On Error GoTo ErrHandler
        ' Re-read here so the flag matches the checkbox when OK is pressed, not only after a
        ' change event.
        Call ReadCaseSensitive()

        clsShared.cSubs.BusyMouse()
        Dim cRTF As New Lorbeto.clsRTF(clsShared.cLog)

        ' This first pass changes nothing: one locked scene cancels the whole run before any scene
        ' is touched.
        For Each LocalScene In cProject.Scenes
            If LocalScene.Locked Then
                clsShared.cSubs.NormalMouse()
                clsShared.cLang.TransMsgBox("Global search/replace cancelled. One or more scenes are open in edit windows.")
                Exit Sub
            End If
        Next LocalScene

        For Each LocalScene In cProject.Scenes
            ' Every scene is checked before this loop; a scene opened during the loop still exits
            ' here after earlier scenes were changed and saved.
            If LocalScene.Locked Then
                clsShared.cSubs.NormalMouse()
                clsShared.cLang.TransMsgBox("Global search/replace cancelled. One or more scenes are open in edit windows.")
                Exit Sub
            End If
            'Replace All in memo 1 RTF.
            If InStr(1, LocalScene.ConvertedToPlainText(), txtLookfor.Text, CompareMethod.Text) > 0 OrElse InStr(1, LocalScene.DescText, txtLookfor.Text, CompareMethod.Text) > 0 OrElse InStr(1, LocalScene.Title, txtLookfor.Text, CompareMethod.Text) > 0 Then
                ' The test above ignores case even when Sensitive is set, so it only limits which
                ' scenes are rewritten. A scene is rewritten when its text, description or title
                ' holds a match.
                cRTF.SetRTF(LocalScene.TextRTF)
                cRTF.ReplaceAll(txtLookfor.Text, txtReplaceWith.Text, Sensitive)
                ' The rebuilt RTF is stored even when ReplaceAll found nothing, for example a
                ' case-sensitive search for "cat" in a scene holding only "Cat" that passed the
                ' case-blind test.
                LocalScene.TextRTF = cRTF.GetRTF()
                ' Matches in the scene text, description and title are all counted.
                ReplaceCount = ReplaceCount + cRTF.ReplaceCount
                ' This count is taken before the Replace calls below, since afterwards the search
                ' text would be gone. With description "red, Red" and title "Red", a case-blind
                ' count adds 3 and a case-sensitive search for "Red" adds 2.
                ReplaceCount = ReplaceCount + CountMatches(LocalScene.DescText, txtLookfor.Text) + CountMatches(LocalScene.Title, txtLookfor.Text)
                'Replace All on other fields in the scene.
                If Sensitive Then
                    LocalScene.DescText = Replace(LocalScene.DescText, txtLookfor.Text, txtReplaceWith.Text, 1, -1, CompareMethod.Binary)
                    LocalScene.Title = Replace(LocalScene.Title, txtLookfor.Text, txtReplaceWith.Text, 1, -1, CompareMethod.Binary)
                Else
                    LocalScene.DescText = Replace(LocalScene.DescText, txtLookfor.Text, txtReplaceWith.Text, 1, -1, CompareMethod.Text)
                    LocalScene.Title = Replace(LocalScene.Title, txtLookfor.Text, txtReplaceWith.Text, 1, -1, CompareMethod.Text)
                End If
                ' Only scenes that passed the match test are saved, each right after its own
                ' changes.
                LocalScene.SaveRTF(cProject.ProjectPath())
            End If
            Lorbeto.cDelay.RegularDoEvents()
        Next LocalScene
        clsShared.cSubs.NormalMouse()
        clsShared.cLang.TransMsgBox("Replaced @1@ occurrences", MsgBoxStyle.OkOnly, "", CStr(ReplaceCount))
        Me.Hide()
        Exit Sub
ErrHandler:
        ' Logs the error and stops, so no scene is written with text it did not load.
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        clsShared.cSubs.NormalMouse()
        Exit Sub
    End Sub
	
	Private Sub frmGlobalReplace_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error GoTo ErrHandler
        Me.Icon = My.Resources.yWriter5_Ico
		
		'Translate form
		If clsShared.cLang.CurrentLanguage <> "English" Then
            clsShared.cLang.TranslateForm(Me)
        End If
		'Set font
        clsShared.cFormFont.SetFormFont(Me, clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))
		Exit Sub
ErrHandler: 
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
		' Each failing step is logged and skipped, so a translation error still lets the font be
		' applied.
		Resume Next
	End Sub
	
	Private Sub txtLookfor_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLookfor.Enter
		clsShared.cText.HighlightText(txtLookfor)
	End Sub
	
	Private Sub txtReplaceWith_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtReplaceWith.Enter
        clsShared.cText.HighlightText(txtReplaceWith)
	End Sub
	
	Private Sub ReadCaseSensitive()

		' Only Checked sets the flag; Unchecked and Indeterminate both leave the search
		' case-blind.
		If chkCaseSensitive.CheckState = CheckState.Checked Then
			Sensitive = True
		Else
			Sensitive = False
		End If
	End Sub
	
	Private Function CountMatches(ByVal Source As String, ByVal Find As String) As Integer
		Dim Pos As Integer
		Dim Method As CompareMethod
		If Sensitive Then Method = CompareMethod.Binary Else Method = CompareMethod.Text
		' InStr returns the start position for an empty search string, so without this guard Pos
		' would never advance and the loop would not end.
		If Len(Find) = 0 Then Return 0
		Pos = InStr(1, Source, Find, Method)
		Do While Pos > 0
			CountMatches = CountMatches + 1
			' The next search starts past the whole match, so matches never overlap: "aa" in
			' "aaaa" is found at 1 and 3 and counts 2, not 3.
			Pos = InStr(Pos + Len(Find), Source, Find, Method)
		Loop
	End Function
End Class
End Namespace
