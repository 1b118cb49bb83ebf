' Plots up to four numeric scene fields of the project as overlaid line charts, one point per used
' scene. A short tick below the baseline marks where each chapter ends. DrawAll draws every series
' whose Show flag is on into a new bitmap through DrawChart, then swaps that bitmap into PicChart.
' Clicking a legend label toggles its series and redraws. Resizing the form redraws too, but only
' once Load has cleared Suppress.
Option Strict Off
Option Explicit On
Imports SJVars.clsShared
Imports yW5Lib
Namespace yWriter5
Partial Friend Class frmChart
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the four legend labels in order, so field index N uses lblLegend(N - 1).
    ''' </summary>
    Private lblLegend() As System.Windows.Forms.Label
	
	Private cProject As clsProject
	
	''' <summary>
	''' Stays True until Load, so size changes raised during construction don't draw before the form
	''' is ready.
	''' </summary>
	Private Suppress As Boolean = True
	
    ''' <summary>
    ''' There is one visibility flag per series, and each is flipped by its legend label.
    ''' </summary>
    Private Show0 As Boolean = True
	Private Show1 As Boolean = True
	Private Show2 As Boolean = True
	Private Show3 As Boolean = True

    Public Sub New(ByVal ProjectClass As clsProject)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            lblLegend = New Label() {lblLegend0, lblLegend1, lblLegend2, lblLegend3}
        Catch ex As Exception

        End Try

        cProject = ProjectClass

    End Sub
	
    ''' <summary>
    ''' The Y scale assumes field values from 0 to 10. For example, with a height of 110, YPer is
    ''' 10, so a value of 7 gives Y = 110 - 10 - 70 = 30. With a width of 210 and 20 used scenes,
    ''' XPer is 10 and the third scene sits at X = 35.
    ''' </summary>
    Private Sub DrawChart(ByVal FieldIndex As Integer, ByVal LineColour As System.Drawing.Color, ByRef G As System.Drawing.Graphics)
        Try
            Dim Legend As System.Windows.Forms.Label = lblLegend(FieldIndex - 1)
            Legend.Text = cProject.FieldTitle(FieldIndex)
            Legend.ForeColor = LineColour
            Using Pen1 As System.Drawing.Pen = New System.Drawing.Pen(LineColour)

            Dim MaxX As Integer = cProject.UsedSceneCount
            ' With no used scenes there is nothing to plot, and dividing by zero is avoided; the
            ' legend has already been set.
            If MaxX = 0 Then
                Exit Sub
            End If

            ' The 10 pixels of margin split as 5 on each side, because X starts at 5.
            Dim XPer As Single = (PicChart.Width - 10) / MaxX
            Dim YPer As Single = ((PicChart.Height - 10) / 10)

            PicChart.Font = New System.Drawing.Font("Arial", 6)

            Dim LastX As Single
            Dim LastY As Single
            Dim X As Single
            Dim Y As Single
            Dim XPos As Integer
            Dim ChNo As Integer
            For Each Chapter As clsChapter In cProject.AllChaptersUsedNoInfoType
                For ChNo = 1 To Chapter.SceneCount
                    Dim Scene As clsScene = cProject.SceneByID(Chapter.SceneIDByIndex(ChNo))
                    If Not Scene.Unused Then
                        ' XPos counts used scenes across all chapters, so the line runs on
                        ' unbroken across chapter boundaries.
                        XPos += 1
                        LastX = X
                        LastY = Y
                        X = 5 + (XPer * XPos)
                        Y = PicChart.Height - 10 - (YPer * Scene.Field(FieldIndex))
                        ' For the first point, LastX is 0 and LastY is set to Y, so the first
                        ' DrawLine is a zero-length dot rather than a stroke from the corner.
                        If XPos = 1 Then
                            LastY = Y
                        End If
                        If LastX = 0 Then
                            LastX = X
                        End If
                        G.DrawLine(Pen1, LastX, LastY, X, Y)
                    End If
                Next ChNo
                ' X still holds the last plotted scene, so a chapter with no used scenes repeats
                ' the previous tick.
                G.DrawLine(Pen1, X, PicChart.Height - 10 + 1, X, PicChart.Height - 10 + 3)
            Next Chapter
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmChart_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ClientSizeChanged
        ' A minimized form can report a zero client size, and a zero-width Bitmap cannot be
        ' created.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        DrawAll()
    End Sub

    Private Sub frmChart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window placement under the key "Chart", which Load reads back.
        cSettings.StoreWindowSettings("Chart", Me)
    End Sub

    Private Sub frmChart_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.yWriter5_Ico
        Suppress = False
        ' Suppress is already False here, so a resize caused by restoring settings may draw once
        ' before the DrawAll below.
        cSettings.ReadWindowSettings("Chart", Me, True)
        DrawAll()
    End Sub
    Private Sub DrawAll()
        If Suppress Then Exit Sub
        Try
            Dim Bitmap As Bitmap = New Bitmap(PicChart.ClientSize.Width, PicChart.ClientSize.Height)
            Dim G As Graphics = graphics.FromImage(Bitmap)
            If Show0 Then
                DrawChart(1, Lorbeto.cColours.BlueInk, G)
            Else
                ' A hidden series shows "---", and the label stays clickable to bring it back.
                lblLegend(0).Text = "---"
            End If
            If Show1 Then
                DrawChart(2, Lorbeto.cColours.DarkGreenInk, G)
            Else
                lblLegend(1).Text = "---"
            End If
            If Show2 Then
                DrawChart(3, Lorbeto.cColours.RedInk, G)
            Else
                lblLegend(2).Text = "---"
            End If
            If Show3 Then
                DrawChart(4, Lorbeto.cColours.GreyInk, G)
            Else
                lblLegend(3).Text = "---"
            End If
            ' The new image is assigned before the old one is disposed, so PicChart never holds a
            ' disposed image.
            Dim OldImage As System.Drawing.Image = PicChart.Image
            PicChart.Image = Bitmap
            If OldImage IsNot Nothing Then OldImage.Dispose()
            G.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lblLegend0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblLegend0.Click
        Show0 = Not Show0
        DrawAll()
    End Sub

    Private Sub lblLegend1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblLegend1.Click
        Show1 = Not Show1
        DrawAll()
    End Sub

    Private Sub lblLegend2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblLegend2.Click
        Show2 = Not Show2
        DrawAll()
    End Sub

    Private Sub lblLegend3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblLegend3.Click
        Show3 = Not Show3
        DrawAll()
    End Sub

    Private Sub PicChart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PicChart.Click

    End Sub
End Class
End Namespace
