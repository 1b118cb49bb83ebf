Imports SJVars.clsShared

Namespace yWriter5
Friend Module modExportTimeline

    Public Sub ExportTimeline(ByVal cProject As yW5Lib.clsProject)

        'Creates a timeline of the supplied project as an HTML table

        Dim TimelineCol As Collection, TimelineFile As String
        Dim ListForm As frmList, CharCount As Integer, SelItem As ListViewItem
        Dim SW As System.IO.StreamWriter, cChapter As yW5Lib.clsChapter
        Dim [cChar] As yW5Lib.clsCharacter, CharName As String, CharPosn As Integer
        Dim SceneRow As Integer, CharCell As Integer, cScene As yW5Lib.clsScene

        ' Errors are logged and execution resumes at the next statement rather than aborting the
        ' file.
        On Error GoTo Err_Handler

        TimelineCol = New Collection

        MsgBox("Select the character(s) you want to include in the timeline (Ctrl+click for multiple selection)")

        'Get the list of characters to list in the timeline
        ListForm = New frmList(cProject, eRecord.eCharacter)

        ' Nothing is written unless the user confirms the list with OK.
        If ListForm.ShowDialog(False) <> DialogResult.None AndAlso Not ListForm.Cancelled Then

            ' CharCount equals the number of heading columns and is used below to pad each row to
            ' full width.
            CharCount = ListForm.ListItems.SelectedItems.Count
            If CharCount = 0 Then cLang.TransMsgBox("No characters selected.") : Exit Sub

            TimelineFile = cProject.ProjectPath & "Timeline.html"
            SW = cFile.OpenOutputStream(TimelineFile)
            ' OpenOutputStream returns Nothing when the file cannot be opened, for example while
            ' another program holds it.
            If SW Is Nothing Then cLang.TransMsgBox("Could not create output file. Already open in another program?") : Exit Sub

            cSubs.BusyMouse()

            'Write the page header
            SW.Write("<HTML><HEAD>")
            SW.Write("<Title>" & cProject.Title & " by " & cProject.AuthorName & " (Exported " & Now & ")</title>")
            SW.WriteLine("</HEAD><BODY>")

            SW.WriteLine("<font size=+2><br /><center>")
            SW.WriteLine(cProject.Title & " by " & cProject.AuthorName)
            SW.WriteLine("</font></center>")
            SW.WriteLine("<br /><br />")
            SW.WriteLine("<table width=100% border=1 cellspacing=2 cellpadding=5>")
            SW.WriteLine("<TR>")

            'Write out the headings for the chosen characters
            For Each SelItem In ListForm.ListItems.SelectedItems
                'List the character as a heading
                SW.WriteLine("<TD align=center><B>" & SelItem.Text & "</b></TD>")
                'Add the character to the collection of chosen characters
                TimelineCol.Add(SelItem.Text)
            Next

            SW.WriteLine("</TR>")

            'Go through each chapter and list the characters and events
            For Each cChapter In cProject.AllChaptersUsedNoInfoType
                ' Each chapter gets one row spanning every character column.
                SW.WriteLine("<TR><TD align=center colspan = " & TimelineCol.Count & "> " & cChapter.Title & "</TD></TR>")
                'Go through each scene
                For SceneRow = 1 To cChapter.SceneCount
                    'Get this scene
                    cScene = cProject.SceneByChID(cChapter.ID, SceneRow)

                    'Get this scene's viewpoint character
                    [cChar] = cProject.CharByID(cScene.ViewPointID)

                    'See if it's in the collection of characters
                    CharPosn = 0
                    For i As Integer = 1 To TimelineCol.Count
                        CharName = TimelineCol.Item(i)
                        If [cChar].Title = CharName Then
                            CharPosn = i
                            Exit For
                        End If
                    Next

                    ' Scenes whose viewpoint character was not selected produce no row at all.
                    If CharPosn > 0 Then
                        'Start a new row
                        SW.WriteLine("<TR>")

                        'Write blank cells for all characters before it
                        For CharCell = 1 To CharPosn - 1
                            SW.Write("<td>&nbsp;</td>")
                        Next

                        'Write the scene title in this character's cell
                        'But if description set then write that as the character's cell
                        If cProject.SceneByChID(cChapter.ID, SceneRow).DescText = vbNullString Then
                            SW.Write("<td>" & System.Net.WebUtility.HtmlEncode(cScene.Title) & "</td>")
                        Else
                            SW.Write("<td>" & System.Net.WebUtility.HtmlEncode(cScene.DescText) & "</td>")
                        End If

                        'Write blank cells for the rest of the chosen characters
                        For CharCell = CharPosn + 1 To CharCount
                            SW.Write("<td>&nbsp;</td>")
                        Next

                        'End row
                        SW.WriteLine("</TR>")
                    End If
                Next
            Next

            'End the HTML body
            SW.WriteLine("</BODY></HTML>")
            SW.Close()

            cFile.RunFile(TimelineFile)
            Lorbeto.cDelay.Delay(2)

            cSubs.NormalMouse()

        End If

        Exit Sub

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Sub
End Module
End Namespace
