' The program's log: actions and errors are queued and appended to a log file in the data folder.
Namespace Lorbeto

    Public Class clsLog

        Private Pending As New List(Of String)
        Private LogFile As String = ""
        Private ReadOnly Lock As New Object
        Private Const MaxPending As Integer = 200

        ''' <summary>The file the log is written to: the override, else Log.txt in the data folder.</summary>
        Public ReadOnly Property CurrentLogFilename As String
            Get
                If LogFile = "" Then LogFile = IO.Path.Combine(clsFindSettingsFolder.DataFolder(), "Log.txt")
                Return LogFile
            End Get
        End Property

        Public Sub OverrideLogFilename(ByVal Filename As String)
            LogFile = clsFile.NativePath(Filename)
        End Sub

        Friend Shared Function Where(ByVal Method As Reflection.MethodBase) As String
            If Method Is Nothing Then Return ""
            If Method.DeclaringType Is Nothing Then Return Method.Name
            Return Method.DeclaringType.Name & "." & Method.Name
        End Function

        Private Sub Add(ByVal Line As String, ByVal WriteNow As Boolean)
            SyncLock Lock
                Pending.Add(Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & "  " & Line)
            End SyncLock
            If WriteNow OrElse Pending.Count >= MaxPending Then WriteActionsToLog()
        End Sub

        ''' <summary>Records an exception with the routine it happened in; written to the file at once.</summary>
        Public Sub AddAction(ByVal Ex As Exception, Optional ByVal Method As Reflection.MethodBase = Nothing)
            If Ex Is Nothing Then Exit Sub
            Add("ERROR in " & Where(Method) & ": " & Ex.GetType().Name & ": " & Ex.Message & If(Ex.StackTrace Is Nothing, "", Environment.NewLine & Ex.StackTrace), True)
        End Sub

        ''' <summary>Records the current VB error (Err) with the routine it happened in.</summary>
        Public Sub AddAction(ByVal E As ErrObject, Optional ByVal Method As Reflection.MethodBase = Nothing)
            If E Is Nothing Then Exit Sub
            Add("ERROR " & E.Number & " in " & Where(Method) & ": " & E.Description & If(E.Erl <> 0, " (line " & E.Erl & ")", ""), True)
        End Sub

        Public Sub AddAction(ByVal Message As String, ByVal Method As Reflection.MethodBase)
            Add(Message & " [" & Where(Method) & "]", False)
        End Sub

        ''' <summary>Records an action; Routine and Extra, when given, follow the message.</summary>
        Public Sub AddAction(ByVal Message As String, Optional ByVal Routine As String = "", Optional ByVal Extra As String = "")
            Dim s As String = Message
            If Routine <> "" Then s &= " [" & Routine & "]"
            If Extra <> "" Then s &= " " & Extra
            Add(s, False)
        End Sub

        ''' <summary>Records an error message with the routine it was found in; written to the file at once.</summary>
        Public Sub AddError(ByVal Message As String, Optional ByVal Method As Reflection.MethodBase = Nothing)
            Add("ERROR in " & Where(Method) & ": " & Message, True)
        End Sub

        ''' <summary>Records an event; with WriteNow the queue is written to the file at once.</summary>
        Public Sub LogEvent(ByVal Message As String, Optional ByVal WriteNow As Boolean = False)
            Add("EVENT: " & Message, WriteNow)
        End Sub

        ''' <summary>Logs a problem that doesn't stop the program and tells the user in a message box.</summary>
        Public Sub ShowMinorError(ByVal Message As String, Optional ByVal Method As Reflection.MethodBase = Nothing)
            AddError(Message, Method)
            MessageBox.Show(Message, App.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        Public Sub ShowMinorError(ByVal Ex As Exception, Optional ByVal Method As Reflection.MethodBase = Nothing)
            AddAction(Ex, Method)
            MessageBox.Show(Ex.Message, App.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        ''' <summary>Appends the queued lines to the log file and empties the queue.</summary>
        Public Sub WriteActionsToLog()
            Dim lines As String()
            SyncLock Lock
                If Pending.Count = 0 Then Exit Sub
                lines = Pending.ToArray()
                Pending.Clear()
            End SyncLock
            Try
                Dim folder As String = IO.Path.GetDirectoryName(CurrentLogFilename)
                If folder <> "" Then IO.Directory.CreateDirectory(folder)
                IO.File.AppendAllText(CurrentLogFilename, String.Join(Environment.NewLine, lines) & Environment.NewLine, New System.Text.UTF8Encoding(False))
            Catch ex As Exception
                Debug.WriteLine("Could not write log: " & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
