Friend Module modSubs
    ' Gets "RTF" sub-folder for YW projects
    Public Function RTFPathV4(ByVal ProjectPath As String) As String

        ' Path.Combine adds a separator only when ProjectPath lacks one.
        RTFPathV4 = System.IO.Path.Combine(ProjectPath, "RTF")
    End Function
End Module
