Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFonts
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
        Me.cmbFonts = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cmbFonts
        '
        Me.cmbFonts.FormattingEnabled = True
        Me.cmbFonts.Location = New System.Drawing.Point(12, 74)
        Me.cmbFonts.Name = "cmbFonts"
        Me.cmbFonts.Size = New System.Drawing.Size(268, 24)
        Me.cmbFonts.TabIndex = 0
        '
        'frmFonts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 267)
        Me.Controls.Add(Me.cmbFonts)
        Me.Name = "frmFonts"
        Me.Text = "frmFonts"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbFonts As System.Windows.Forms.ComboBox
End Class
End Namespace
