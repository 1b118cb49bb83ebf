' Test helpers: test data and servers, the program's main window started in the test process on a copy of a sample project with fresh settings, and one driver that answers the windows a job opens.
Imports System.Collections.ObjectModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms

Friend Module AppHarness

    Function DataPath(ParamArray parts As String()) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", Path.Combine(parts))
    End Function

    Function NewTempDir() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "t-" & Guid.NewGuid.ToString("N"))).FullName
    End Function

    ''' <summary>Copies a folder under tests/data (e.g. "yw5/Sample") to a new temporary folder; returns the copy's folder.</summary>
    Function CopySample(Optional sample As String = "sample") As String
        Dim dir = NewTempDir()
        Dim src = DataPath(sample)
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            Dim t = Path.Combine(dir, f.Substring(src.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(t))
            File.Copy(f, t)
        Next
        Return dir
    End Function

    Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    ''' <summary>Runs /usr/bin/python3 with the arguments and waits until the port takes connections.</summary>
    Function StartPython(port As Integer, args As String) As Process
        Dim p = Process.Start(New ProcessStartInfo("/usr/bin/python3", args) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        p.BeginErrorReadLine() : p.BeginOutputReadLine()
        For i = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                    Return p
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        StopServer(p)
        Throw New Exception("server did not start: " & args)
    End Function

    ''' <summary>Waits up to 5 s (or the given seconds) for a condition that a server or another process makes true.</summary>
    Sub WaitFor(done As Func(Of Boolean), Optional seconds As Integer = 5)
        For i = 1 To seconds * 10
            If done() Then Return
            Threading.Thread.Sleep(100)
        Next
    End Sub

    Sub StopServer(p As Process)
        If Not p.HasExited Then p.Kill()
        p.WaitForExit(5000)
    End Sub

    ''' <summary>The program's data folder, where it keeps yWriter5.ini.</summary>
    Function SettingsFolder() As String
        Return New Lorbeto.clsFindSettingsFolder(SJVars.clsShared.cLog).FindSettingsFolder("yWriter5.ini", False)
    End Function

    ''' <summary>Disposes the windows earlier tests left, empties the data folder's files (the log stays), writes settings
    ''' holding only the project to load, today's update check and the given "Key=Value" settings, then creates and
    ''' shows frmMain with no command-line arguments of its own (the runner's arguments are no project). Disposing it
    ''' empties the shared settings and sets English again, so that no later test sees what this one set.</summary>
    Function StartMain(project As String, ParamArray settings As String()) As yWriter5.frmMain
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        Dim dataPath = SettingsFolder()
        For Each f In Directory.GetFiles(dataPath).Where(Function(x) Path.GetFileName(x) <> "Log.txt")
            File.Delete(f)
        Next
        Dim ini = Path.Combine(dataPath, "yWriter5.ini")
        SJVars.clsShared.cSettings.LoadSettings(ini)
        For Each s In {"LastProjectFile=" & project, "LoadPreviousProjectOnStartup=True", "UpdaterLastCheck=" & Format(Today, "yyyy-MM-dd")}.Concat(settings)
            SJVars.clsShared.cSettings.sSet(s.Substring(0, s.IndexOf("="c)), s.Substring(s.IndexOf("="c) + 1))
        Next
        SJVars.clsShared.cSettings.SaveSettings(ini)
        Dim myApp = GetType(yWriter5.frmMain).Assembly.GetType("My.MyProject").GetProperty("Application", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        myApp.GetType().GetProperty("InternalCommandLine", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(myApp, New ReadOnlyCollection(Of String)(New List(Of String)))
        Dim main As New yWriter5.frmMain
        AddHandler main.Disposed, Sub()
                                      ' Editor windows (hidden spares too) are disposed here: Mono fails when it finalizes their tool strips.
                                      For Each f In main.colEditors.Cast(Of Form).Concat(main.colSpareEditors.Cast(Of Form)).ToList
                                          f.Dispose()
                                      Next
                                      SJVars.clsShared.cSettings.LoadSettings("")
                                      SJVars.clsShared.cLang.SetLanguage("English")
                                  End Sub
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Sub Answering(action As Action, ParamArray names As String())
        Answering(action, Function(f) False, names)
    End Sub

    ''' <summary>Runs an action while a timer answers each window it shows (windows shown before are left alone), outside
    ''' the tick (Mono never re-enters a timer's Tick, so windows opened while answering are answered too) and not again
    ''' while an answer runs: <paramref name="answer"/> may fill and click it (returning True); else a message box gets
    ''' Yes/OK; a file or folder dialog, an input box or another window with an accept button gets the next of
    ''' <paramref name="names"/> ("" keeps its text) and is confirmed; any other window is closed.</summary>
    Sub Answering(action As Action, answer As Func(Of Form, Boolean), ParamArray names As String())
        Dim queue As New Queue(Of String)(names)
        Dim before = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible).ToList
        Dim busy As New HashSet(Of Form)
        Dim running = True
        Dim answerOne = Sub(f As Form)
                            Try
                                If running AndAlso f.Visible Then Reply(f, answer, queue)
                            Finally
                                busy.Remove(f)
                            End Try
                        End Sub
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Visible AndAlso Not before.Contains(f) AndAlso busy.Add(f) Then f.BeginInvoke(answerOne, f)
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            running = False
            t.Dispose()
        End Try
    End Sub

    Private Sub Reply(f As Form, answer As Func(Of Form, Boolean), queue As Queue(Of String))
        Try
            If answer(f) Then Return
        Catch
        End Try
        Try
            Dim all = AllControls(f).ToList
            If f.GetType.Name = "MessageBoxForm" AndAlso Press(f, "Yes", "OK") Then
            ElseIf queue.Count = 0 Then
                f.Close()
            ElseIf all.Any(Function(c) c.GetType.Name = "FolderBrowserTreeView") Then
                CType(f.GetType.GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = queue.Dequeue
                Press(f, "OK")
            ElseIf all.Any(Function(c) c.GetType.Name = "MWFFileView") Then
                all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = queue.Dequeue
                Press(f, "Open", "Save")
            ElseIf f.AcceptButton IsNot Nothing Then
                Dim name = queue.Dequeue
                If name <> "" Then all.OfType(Of TextBox).First.Text = name
                f.AcceptButton.PerformClick()
            Else
                f.Close()
            End If
        Catch
            f.Close()
        End Try
    End Sub

    ''' <summary>Runs an action while every window it shows, other than those to keep, is closed.</summary>
    Sub WithDialogsClosed(action As Action, ParamArray keep As Form())
        Answering(action, Function(f)
                              If Not keep.Contains(f) Then f.Close()
                              Return True
                          End Function)
    End Sub

    ''' <summary>The text a message box shows (Mono's MessageBoxForm keeps it in a private field).</summary>
    Function MessageText(f As Form) As String
        Return CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
    End Function

    Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Function Ctl(f As Control, name As String) As Control
        Return f.Controls.Find(name, True).FirstOrDefault
    End Function

    ''' <summary>Clicks the first button whose text (without '&amp;') is one of the texts; False if there is none.</summary>
    Function Press(f As Control, ParamArray texts As String()) As Boolean
        Dim b = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) texts.Contains(x.Text.Replace("&", "")))
        b?.PerformClick()
        Return b IsNot Nothing
    End Function

    ''' <summary>An answer for a window holding the first named control: "name=value" sets a control's text (a check
    ''' box's or radio button's state), "name" clicks a button.</summary>
    Function Filling(ParamArray steps As String()) As Func(Of Form, Boolean)
        Return Function(f)
                   If Ctl(f, steps(0).Split("="c)(0)) Is Nothing Then Return False
                   For Each s In steps
                       Dim c = Ctl(f, s.Split("="c)(0)), value = s.Substring(s.IndexOf("="c) + 1)
                       If Not s.Contains("=") Then
                           DirectCast(c, IButtonControl).PerformClick()
                       ElseIf TypeOf c Is CheckBox Then
                           DirectCast(c, CheckBox).Checked = CBool(value)
                       ElseIf TypeOf c Is RadioButton Then
                           DirectCast(c, RadioButton).Checked = CBool(value)
                       Else
                           c.Text = value
                       End If
                   Next
                   Return True
               End Function
    End Function

    ''' <summary>The project the main window holds (a private field of frmMain).</summary>
    Function Proj(main As yWriter5.frmMain) As yW5Lib.clsProject
        Return GetType(yWriter5.frmMain).GetField("cProject", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(main)
    End Function

    ''' <summary>The project as the last job left it on disk.</summary>
    Function Saved(main As yWriter5.frmMain) As yW5Lib.clsProject
        Dim p As New yW5Lib.clsProject
        p.Load(Proj(main).FileWithPath, True)
        Return p
    End Function

    ''' <summary>Runs the action and returns the counts listed by the word count window it opens, by lower-case word.</summary>
    Function WordCounts(action As Action) As Dictionary(Of String, String)
        Dim words As New Dictionary(Of String, String)
        Answering(action, Function(f)
                              For Each i As ListViewItem In CType(f, yWriter5.frmWordCount).ListWords.Items
                                  words(i.Text.ToLower) = i.SubItems(1).Text
                              Next
                              Return False
                          End Function)
        Return words
    End Function

    ''' <summary>The scene editor shown last.</summary>
    Function Editor() As yWriter5.frmEditor
        Return Application.OpenForms.OfType(Of yWriter5.frmEditor).Last(Function(f) f.Visible)
    End Function

    ''' <summary>Runs the action with a stand-in xdg-open on the PATH, waits until it has been asked to open
    ''' <paramref name="count"/> things, and returns them, one a line.</summary>
    Function Opened(action As Action, Optional count As Integer = 1) As String()
        Dim bin = NewTempDir(), log = Path.Combine(bin, "opened"), oldPath = Environment.GetEnvironmentVariable("PATH")
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & log & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            action()
            WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count)
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        Return If(File.Exists(log), File.ReadAllLines(log), {})
    End Function

    ''' <summary>The text of the scene's RTF file (RTF5/RTF_0000n.rtf) in the main window's project.</summary>
    Function SceneRtf(main As yWriter5.frmMain, n As Integer) As String
        Return File.ReadAllText(Path.Combine(Proj(main).ProjectPath, "RTF5", "RTF_0000" & n & ".rtf"))
    End Function

    ''' <summary>Calls a private or protected method, as the event that it handles would.</summary>
    Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    Sub SelectRows(list As ListView, ParamArray rows As Integer())
        list.FocusedItem = list.Items(rows(0))
        For Each i As ListViewItem In list.Items
            i.Selected = rows.Contains(i.Index)
        Next
        Application.DoEvents()
    End Sub

    Function Titles(list As ListView, Optional col As Integer = 0) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(col).Text).ToArray
    End Function

    ''' <summary>Clicks an item of a context menu opened on a list, as a right-click does, answering what it opens.</summary>
    Sub CtxClick(menu As ContextMenuStrip, list As ListView, item As ToolStripItem, Optional answer As Func(Of Form, Boolean) = Nothing)
        ' A right-click names the list as the menu's source control before showing it (Mono: SetSourceControl).
        CallPrivate(menu, "SetSourceControl", list)
        menu.Show(list, New Drawing.Point(1, 1))
        Answering(Sub() item.PerformClick(), If(answer, Function(f) False))
        menu.Close()
    End Sub

End Module
