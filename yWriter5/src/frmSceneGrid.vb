' Scene grid: one row per scene, chapter by chapter (Tools > Display scene grid, IDE only).
Imports SJVars

Namespace yWriter5
Partial Friend Class frmSceneGrid
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills a grid with one row per scene from the project given to the constructor, chapter by
    ''' chapter in AllChapters order. Window settings are read at load and stored on closing, both
    ''' under "SceneGrid".
    ''' </summary>
    Private cProject As yW5Lib.clsProject

    Public Sub New(ByVal Project As yW5Lib.clsProject)
        InitializeComponent()
        cProject = Project
    End Sub

    Private Sub frmSceneGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico
        clsShared.cSettings.ReadWindowSettings("SceneGrid", Me, True)
        FillGrid()
    End Sub

    Private Sub FillGrid()
        Dim cScene As yW5Lib.clsScene
        Dim VP As String

        GridScenes.Rows.Clear()
        ' Columns are cleared as well as rows, so a second fill does not add a duplicate set of
        ' columns.
        GridScenes.Columns.Clear()
        For Each ColName As String In New String() {"Chapter", "Scene", "Viewpoint", "Status", "Words", "Used"}
            GridScenes.Columns.Add(ColName, clsShared.cLang.GetTranslation(ColName))
        Next
        For Each cChapter As yW5Lib.clsChapter In cProject.AllChapters
            For i As Integer = 1 To cChapter.SceneCount
                ' Scenes are fetched by chapter ID and 1-based position, from 1 up to SceneCount.
                cScene = cProject.SceneByChID(cChapter.ID, i)
                ' A ViewPointID of zero or less leaves Viewpoint blank, with no character lookup.
                If cScene.ViewPointID > 0 Then VP = cProject.CharByID(cScene.ViewPointID).Title Else VP = ""
                ' Used shows "Y" unless the scene is flagged Unused.
                GridScenes.Rows.Add(cChapter.Title, cScene.Title, VP, clsShared.cLang.GetTranslation(StatusNames(cScene.Status)), CStr(cScene.Wordcount), If(cScene.Unused, "", "Y"))
            Next
        Next
    End Sub

    Private Sub frmSceneGrid_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        clsShared.cSettings.StoreWindowSettings("SceneGrid", Me)
    End Sub

End Class
End Namespace
