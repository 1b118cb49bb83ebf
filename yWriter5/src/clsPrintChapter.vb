' Prints the full text of one or more chapters into a single report. Callers queue chapter IDs
' with AddID and call PrintChapters, or call PrintChapter for a single ID. LocalPrintChapter
' renders each queued chapter and hands every passing scene to one shared clsPrintScene.
' PrintChapters clears the queue when it finishes, so each run needs its IDs queued again.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintChapter

    ''' <summary>
    ''' One scene printer is reused for every scene of every chapter.
    ''' </summary>
    Private cPC As New clsPrintScene
    ''' <summary>
    ''' Chapter IDs are kept in print order, and duplicates are not rejected: adding an ID twice
    ''' prints that chapter twice.
    ''' </summary>
    Private mvarIDs As New Collection

    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub ClearIDs()
        mvarIDs.Clear()
    End Sub

    Public Sub AddID(ByVal ID As Integer)
        mvarIDs.Add(ID)
    End Sub

#Region "Public PrintChapters"
    ''' <summary>
    ''' TagFilter shows only in the heading here; it is passed on, with VPID and WithUnused, to
    ''' every chapter. WithUnused defaults to True.
    ''' </summary>
    Public Sub PrintChapters(ByVal cProject As yW5Lib.clsProject,
    ByVal SceneTextOnly As Boolean,
    ByVal TagFilter As String, ByVal VPID As Integer, Optional ByVal WithUnused As Boolean = True)
        Dim x As Integer
        Dim intID As Integer

        Dim Report As New Lorbeto.clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, cProject.Title & " by " & cProject.AuthorName)

        SJVars.clsShared.cSubs.BusyMouse()
        Report.AddTitle()
        If TagFilter.Trim <> "" Then Report.AddCentered("Only scenes with the following tag: " & TagFilter)
        Report.AddBR()

        x = 0
        For Each intID In mvarIDs
            LocalPrintChapter(Report, cProject, intID, SceneTextOnly, TagFilter, VPID, WithUnused)
            x += 1
        Next
        SJVars.clsShared.cSubs.NormalMouse()

        Report.AddFooter(App.Title)
        Report.Show()
        RaiseEvent PrintProgress("Printing Complete")

        ' Clearing the list here keeps one run's IDs out of the next.
        ClearIDs()

    End Sub
#End Region

#Region "Public PrintChapter"
    Public Sub PrintChapter(ByVal ChID As Integer,
    ByVal cProject As yW5Lib.clsProject,
    ByVal SceneTextOnly As Boolean,
    ByVal TagFilter As String,
    ByVal VPID As Integer)

        ' Any queued IDs are discarded first, so only ChID is printed, with unused scenes included
        ' by the default.
        ClearIDs()

        mvarIDs.Add(ChID)
        PrintChapters(cProject, SceneTextOnly, TagFilter, VPID)

    End Sub
#End Region

    ''' <summary>
    ''' Writes the chapter heading and then every passing scene inside a single table cell. A
    ''' failure is caught and logged, so a bad chapter ID skips only that chapter.
    ''' </summary>
    Private Sub LocalPrintChapter(ByRef Report As clsReport,
    ByVal cProject As yW5Lib.clsProject,
    ByVal ChID As Integer,
    ByVal SceneTextOnly As Boolean,
    ByVal TagFilter As String, ByVal VPID As Integer, ByVal WithUnused As Boolean)

        Try
            Dim cChapter As yW5Lib.clsChapter
            cChapter = cProject.ChapterByID(ChID)

            RaiseEvent PrintProgress("Printing " & cChapter.Title)

            Report.AddCentered(vbCrLf & vbCrLf & "<h1>" & cChapter.Title & "</h1>" & vbCrLf)
            If cChapter.Unused = True Then Report.AddCentered("<h2>(Unused Chapter)</h2>" & vbCrLf)

            Dim y As Integer
            Dim intSceneCount As Integer
            Dim intID As Integer
            Dim cScene As yW5Lib.clsScene
            Dim Text As String
            Dim blnFirst As Boolean
            Report.OpenTable()
            Report.OpenRow()
            Report.OpenCell()
            intSceneCount = cChapter.SceneCount
            For y = 1 To intSceneCount
                intID = cChapter.SceneIDByIndex(y)
                cScene = cProject.SceneByID(intID)
                ' There is no blank-tag shortcut here; what a blank TagFilter does is left to
                ' PassesTagFilter.
                If cScene.PassesTagFilter(TagFilter) And (WithUnused Or Not cScene.Unused) Then
                    If VPID <= 0 Or cScene.ViewPointID = VPID Then
                        ' blnFirst starts False and is set after each printed scene, so separators
                        ' go only between printed scenes. With text only, a "* * *" line is
                        ' written unless the scene appends to the previous one; otherwise a page
                        ' break is used.
                        If blnFirst = True Then
                            If SceneTextOnly = True Then
                                If Not cScene.AppendToPrevious Then Report.AddCentered(vbCrLf & "* * *" & vbCrLf & vbCrLf)

                            Else
                                Report.PageBreak()
                            End If
                        End If

                        Text = cScene.ConvertedToPlainText.Trim

                        ' In text-only mode an empty scene gets only the "No scene content" note.
                        ' Otherwise cPC still prints the scene and the note follows it.
                        If Text = "" And SceneTextOnly = True Then
                            Report.AddCentered("No scene content")
                        Else

                            cPC.PrintScene(Report, cProject, intID, SceneTextOnly)
                            If Text = "" Then Report.AddCentered("No scene content")
                        End If
                        blnFirst = True

                    End If
                End If
            Next
            Report.CloseCell()
            Report.CloseRow()
            Report.CloseTable()
        Catch ex As Exception
            SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

End Class
End Namespace
