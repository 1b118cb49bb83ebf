Option Strict Off
Option Explicit On
Imports yW5Lib
Imports SJVars.clsShared
Namespace yWriter5
Module modScenesPerItem

    ''' <summary>
    ''' Recounts, for each item, how many used scenes reference it, where used means neither the
    ''' scene nor its chapter is marked unused. Counters are zeroed first; errors are logged and
    ''' skipped through Resume Next.
    ''' </summary>
    Public Sub UpdateScenesPerItem(ByVal cProject As clsProject)

        On Error GoTo Err_Handler

        Dim cScene As clsScene
        Dim cItem As clsItem
        Dim i, j As Integer
        Dim VPID As Integer

        cSubs.BusyMouse()

        For Each cItem In cProject.Items
            cItem.SceneCount = 0
        Next

        For Each cScene In cProject.Scenes
            If cScene.Unused = False Then
                If cProject.ChapterByID(cScene.BelongsToChID).Unused = False Then
                    ' Each listed entry adds one, so an item listed twice in a scene counts twice.
                    For j = 1 To cScene.ItemCount
                        VPID = cScene.ItemIDByIndex(j)
                        cItem = cProject.ItemByID(VPID)
                        cItem.SceneCount += 1
                    Next
                End If
            End If
        Next

        Exit Sub

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub
End Module
End Namespace
