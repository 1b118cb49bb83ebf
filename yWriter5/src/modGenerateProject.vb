' Builds chapters and scenes from outline text tagged with [chapter] and [scene], as ExportOutline
' writes it. Text before the first [chapter] is ignored because the loop starts at element 1. Each
' scene block is split into a title and a description, and each scene's viewpoint is set by ID 1.
' A placeholder character is added when the project has no characters.
Imports SJVars.clsShared
Imports yW5Lib.modShared

Namespace yWriter5
Friend Module modGenerateProject
    Public Function GenerateProject(ByRef cProject As yW5Lib.clsProject, ByVal OutlineText As String) As Boolean

        Dim i As Integer, j As Integer, OutlineSplit() As String
        Dim ScPosn As Integer, aSplit() As String, cChapter As yW5Lib.clsChapter
        Dim cScene As yW5Lib.clsScene, [cChar] As yW5Lib.clsCharacter

        On Error GoTo Err_Handler

        If cProject.ChapterCount > 0 Then
            Select Case cLang.TransMsgBox("Do you want to clear everything from the current project first? (If you say No the new chapters and scenes will be added to the end.)", vbYesNoCancel)
                Case MsgBoxResult.Yes
                    ' Answering No here does not cancel; the new chapters are appended to the
                    ' existing data.
                    If cLang.TransMsgBox("WARNING! About to erase all data from this project. Are you sure?", vbYesNo) = MsgBoxResult.Yes Then
                        cProject.Clear()
                    End If
                Case MsgBoxResult.Cancel
                    GenerateProject = False
                    Exit Function
            End Select
        End If

        cSubs.BusyMouse()

        'Split on chapter first
        OutlineSplit = Split(OutlineText, "[chapter]")

        ScPosn = 3

        'Need to add a default character as they are required for scenes
        If cProject.CharCount = 0 Then
            [cChar] = New yW5Lib.clsCharacter
            [cChar].Title = "Character"
            cProject.AddChar([cChar])
        End If

        'for each chapter
        For i = 1 To UBound(OutlineSplit)
            'Get the scenes
            aSplit = Split(OutlineSplit(i), "[scene]")

            'Add the chapter
            cChapter = New yW5Lib.clsChapter
            ' Element 0 of the scene split is the text before the first [scene], which becomes the
            ' chapter title with its line breaks removed.
            cChapter.Title = Trim(Replace(Replace(aSplit(0), vbCr, ""), vbLf, ""))

            cProject.AddChapter(cChapter)

            For j = 1 To UBound(aSplit)
                'Add the scenes to the project and the chapter
                cScene = New yW5Lib.clsScene

                'If the first period is before any CRLF then title period split
                'otherwise use new line as split
                Dim aSplit2() As String
                ' The title ends at the first period only if that period comes before the first
                ' CRLF. For example, " Dawn.\r\nShe wakes" gives the title "Dawn". When the block
                ' has no CRLF, InStr returns 0, so the CRLF split is used instead.
                If InStr(aSplit(j), ".") <> 0 And InStr(aSplit(j), ".") < InStr(aSplit(j), vbCrLf) Then
                    aSplit2 = Split(aSplit(j), ".", 2)
                Else
                    aSplit2 = Split(aSplit(j), vbCrLf, 2)
                End If

                'Just in case...
                If UBound(aSplit2) > 0 Then
                    ' Reached only if a separator was found. A block with no usable period and no
                    ' CRLF gives one element and adds no scene.
                    cScene.Title = Trim(Replace(Replace(aSplit2(0), vbCr, ""), vbLf, ""))
                    ' Line breaks are removed, not replaced, so the lines of a multi-line
                    ' description are joined without spaces.
                    cScene.DescText = Trim(Replace(Replace(aSplit2(1), vbCr, ""), vbLf, ""))

                    cScene.SetViewpointByID(1)
                    cProject.AddSceneToProjectAndChapter(cScene, cChapter.ID)

                End If
            Next
        Next

        GenerateProject = True

        cSubs.NormalMouse()

        Exit Function

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function

End Module
End Namespace
