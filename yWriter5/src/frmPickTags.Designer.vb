Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPickTags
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
        Me.components = New System.ComponentModel.Container()
        Me.ListTags = New System.Windows.Forms.ListBox()
        Me.txtOK = New System.Windows.Forms.Button()
        Me.txtCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ListTags
        '
        Me.ListTags.FormattingEnabled = True
        Me.ListTags.ItemHeight = 16
        Me.ListTags.Location = New System.Drawing.Point(12, 12)
        Me.ListTags.Name = "ListTags"
        Me.ListTags.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListTags.Size = New System.Drawing.Size(268, 292)
        Me.ListTags.Sorted = True
        Me.ListTags.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ListTags, "Ctrl+Click to select multiple items")
        '
        'txtOK
        '
        Me.txtOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.txtOK.Location = New System.Drawing.Point(205, 310)
        Me.txtOK.Name = "txtOK"
        Me.txtOK.Size = New System.Drawing.Size(75, 39)
        Me.txtOK.TabIndex = 1
        Me.txtOK.Text = "Ok"
        Me.txtOK.UseVisualStyleBackColor = True
        '
        'txtCancel
        '
        Me.txtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.txtCancel.Location = New System.Drawing.Point(12, 310)
        Me.txtCancel.Name = "txtCancel"
        Me.txtCancel.Size = New System.Drawing.Size(75, 39)
        Me.txtCancel.TabIndex = 1
        Me.txtCancel.Text = "Cancel"
        Me.txtCancel.UseVisualStyleBackColor = True
        '
        'frmPickTags
        '
        Me.AcceptButton = Me.txtOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.txtCancel
        Me.ClientSize = New System.Drawing.Size(292, 360)
        Me.Controls.Add(Me.txtCancel)
        Me.Controls.Add(Me.txtOK)
        Me.Controls.Add(Me.ListTags)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmPickTags"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pick Tags"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListTags As System.Windows.Forms.ListBox
    Friend WithEvents txtOK As System.Windows.Forms.Button
    Friend WithEvents txtCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace
