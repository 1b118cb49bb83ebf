Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmList
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmList))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
		Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
		Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
		Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel
		Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
		Me.ListItems = New System.Windows.Forms.ListView
		Me.ColShortName = New System.Windows.Forms.ColumnHeader
		Me.colFullName = New System.Windows.Forms.ColumnHeader
		Me.colExtra = New System.Windows.Forms.ColumnHeader
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.SortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.cmdOK = New System.Windows.Forms.Button
		Me.chkOnlyMajor = New System.Windows.Forms.CheckBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
		Me.tsbChar = New System.Windows.Forms.ToolStripButton
		Me.tsbItems = New System.Windows.Forms.ToolStripButton
		Me.tsbLocations = New System.Windows.Forms.ToolStripButton
		Me.tsbSep = New System.Windows.Forms.ToolStripSeparator
		Me.tsbAdd = New System.Windows.Forms.ToolStripButton
		Me.tsbEdit = New System.Windows.Forms.ToolStripButton
		Me.tsbDel = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
		Me.tsbPrintList = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.tsbHelp = New System.Windows.Forms.ToolStripButton
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
		Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
		Me.tsmTB = New System.Windows.Forms.ToolStripTextBox
		Me.tsbFind = New System.Windows.Forms.ToolStripButton
		Me.tsbClear = New System.Windows.Forms.ToolStripButton
		Me.ContextMenuStrip1.SuspendLayout()
		Me.ToolStrip2.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'BottomToolStripPanel
		'
		Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
		Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
		Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
		'
		'TopToolStripPanel
		'
		Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
		Me.TopToolStripPanel.Name = "TopToolStripPanel"
		Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.TopToolStripPanel.Padding = New System.Windows.Forms.Padding(3)
		Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
		'
		'RightToolStripPanel
		'
		Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
		Me.RightToolStripPanel.Name = "RightToolStripPanel"
		Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
		'
		'LeftToolStripPanel
		'
		Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
		Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
		Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
		'
		'ContentPanel
		'
		Me.ContentPanel.Size = New System.Drawing.Size(628, 440)
		'
		'ListItems
		'
		Me.ListItems.AllowDrop = True
		Me.ListItems.BackColor = System.Drawing.SystemColors.Window
		Me.ListItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColShortName, Me.colFullName, Me.colExtra})
		Me.ListItems.ContextMenuStrip = Me.ContextMenuStrip1
		Me.ListItems.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ListItems.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ListItems.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListItems.FullRowSelect = True
		Me.ListItems.HideSelection = False
		Me.ListItems.Location = New System.Drawing.Point(6, 6)
		Me.ListItems.Name = "ListItems"
		Me.ListItems.Size = New System.Drawing.Size(568, 325)
		Me.ListItems.TabIndex = 12
		Me.ListItems.UseCompatibleStateImageBehavior = False
		Me.ListItems.View = System.Windows.Forms.View.Details
		'
		'ColShortName
		'
		Me.ColShortName.Text = "Short Name"
		Me.ColShortName.Width = 132
		'
		'colFullName
		'
		Me.colFullName.Text = "Full Name"
		Me.colFullName.Width = 247
		'
		'colExtra
		'
		Me.colExtra.Text = "Aka"
		Me.colExtra.Width = 129
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SortToolStripMenuItem})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(203, 28)
		'
		'SortToolStripMenuItem
		'
		Me.SortToolStripMenuItem.Name = "SortToolStripMenuItem"
		Me.SortToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
		Me.SortToolStripMenuItem.Text = "Sort alphabetically"
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(491, 13)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(77, 40)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'chkOnlyMajor
		'
		Me.chkOnlyMajor.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.chkOnlyMajor.BackColor = System.Drawing.SystemColors.Control
		Me.chkOnlyMajor.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkOnlyMajor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkOnlyMajor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkOnlyMajor.Location = New System.Drawing.Point(194, 23)
		Me.chkOnlyMajor.Name = "chkOnlyMajor"
		Me.chkOnlyMajor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkOnlyMajor.Size = New System.Drawing.Size(215, 23)
		Me.chkOnlyMajor.TabIndex = 11
		Me.chkOnlyMajor.Text = "Only show major characters"
		Me.chkOnlyMajor.UseVisualStyleBackColor = False
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(12, 14)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(94, 40)
		Me.cmdCancel.TabIndex = 6
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'ToolStrip2
		'
		Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
		Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbChar, Me.tsbItems, Me.tsbLocations, Me.tsbSep, Me.tsbAdd, Me.tsbEdit, Me.tsbDel, Me.ToolStripSeparator4, Me.tsbPrintList, Me.ToolStripSeparator1, Me.tsbHelp, Me.tsmTB, Me.tsbFind, Me.tsbClear})
		Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip2.Name = "ToolStrip2"
		Me.ToolStrip2.Size = New System.Drawing.Size(580, 39)
		Me.ToolStrip2.TabIndex = 14
		Me.ToolStrip2.Text = "ToolStrip2"
		'
		'tsbChar
		'
		Me.tsbChar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbChar.Image = My.Resources.Resources.yw_Char
		Me.tsbChar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbChar.Name = "tsbChar"
		Me.tsbChar.Size = New System.Drawing.Size(36, 36)
		Me.tsbChar.Text = "ToolStripButton1"
		Me.tsbChar.ToolTipText = "Characters"
		'
		'tsbItems
		'
		Me.tsbItems.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbItems.Image = My.Resources.Resources.yw_Item
		Me.tsbItems.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbItems.Name = "tsbItems"
		Me.tsbItems.Size = New System.Drawing.Size(36, 36)
		Me.tsbItems.Text = "ToolStripButton2"
		Me.tsbItems.ToolTipText = "Items"
		'
		'tsbLocations
		'
		Me.tsbLocations.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbLocations.Image = My.Resources.Resources.yw_Location
		Me.tsbLocations.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbLocations.Name = "tsbLocations"
		Me.tsbLocations.Size = New System.Drawing.Size(36, 36)
		Me.tsbLocations.ToolTipText = "Locations"
		'
		'tsbSep
		'
		Me.tsbSep.AutoSize = False
		Me.tsbSep.Name = "tsbSep"
		Me.tsbSep.Size = New System.Drawing.Size(16, 39)
		'
		'tsbAdd
		'
		Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbAdd.Image = My.Resources.Resources.RMP_Add
		Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbAdd.Name = "tsbAdd"
		Me.tsbAdd.Size = New System.Drawing.Size(36, 36)
		Me.tsbAdd.Text = "ToolStripButton1"
		Me.tsbAdd.ToolTipText = "Add new"
		'
		'tsbEdit
		'
		Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbEdit.Image = My.Resources.Resources.RMP_Edit
		Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbEdit.Name = "tsbEdit"
		Me.tsbEdit.Size = New System.Drawing.Size(36, 36)
		Me.tsbEdit.Text = "ToolStripButton2"
		Me.tsbEdit.ToolTipText = "Edit selected"
		'
		'tsbDel
		'
		Me.tsbDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbDel.Image = My.Resources.Resources.RMP_Del
		Me.tsbDel.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbDel.Name = "tsbDel"
		Me.tsbDel.Size = New System.Drawing.Size(36, 36)
		Me.tsbDel.Text = "ToolStripButton3"
		Me.tsbDel.ToolTipText = "Delete selected"
		'
		'ToolStripSeparator4
		'
		Me.ToolStripSeparator4.AutoSize = False
		Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
		Me.ToolStripSeparator4.Size = New System.Drawing.Size(16, 39)
		'
		'tsbPrintList
		'
		Me.tsbPrintList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbPrintList.Image = My.Resources.Resources.yw_Print
		Me.tsbPrintList.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbPrintList.Name = "tsbPrintList"
		Me.tsbPrintList.Size = New System.Drawing.Size(36, 36)
		Me.tsbPrintList.Text = "ToolStripButton6"
		Me.tsbPrintList.ToolTipText = "Print list"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.AutoSize = False
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(10, 39)
		'
		'tsbHelp
		'
		Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbHelp.Image = My.Resources.Resources.RMP_Help
		Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbHelp.Name = "tsbHelp"
		Me.tsbHelp.Size = New System.Drawing.Size(36, 36)
		Me.tsbHelp.Text = "Help"
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.cmdCancel)
		Me.Panel2.Controls.Add(Me.cmdOK)
		Me.Panel2.Controls.Add(Me.chkOnlyMajor)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel2.Location = New System.Drawing.Point(0, 376)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(580, 65)
		Me.Panel2.TabIndex = 15
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.ListItems)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(0, 39)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Padding = New System.Windows.Forms.Padding(6)
		Me.Panel3.Size = New System.Drawing.Size(580, 337)
		Me.Panel3.TabIndex = 16
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssStatus})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 441)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(580, 25)
		Me.StatusStrip1.TabIndex = 17
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'tssStatus
		'
		Me.tssStatus.Name = "tssStatus"
		Me.tssStatus.Size = New System.Drawing.Size(21, 20)
		Me.tssStatus.Text = "   "
		'
		'tsmTB
		'
		Me.tsmTB.Name = "tsmTB"
		Me.tsmTB.Size = New System.Drawing.Size(100, 39)
		'
		'tsbFind
		'
		Me.tsbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.tsbFind.Image = CType(resources.GetObject("tsbFind.Image"), System.Drawing.Image)
		Me.tsbFind.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbFind.Name = "tsbFind"
		Me.tsbFind.Size = New System.Drawing.Size(41, 36)
		Me.tsbFind.Text = "Find"
		'
		'tsbClear
		'
		Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbClear.Name = "tsbClear"
		Me.tsbClear.Size = New System.Drawing.Size(23, 36)
		Me.tsbClear.Text = "X"
		Me.tsbClear.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
		'
		'frmList
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(580, 466)
		Me.Controls.Add(Me.Panel3)
		Me.Controls.Add(Me.ToolStrip2)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(2, 21)
		Me.MinimumSize = New System.Drawing.Size(454, 427)
		Me.Name = "frmList"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Items"
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.ToolStrip2.ResumeLayout(False)
		Me.ToolStrip2.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
	Friend WithEvents tsbAdd As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsbDel As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents tsbPrintList As System.Windows.Forms.ToolStripButton
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents chkOnlyMajor As System.Windows.Forms.CheckBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents ListItems As System.Windows.Forms.ListView
    Public WithEvents ColShortName As System.Windows.Forms.ColumnHeader
    Public WithEvents colFullName As System.Windows.Forms.ColumnHeader
	Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
	Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
	Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
	Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
	Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents tsbLocations As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbChar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbItems As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents colExtra As System.Windows.Forms.ColumnHeader
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents SortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents tsmTB As System.Windows.Forms.ToolStripTextBox
	Friend WithEvents tsbFind As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
#End Region
End Class
End Namespace
