' Splits text into words and tallies each word in a Collection keyed by the word. Line breaks,
' tabs and some punctuation become spaces, and apostrophes are normalised. The text is then walked
' space by space. CleanThisWord strips brackets, quotes and end punctuation from each piece before
' its count is raised.
Imports SJVars

Namespace yWriter5
Module modWordcount
    ''' <summary>
    ''' colHash holds boxed HashRec values whose key equals Word. Collection keys ignore case, so
    ''' "The" and "the" share one entry, which keeps the spelling seen first.
    ''' </summary>
    Public Sub BreakAndHash(ByRef colHash As Collection, ByVal StringtoHash As String)
        Dim i As Integer
        Dim sBB As String
        Dim HR1 As HashRec

        ' Any runtime error is logged, and execution resumes at the statement after the one that
        ' failed.
        On Error GoTo hell

        ' Empty input leaves the collection untouched.
        If Len(StringtoHash) = 0 Then Exit Sub

        StringtoHash = Replace(StringtoHash, vbCrLf, " ")
        StringtoHash = Replace(StringtoHash, vbCr, " ")
        StringtoHash = Replace(StringtoHash, vbLf, " ")
        StringtoHash = Replace(StringtoHash, vbTab, " ")

        StringtoHash = Replace(StringtoHash, "=", " ")
        StringtoHash = Replace(StringtoHash, ",", " ")
        StringtoHash = Replace(StringtoHash, "*", " ")
        StringtoHash = Replace(StringtoHash, "-", " ")

        ' Curly apostrophes are made straight first. A possessive "'s" after a letter is then
        ' dropped (an opening quote before "said" stays until the next step), and "'ve",
        ' "'t" and "'ll" are re-marked with Chr(146) so the removal of straight apostrophes below
        ' spares them. For example, "Tom's" becomes "Tom" and "don't" keeps its apostrophe.
        StringtoHash = Replace(StringtoHash, Chr(146), "'")
        StringtoHash = Replace(StringtoHash, Chr(145), "'")
        StringtoHash = System.Text.RegularExpressions.Regex.Replace(StringtoHash, "(?<=\w)'s", "")
        StringtoHash = Replace(StringtoHash, "'ve", Chr(146) & "ve")
        StringtoHash = Replace(StringtoHash, "'t", Chr(146) & "t")
        StringtoHash = Replace(StringtoHash, "'ll", Chr(146) & "ll")

        StringtoHash = Replace(StringtoHash, "'", "")

        StringtoHash = clsShared.cText.RemoveDblSpaces(StringtoHash)

        i = 1
        While i > 0

            StringtoHash = StringtoHash.Trim

            ' l is where the current word starts and i is the next space found after it. For "ab
            ' cd", the first pass finds a space at 3 and takes "ab ". The next pass finds none,
            ' takes " cd" to the end, and i = 0 ends the loop.
            Dim l As Integer = i
            i = InStr(l + 1, StringtoHash, " ")

            If i > 0 Then
                sBB = Trim$(Mid$(StringtoHash, l, i - l + 1))
            ElseIf i = 0 Then
                sBB = Trim$(Mid$(StringtoHash, l))
            Else
                sBB = ""
            End If
            sBB = CleanThisWord(sBB)
            sBB = sBB.Trim
            If sBB <> "" Then
                ' HashRec is a structure, so the item read back is a copy. The entry is removed
                ' and re-added so the collection holds the raised count.
                If colHash.Contains(sBB) Then
                    HR1 = CType(colHash.Item(sBB), HashRec)
                    HR1.Count = HR1.Count + 1
                    colHash.Remove(sBB)
                Else
                    HR1.Word = sBB
                    HR1.Count = 1
                End If
                colHash.Add(HR1, sBB)
            End If
        End While

        Exit Sub
hell:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub
    ''' <summary>
    ''' Characters are removed anywhere in the word, not only at its ends: "e.g." becomes "eg". A
    ''' piece made only of these characters becomes empty, and the caller skips it.
    ''' </summary>
    Private Function CleanThisWord(Word As String) As String
        Word = Word.Replace("<", "")
        Word = Word.Replace(">", "")
        Word = Word.Replace("`", "")
        Word = Word.Replace("~", "")
        Word = Word.Replace("^", "")
        Word = Word.Replace("""", "")
        Word = Word.Replace("(", "")
        Word = Word.Replace(")", "")
        Word = Word.Replace("{", "")
        Word = Word.Replace("}", "")
        Word = Word.Replace("[", "")
        Word = Word.Replace("]", "")
        Word = Word.Replace("!", "")
        Word = Word.Replace("?", "")
        Word = Word.Replace(".", "")
        Word = Word.Replace("_", "")
        Dim S As String = Trim(Word)
        Return S
    End Function
End Module
End Namespace
