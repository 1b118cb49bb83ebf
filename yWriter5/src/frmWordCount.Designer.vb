Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWordCount
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListWords = New System.Windows.Forms.ListView
        Me.colWord = New System.Windows.Forms.ColumnHeader
        Me.colCount = New System.Windows.Forms.ColumnHeader
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListWords
        '
        Me.ListWords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListWords.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colWord, Me.colCount})
        Me.ListWords.FullRowSelect = True
        Me.ListWords.HideSelection = False
        Me.ListWords.Location = New System.Drawing.Point(8, 8)
        Me.ListWords.Name = "ListWords"
        Me.ListWords.Size = New System.Drawing.Size(306, 370)
        Me.ListWords.TabIndex = 0
        Me.ListWords.UseCompatibleStateImageBehavior = False
        Me.ListWords.View = System.Windows.Forms.View.Details
        '
        'colWord
        '
        Me.colWord.Text = "Word"
        Me.colWord.Width = 180
        '
        'colCount
        '
        Me.colCount.Text = "Count"
        Me.colCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCount.Width = 90
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(228, 386)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(86, 27)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmWordCount
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(322, 421)
        Me.Controls.Add(Me.ListWords)
        Me.Controls.Add(Me.cmdClose)
        Me.MinimumSize = New System.Drawing.Size(250, 250)
        Me.Name = "frmWordCount"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Word Usage Count"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListWords As System.Windows.Forms.ListView
    Friend WithEvents colWord As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
