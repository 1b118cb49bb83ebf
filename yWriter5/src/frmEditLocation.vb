' Runs a modal dialog that edits one location of a project. Edit looks the location up by ID,
' copies its fields into the text boxes and shows the form. It then returns the Saved flag, which
' the button handlers set before hiding the form. OK writes the boxes back into the location,
' calls its Save and stores the window layout. Exit only hides the form.
Imports TalbeFen
Imports SJVars
Imports yW2Lib
Namespace yWriter5
Partial Friend Class frmEditLocation
    Inherits System.Windows.Forms.Form

    Public Saved As Boolean
    Private CurrentLocation As yW5Lib.clsLocation
    Private cProject As yW5Lib.clsProject

    Public Event Finished(ByVal Cancelled As Boolean)

    Public Function Edit(ByRef ProjectClass As yW5Lib.clsProject, ByVal ID As Integer, Optional ByVal WhichTab As Integer = 0) As Boolean

        cProject = ProjectClass
        CurrentLocation = cProject.LocationByID(ID)
        DataToForm(CurrentLocation)

        ' Reset before showing, so closing the dialog any way other than OK reports that nothing
        ' was saved.
        Saved = False
        ' Blocks until a handler hides the form; hiding ends the modal loop, and Edit then returns
        ' whatever Saved holds.
        ShowDialog()

        Return Saved
    End Function

    Private Sub cmdCancel_Click()

        Saved = False

        Me.Hide()
    End Sub

    Private Sub cmdSave_Click()
        FormToData(CurrentLocation)
        Saved = True

        Me.Hide()
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        Saved = False

        Me.Hide()

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' The location is written and saved before Saved is set, so an exception here leaves Saved
        ' False and the form open.
        FormToData(CurrentLocation)
        Saved = True
        Me.Hide()
    End Sub

    Private Sub frmEditLocation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Focus errors are ignored so that activating the form never fails.
        Try
            txtTitle.SelectAll()
            txtTitle.Focus()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmEditLocation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Set the frmEditLocation enviroment
        If clsShared.cLang.CurrentLanguage <> "English" Then clsShared.cLang.TranslateForm(Me)
        clsShared.cFormFont.SetFormFont(Me, _
                        clsShared.cSettings.sGet("FormFont", DefaultUIFont.Name), _
                        clsShared.cSettings.sGet("UIFontSize", DefaultUIFont.Size))

        Saved = False

        ' Restores the layout stored under "EditLoc", the same key FormToData writes on save.
        clsShared.cSettings.ReadWindowSettings("EditLoc", Me, True)

    End Sub

    Private Sub DataToForm(ByRef cLocation As yW5Lib.clsLocation)

        With cLocation
            txtTitle.Text = .Title
            txtDesc.Text = .DescText
            txtTags.Text = .Tags
            txtAKA.Text = .AKA

            txtImageFile.Text = .ImageFile
            ' Shows the picture for the loaded file name so the image matches the text box.
            modSubs.DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)
        End With

        txtTitle.SelectAll()


    End Sub

    Private Sub FormToData(ByRef cLocation As yW5Lib.clsLocation)

        With cLocation
            .Title = txtTitle.Text
            .DescText = txtDesc.Text
            .AKA = txtAKA.Text
            .Tags = txtTags.Text

            .ImageFile = txtImageFile.Text

            .Save()
        End With

        ' The layout is stored only on the OK path; Exit does not persist it.
        clsShared.cSettings.StoreWindowSettings("EditLoc", Me)

    End Sub


    Private Sub cmdSelectImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelectImage.Click
        Dim s As String

        Try
            s = modSubs.SelectAndCopyImage(cProject)
            ' An empty result means no image was chosen, so the current image and file name are
            ' kept.
            If s <> "" Then
                txtImageFile.Text = s
                modSubs.DisplayImage(cProject, txtImageFile.Text, Picture1, Image2, TabImage)
            End If

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())

        End Try
    End Sub

    Private Sub cmdClearPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearPic.Click
        ' Only the display and text box are cleared; the location's ImageFile becomes empty only
        ' when OK runs FormToData.
        Image2.Image = Nothing
        txtImageFile.Text = ""
    End Sub
End Class
End Namespace
