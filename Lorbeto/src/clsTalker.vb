' Reads text aloud through Debian's espeak-ng; SpeakCompleted is raised when it has finished or been stopped.
Imports System.Threading

Namespace SJSpeech

    Public Class clsTalker

        Public Event SpeakCompleted()

        Private ReadOnly mExe As String
        ''' <summary>
        ''' The name includes the process id, so two running copies keep separate files. Every Start
        ''' reads whatever StoreTextFile last wrote here.
        ''' </summary>
        Private mTextFile As String = Path.Combine(Path.GetTempPath(), "speech_" & Process.GetCurrentProcess.Id & ".txt")
        ''' <summary>
        ''' Read once, when the talker is built. A voice saved later reaches this talker only
        ''' through SelectVoice.
        ''' </summary>
        Private mVoice As String = SJVars.clsShared.cSettings.sGet("SpeechVoice", "")
        Private mProcess As Process

        ''' <summary>Throws when espeak-ng is not installed, which leaves speech switched off.</summary>
        Public Sub New()
            ' Searches the PATH entries in order, with /usr/bin added last, and skips empty
            ' entries. The first folder that holds espeak-ng wins.
            For Each sDir As String In (If(Environment.GetEnvironmentVariable("PATH"), "") & Path.PathSeparator & "/usr/bin").Split(Path.PathSeparator)
                If sDir <> "" AndAlso File.Exists(Path.Combine(sDir, "espeak-ng")) Then mExe = Path.Combine(sDir, "espeak-ng") : Exit For
            Next
            If mExe Is Nothing Then Throw New PlatformNotSupportedException("espeak-ng is not installed")
        End Sub

        ''' <summary>Stores the text that Start reads.</summary>
        Public Sub StoreTextFile(ByVal Text As String)
            File.WriteAllText(mTextFile, If(Text, ""), New UTF8Encoding(False))
        End Sub

        Public Sub SelectVoice(ByVal Voice As String)
            mVoice = If(Voice, "")
        End Sub

        Public Sub Start()
            ' Kills any earlier process first. That process's Exited handler still runs, so
            ' SpeakCompleted also follows a stop.
            StopSpeaking()
            Dim Info As New ProcessStartInfo(mExe) With {.UseShellExecute = False, .CreateNoWindow = True}
            Info.Arguments = If(mVoice <> "", "-v """ & mVoice & """ ", "") & "-f """ & mTextFile & """"
            ' Exited is raised on a worker thread. The caller's context is captured here so the
            ' event can be posted back to it. With no context, the event is raised on the worker
            ' thread.
            Dim Context As SynchronizationContext = SynchronizationContext.Current
            Dim P As New Process With {.StartInfo = Info, .EnableRaisingEvents = True}
            AddHandler P.Exited, Sub()
                                     If Context Is Nothing Then
                                         RaiseEvent SpeakCompleted()
                                     Else
                                         Context.Post(Sub(state) RaiseEvent SpeakCompleted(), Nothing)
                                     End If
                                 End Sub
            ' The handler is attached before the process starts, so even a very quick exit still
            ' raises SpeakCompleted.
            P.Start()
            mProcess = P
        End Sub

        Public Sub StopSpeaking()
            Try
                ' If the process ends between the HasExited check and Kill, the
                ' InvalidOperationException is ignored. The field is cleared either way.
                If mProcess IsNot Nothing AndAlso Not mProcess.HasExited Then mProcess.Kill()
            Catch ex As InvalidOperationException
            End Try
            mProcess = Nothing
        End Sub

    End Class

End Namespace
