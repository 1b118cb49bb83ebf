''' <summary>
''' Formats and applies numeric UTC offsets used in mail Date headers.
''' </summary>
Public Class clsTimezone

    '------------------------------------------------------------------------------------
    'GetTimezoneBias
    'Description: Derives the timezone offset
    'Inputs:      None
    'Returns:     Timezone string '+0000' or '-1000' etc
    '------------------------------------------------------------------------------------

    Public Function GetTimezoneBias() As String
        Dim strBias As String
        ' Offset at the current moment, so daylight saving is included.
        Dim tspan As TimeSpan = TimeZone.CurrentTimeZone.GetUtcOffset(Now())

        ' +10:00 gives "10"+"00"; -5:30 gives Hours -5 and Minutes -30, so "-05"+"30".
        strBias = Format(tspan.Hours, "00") & Format(Math.Abs(tspan.Minutes), "00")
        ' A non-negative offset gets "+", giving "+1000".
        If Left$(strBias, 1) <> "-" Then strBias = "+" & strBias

        GetTimezoneBias = strBias

    End Function

    '------------------------------------------------------------------------------------
    'ConvertToLocalTimeZone
    'Description:   Converts a date from another timezone to local timezone
    'Inputs:        Date to convert
    'Returns:       Converted date
    '------------------------------------------------------------------------------------
    Public Function ConvertToLocalTimeZone(ByVal DateString As String) As Date
        Dim strZoneBias As String = ""
        Dim dteTemp As Date
        Dim loc As Long
        Dim hrs As Integer
        Dim mins As Integer

        ' strip out comments
        loc = InStr(DateString, "(")
        If loc > 0 Then
            DateString = Left$(DateString, CInt(loc) - 1)
        End If

        ' check if we have GMT zone info
        loc = InStrRev(DateString, "-")
        ' The offset is taken from the last "-", or failing that the last "+". For example, "...
        ' 10:00:00 +1000" leaves "+1000".
        If loc = 0 Then loc = InStrRev(DateString, "+")

        If loc > 0 Then
            strZoneBias = Mid$(DateString, CInt(loc))
            DateString = Left$(DateString, CInt(loc) - 1)
        End If

        ' strip out the day name
        loc = InStr(DateString, ",")
        ' Drops the day name before the comma.
        If loc > 0 Then
            DateString = Mid$(DateString, CInt(loc) + 1)
        End If

        DateString = Trim(DateString)
        strZoneBias = Trim(strZoneBias)

        ' The last two characters are minutes, and Val keeps the sign of the hours; the minutes
        ' take the same sign: "-0530" gives -5 and -30. With no offset both stay zero.
        If Len(strZoneBias) >= 2 Then
            mins = Right$(strZoneBias, 2)
            If Left$(strZoneBias, 1) = "-" Then mins = -mins
            hrs = Val(Left$(strZoneBias, Len(strZoneBias) - 2))
        End If

        dteTemp = DateValue(DateString)
        dteTemp = dteTemp.Add(TimeValue(DateString).TimeOfDay)
        dteTemp = dteTemp.AddHours(-hrs).AddMinutes(-mins)

        strZoneBias = GetTimezoneBias()

        mins = Right$(strZoneBias, 2)
        If Left$(strZoneBias, 1) = "-" Then mins = -mins
        hrs = Val(Left$(strZoneBias, Len(strZoneBias) - 2))

        ConvertToLocalTimeZone = dteTemp.AddHours(hrs).AddMinutes(mins)

    End Function

End Class
