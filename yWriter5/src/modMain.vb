' The program's start: creates the main window and runs it (frmMain_Load reads the command line).
Option Strict Off
Option Explicit On

Namespace yWriter5
Module modMain

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New frmMain)
    End Sub

    ''' <summary>
    ''' Mono enables the windows that a modal dialog disabled only when the dialog is closed, not when
    ''' it is hidden (Me.Hide()), as most dialogs here are. Once idle, every disabled window is enabled
    ''' again unless a dialog shown above it is still open. frmMain's Load attaches this to Application.Idle.
    ''' </summary>
    Public Sub EnableFormsAfterHiddenDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim OpenForms As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        Dim TopDialog As Form = OpenForms.LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        For Each f As Form In OpenForms
            If Not f.Enabled AndAlso (TopDialog Is Nothing OrElse f Is TopDialog) Then f.Enabled = True
        Next
    End Sub

End Module
End Namespace
