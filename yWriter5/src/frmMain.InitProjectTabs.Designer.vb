Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.FrameNoteControls.Controls.Add(Me.txtNoteTitle)
        '
        'FrameNoteControls
        '
        Me.FrameNoteControls.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrameNoteControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FrameNoteControls.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameNoteControls.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameNoteControls.Location = New System.Drawing.Point(3, 273)
        Me.FrameNoteControls.Name = "FrameNoteControls"
        Me.FrameNoteControls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameNoteControls.Size = New System.Drawing.Size(591, 33)
        Me.FrameNoteControls.TabIndex = 44
        '
        'cmdDiscardProjectNote
        '
        Me.cmdDiscardProjectNote.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDiscardProjectNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDiscardProjectNote.Enabled = False
        Me.cmdDiscardProjectNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDiscardProjectNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDiscardProjectNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDiscardProjectNote.Location = New System.Drawing.Point(116, 6)
        Me.cmdDiscardProjectNote.Name = "cmdDiscardProjectNote"
        Me.cmdDiscardProjectNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDiscardProjectNote.Size = New System.Drawing.Size(64, 25)
        Me.cmdDiscardProjectNote.TabIndex = 49
        Me.cmdDiscardProjectNote.Text = "Cancel"
        Me.cmdDiscardProjectNote.UseVisualStyleBackColor = True
        '
        'cmdEditProjectNote
        '
        Me.cmdEditProjectNote.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditProjectNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditProjectNote.Enabled = False
        Me.cmdEditProjectNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEditProjectNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditProjectNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditProjectNote.Location = New System.Drawing.Point(67, 6)
        Me.cmdEditProjectNote.Name = "cmdEditProjectNote"
        Me.cmdEditProjectNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditProjectNote.Size = New System.Drawing.Size(43, 25)
        Me.cmdEditProjectNote.TabIndex = 48
        Me.cmdEditProjectNote.Text = "Edit"
        Me.cmdEditProjectNote.UseVisualStyleBackColor = True
        '
        'cmdSaveProjectNote
        '
        Me.cmdSaveProjectNote.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdSaveProjectNote.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSaveProjectNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveProjectNote.Enabled = False
        Me.cmdSaveProjectNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSaveProjectNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveProjectNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSaveProjectNote.Location = New System.Drawing.Point(539, 6)
        Me.cmdSaveProjectNote.Name = "cmdSaveProjectNote"
        Me.cmdSaveProjectNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveProjectNote.Size = New System.Drawing.Size(49, 25)
        Me.cmdSaveProjectNote.TabIndex = 47
        Me.cmdSaveProjectNote.Text = "Save"
        Me.cmdSaveProjectNote.UseVisualStyleBackColor = True
        '
        'cmdNewProjectNote
        '
        Me.cmdNewProjectNote.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNewProjectNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNewProjectNote.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNewProjectNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewProjectNote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNewProjectNote.Location = New System.Drawing.Point(4, 6)
        Me.cmdNewProjectNote.Name = "cmdNewProjectNote"
        Me.cmdNewProjectNote.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNewProjectNote.Size = New System.Drawing.Size(57, 25)
        Me.cmdNewProjectNote.TabIndex = 46
        Me.cmdNewProjectNote.Text = "New"
        Me.cmdNewProjectNote.UseVisualStyleBackColor = True
        '
        'txtNoteTitle
        '
        Me.txtNoteTitle.AcceptsReturn = True
        Me.txtNoteTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNoteTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtNoteTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNoteTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNoteTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNoteTitle.Location = New System.Drawing.Point(188, 5)
        Me.txtNoteTitle.MaxLength = 0
        Me.txtNoteTitle.Name = "txtNoteTitle"
        Me.txtNoteTitle.ReadOnly = True
        Me.txtNoteTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNoteTitle.Size = New System.Drawing.Size(345, 23)
        Me.txtNoteTitle.TabIndex = 45
        '
        'txtSceneTitle
        '
        Me.txtSceneTitle.AcceptsReturn = True
        Me.txtSceneTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtSceneTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSceneTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSceneTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSceneTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSceneTitle.Location = New System.Drawing.Point(3, 3)
        Me.txtSceneTitle.MaxLength = 0
        Me.txtSceneTitle.Name = "txtSceneTitle"
        Me.txtSceneTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSceneTitle.Size = New System.Drawing.Size(591, 23)
        Me.txtSceneTitle.TabIndex = 17
        Me.txtSceneTitle.Text = "Scene Title"
        '
        'TimerUpdate
        '
        Me.TimerUpdate.Interval = 5000
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.TabChapterScenes)
        Me.TabControlMain.Controls.Add(Me.tabProjectNotes)
        Me.TabControlMain.Controls.Add(Me.TabProjectChar)
        Me.TabControlMain.Controls.Add(Me.TabProjectLoc)
        Me.TabControlMain.Controls.Add(Me.TabProjectItem)
        Me.TabControlMain.ItemSize = New System.Drawing.Size(62, 22)
        Me.TabControlMain.Location = New System.Drawing.Point(336, 46)
        Me.TabControlMain.Multiline = True
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(605, 403)
        Me.TabControlMain.TabIndex = 45
        '
        'TabChapterScenes
        '
        Me.TabChapterScenes.BackColor = System.Drawing.Color.Transparent
        Me.TabChapterScenes.Controls.Add(Me.ListScenes)
        Me.TabChapterScenes.Controls.Add(Me.Panel2)
        Me.TabChapterScenes.Controls.Add(Me.Splitter2)
        Me.TabChapterScenes.Controls.Add(Me.TabControlScene)
        Me.TabChapterScenes.Location = New System.Drawing.Point(4, 26)
        Me.TabChapterScenes.Name = "TabChapterScenes"
        Me.TabChapterScenes.Size = New System.Drawing.Size(597, 373)
        Me.TabChapterScenes.TabIndex = 0
        Me.TabChapterScenes.Text = "Scenes"
        Me.TabChapterScenes.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Controls.Add(Me.txtSceneTitle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 156)
        Me.Panel2.MinimumSize = New System.Drawing.Size(0, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel2.Size = New System.Drawing.Size(597, 30)
        Me.Panel2.TabIndex = 46
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 186)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(597, 3)
        Me.Splitter2.TabIndex = 45
        Me.Splitter2.TabStop = False
        '
        'tabProjectNotes
        '
        Me.tabProjectNotes.Controls.Add(Me.ListNotes)
        Me.tabProjectNotes.Controls.Add(Me.FrameNoteControls)
        Me.tabProjectNotes.Controls.Add(Me.Splitter3)
        Me.tabProjectNotes.Controls.Add(Me.txtNoteEditor)
        Me.tabProjectNotes.Location = New System.Drawing.Point(4, 26)
        Me.tabProjectNotes.Name = "tabProjectNotes"
        Me.tabProjectNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProjectNotes.Size = New System.Drawing.Size(597, 373)
        Me.tabProjectNotes.TabIndex = 1
        Me.tabProjectNotes.Text = "Project Notes"
        Me.tabProjectNotes.UseVisualStyleBackColor = True
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Location = New System.Drawing.Point(3, 306)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(591, 3)
        Me.Splitter3.TabIndex = 45
        Me.Splitter3.TabStop = False
        '
        'TabProjectChar
        '
        Me.TabProjectChar.Controls.Add(Me.ListProjectCharacters)
        Me.TabProjectChar.Controls.Add(Me.Splitter4)
        Me.TabProjectChar.Controls.Add(Me.txtCharDesc)
        Me.TabProjectChar.Location = New System.Drawing.Point(4, 26)
        Me.TabProjectChar.Name = "TabProjectChar"
        Me.TabProjectChar.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProjectChar.Size = New System.Drawing.Size(597, 373)
        Me.TabProjectChar.TabIndex = 2
        Me.TabProjectChar.Text = "Characters"
        Me.TabProjectChar.UseVisualStyleBackColor = True
        '
        'ListProjectCharacters
        '
        Me.ListProjectCharacters.AllowDrop = True
        Me.ListProjectCharacters.BackColor = System.Drawing.SystemColors.Window
        Me.ListProjectCharacters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListItems_ColumnHeader_1, Me._ListItems_ColumnHeader_2, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader11})
        Me.ListProjectCharacters.ContextMenuStrip = Me.ctxListProjectChar
        Me.ListProjectCharacters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListProjectCharacters.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProjectCharacters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListProjectCharacters.FullRowSelect = True
        Me.ListProjectCharacters.GridLines = True
        Me.ListProjectCharacters.HideSelection = False
        Me.ListProjectCharacters.Location = New System.Drawing.Point(3, 3)
        Me.ListProjectCharacters.Name = "ListProjectCharacters"
        Me.ListProjectCharacters.Size = New System.Drawing.Size(591, 245)
        Me.ListProjectCharacters.TabIndex = 13
        Me.ListProjectCharacters.UseCompatibleStateImageBehavior = False
        Me.ListProjectCharacters.View = System.Windows.Forms.View.Details
        '
        '_ListItems_ColumnHeader_1
        '
        Me._ListItems_ColumnHeader_1.Text = "Short name"
        Me._ListItems_ColumnHeader_1.Width = 96
        '
        '_ListItems_ColumnHeader_2
        '
        Me._ListItems_ColumnHeader_2.Text = "Name"
        Me._ListItems_ColumnHeader_2.Width = 155
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Alternate"
        Me.ColumnHeader1.Width = 156
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "VP Scenes"
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Scenes"
        Me.ColumnHeader3.Width = 77
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Words"
        Me.ColumnHeader4.Width = 70
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "VP (Unused)"
        '
        'ctxListProjectChar
        '
        Me.ctxListProjectChar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewCharToProject})
        Me.ctxListProjectChar.Name = "ctxListProjectChar"
        Me.ctxListProjectChar.Size = New System.Drawing.Size(142, 30)
        '
        'AddNewCharToProject
        '
        Me.AddNewCharToProject.Name = "AddNewCharToProject"
        Me.AddNewCharToProject.Size = New System.Drawing.Size(141, 26)
        Me.AddNewCharToProject.Text = "Add new"
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter4.Location = New System.Drawing.Point(3, 248)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(591, 6)
        Me.Splitter4.TabIndex = 18
        Me.Splitter4.TabStop = False
        '
        'txtCharDesc
        '
        Me.txtCharDesc.AcceptsReturn = True
        Me.txtCharDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtCharDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCharDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtCharDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCharDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCharDesc.Location = New System.Drawing.Point(3, 254)
        Me.txtCharDesc.MaxLength = 0
        Me.txtCharDesc.Multiline = True
        Me.txtCharDesc.Name = "txtCharDesc"
        Me.txtCharDesc.ReadOnly = True
        Me.txtCharDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCharDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCharDesc.Size = New System.Drawing.Size(591, 116)
        Me.txtCharDesc.TabIndex = 17
        '
        'TabProjectLoc
        '
        Me.TabProjectLoc.Controls.Add(Me.ListProjectLocations)
        Me.TabProjectLoc.Controls.Add(Me.Splitter5)
        Me.TabProjectLoc.Controls.Add(Me.txtLocDesc)
        Me.TabProjectLoc.Location = New System.Drawing.Point(4, 26)
        Me.TabProjectLoc.Name = "TabProjectLoc"
        Me.TabProjectLoc.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProjectLoc.Size = New System.Drawing.Size(597, 373)
        Me.TabProjectLoc.TabIndex = 3
        Me.TabProjectLoc.Text = "Locations"
        Me.TabProjectLoc.UseVisualStyleBackColor = True
        '
        'ListProjectLocations
        '
        Me.ListProjectLocations.AllowDrop = True
        Me.ListProjectLocations.BackColor = System.Drawing.SystemColors.Window
        Me.ListProjectLocations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader9, Me.ColumnHeader6})
        Me.ListProjectLocations.ContextMenuStrip = Me.ctxListProjectLoc
        Me.ListProjectLocations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListProjectLocations.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProjectLocations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListProjectLocations.FullRowSelect = True
        Me.ListProjectLocations.GridLines = True
        Me.ListProjectLocations.HideSelection = False
        Me.ListProjectLocations.Location = New System.Drawing.Point(3, 3)
        Me.ListProjectLocations.Name = "ListProjectLocations"
        Me.ListProjectLocations.Size = New System.Drawing.Size(591, 245)
        Me.ListProjectLocations.TabIndex = 19
        Me.ListProjectLocations.UseCompatibleStateImageBehavior = False
        Me.ListProjectLocations.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Title"
        Me.ColumnHeader5.Width = 103
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.DisplayIndex = 2
        Me.ColumnHeader9.Text = "Description"
        Me.ColumnHeader9.Width = 384
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.DisplayIndex = 1
        Me.ColumnHeader6.Text = "Scenes"
        Me.ColumnHeader6.Width = 83
        '
        'ctxListProjectLoc
        '
        Me.ctxListProjectLoc.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewLocationToProject})
        Me.ctxListProjectLoc.Name = "ctxListProjectLoc"
        Me.ctxListProjectLoc.Size = New System.Drawing.Size(142, 30)
        '
        'AddNewLocationToProject
        '
        Me.AddNewLocationToProject.Name = "AddNewLocationToProject"
        Me.AddNewLocationToProject.Size = New System.Drawing.Size(141, 26)
        Me.AddNewLocationToProject.Text = "Add new"
        '
        'Splitter5
        '
        Me.Splitter5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter5.Location = New System.Drawing.Point(3, 248)
        Me.Splitter5.Name = "Splitter5"
        Me.Splitter5.Size = New System.Drawing.Size(591, 6)
        Me.Splitter5.TabIndex = 21
        Me.Splitter5.TabStop = False
        '
        'txtLocDesc
        '
        Me.txtLocDesc.AcceptsReturn = True
        Me.txtLocDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtLocDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLocDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtLocDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLocDesc.Location = New System.Drawing.Point(3, 254)
        Me.txtLocDesc.MaxLength = 0
        Me.txtLocDesc.Multiline = True
        Me.txtLocDesc.Name = "txtLocDesc"
        Me.txtLocDesc.ReadOnly = True
        Me.txtLocDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLocDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLocDesc.Size = New System.Drawing.Size(591, 116)
        Me.txtLocDesc.TabIndex = 20
        '
        'TabProjectItem
        '
        Me.TabProjectItem.Controls.Add(Me.ListProjectItems)
        Me.TabProjectItem.Controls.Add(Me.Splitter6)
        Me.TabProjectItem.Controls.Add(Me.txtItemDesc)
        Me.TabProjectItem.Location = New System.Drawing.Point(4, 26)
        Me.TabProjectItem.Name = "TabProjectItem"
        Me.TabProjectItem.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProjectItem.Size = New System.Drawing.Size(597, 373)
        Me.TabProjectItem.TabIndex = 4
        Me.TabProjectItem.Text = "Items"
        Me.TabProjectItem.UseVisualStyleBackColor = True
        '
        'ListProjectItems
        '
        Me.ListProjectItems.AllowDrop = True
        Me.ListProjectItems.BackColor = System.Drawing.SystemColors.Window
        Me.ListProjectItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader10})
        Me.ListProjectItems.ContextMenuStrip = Me.ctxListProjectItem
        Me.ListProjectItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListProjectItems.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProjectItems.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListProjectItems.FullRowSelect = True
        Me.ListProjectItems.GridLines = True
        Me.ListProjectItems.HideSelection = False
        Me.ListProjectItems.Location = New System.Drawing.Point(3, 3)
        Me.ListProjectItems.Name = "ListProjectItems"
        Me.ListProjectItems.Size = New System.Drawing.Size(591, 245)
        Me.ListProjectItems.TabIndex = 22
        Me.ListProjectItems.UseCompatibleStateImageBehavior = False
        Me.ListProjectItems.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Title"
        Me.ColumnHeader7.Width = 103
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.DisplayIndex = 2
        Me.ColumnHeader8.Text = "Description"
        Me.ColumnHeader8.Width = 336
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.DisplayIndex = 1
        Me.ColumnHeader10.Text = "Scenes"
        Me.ColumnHeader10.Width = 65
        '
        'ctxListProjectItem
        '
        Me.ctxListProjectItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewItemToProject})
        Me.ctxListProjectItem.Name = "ctxListProjectItem"
        Me.ctxListProjectItem.Size = New System.Drawing.Size(142, 30)
        '
        'AddNewItemToProject
        '
        Me.AddNewItemToProject.Name = "AddNewItemToProject"
        Me.AddNewItemToProject.Size = New System.Drawing.Size(141, 26)
        Me.AddNewItemToProject.Text = "Add new"
        '
        'Splitter6
        '
        Me.Splitter6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter6.Location = New System.Drawing.Point(3, 248)
        Me.Splitter6.Name = "Splitter6"
        Me.Splitter6.Size = New System.Drawing.Size(591, 6)
        Me.Splitter6.TabIndex = 21
        Me.Splitter6.TabStop = False
        '
        'txtItemDesc
        '
        Me.txtItemDesc.AcceptsReturn = True
        Me.txtItemDesc.BackColor = System.Drawing.SystemColors.Control
        Me.txtItemDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtItemDesc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtItemDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtItemDesc.Location = New System.Drawing.Point(3, 254)
        Me.txtItemDesc.MaxLength = 0
        Me.txtItemDesc.Multiline = True
        Me.txtItemDesc.Name = "txtItemDesc"
        Me.txtItemDesc.ReadOnly = True
        Me.txtItemDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtItemDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtItemDesc.Size = New System.Drawing.Size(591, 116)
        Me.txtItemDesc.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1002, 0)
        Me.Panel1.TabIndex = 41
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 29)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListChapters)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtChapterDesc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cmbBooks)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.SplitContainer1.Size = New System.Drawing.Size(302, 626)
        Me.SplitContainer1.SplitterDistance = 434
        Me.SplitContainer1.TabIndex = 47
        '
        'cmbBooks
        '
        Me.cmbBooks.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmbBooks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBooks.FormattingEnabled = True
        Me.cmbBooks.Location = New System.Drawing.Point(3, 162)
        Me.cmbBooks.Name = "cmbBooks"
        Me.cmbBooks.Size = New System.Drawing.Size(296, 23)
        Me.cmbBooks.TabIndex = 40
        Me.cmbBooks.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(302, 29)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 626)
        Me.Splitter1.TabIndex = 48
        Me.Splitter1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssVersion, Me.tssBackupButton, Me.tssWordcount, Me.tssPrintProgress, Me.tssStatus, Me.tssProgress, Me.tsbCollab})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 655)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1002, 30)
        Me.StatusStrip1.TabIndex = 49
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssVersion
        '
        Me.tssVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.tssVersion.Name = "tssVersion"
        Me.tssVersion.Size = New System.Drawing.Size(26, 25)
        Me.tssVersion.Text = "   "
        Me.tssVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssBackupButton
        '
        Me.tssBackupButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssBackupButton.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tssBackupButton.Image = CType(resources.GetObject("tssBackupButton.Image"), System.Drawing.Image)
        Me.tssBackupButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssBackupButton.Name = "tssBackupButton"
        Me.tssBackupButton.Size = New System.Drawing.Size(140, 28)
        Me.tssBackupButton.Text = "Click to back up now!"
        Me.tssBackupButton.ToolTipText = "This button appears when you haven't done a full backup for several days"
        Me.tssBackupButton.Visible = False
        '
        'tssWordcount
        '
        Me.tssWordcount.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.tssWordcount.Name = "tssWordcount"
        Me.tssWordcount.Size = New System.Drawing.Size(26, 25)
        Me.tssWordcount.Text = "   "
        Me.tssWordcount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssPrintProgress
        '
        Me.tssPrintProgress.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.tssPrintProgress.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tssPrintProgress.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.tssPrintProgress.Name = "tssPrintProgress"
        Me.tssPrintProgress.Size = New System.Drawing.Size(20, 25)
        Me.tssPrintProgress.Text = "   "
        Me.tssPrintProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssStatus
        '
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(667, 25)
        Me.tssStatus.Spring = True
        Me.tssStatus.Text = "   "
        Me.tssStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tssProgress
        '
        Me.tssProgress.Name = "tssProgress"
        Me.tssProgress.Size = New System.Drawing.Size(100, 24)
        '
        'tsbCollab
        '
        Me.tsbCollab.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCollab.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbApplyCollabChanges, Me.tsbDeleteCollabChanges})
        Me.tsbCollab.ForeColor = System.Drawing.Color.Red
        Me.tsbCollab.Image = CType(resources.GetObject("tsbCollab.Image"), System.Drawing.Image)
        Me.tsbCollab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCollab.Name = "tsbCollab"
        Me.tsbCollab.Size = New System.Drawing.Size(146, 28)
        Me.tsbCollab.Text = "Changes Pending"
        Me.tsbCollab.ToolTipText = "Collaboration Changes"
        '
        'tsbApplyCollabChanges
        '
        Me.tsbApplyCollabChanges.Name = "tsbApplyCollabChanges"
        Me.tsbApplyCollabChanges.Size = New System.Drawing.Size(124, 26)
        Me.tsbApplyCollabChanges.Text = "Apply"
        '
        'tsbDeleteCollabChanges
        '
        Me.tsbDeleteCollabChanges.Name = "tsbDeleteCollabChanges"
        Me.tsbDeleteCollabChanges.Size = New System.Drawing.Size(124, 26)
        Me.tsbDeleteCollabChanges.Text = "Delete"
        '
        'TimerFillCharlist
        '
        Me.TimerFillCharlist.Interval = 2000
        '
        'TimerCollab
        '
        Me.TimerCollab.Interval = 5000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1002, 685)
        Me.Controls.Add(Me.TabControlMain)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 40)
        Me.MainMenuStrip = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(767, 550)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "yWriter 5 by Lorbeto Software"
        Me.ctxChapters.ResumeLayout(False)
        Me.ctxScenes.ResumeLayout(False)
        Me.ctxNotes.ResumeLayout(False)
        Me.TabControlScene.ResumeLayout(False)
        Me.tabSceneContent.ResumeLayout(False)
        Me.tabSceneDescription.ResumeLayout(False)
        Me.tabSceneCharacters.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.ctxAllListsRC.ResumeLayout(False)
        Me.ctxListsRC.ResumeLayout(False)
        Me.tabSceneLocations.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.tabSceneItems.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabSceneNotes.ResumeLayout(False)
        Me.tabSceneGoals.ResumeLayout(False)
        Me.TableLayoutGoals.ResumeLayout(False)
        Me.TableLayoutGoals.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.FrameNoteControls.ResumeLayout(False)
        Me.FrameNoteControls.PerformLayout()
        Me.TabControlMain.ResumeLayout(False)
        Me.TabChapterScenes.ResumeLayout(False)
        Me.TabChapterScenes.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tabProjectNotes.ResumeLayout(False)
        Me.TabProjectChar.ResumeLayout(False)
        Me.TabProjectChar.PerformLayout()
        Me.ctxListProjectChar.ResumeLayout(False)
        Me.TabProjectLoc.ResumeLayout(False)
        Me.TabProjectLoc.PerformLayout()
        Me.ctxListProjectLoc.ResumeLayout(False)
        Me.TabProjectItem.ResumeLayout(False)
        Me.TabProjectItem.PerformLayout()
        Me.ctxListProjectItem.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
