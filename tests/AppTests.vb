' Test of the program's start: frmMain opens the sample project, shows its chapters and scenes, and closes.

Public Class AppTests

    <Fact>
    Public Sub MainWindowShowsTheLastProjectAndCloses()
        Using main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
            Assert.Equal({"Arrival", "Departure"}, Titles(main.ListChapters))
            Assert.Equal({"The door", "The kettle"}, Titles(main.ListScenes, 2))
            Assert.Contains("Start Sample", main.Text)
        End Using
    End Sub

End Class
