' Shows an error to the user in a message box and writes it to the log.
Namespace Lorbeto

    Public Class clsShowError

        ''' <summary>
        ''' The log entry puts Message and Extra on one line. The message box puts Extra on its own
        ''' line and, when Method is given, adds clsLog.Where(Method) in brackets after a blank
        ''' line.
        ''' </summary>
        Public Sub ShowErr(ByVal Message As String, Optional ByVal Method As Reflection.MethodBase = Nothing, Optional ByVal Extra As String = "")
            SJVars.clsShared.cLog.AddError(Message & If(Extra <> "", " " & Extra, ""), Method)
            Dim text As String = Message
            If Extra <> "" Then text &= vbCrLf & Extra
            If Method IsNot Nothing Then text &= vbCrLf & vbCrLf & "(" & clsLog.Where(Method) & ")"
            MessageBox.Show(text, App.Title & " - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub ShowErr(ByVal Ex As Exception, Optional ByVal Method As Reflection.MethodBase = Nothing, Optional ByVal Extra As String = "")
            ' Only the exception's message is passed on.
            ShowErr(Ex.Message, Method, Extra)
        End Sub

    End Class

End Namespace
