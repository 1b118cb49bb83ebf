' clsSounds (cSounds): plays WAV data from a resource stream.
Namespace Lorbeto

    Public Class clsSounds
        Private mPlayer As System.Media.SoundPlayer

        Public Sub PlayWavData(ByVal WavData As UnmanagedMemoryStream)
            Try
                ' Rewinds the stream so a resource that was played before starts again from its
                ' beginning. A failure is only logged, so the user gets no sound and no error box.
                WavData.Position = 0
                mPlayer = New System.Media.SoundPlayer(WavData)
                mPlayer.Play()
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

    End Class

End Namespace
