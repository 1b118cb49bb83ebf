' Test of the program's start: frmMain opens the sample project, shows its chapters and scenes, and closes.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Forms

Public Class AppTests

    Private Shared Function Member(o As Object, name As String) As Object
        Return o.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(o)
    End Function

    <Fact>
    Public Sub MainWindowShowsTheLastProjectAndCloses()
        ' A copy of the sample project, made the last project in the settings the window reads at load.
        Dim dir = Path.Combine(Path.GetTempPath(), "app-" & Guid.NewGuid.ToString("N"))
        Dim src = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "sample")
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            Dim t = Path.Combine(dir, f.Substring(src.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(t))
            File.Copy(f, t)
        Next
        Dim project = Path.Combine(dir, "Sample.yw5")
        Dim dataPath = New Lorbeto.clsFindSettingsFolder(SJVars.clsShared.cLog).FindSettingsFolder("yWriter5.ini", False)
        SJVars.clsShared.cSettings.sSet("LastProjectFile", project)
        SJVars.clsShared.cSettings.sSet("LoadPreviousProjectOnStartup", True)
        SJVars.clsShared.cSettings.SaveSettings(Path.Combine(dataPath, "yWriter5.ini"))

        ' The program is started as its Sub Main does, with no command-line arguments of its own.
        Dim app = Assembly.Load("yWriter5")
        Dim myApp = app.GetType("My.MyProject").GetProperty("Application", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        myApp.GetType().GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(myApp, New ReadOnlyCollection(Of String)(New List(Of String)))
        Dim main = CType(Activator.CreateInstance(app.GetType("yWriter5.frmMain"), True), Form)
        Try
            main.Show()
            Application.DoEvents()

            Dim chapters = CType(Member(main, "ListChapters"), ListView)
            Dim scenes = CType(Member(main, "ListScenes"), ListView)
            Assert.Equal({"Arrival", "Departure"}, chapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal({"The door", "The kettle"}, scenes.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray)
            Assert.Contains("Start Sample", main.Text)
        Finally
            ' Disposing closes the window without the user-close path, which ends the whole process.
            main.Dispose()
        End Try
    End Sub

End Class
