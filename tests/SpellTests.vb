' Tests of the word-list spell checker (009).
Imports System.Drawing
Imports System.Windows.Forms
Imports ZalveRix

Public Class SpellTests

    ' A fresh copy of the small word list in a Dict folder, so Custom.txt is written outside the data.
    Private Shared Function NewSpell(ByRef dictDir As String) As clsSpell
        dictDir = Path.Combine(NewTempDir(), "Dict")
        Directory.CreateDirectory(dictDir)
        File.Copy(DataPath("dict", "Dict", "2of12inf.txt"), Path.Combine(dictDir, "2of12inf.txt"))
        Dim s As New clsSpell
        s.OverridePath(dictDir)
        Assert.True(s.InitDict())
        Return s
    End Function

    <Fact>
    Public Sub WordOKAcceptsListedWordsAndRejectsOthers()
        Dim d As String = ""
        Dim s = NewSpell(d)
        Assert.True(s.WordOK("colour"))
        Assert.True(s.WordOK("House"))
        Assert.True(s.WordOK("Fred's"))
        Assert.True(s.WordOK("42"))
        Assert.False(s.WordOK("colr"))
        Assert.False(s.WordOK("houses"))
    End Sub

    <Fact>
    Public Sub AddWordToCustomDictMakesWordPassAndWritesCustomTxt()
        Dim d As String = ""
        Dim s = NewSpell(d)
        Assert.False(s.WordOK("zorp"))
        s.AddWordToCustomDict("zorp")
        Assert.True(s.WordOK("zorp"))
        Assert.Equal("zorp", File.ReadAllText(Path.Combine(d, "Custom.txt")).Trim())
        ' A new checker reading the same folder knows the word too.
        Dim s2 As New clsSpell
        s2.OverridePath(d)
        Assert.True(s2.WordOK("zorp"))
    End Sub

    <Fact>
    Public Sub SpellCheckRichTextColoursOnlyTheMisspeltWord()
        Dim d As String = ""
        Dim s = NewSpell(d)
        ' Text, then the first and last index of the misspelt word; also when the text opens with a quote or a space.
        For Each c In {("the colr house", 4, 7), (ChrW(34) & "colr house", 1, 4), (" colr house", 1, 4)}
            Using box As New RichTextBox
                box.Text = c.Item1
                s.SpellCheckRichText(box, Color.Black, Color.Red)
                For i = 0 To box.Text.Length - 1
                    If box.Text(i) = " "c Then Continue For
                    box.Select(i, 1)
                    Dim want = If(i >= c.Item2 AndAlso i <= c.Item3, Color.Red, Color.Black)
                    Assert.True(want.ToArgb = box.SelectionColor.ToArgb, $"{c.Item1}: index {i}")
                Next
            End Using
        Next
    End Sub

End Class
