' Tests of the shared library's scene RTF to HTML conversion, report building and language files.
Imports Lorbeto
Imports SJVars

Public Class LibraryTests

    <Fact>
    Public Sub RtfToHTMLKeepsParagraphsBoldItalicAndAccents()
        Dim rtf As String = "{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}}" & vbCrLf &
            "\viewkind4\uc1\pard\f0\fs20 The \b caf\'e9\b0  was \i closed\i0 .\par" & vbCrLf &
            "\qc Na\u239?ve <end>\par" & vbCrLf & "}"
        Dim cRTF As New clsRTF(clsShared.cLog)
        Assert.Equal("<p>The <b>caf&#233;</b> was <i>closed</i>.</p>" & vbCrLf &
                     "<p style=""text-align: center;"">Na&#239;ve &lt;end&gt;</p>" & vbCrLf,
                     cRTF.RtfToHTML(rtf, True))
        ' An empty cErrors shows the conversion reported no problem.
        Assert.Empty(cRTF.cErrors)
    End Sub

    <Fact>
    Public Sub ReportContentHoldsTitleTableAndFooter()
        ' The title passed to the constructor is the text AddTitle writes into the centred h1.
        Dim Report As New clsReport(clsShared.cLog, clsShared.cSettings, "Character List")
        Report.AddTitle()
        Report.SetTableBorder(1)
        Report.OpenTable("cellpadding=5")
        Report.OpenRow()
        Report.AddCell("Anna", Report.Class_Header)
        Report.AddCell(Report.Bold("Hero"))
        Report.CloseRow()
        Report.CloseTable()
        Report.AddFooter("yWriter5")
        ' Removing CR lets the expected markup be written with LF alone, whatever line ends the
        ' report uses.
        Dim s As String = Report.ReportContent.Replace(vbCr, "")
        Dim iTitle As Integer = s.IndexOf("<h1 align='center'>Character List</h1>")
        Dim iTable As Integer = s.IndexOf("<table border=1 width='790' cellpadding=5>" & vbLf & "<tr>" & vbLf &
                                          "<td class='header'>Anna</td>" & vbLf & "<td><b>Hero</b></td>" & vbLf & "</tr>" & vbLf & "</table>")
        ' The footer text is followed by " - " and then varying content, so only this prefix is
        ' matched.
        Dim iFooter As Integer = s.IndexOf("<p class='footer'>yWriter5 - ")
        ' The order title < table < footer checks the layout, and iTitle > 0 means some markup
        ' comes before the heading. Passing s as the message shows the whole report if the check
        ' fails.
        Assert.True(iTitle > 0 AndAlso iTable > iTitle AndAlso iFooter > iTable, s)
        Assert.EndsWith("</body></html>" & vbLf, s)
    End Sub

    <Fact>
    Public Sub LanguageFileChangesGetTranslation()
        ' As at the program's start: settings loaded from the data folder, then the language set.
        clsShared.cSettings.LoadSettings(Path.Combine(SettingsFolder(), "yWriter5.ini"))
        Dim LangFile As String = Path.Combine(clsShared.cLang.LanguagesFolder, "Testish.txt")
        ' Lines starting with ";" are comments, and each other line is English=translation.
        File.WriteAllText(LangFile, "; test" & vbLf & "Chapter=Kapitel" & vbLf & "Only @1@ words allowed.=Nur @1@ Wörter erlaubt." & vbLf)
        Try
            Assert.Equal("Chapter", clsShared.cLang.GetTranslation("Chapter"))
            clsShared.cLang.SetLanguage("Testish")
            Assert.Equal("Testish", clsShared.cLang.CurrentLanguage)
            ' The second argument is appended after the translated text, giving "Kapitel" + ": 3".
            Assert.Equal("Kapitel: 3", clsShared.cLang.GetTranslation("Chapter", ": 3"))
            ' Placeholders such as @1@ are left as they are.
            Assert.Equal("Nur @1@ Wörter erlaubt.", clsShared.cLang.GetTranslation("Only @1@ words allowed."))
            ' A key missing from the file falls back to its English text.
            Assert.Equal("Scene", clsShared.cLang.GetTranslation("Scene"))
        Finally
            ' Resetting in Finally means later tests sharing clsShared.cLang still see English
            ' even if an assertion fails.
            clsShared.cLang.SetLanguage("English")
            File.Delete(LangFile)
        End Try
        Assert.Equal("Chapter", clsShared.cLang.GetTranslation("Chapter"))
    End Sub

End Class
