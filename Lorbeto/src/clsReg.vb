' clsReg (cReg): the registration check; by the project's conventions no name and serial ever pass it.
Namespace Lorbeto

    Public Class clsReg

        Public Function PassedReg(ByVal ProductCode As String, ByVal RegName As String, ByVal RegSerial As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
