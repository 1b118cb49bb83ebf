' Test of the program's start: frmMain opens the sample project, shows its chapters and scenes, and closes.
Imports System.Windows.Forms

Public Class AppTests

    <Fact>
    Public Sub MainWindowShowsTheLastProjectAndCloses()
        Dim main = StartMain(Path.Combine(CopySample(), "Sample.yw5"))
        Try
            Assert.Equal({"Arrival", "Departure"}, main.ListChapters.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray)
            Assert.Equal({"The door", "The kettle"}, main.ListScenes.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray)
            Assert.Contains("Start Sample", main.Text)
        Finally
            ' Disposing closes the window without the user-close path, which ends the whole process.
            main.Dispose()
        End Try
    End Sub

End Class
