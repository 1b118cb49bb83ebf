<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblFileXofY = New System.Windows.Forms.Label
        Me.lblSiteAndPath = New System.Windows.Forms.Label
        Me.lblFileWithPath = New System.Windows.Forms.Label
        Me.lblMbDone = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 47)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(368, 23)
        Me.ProgressBar1.TabIndex = 0
        '
        'lblFileXofY
        '
        Me.lblFileXofY.AutoSize = True
        Me.lblFileXofY.Location = New System.Drawing.Point(12, 88)
        Me.lblFileXofY.Name = "lblFileXofY"
        Me.lblFileXofY.Size = New System.Drawing.Size(67, 17)
        Me.lblFileXofY.TabIndex = 1
        Me.lblFileXofY.Text = "File x of y"
        '
        'lblSiteAndPath
        '
        Me.lblSiteAndPath.AutoSize = True
        Me.lblSiteAndPath.Location = New System.Drawing.Point(12, 9)
        Me.lblSiteAndPath.Name = "lblSiteAndPath"
        Me.lblSiteAndPath.Size = New System.Drawing.Size(154, 17)
        Me.lblSiteAndPath.TabIndex = 2
        Me.lblSiteAndPath.Text = "Site name, upload path"
        '
        'lblFileWithPath
        '
        Me.lblFileWithPath.AutoSize = True
        Me.lblFileWithPath.Location = New System.Drawing.Point(143, 88)
        Me.lblFileWithPath.Name = "lblFileWithPath"
        Me.lblFileWithPath.Size = New System.Drawing.Size(125, 17)
        Me.lblFileWithPath.TabIndex = 1
        Me.lblFileWithPath.Text = "Filename with path"
        '
        'lblMbDone
        '
        Me.lblMbDone.AutoSize = True
        Me.lblMbDone.Location = New System.Drawing.Point(392, 50)
        Me.lblMbDone.Name = "lblMbDone"
        Me.lblMbDone.Size = New System.Drawing.Size(67, 17)
        Me.lblMbDone.TabIndex = 1
        Me.lblMbDone.Text = "File x of y"
        '
        'frmUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(562, 128)
        Me.Controls.Add(Me.lblSiteAndPath)
        Me.Controls.Add(Me.lblFileWithPath)
        Me.Controls.Add(Me.lblMbDone)
        Me.Controls.Add(Me.lblFileXofY)
        Me.Controls.Add(Me.ProgressBar1)
        Me.DoubleBuffered = True
        Me.Name = "frmUpload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Uploader (c) Lorbeto Software"
        Me.ResumeLayout(False)
        Me.PerformLayout()

        Application.DoEvents()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFileXofY As System.Windows.Forms.Label
    Friend WithEvents lblSiteAndPath As System.Windows.Forms.Label
    Friend WithEvents lblFileWithPath As System.Windows.Forms.Label
    Friend WithEvents lblMbDone As System.Windows.Forms.Label
End Class
