' Event handlers for part of the scene editor form. A timer tick drives a words-per-minute meter
' in the status strip, and context-menu clicks add a character, location or item depending on
' which list was clicked. Option buttons show or hide the export-condition panels, and menu items
' toggle the capitalisation settings or open the text, with each line's words reversed, in a
' temporary file. The meter keeps its state in WPSSeconds, WPSWordsTyped and WPSPeak, which
' ResetSpeed and ShowSpeed share; LastKeypress and WPSWordsTyped are only read here.
Imports System.Text
Imports System.Runtime.InteropServices
Imports SJVars.clsShared
Imports yW5Lib.clsParse

Namespace yWriter5
Partial Class frmEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values after None = 0 follow in order, so Maximised is 1, MaximisedWithMargins 2 and Tiled
    ''' 3.
    ''' </summary>
    Private Enum eWindowStyle
        None = 0
        Maximised
        MaximisedWithMargins
        Tiled
    End Enum

    ''' <summary>
    ''' The new scene's chapter ID is passed together with the IDs of the scenes it should go before
    ''' and after.
    ''' </summary>
    Public Delegate Sub CreateNewSceneEventHandler(ByVal BelongsToChID As Integer, ByVal InsertBeforeScID As Integer, ByVal InsertAfterScID As Integer)
    Public Delegate Sub EditDifferentSceneEventHandler(ByVal NewScID As Integer, ByVal WhichTab As Integer, ByVal SearchString As String)
    Public Delegate Sub FinishedEventHandler(ByVal ScID As Integer)
    Public Delegate Sub SettingsChangedEventHandler(ByVal ScID As Integer)
    Public Delegate Sub TriggerTiledWindowsEventHandler()
    Public Delegate Sub TriggerUntiledWindowsEventHandler()

    ' speedometer

    ' autoformatting

    'Textbox typing speed

    Private Sub tsmAddListItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAddListItem.Click
        ' Each Used list shares its add action with its All list; a list that matches none of the
        ' three pairs does nothing.
        Dim ClickedList As System.Windows.Forms.ListView = WhichListClicked(sender)

        If ClickedList.Equals(ListCharAll) Or ClickedList.Equals(ListCharUsed) Then
            AddNewChar(cProject)

        ElseIf ClickedList.Equals(ListLocAll) Or ClickedList.Equals(ListLocUsed) Then
            AddNewLocation(cProject)

        ElseIf ClickedList.Equals(ListItemsAll) Or ClickedList.Equals(listItemsUsed) Then
            AddNewItem(cProject)

        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtImageFile.Text = ""
        Image2.Image = Nothing
    End Sub

    ''' <summary>
    ''' Each tick adds one to WPSSeconds while keys were pressed within the last five seconds. A
    ''' longer pause zeroes the counters instead, so idle time never dilutes the rate.
    ''' </summary>
    Private Sub TimerSpeed_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSpeed.Tick

        'if more than 5 seconds since last key-press, reset the meter
        If Now.Subtract(LastKeypress).TotalSeconds > 5 Then
            ResetSpeed()
        Else
            WPSSeconds += 1
        End If
        ShowSpeed()
    End Sub

    ''' <summary>
    ''' Any exception is swallowed; WPSPeak is not cleared, so the peak survives pauses.
    ''' </summary>
    Private Sub ResetSpeed()

        Try
            tssSpeed.Text = "--"

            WPSWordsTyped = 0
            WPSSeconds = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ShowSpeed()

        Dim WPM As Integer
        Dim s As String = "--"

        ' Requiring more than five seconds also keeps the divisor from being zero. For example, 10
        ' words in 20 seconds gives 10 / (20 / 60) = 30 wpm.
        If WPSSeconds > 5 AndAlso WPSWordsTyped > 4 Then

            WPM = CInt(WPSWordsTyped / (WPSSeconds / 60))

            If WPM > WPSPeak Then WPSPeak = WPM

            'only show speed if been 'typing' for at least 5 seconds
            s = WPM & " wpm (" & WPSWordsTyped & " words in " & WPSSeconds & " sec)"

            'show peak WPS
            s &= " [" & WPSPeak & " peak]"
        End If

        tssSpeed.Text = s
    End Sub

    'Export condition options
    Private Sub optConditions_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optConditions.CheckedChanged
        ' Panel visibility simply follows the option's checked state.
        If optConditions.Checked Then
            PanelSpecificExportOpts.Visible = True
        Else
            PanelSpecificExportOpts.Visible = False
        End If
    End Sub
    Private Sub optAlways_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAlways.CheckedChanged
        If optAlways.Checked Then
            PanelExportCondAll.Visible = True
        Else
            PanelExportCondAll.Visible = False
        End If
    End Sub


    Private Sub SpecialCodesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecialCodesToolStripMenuItem.Click
        MsgBox("Use '<HTM ' and ' /HTM>' in your scenes to enclose raw html code." _
                & ControlChars.NewLine & "Use '<TEX ' and ' /TEX>' to enclose raw LaTeX code." _
                & ControlChars.NewLine & "Use '<RTFBRK>' to enforce a new page in RTF." _
                & ControlChars.NewLine & "Use <HTML> or <TEX> at the beginning of a scene to export the entire scene as raw code." _
                & ControlChars.NewLine)
    End Sub

    Private Sub TabCharacters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabCharacters.Click

    End Sub

    Private Sub tssClearSelectedFormatting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssClearSelectedFormatting.Click
        ' SuppressSnapshot is raised only for the duration of ClearSelectionFormatting.
        SuppressSnapshot = True
        ClearSelectionFormatting()
        SuppressSnapshot = False
    End Sub

    Private Sub ViewInReverseOrderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewInReverseOrderToolStripMenuItem.Click
        Dim TxtReversed As New StringBuilder
        Dim TxtOriginal As String
        Dim Lines() As String
        Dim Words() As String
        Dim WholeFile As String

        TxtOriginal = txtMain.Text
        ' The box's text separates lines with LF (CR+LF where the host gives it).
        Lines = TxtOriginal.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)

        For Each Line As String In Lines
            Words = Split(Line)
            For indx As Integer = Words.Length - 1 To 0 Step -1
                TxtReversed.Append(Words(indx) & " ")
            Next
        Next

        ' The temp name's extension is replaced with .txt before the text is written and run; the
        ' file created by GetTempFileName itself is left as it was.
        WholeFile = My.Computer.FileSystem.GetTempFileName
        WholeFile = cFile.FileWithoutExt(WholeFile) & ".txt"

        cFile.WriteTextFile(WholeFile, TxtReversed.ToString, True)

        cFile.RunFile(WholeFile)
    End Sub

    Private Sub chkWhenRTF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWhenRTF.CheckedChanged

    End Sub

    Private Sub CapitaliseFirstLetterOfSentenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CapitaliseFirstLetterOfSentenceToolStripMenuItem.Click
        CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked = Not CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked

        ' The new checked state is stored and then read back, defaulting to True, so the
        ' CapitaliseFirst flag follows the stored setting.
        cSettings.sSet("CapitaliseFirst", CapitaliseFirstLetterOfSentenceToolStripMenuItem.Checked)
        CapitaliseFirst = cSettings.sGet("CapitaliseFirst", True)
    End Sub

    Private Sub AlwaysCapitaliseIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlwaysCapitaliseIToolStripMenuItem.Click
        AlwaysCapitaliseIToolStripMenuItem.Checked = Not AlwaysCapitaliseIToolStripMenuItem.Checked

        cSettings.sSet("CapitaliseI", AlwaysCapitaliseIToolStripMenuItem.Checked)
        ' The CapitaliseI flag follows the stored setting in the same way.
        CapitaliseI = cSettings.sGet("CapitaliseI", True)
    End Sub
End Class
End Namespace
