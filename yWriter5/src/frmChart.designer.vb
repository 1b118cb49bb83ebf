Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmChart
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents PicChart As System.Windows.Forms.PictureBox
    Public WithEvents lblLegend3 As System.Windows.Forms.Label
    Public WithEvents lblLegend2 As System.Windows.Forms.Label
    Public WithEvents lblLegend1 As System.Windows.Forms.Label
    Public WithEvents lblLegend0 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PicChart = New System.Windows.Forms.PictureBox
        Me.lblLegend3 = New System.Windows.Forms.Label
        Me.lblLegend2 = New System.Windows.Forms.Label
        Me.lblLegend1 = New System.Windows.Forms.Label
        Me.lblLegend0 = New System.Windows.Forms.Label
        CType(Me.PicChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicChart
        '
        Me.PicChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicChart.BackColor = System.Drawing.SystemColors.Window
        Me.PicChart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicChart.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicChart.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicChart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicChart.Location = New System.Drawing.Point(13, 13)
        Me.PicChart.Name = "PicChart"
        Me.PicChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicChart.Size = New System.Drawing.Size(681, 405)
        Me.PicChart.TabIndex = 0
        Me.PicChart.TabStop = False
        '
        'lblLegend3
        '
        Me.lblLegend3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLegend3.BackColor = System.Drawing.SystemColors.Control
        Me.lblLegend3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLegend3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLegend3.Location = New System.Drawing.Point(337, 431)
        Me.lblLegend3.Name = "lblLegend3"
        Me.lblLegend3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLegend3.Size = New System.Drawing.Size(98, 20)
        Me.lblLegend3.TabIndex = 4
        Me.lblLegend3.Text = "Legend"
        '
        'lblLegend2
        '
        Me.lblLegend2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLegend2.BackColor = System.Drawing.SystemColors.Control
        Me.lblLegend2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLegend2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLegend2.Location = New System.Drawing.Point(228, 431)
        Me.lblLegend2.Name = "lblLegend2"
        Me.lblLegend2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLegend2.Size = New System.Drawing.Size(96, 20)
        Me.lblLegend2.TabIndex = 3
        Me.lblLegend2.Text = "Legend"
        '
        'lblLegend1
        '
        Me.lblLegend1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLegend1.BackColor = System.Drawing.SystemColors.Control
        Me.lblLegend1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLegend1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLegend1.Location = New System.Drawing.Point(118, 431)
        Me.lblLegend1.Name = "lblLegend1"
        Me.lblLegend1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLegend1.Size = New System.Drawing.Size(97, 20)
        Me.lblLegend1.TabIndex = 2
        Me.lblLegend1.Text = "Legend"
        '
        'lblLegend0
        '
        Me.lblLegend0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLegend0.BackColor = System.Drawing.SystemColors.Control
        Me.lblLegend0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLegend0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLegend0.Location = New System.Drawing.Point(13, 431)
        Me.lblLegend0.Name = "lblLegend0"
        Me.lblLegend0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLegend0.Size = New System.Drawing.Size(92, 20)
        Me.lblLegend0.TabIndex = 1
        Me.lblLegend0.Text = "Legend"
        '
        'frmChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(708, 463)
        Me.Controls.Add(Me.PicChart)
        Me.Controls.Add(Me.lblLegend3)
        Me.Controls.Add(Me.lblLegend2)
        Me.Controls.Add(Me.lblLegend1)
        Me.Controls.Add(Me.lblLegend0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(2, 23)
        Me.MinimumSize = New System.Drawing.Size(543, 380)
        Me.Name = "frmChart"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Scene Ratings Chart (Excludes unused scenes and chapters)"
        CType(Me.PicChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
