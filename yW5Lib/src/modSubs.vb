Public Module modSubs

#Region " Paths             "
    ''' <summary>
    ''' The folder is RTF5 under ProjectPath; it is only combined here, not created.
    ''' </summary>
    Public Function RTFPathV5(ProjectPath As String) As String

        ' For future expansion really ... puts the RTF files in a separate directory from the yW5 file
        Dim sRTFPath As String = IO.Path.Combine(ProjectPath, "RTF5")
        ' Return the composite path
        Return sRTFPath

    End Function

#End Region

End Module
