' Date formatting helpers.
Namespace Lorbeto

    Public Class clsDateSubs

        ''' <summary>The date in the user's short date format.</summary>
        Public Function ShortFormatDate(ByVal D As Date) As String
            Return D.ToShortDateString()
        End Function

    End Class

End Namespace
