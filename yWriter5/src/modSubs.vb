' Shared helpers for forms and the editor. They check once whether speech can be started,
' normalise RTF paragraph formatting, show project images and copy new ones into the images
' folder, and count words in RTF. Other helpers build colon-separated tag lists from ListView
' selections, find the ListView behind a context menu, and replace [name] variable tags in RTF
' with project values and then global values. Only the speech check keeps state between calls;
' several helpers log exceptions through cLog.
Option Strict Off
Option Explicit On
Imports yW5Lib
Imports SJVars.clsShared
Namespace yWriter5
Module modSubs

    'Speech

    Private mvarSpeechAvailable As Boolean = False
    ''' <summary>
    ''' AlreadyTested makes the clsTalker creation run once per session; later calls return the
    ''' cached mvarSpeechAvailable.
    ''' </summary>
    Private AlreadyTested As Boolean = False
    Private mvarKeyClickLoaded As Boolean = False

    Public Function SpeechAvailable() As Boolean

        Try
            If AlreadyTested = True Then
                Return mvarSpeechAvailable
            End If

            ' The flag is set before the attempt, so the test is not repeated even if the outer
            ' Catch runs.
            AlreadyTested = True

            'This will fail if SAPI is not installed
            Try
                ' Only construction is tested; the object is not kept.
                Dim cVoice As New SJSpeech.clsTalker
                SpeechAvailable = True
            Catch ex As Exception
                SpeechAvailable = False
            End Try
            mvarSpeechAvailable = SpeechAvailable

        Catch ex As Exception
            AlreadyTested = True
            mvarSpeechAvailable = False

            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    ''' <summary>
    ''' Each \fiN\ first-line indent becomes \fi80\, each \pard\ gets \qj\ (justified) appended,
    ''' each \liN\ left indent becomes \li0\, and each \saN\ space-after becomes \sa20\. A control
    ''' only matches when a backslash follows it directly, so "\pard\fi720\li360\sa200\" becomes
    ''' "\pard\qj\fi80\li0\sa20\", while "\fi720 " followed by a space is left as is.
    ''' </summary>
    Public Sub ReformatRTFPara(ByRef RTFText As String)
        'LineSpacing indenting are the problem
        Dim RE As System.Text.RegularExpressions.Regex

        If RTFText.Contains("\fi") = True Then
            RE = New System.Text.RegularExpressions.Regex("\\fi[0-9]+\\")
            RTFText = RE.Replace(RTFText, "\fi80\")
        End If

        If RTFText.Contains("\pard\") Then
            RE = New System.Text.RegularExpressions.Regex("\\pard\\")
            RTFText = RE.Replace(RTFText, "\pard\qj\")
        End If

        If RTFText.Contains("\li") Then
            RE = New System.Text.RegularExpressions.Regex("\\li[0-9]+\\")
            RTFText = RE.Replace(RTFText, "\li0\")

        End If

        If RTFText.Contains("\sa") Then
            RE = New System.Text.RegularExpressions.Regex("\\sa[0-9]+\\")
            RTFText = RE.Replace(RTFText, "\sa20\")
        End If

    End Sub

    ''' <summary>
    ''' Image2 is always cleared first, so a blank or missing file leaves it empty. Only the
    ''' file-name part of Filename is used, and it is looked up in the project's images folder.
    ''' </summary>
    Public Sub DisplayImage(ByRef cProject As clsProject, ByVal Filename As String, ByRef Picture1 As PictureBox, ByRef Image2 As PictureBox, ByRef TabPage5 As TabPage)
        'In this instance the filename has to be completed including the path

        On Error GoTo Err_Handler

        Dim Ratio As Single

        ' Disposing the previous image releases the file that Image.FromFile holds open.
        If Image2.Image IsNot Nothing Then Image2.Image.Dispose()
        Image2.Image = Nothing
        If cFile.FileOnly(Filename) = "" Then Exit Sub

        Filename = System.IO.Path.Combine(cProject.ImagesFolder, cFile.FileOnly(Filename))

        If cFile.FileExists(Filename) = False Then Exit Sub
        Picture1.Image = Image.FromFile(Filename)
        ' The ratio comes from Picture1's own height and width.
        Ratio = Picture1.Height / Picture1.Width

        Image2.Top = 8
        Image2.Left = 5
        ' The image is fitted to the tab page: full width less 10, height scaled by the ratio,
        ' then capped at tab height less 16 with width rescaled. For a 410x300 tab and ratio 1,
        ' the width is 400 and the height 400, capped to 284 by 284.
        Image2.Width = TabPage5.Width - 10
        Image2.Height = CInt(Image2.Width * Ratio)
        If Image2.Height > TabPage5.Height - 16 Then
            Image2.Height = TabPage5.Height - 16
            Image2.Width = CInt(Image2.Height / Ratio)
        End If
        Image2.Image = Picture1.Image
        Picture1.Image = Nothing  'Release the original

        Exit Sub

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Sub

    ''' <summary>
    ''' The last source folder is remembered under the setting SourceImageFolder, falling back to My
    ''' Documents when that folder no longer exists. Returns "" when no image is picked.
    ''' </summary>
    Public Function SelectAndCopyImage(ByRef cProject As clsProject) As String
        'This function returns the file name only of the image after it has been copied to the images folder
        Dim NewFile As String = ""
        Dim SourceImage, SourceFolder As String
        SourceFolder = cSettings.sGet("SourceImageFolder", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        If cFile.FolderExists(SourceFolder) = False Then
            SourceFolder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If

        'Pick an image
        SourceImage = cFileSel.GetFile(SourceFolder, "*.jpg;*.gif;*.bmp;*.png")
        If SourceImage <> "" Then
            Dim Destination As String = System.IO.Path.Combine(cProject.ImagesFolder, cFile.FileOnly(SourceImage))
            cFile.CopyFile(SourceImage, Destination)
            NewFile = cFile.FileOnly(Destination)
            ' The folder is stored only after a successful pick, so cancelling keeps the previous
            ' one.
            cSettings.sSet("SourceImageFolder", cFile.PathOnly(SourceImage))
        End If
        Return NewFile
    End Function

    ''' <summary>
    ''' On an exception nothing is returned, so the result is 0.
    ''' </summary>
    Public Function RTFWordcount(ByVal RTFContent As String) As Integer
        'No idea about the possibilities of RTF embeded commands etc
        'So, load into a RichText to extract text
        Try
            Using rtfIn As New RichTextBox
            Try
                rtfIn.Rtf = RTFContent
            Catch ex As Exception
                rtfIn.Text = RTFContent
            End Try

            Return cText.Wordcount(rtfIn.Text)
            End Using

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    ''' <summary>
    ''' Tags of the selected items are joined with ':' in list order and the trailing colon is
    ''' dropped: selected tags 4 and 9 give "4:9", and no selection gives "".
    ''' </summary>
    Public Function CreateTagList(ByRef aList As ListView) As String

        'OBJECTIVE: TO LOOP THROUGH AND ENSURE MUTLTI-SELECT RESULTS
        'WILL BE SAVED CORRECTLY

        Try
            CreateTagList = ""
            Dim ctr As Integer
            Dim NewTags As String = ""

            With aList

                For ctr = 0 To .Items.Count - 1
                    If CBool(.Items.Item(ctr).Selected) = True Then
                        NewTags = NewTags & CStr(.Items.Item(ctr).Tag) & ":"
                    End If
                Next ctr

                If Len(NewTags) > 0 Then
                    NewTags = Left(NewTags, Len(NewTags) - 1)
                End If

                CreateTagList = NewTags

            End With

            Exit Function

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

    ''' <summary>
    ''' Returns the ListView that a context menu was opened on, whether the sender is one of its
    ''' menu items (found through Owner) or the strip itself; any other sender gives Nothing. If a
    ''' cast fails, the error is logged and Resume Next lets the function end returning Nothing.
    ''' </summary>
    Public Function WhichListClicked(ByVal sender As Object) As ListView
        On Error GoTo Err_Handler

        If TypeOf sender Is ToolStripMenuItem Then
            Dim menuItem As ToolStripMenuItem
            menuItem = DirectCast(sender, ToolStripMenuItem)
            ' Get the ContextMenuStrip that contains this item.
            Dim source As ContextMenuStrip
            source = menuItem.Owner
            WhichListClicked = CType(source.SourceControl, ListView)
        ElseIf TypeOf sender Is ContextMenuStrip Then
            Dim menu As ContextMenuStrip
            menu = sender
            WhichListClicked = CType(menu.SourceControl, ListView)
        Else
            Return Nothing
        End If

        Exit Function

Err_Handler:
        cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod())
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the input unchanged when it has no '['. Otherwise the text is loaded into a
    ''' RichTextBox, and a leading [include=...] tag swaps in the named file's content. Each [Title]
    ''' tag is then replaced by its variable's DescText, using project variables first and global
    ''' ones second. Values containing "\rtf" are inserted as RTF, and others as plain text.
    ''' </summary>
    Public Function RTFWithParsedVars(ByVal cProject As clsProject, ByVal RTF As String, ByVal DefaultFont As Font) As String

        Dim rtxWork As RichTextBox
        Dim i As Integer
        Dim SetCentre As Boolean
        Dim IsChanged As Boolean

        If RTF.Contains("[") = False Then Return RTF

        rtxWork = New RichTextBox
        Try
            rtxWork.Rtf = RTF
        Catch ex As Exception
            rtxWork.Text = RTF
        End Try
        If rtxWork.Text.ToLower.StartsWith("[include=") AndAlso rtxWork.Text.Contains("]") Then
            'Get the Data from the file and replace RTF with this
            Dim S1 As String = rtxWork.Text
            Dim Filedata As String = ""
            ' "[include=notes.rtf] more" becomes "notes.rtf" after the cut at '=' and the cut
            ' before ']'. If the file fails to load, the original text is kept, include tag and
            ' all.
            S1 = Mid(S1, InStr(S1, "=") + 1)
            S1 = Left(S1, InStr(S1, "]") - 1)
            If cFile.LoadTextFile(S1, Filedata, False) Then
                RTF = Filedata
                Try
                    rtxWork.Rtf = RTF
                Catch ex As Exception
                    rtxWork.Text = RTF
                End Try
            End If
        End If

        ' Project variables are replaced first, so where a global variable shares a title the
        ' project value wins, since its tag is already gone.
        For Each cVar As clsVar In cProject.cVars
            ' Each match is selected (Mono's Find does not select it), so setting the selection
            ' replaces the tag. The loop repeats until no copy of the tag remains.
            Do
                i = rtxWork.Find("[" & cVar.Title & "]", RichTextBoxFinds.None)
                If i >= 0 Then
                    rtxWork.Select(i, cVar.Title.Length + 2)
                    ' Alignment is read before the insert and reapplied afterwards, so a centred
                    ' tag keeps its paragraph centred.
                    SetCentre = (rtxWork.SelectionAlignment = HorizontalAlignment.Center)
                    If cVar.DescText.ToLower.Contains("\rtf") = True Then
                        rtxWork.SelectedRtf = cVar.DescText
                    Else
                        rtxWork.SelectedText = cVar.DescText
                    End If
                    IsChanged = True
                    If SetCentre = True Then
                        rtxWork.SelectionAlignment = HorizontalAlignment.Center
                    End If
                End If
            Loop While i >= 0
        Next cVar

        For Each cVar As clsVar In cVarsGlobal
            Do
                i = rtxWork.Find("[" & cVar.Title & "]", RichTextBoxFinds.None)
                If i >= 0 Then
                    rtxWork.Select(i, cVar.Title.Length + 2)
                    SetCentre = (rtxWork.SelectionAlignment = HorizontalAlignment.Center)
                    If cVar.DescText.ToLower.Contains("\rtf") = True Then
                        rtxWork.SelectedRtf = cVar.DescText
                    Else
                        rtxWork.SelectedText = cVar.DescText
                    End If
                    IsChanged = True
                    If SetCentre = True Then
                        rtxWork.SelectionAlignment = HorizontalAlignment.Center
                    End If
                End If
            Loop While i >= 0
        Next cVar

        ' The font reset runs only when a tag was replaced; an include alone does not set
        ' IsChanged. The whole text then takes DefaultFont in regular style, which also clears
        ' bold or italic that came from inserted RTF.
        If IsChanged Then
            rtxWork.SelectAll()
            rtxWork.SelectionFont = New Font(DefaultFont, FontStyle.Regular)
            rtxWork.Select(0, 0)
        End If

        ' The RTF is read before the control is disposed.
        Dim Result As String = rtxWork.Rtf
        rtxWork.Dispose()
        Return Result

    End Function

End Module
End Namespace
