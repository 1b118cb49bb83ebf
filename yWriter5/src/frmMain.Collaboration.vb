' Runs the main form's collaboration work along with a few menu actions. A timer polls the
' collaboration object: it applies incoming requests and then updates the toolbar button to show
' whether changes are pending. Applying or discarding pending changes pauses that timer, does the
' work, refreshes the button and restarts the timer. Other handlers start or stop a network host,
' connect a client, edit custom exporters and store a per-computer backup folder.
Imports System.Runtime.InteropServices
Imports Lorbeto.Speech
Imports yWriter5.AppInfo.AppInfo
Imports System.ComponentModel
Imports WelvoTix
Imports yW5Lib.modShared
Imports SJVars.clsShared
Imports Lorbeto.Persistence.Xml
Imports Lorbeto.Text.Rtf
Imports Lorbeto.Persistence
Imports yW5Lib.clsSceneList
Imports System.IO
Imports SJVars

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

#Region "General variables and declarations"

#End Region

#Region "Form event handlers"
    ''' <summary>
    ''' Under Wine, a right-click on the scene list only writes a trace line to the console. On
    ''' other systems this handler does nothing.
    ''' </summary>
    Private Sub ListScenes_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListScenes.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If cOSInfo.IsWine Then
                Console.WriteLine("Right mouse clicked on list - should open ctxScenes now")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Wine-only console trace, here for right-clicks on the form itself.
    ''' </summary>
    Private Sub frmMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right AndAlso SJVars.clsShared.cOSInfo.IsWine Then
            Console.WriteLine("Right mouse clicked on form")
        End If
    End Sub

    Private Sub EditCustomExportersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCustomExportersToolStripMenuItem.Click
        Dim frmCustomExporters As New frmExportCustom(cProject)
        frmCustomExporters.ShowDialog()
    End Sub

    Private Sub ConfigureAlternativeBackupFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigureAlternativeBackupFolderToolStripMenuItem.Click
        ' The setting key ends with the computer name, so each machine keeps its own folder. On a
        ' computer named DESK1, for example, the key is AltBackupFolder_DESK1.
        Dim s As String = cSettings.sGet("AltBackupFolder_" & Lorbeto.App.ComputerName, "")
        Dim result As String = InputBox("Please specify your alternate backup folder", "Alternative Backup Folder", s)
        ' InputBox returns an empty string for blank input and for Cancel, and both leave the
        ' stored folder unchanged. So the folder cannot be cleared from here.
        If result <> "" Then
            cSettings.sSet("AltBackupFolder_" & Lorbeto.App.ComputerName, result)
        End If
    End Sub
#End Region

#Region "Collaboration"

    Private Sub TimerCollab_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCollab.Tick
        ' The timer stops first so a new tick cannot begin while requests are applied. It restarts
        ' only when CollabProject is True, so polling ends once that turns False.
        TimerCollab.Stop()

        If cCollab.CollabProject Then
            ' The button is disabled before requests are applied, and CheckPending re-enables it
            ' only if changes are still pending.
            tsbCollab.Enabled = False
            cCollab.ApplyReqs(cProject)
            CheckPending()
            TimerCollab.Start()
        End If
    End Sub

    ''' <summary>
    ''' Sets the toolbar button text and enabled state from PendingChanges. It runs after every
    ''' tick, apply and discard, so the button follows the current state.
    ''' </summary>
    Private Sub CheckPending()
        If cCollab.PendingChanges() Then
            tsbCollab.Text = "Changes pending"
            tsbCollab.Enabled = True
        Else
            tsbCollab.Text = "NO changes pending"
            tsbCollab.Enabled = False
        End If
    End Sub

    Private Sub ApplyPendingChanges()
        ' Pausing the timer keeps a tick from applying requests in the middle of these steps.
        TimerCollab.Stop()

        'Apply deletes
        cCollab.ApplyDeletes(cProject)

        'Apply direct changes
        cCollab.ApplyDiffs(cProject)

        'Apply requests/responses...
        Call UpdateWindowTitle()
        ' The project view is redrawn only when ApplyResponses returns True.
        If cCollab.ApplyResponses(cProject) Then
            DisplayProject()
        End If

        CheckPending()

        TimerCollab.Start()

    End Sub

    Private Sub DeletePendingChanges()

        TimerCollab.Stop()

        cCollab.DeletePendingChanges()

        CheckPending()

        TimerCollab.Start()

    End Sub

    Private Sub RequestCopyOfProjectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestCopyOfProjectToolStripMenuItem.Click
        ' Nothing is requested when EditorWindowsOpenWarning returns True.
        If EditorWindowsOpenWarning() Then Exit Sub

        Dim sResult As MsgBoxResult = MsgBox("This will request a full copy of the project from your partner, overwriting the scenes and project file you currently have loaded. Are you sure?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If sResult = MsgBoxResult.Yes Then
            cCollab.RequestProject()
            MsgBox("Project requested. Your partner must be online and running yWriter before the project will be sent. When it arrives, the contents will be applied automatically. Do not make any changes to your project or open any editor windows before then.")
        End If

    End Sub

    Private Sub tsbApplyCollabChanges_Click(sender As Object, e As EventArgs) Handles tsbApplyCollabChanges.Click
        ApplyPendingChanges()
    End Sub

    Private Sub tsbDeleteCollabChanges_Click(sender As Object, e As EventArgs) Handles tsbDeleteCollabChanges.Click
        DeletePendingChanges()
    End Sub

#End Region

    Private Sub StartServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartServerToolStripMenuItem.Click
        ' A missing setting reads as 0, and 0 is treated as "no port configured".
        Dim port As Integer = CInt(cSettings.sGet("ServerPort", 0))
        If port = 0 Then
            MsgBox("You must set the server port first, in Project Settings")
            Exit Sub
        End If
        ' A new host is created on each start. The menu toggle below stops a second start while
        ' one is running.
        Server = New clsNetHost
        Server.StartServer(port)
        StartServerToolStripMenuItem.Enabled = False
        StopServerToolStripMenuItem.Enabled = True
    End Sub

    Private Sub StopServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopServerToolStripMenuItem.Click
        If Server IsNot Nothing Then
            Server.StopServer()
            Server = Nothing
        End If
        ' Both menu items are reset even when no host existed.
        StartServerToolStripMenuItem.Enabled = True
        StopServerToolStripMenuItem.Enabled = False
    End Sub

    Private Sub ConnectToServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectToServerToolStripMenuItem.Click
        ' The address and port come from the ServerIP and ServerPort settings.
        Try
            ' Each click creates a new client and replaces any previous reference. A False result
            ' from JoinServer shows no message, while an exception is shown to the user.
            Client = New clsNetClient
            If Client.JoinServer() Then MsgBox("Connected to the server")
        Catch ex As Exception
            MsgBox("Unable to connect to the server: " & ex.Message)
        End Try
    End Sub

    Private Sub CollaborationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollaborationToolStripMenuItem.Click

    End Sub
End Class
End Namespace
