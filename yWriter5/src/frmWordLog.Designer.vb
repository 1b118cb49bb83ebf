Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWordLog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListLog = New System.Windows.Forms.ListView
        Me.colDate = New System.Windows.Forms.ColumnHeader
        Me.colWords = New System.Windows.Forms.ColumnHeader
        Me.colChange = New System.Windows.Forms.ColumnHeader
        Me.colTotal = New System.Windows.Forms.ColumnHeader
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListLog
        '
        Me.ListLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDate, Me.colWords, Me.colChange, Me.colTotal})
        Me.ListLog.FullRowSelect = True
        Me.ListLog.HideSelection = False
        Me.ListLog.Location = New System.Drawing.Point(8, 8)
        Me.ListLog.Name = "ListLog"
        Me.ListLog.Size = New System.Drawing.Size(416, 370)
        Me.ListLog.TabIndex = 0
        Me.ListLog.UseCompatibleStateImageBehavior = False
        Me.ListLog.View = System.Windows.Forms.View.Details
        '
        'colDate
        '
        Me.colDate.Text = "Date"
        Me.colDate.Width = 110
        '
        'colWords
        '
        Me.colWords.Text = "Words"
        Me.colWords.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colWords.Width = 90
        '
        'colChange
        '
        Me.colChange.Text = "Change"
        Me.colChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colChange.Width = 80
        '
        'colTotal
        '
        Me.colTotal.Text = "Incl. unused"
        Me.colTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTotal.Width = 100
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(338, 386)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(86, 27)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmWordLog
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(432, 421)
        Me.Controls.Add(Me.ListLog)
        Me.Controls.Add(Me.cmdClose)
        Me.MinimumSize = New System.Drawing.Size(250, 250)
        Me.Name = "frmWordLog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Daily Progress Log"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListLog As System.Windows.Forms.ListView
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWords As System.Windows.Forms.ColumnHeader
    Friend WithEvents colChange As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTotal As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
