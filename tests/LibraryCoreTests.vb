' Tests of the shared library's settings file, data folder, log and facts about the host.
Imports System.Drawing
Imports Lorbeto
Imports SJVars

Public Class LibraryCoreTests

    <Fact>
    Public Sub SettingsSavedInDataFolderReadBackWithTheirTypes()
        ' With "Core.ini" and False, FindSettingsFolder must return a folder under HOME that
        ' already exists.
        Dim DataPath As String = New clsFindSettingsFolder(clsShared.cLog).FindSettingsFolder("Core.ini", False)
        Assert.StartsWith(Environment.GetEnvironmentVariable("HOME"), DataPath)
        Assert.True(Directory.Exists(DataPath))
        Dim IniFile As String = Path.Combine(DataPath, "Core.ini")
        Dim s As New clsSettings(clsShared.cLog)
        ' The embedded CRLF shows that the saved form keeps a line break inside a value.
        s.sSet("Name", "Line one" & vbCrLf & "Line two")
        ' Integer, Boolean, Single, Date and Color values are stored here. Each sGet below passes
        ' a default of the same type and expects the value back in that type.
        s.sSet("Count", 42)
        s.sSet("Ok", True)
        s.sSet("Size", 10.5F)
        s.sSet("When", New Date(2020, 3, 4, 5, 6, 7))
        s.sSet("Ink", Color.FromArgb(255, 10, 20, 30))
        ' Files_1 and Files_2 form a numbered set, which SetCount("Files") counts as 2.
        s.sSet("Files_1", "a.txt")
        s.sSet("Files_2", "b.txt")
        s.sSet("Gone", "x")
        ' A deleted key is not saved, so reading it back returns the supplied default.
        s.DeleteSettingByName("Gone")
        s.SaveSettings(IniFile)

        Dim r As New clsSettings(clsShared.cLog)
        r.LoadSettings(IniFile)
        Assert.Equal(IniFile, r.CurrentSettingsFile)
        Assert.Equal("Line one" & vbCrLf & "Line two", r.sGet("Name", ""))
        Assert.Equal(42, r.sGet("Count", 0))
        Assert.True(r.sGet("Ok", False))
        Assert.Equal(10.5F, r.sGet("Size", 1.0F))
        Assert.Equal(New Date(2020, 3, 4, 5, 6, 7), r.sGet("When", Date.MinValue))
        ' Colors are compared through ToArgb because Color equality also takes the colour's name
        ' state into account.
        Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb(), r.sGet("Ink", Color.Empty).ToArgb())
        Assert.Equal(2, r.SetCount("Files"))
        Assert.Equal("b.txt", r.sGet("Files_2", ""))
        Assert.Equal("fallback", r.sGet("Gone", "fallback"))
    End Sub

    <Fact>
    Public Sub LogWritesActionsAndErrorsToItsFile()
        ' A unique file name per run means a file left over from an earlier run cannot satisfy the
        ' checks.
        Dim LogFile As String = Path.Combine(Path.GetTempPath(), "CoreLog" & Guid.NewGuid().ToString("N") & ".txt")
        Dim l As New clsLog
        l.OverrideLogFilename(LogFile)
        l.AddAction("Saving settings")
        l.LogEvent("Startup", False)
        ' AddAction with text and LogEvent with False only queue entries, so nothing has reached
        ' the file yet.
        Assert.False(File.Exists(LogFile))
        ' Logging an exception writes the queued entries and then the error as Class.Method: Type:
        ' message, taken from the MethodBase passed in.
        l.AddAction(New IOException("disk full"), Reflection.MethodBase.GetCurrentMethod())
        Dim Text As String = File.ReadAllText(LogFile)
        Assert.Contains("Saving settings", Text)
        Assert.Contains("Startup", Text)
        Assert.Contains("LibraryCoreTests.LogWritesActionsAndErrorsToItsFile: IOException: disk full", Text)
        l.AddAction("Closed down", "frmMain", "")
        ' WriteActionsToLog flushes the queue without an error. The form name given to AddAction
        ' appears in brackets after the text.
        l.WriteActionsToLog()
        Assert.Contains("Closed down [frmMain]", File.ReadAllText(LogFile))
        File.Delete(LogFile)
    End Sub

    <Fact>
    Public Sub MonoOnLinuxIsNotWine()
        ' The tests run under Mono on Linux, whose registry holds no Wine key.
        Assert.False(clsShared.cOSInfo.IsWine())
    End Sub

End Class
