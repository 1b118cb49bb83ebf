' frmSplash: the start-up picture with a line of progress text under it.
Namespace Lorbeto

    Public Class frmSplash
        Inherits System.Windows.Forms.Form

        Public Sub New(ByVal Picture As Bitmap)
            InitializeComponent()
            picSplash.Image = Picture
            ' With no picture, the box keeps its 400 by 250 design size. A 500 by 300 picture
            ' gives a 500 by 322 window, with the 22-pixel status line under the picture.
            If Picture IsNot Nothing Then picSplash.Size = Picture.Size
            lblStatus.SetBounds(0, picSplash.Bottom, picSplash.Width, 22)
            Me.ClientSize = New Size(picSplash.Width, lblStatus.Bottom)
        End Sub

        ''' <summary>Shows the progress text and repaints at once.</summary>
        Public Sub UpdateSplash(ByVal Message As String)
            lblStatus.Text = Message
            ' Refresh repaints at once, so the text shows even while start-up work keeps the
            ' message loop from running.
            lblStatus.Refresh()
        End Sub

        ''' <summary>Hides the splash; it stays usable for a later Show.</summary>
        Public Sub DoHide()
            Me.Hide()
        End Sub

#Region " Windows Form Designer generated code "
        Friend WithEvents picSplash As PictureBox
        Friend WithEvents lblStatus As Label

        Private Sub InitializeComponent()
            Me.picSplash = New PictureBox()
            Me.lblStatus = New Label()
            Me.SuspendLayout()
            Me.picSplash.Location = New Point(0, 0)
            Me.picSplash.Size = New Size(400, 250)
            Me.picSplash.SizeMode = PictureBoxSizeMode.AutoSize
            Me.picSplash.Name = "picSplash"
            Me.lblStatus.TextAlign = ContentAlignment.MiddleCenter
            Me.lblStatus.Name = "lblStatus"
            Me.Controls.AddRange(New Control() {Me.picSplash, Me.lblStatus})
            Me.FormBorderStyle = FormBorderStyle.None
            Me.Name = "frmSplash"
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.TopMost = True
            Me.ResumeLayout(False)
        End Sub
#End Region

    End Class

End Namespace
