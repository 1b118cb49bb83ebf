<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjSaveError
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
        Me.cmdSaveElsewhere = New System.Windows.Forms.Button()
        Me.cmdRetry = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdSaveElsewhere
        '
        Me.cmdSaveElsewhere.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdSaveElsewhere.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdSaveElsewhere.Location = New System.Drawing.Point(280, 164)
        Me.cmdSaveElsewhere.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdSaveElsewhere.Name = "cmdSaveElsewhere"
        Me.cmdSaveElsewhere.Size = New System.Drawing.Size(133, 34)
        Me.cmdSaveElsewhere.TabIndex = 1
        Me.cmdSaveElsewhere.Text = "Save elsewhere"
        '
        'cmdRetry
        '
        Me.cmdRetry.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdRetry.DialogResult = System.Windows.Forms.DialogResult.Retry
        Me.cmdRetry.Location = New System.Drawing.Point(28, 164)
        Me.cmdRetry.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRetry.Name = "cmdRetry"
        Me.cmdRetry.Size = New System.Drawing.Size(122, 34)
        Me.cmdRetry.TabIndex = 0
        Me.cmdRetry.Text = "Retry"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(411, 25)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "What do you want to do?"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Location = New System.Drawing.Point(12, 9)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(411, 80)
        Me.lblErrorMessage.TabIndex = 2
        Me.lblErrorMessage.Text = "-"
        Me.lblErrorMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmProjSaveError
        '
        Me.AcceptButton = Me.cmdRetry
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdSaveElsewhere
        Me.ClientSize = New System.Drawing.Size(435, 211)
        Me.Controls.Add(Me.cmdSaveElsewhere)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.Controls.Add(Me.cmdRetry)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjSaveError"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "There was an error saving your project ..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdRetry As System.Windows.Forms.Button
    Friend WithEvents cmdSaveElsewhere As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblErrorMessage As System.Windows.Forms.Label

End Class
