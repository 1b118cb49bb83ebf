' Test helpers: the program's main window started in the test process, as Sub Main starts it, on a copy of a sample project.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms

Friend Module AppHarness

    ''' <summary>Copies a sample project folder under tests/data to a new temporary folder; returns the copy's folder.</summary>
    Function CopySample(Optional sample As String = "sample") As String
        Dim dir = Path.Combine(Path.GetTempPath(), "app-" & Guid.NewGuid.ToString("N"))
        Dim src = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", sample)
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            Dim t = Path.Combine(dir, f.Substring(src.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(t))
            File.Copy(f, t)
        Next
        Return dir
    End Function

    ''' <summary>Makes the project the last one in the settings that frmMain reads at load, then creates and shows frmMain
    ''' with no command-line arguments of its own (the runner's arguments are no project).</summary>
    Function StartMain(project As String) As yWriter5.frmMain
        Dim dataPath = New Lorbeto.clsFindSettingsFolder(SJVars.clsShared.cLog).FindSettingsFolder("yWriter5.ini", False)
        SJVars.clsShared.cSettings.sSet("LastProjectFile", project)
        SJVars.clsShared.cSettings.sSet("LoadPreviousProjectOnStartup", True)
        SJVars.clsShared.cSettings.SaveSettings(Path.Combine(dataPath, "yWriter5.ini"))
        Dim myApp = GetType(yWriter5.frmMain).Assembly.GetType("My.MyProject").GetProperty("Application", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        myApp.GetType().GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(myApp, New ReadOnlyCollection(Of String)(New List(Of String)))
        Dim main As New yWriter5.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Runs an action while a timer closes every other window that opens (message boxes, dialogs), so none blocks a test.</summary>
    Sub WithDialogsClosed(action As Action, ParamArray keep As Form())
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If Not keep.Contains(f) Then f.Close()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

End Module
