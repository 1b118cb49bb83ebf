Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSceneGrid
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GridScenes = New System.Windows.Forms.DataGridView
        CType(Me.GridScenes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridScenes
        '
        Me.GridScenes.AllowUserToAddRows = False
        Me.GridScenes.AllowUserToDeleteRows = False
        Me.GridScenes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.GridScenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridScenes.Name = "GridScenes"
        Me.GridScenes.ReadOnly = True
        Me.GridScenes.RowHeadersVisible = False
        Me.GridScenes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridScenes.TabIndex = 0
        '
        'frmSceneGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.Controls.Add(Me.GridScenes)
        Me.Name = "frmSceneGrid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Scene Grid"
        CType(Me.GridScenes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridScenes As System.Windows.Forms.DataGridView
End Class
End Namespace
