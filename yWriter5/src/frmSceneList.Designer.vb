Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSceneList
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents cmdChangeSelected As System.Windows.Forms.Button
	Public WithEvents cmbStatus As System.Windows.Forms.ComboBox
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents lvwColHdr1 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr2 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr3 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr4 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr5 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr6 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr7 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr8 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr9 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr10 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr11 As System.Windows.Forms.ColumnHeader
	Public WithEvents lvwColHdr12 As System.Windows.Forms.ColumnHeader
	Public WithEvents ListScenes As System.Windows.Forms.ListView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSceneList))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdChangeSelected = New System.Windows.Forms.Button
		Me.cmbStatus = New System.Windows.Forms.ComboBox
		Me.cmdExit = New System.Windows.Forms.Button
		Me.ListScenes = New System.Windows.Forms.ListView
		Me.lvwColHdr1 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr2 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr3 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr4 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr5 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr6 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr7 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr8 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr9 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr10 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr11 = New System.Windows.Forms.ColumnHeader
		Me.lvwColHdr12 = New System.Windows.Forms.ColumnHeader
		Me.clmFilename = New System.Windows.Forms.ColumnHeader
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
		Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdChangeSelected
		'
		Me.cmdChangeSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdChangeSelected.BackColor = System.Drawing.SystemColors.Control
		Me.cmdChangeSelected.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdChangeSelected.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdChangeSelected.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdChangeSelected.Location = New System.Drawing.Point(12, 406)
		Me.cmdChangeSelected.Name = "cmdChangeSelected"
		Me.cmdChangeSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdChangeSelected.Size = New System.Drawing.Size(148, 38)
		Me.cmdChangeSelected.TabIndex = 3
		Me.cmdChangeSelected.Text = "Change selected to:"
		Me.ToolTip1.SetToolTip(Me.cmdChangeSelected, "Changes the status of the selected scenes")
		Me.cmdChangeSelected.UseVisualStyleBackColor = True
		'
		'cmbStatus
		'
		Me.cmbStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmbStatus.BackColor = System.Drawing.SystemColors.Window
		Me.cmbStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbStatus.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbStatus.Location = New System.Drawing.Point(166, 413)
		Me.cmbStatus.Name = "cmbStatus"
		Me.cmbStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbStatus.Size = New System.Drawing.Size(131, 24)
		Me.cmbStatus.TabIndex = 2
		'
		'cmdExit
		'
		Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Location = New System.Drawing.Point(655, 406)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(64, 38)
		Me.cmdExit.TabIndex = 1
		Me.cmdExit.Text = "Exit"
		Me.cmdExit.UseVisualStyleBackColor = True
		'
		'ListScenes
		'
		Me.ListScenes.AllowDrop = True
		Me.ListScenes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ListScenes.BackColor = System.Drawing.SystemColors.Window
		Me.ListScenes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvwColHdr1, Me.lvwColHdr2, Me.lvwColHdr3, Me.lvwColHdr4, Me.lvwColHdr5, Me.lvwColHdr6, Me.lvwColHdr7, Me.lvwColHdr8, Me.lvwColHdr9, Me.lvwColHdr10, Me.lvwColHdr11, Me.lvwColHdr12, Me.clmFilename})
		Me.ListScenes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ListScenes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListScenes.FullRowSelect = True
		Me.ListScenes.GridLines = True
		Me.ListScenes.HideSelection = False
		Me.ListScenes.Location = New System.Drawing.Point(12, 10)
		Me.ListScenes.Name = "ListScenes"
		Me.ListScenes.Size = New System.Drawing.Size(707, 392)
		Me.ListScenes.TabIndex = 0
		Me.ListScenes.UseCompatibleStateImageBehavior = False
		Me.ListScenes.View = System.Windows.Forms.View.Details
		'
		'lvwColHdr1
		'
		Me.lvwColHdr1.Text = "Ch"
		Me.lvwColHdr1.Width = 112
		'
		'lvwColHdr2
		'
		Me.lvwColHdr2.Text = "Status"
		Me.lvwColHdr2.Width = 95
		'
		'lvwColHdr3
		'
		Me.lvwColHdr3.Text = "A/R"
		Me.lvwColHdr3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.lvwColHdr3.Width = 71
		'
		'lvwColHdr4
		'
		Me.lvwColHdr4.Text = "Wds"
		Me.lvwColHdr4.Width = 71
		'
		'lvwColHdr5
		'
		Me.lvwColHdr5.Text = "D"
		Me.lvwColHdr5.Width = 48
		'
		'lvwColHdr6
		'
		Me.lvwColHdr6.Text = "H"
		Me.lvwColHdr6.Width = 48
		'
		'lvwColHdr7
		'
		Me.lvwColHdr7.Text = "M"
		Me.lvwColHdr7.Width = 48
		'
		'lvwColHdr8
		'
		Me.lvwColHdr8.Text = "VP"
		Me.lvwColHdr8.Width = 106
		'
		'lvwColHdr9
		'
		Me.lvwColHdr9.Text = "Description"
		Me.lvwColHdr9.Width = 824
		'
		'lvwColHdr10
		'
		Me.lvwColHdr10.Text = "Days"
		Me.lvwColHdr10.Width = 59
		'
		'lvwColHdr11
		'
		Me.lvwColHdr11.Text = "Hrs"
		Me.lvwColHdr11.Width = 59
		'
		'lvwColHdr12
		'
		Me.lvwColHdr12.Text = "Mins"
		Me.lvwColHdr12.Width = 59
		'
		'clmFilename
		'
		Me.clmFilename.Text = "Filename"
		'
		'Timer1
		'
		'
		'cmdPrint
		'
		Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdPrint.Location = New System.Drawing.Point(552, 406)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(75, 38)
		Me.cmdPrint.TabIndex = 4
		Me.cmdPrint.Text = "Print"
		Me.cmdPrint.UseVisualStyleBackColor = True
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 448)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(729, 25)
		Me.StatusStrip1.TabIndex = 5
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'tssStatus
		'
		Me.tssStatus.Name = "tssStatus"
		Me.tssStatus.Size = New System.Drawing.Size(21, 20)
		Me.tssStatus.Text = "   "
		'
		'frmSceneList
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(729, 473)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.cmdPrint)
		Me.Controls.Add(Me.cmdChangeSelected)
		Me.Controls.Add(Me.cmbStatus)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.ListScenes)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmSceneList"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "Scene List"
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents clmFilename As System.Windows.Forms.ColumnHeader
	Friend WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
#End Region 
End Class
End Namespace
