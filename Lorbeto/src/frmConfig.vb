' Lists espeak-ng's voices and raises ChangedVoice with the one the user picks.
Namespace SJSpeech

    Public Class frmConfig
        Inherits Form

        Public Event ChangedVoice(ByVal NewVoice As String)

        ''' <summary>
        ''' IntegralHeight is off, so the list fills exactly the space the docked button panel
        ''' leaves.
        ''' </summary>
        Private ReadOnly lstVoices As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Private ReadOnly cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
        Private ReadOnly cmdCancel As New Button With {.Text = "Cancel", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Speech voice"
            ClientSize = New Size(360, 320)
            StartPosition = FormStartPosition.CenterParent
            Dim pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
            pnlButtons.Controls.Add(cmdOK)
            ' Both buttons dock Right. The one added later takes the far right, so Cancel ends up
            ' right of OK.
            pnlButtons.Controls.Add(cmdCancel)
            Controls.Add(lstVoices)
            ' The panel is added after the list, so it is docked first along the bottom, and the
            ' Fill list takes only what remains.
            Controls.Add(pnlButtons)
            AcceptButton = cmdOK
            CancelButton = cmdCancel
            ' The button's DialogResult closes a form shown with ShowDialog after this handler
            ' runs.
            AddHandler cmdOK.Click, AddressOf cmdOK_Click
        End Sub

        ''' <summary>One item per line of `espeak-ng --voices`: "VoiceName (language)", the language being what espeak-ng's -v takes.</summary>
        Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            Try
                ' Runs espeak-ng by name through PATH, unlike clsTalker, which resolves a full
                ' path first.
                Dim Info As New ProcessStartInfo("espeak-ng", "--voices") With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True}
                Using P As Process = Process.Start(Info)
                    ' All output is read before WaitForExit, so a full output pipe cannot leave
                    ' both processes waiting.
                    Dim sLines() As String = P.StandardOutput.ReadToEnd.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                    P.WaitForExit()
                    ' Skip(1) drops espeak-ng's heading line.
                    For Each sLine As String In sLines.Skip(1)
                        Dim Parts() As String = sLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                        ' Fields are split on runs of spaces. For a line " 5  xx  M  Name_X
                        ' dir/xx", the item becomes "Name_X (xx)". Lines with fewer than four
                        ' fields are skipped.
                        If Parts.Length >= 4 Then lstVoices.Items.Add(Parts(3) & " (" & Parts(1) & ")")
                    Next
                End Using
            Catch ex As Exception
                ' When espeak-ng cannot be run, the list stays empty, and the error is only
                ' logged.
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs)
            Dim sItem As String = TryCast(lstVoices.SelectedItem, String)
            ' With nothing selected, nothing is saved and no event is raised, though OK still
            ' closes the form.
            If sItem Is Nothing Then Return
            ' Stored like a system voice setting, so talkers created later (clsTalker.New) use it too.
            SJVars.clsShared.cSettings.sSet("SpeechVoice", sItem.Substring(sItem.LastIndexOf("("c) + 1).TrimEnd(")"c))
            ' Reads the setting back, so listeners receive exactly the value that was stored.
            RaiseEvent ChangedVoice(SJVars.clsShared.cSettings.sGet("SpeechVoice", ""))
        End Sub

    End Class

End Namespace
