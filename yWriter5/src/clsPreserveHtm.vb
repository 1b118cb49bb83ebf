' Swaps each <HTM … /HTM> span in RTF for a numbered placeholder, keeping the inner text in
' colHtml, and RestoreHtml puts that text back later. PreserveHtml clears the list each time, so
' RestoreHtml must run on the same instance before the next PreserveHtml.
Namespace yWriter5
Public Class clsPreserveHTM

    Public colHtml As New Collection

    Public Sub PreserveHtml(ByRef RTF As String)

        colHtml.Clear()

        Dim TagCtr As Integer
        Dim rtfControl As New System.Windows.Forms.RichTextBox

        Dim EndLoc As Integer
        Dim StartLoc As Integer
        Dim SearchString As String
        Dim SelText As String

        Try
            ' Text that is not valid RTF is loaded as plain text instead.
            rtfControl.Rtf = RTF
        Catch ex As Exception
            rtfControl.Text = RTF
        End Try

        TagCtr = 0

        SearchString = "<HTM "
        StartLoc = rtfControl.Find(SearchString)
        Do While StartLoc > -1
            EndLoc = rtfControl.Find(" /HTM>")
            If EndLoc <= StartLoc Then Exit Do
            rtfControl.Select(StartLoc, EndLoc - StartLoc + 6)
            SelText = rtfControl.SelectedText
            If SelText <> "" Then
                TagCtr += 1
                ' Example: "<HTM <b> /HTM>" loses its first four and last five characters, leaving
                ' " <b> ", which is trimmed to "<b>".
                SelText = Mid(SelText, 5)
                SelText = Left(SelText, Len(SelText) - 5)
                SelText = SelText.Trim
                colHtml.Add(SelText)
                ' Placeholders count from 1 in the order found. The closing !]] keeps [[h!1!]]
                ' from matching inside [[h!10!]] on restore.
                rtfControl.SelectedText = "[[h!" & TagCtr & "!]]"
            End If
            StartLoc = rtfControl.Find(SearchString)
        Loop

        RTF = rtfControl.Rtf
        rtfControl.Dispose()
        Exit Sub

    End Sub

    Public Sub RestoreHtml(ByRef RTF As String)

        Dim tagCtr As Integer
        Dim SelText As String
        For tagCtr = 1 To colHtml.Count
            SelText = colHtml.Item(tagCtr)
            RTF = Replace(RTF, "[[h!" & tagCtr & "!]]", SelText)
        Next

    End Sub

End Class
End Namespace
