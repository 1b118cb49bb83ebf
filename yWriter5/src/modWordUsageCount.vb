' Builds a word-usage table for a project and shows it in a dialog. The plain text of each used
' scene, in the chapters that AllChaptersUsedNoInfoType returns, goes through BreakAndHash. That
' call adds its counts to one shared Collection keyed by word. The filled collection then goes to
' frmWordCount, and it is cleared once the dialog closes.
Imports SJVars

Namespace yWriter5
Module modWordUsageCount
#If Not DoNotDeleteWhenTestBuilding Then
    Public Sub ShowWordUsageCount(ByVal cProject As yW5Lib.clsProject)
        Dim syncol As New Collection

        clsShared.cSubs.BusyMouse()

        Try
            For Each Chapter As yW5Lib.clsChapter In cProject.AllChaptersUsedNoInfoType
                For i As Integer = 1 To Chapter.SceneCount
                    Dim Scene As yW5Lib.clsScene = cProject.SceneByID(Chapter.SceneIDByIndex(i))
                    If Not Scene.Unused Then
                        Global.yWriter5.BreakAndHash(syncol, Scene.ConvertedToPlainText)
                        Lorbeto.cDelay.RegularDoEvents()
                    End If
                Next
            Next

            Lorbeto.cDelay.RegularDoEvents()

            Dim Frm As New frmWordCount
            Frm.FillForm(syncol, True)
            Lorbeto.cDelay.RegularDoEvents()

            Frm.ShowDialog()
            syncol.Clear()
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
#End If
End Module
End Namespace
