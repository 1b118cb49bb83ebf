Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        '
        'ctxRemoveSelected
        '
        Me.ctxRemoveSelected.Size = New System.Drawing.Size(358, 26)
        Me.ctxRemoveSelected.Text = "Remove selected scene(s)"
        '
        'tsbCreateScenesAndChaptersFromScene
        '
        Me.tsbCreateScenesAndChaptersFromScene.Name = "tsbCreateScenesAndChaptersFromScene"
        Me.tsbCreateScenesAndChaptersFromScene.Size = New System.Drawing.Size(358, 26)
        Me.tsbCreateScenesAndChaptersFromScene.Text = "Create scenes and chapters from outline"
        '
        'ListNotes
        '
        Me.ListNotes.AllowDrop = True
        Me.ListNotes.BackColor = System.Drawing.SystemColors.Window
        Me.ListNotes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._ListNotes_ColumnHeader_1})
        Me.ListNotes.ContextMenuStrip = Me.ctxNotes
        Me.ListNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListNotes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListNotes.FullRowSelect = True
        Me.ListNotes.GridLines = True
        Me.ListNotes.HideSelection = False
        Me.ListNotes.Location = New System.Drawing.Point(3, 3)
        Me.ListNotes.Name = "ListNotes"
        Me.ListNotes.Size = New System.Drawing.Size(591, 270)
        Me.ListNotes.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.ListNotes, "Drag and drop notes to rearrange the order")
        Me.ListNotes.UseCompatibleStateImageBehavior = False
        Me.ListNotes.View = System.Windows.Forms.View.Details
        '
        '_ListNotes_ColumnHeader_1
        '
        Me._ListNotes_ColumnHeader_1.Text = "Note"
        Me._ListNotes_ColumnHeader_1.Width = 941
        '
        'ctxNotes
        '
        Me.ctxNotes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewNoteToolStripMenuItem, Me.ToolStripSeparator26, Me.PrintSelectedNotesToolStripMenuItem, Me.PrintAllNotesToolStripMenuItem, Me.ToolStripSeparator24, Me.DeleteNoteToolStripMenuItem})
        Me.ctxNotes.Name = "ctxNotes"
        Me.ctxNotes.Size = New System.Drawing.Size(237, 120)
        '
        'NewNoteToolStripMenuItem
        '
        Me.NewNoteToolStripMenuItem.Name = "NewNoteToolStripMenuItem"
        Me.NewNoteToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.NewNoteToolStripMenuItem.Text = "New"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(233, 6)
        '
        'PrintSelectedNotesToolStripMenuItem
        '
        Me.PrintSelectedNotesToolStripMenuItem.Name = "PrintSelectedNotesToolStripMenuItem"
        Me.PrintSelectedNotesToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.PrintSelectedNotesToolStripMenuItem.Text = "Print selected note(s)"
        '
        'PrintAllNotesToolStripMenuItem
        '
        Me.PrintAllNotesToolStripMenuItem.Name = "PrintAllNotesToolStripMenuItem"
        Me.PrintAllNotesToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.PrintAllNotesToolStripMenuItem.Text = "Print all notes"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(233, 6)
        '
        'DeleteNoteToolStripMenuItem
        '
        Me.DeleteNoteToolStripMenuItem.Name = "DeleteNoteToolStripMenuItem"
        Me.DeleteNoteToolStripMenuItem.Size = New System.Drawing.Size(236, 26)
        Me.DeleteNoteToolStripMenuItem.Text = "Delete selected note(s)"
        '
        'txtNoteEditor
        '
        Me.txtNoteEditor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtNoteEditor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNoteEditor.Location = New System.Drawing.Point(3, 309)
        Me.txtNoteEditor.Name = "txtNoteEditor"
        Me.txtNoteEditor.ReadOnly = True
        Me.txtNoteEditor.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtNoteEditor.Size = New System.Drawing.Size(591, 61)
        Me.txtNoteEditor.TabIndex = 43
        Me.txtNoteEditor.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNoteEditor, "If you add web URLs to the note, they'll be clickable.")
        '
        'TabControlScene
        '
        Me.TabControlScene.Controls.Add(Me.tabSceneContent)
        Me.TabControlScene.Controls.Add(Me.tabSceneDescription)
        Me.TabControlScene.Controls.Add(Me.tabSceneCharacters)
        Me.TabControlScene.Controls.Add(Me.tabSceneLocations)
        Me.TabControlScene.Controls.Add(Me.tabSceneItems)
        Me.TabControlScene.Controls.Add(Me.tabSceneNotes)
        Me.TabControlScene.Controls.Add(Me.tabSceneGoals)
        Me.TabControlScene.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TabControlScene.ImageList = Me.ImageList2
        Me.TabControlScene.ItemSize = New System.Drawing.Size(84, 26)
        Me.TabControlScene.Location = New System.Drawing.Point(0, 189)
        Me.TabControlScene.Name = "TabControlScene"
        Me.TabControlScene.Padding = New System.Drawing.Point(0, 0)
        Me.TabControlScene.SelectedIndex = 0
        Me.TabControlScene.Size = New System.Drawing.Size(597, 184)
        Me.TabControlScene.TabIndex = 44
        '
        'tabSceneContent
        '
        Me.tabSceneContent.BackColor = System.Drawing.SystemColors.Window
        Me.tabSceneContent.Controls.Add(Me.txtBody)
        Me.tabSceneContent.ForeColor = System.Drawing.Color.Transparent
        Me.tabSceneContent.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneContent.Name = "tabSceneContent"
        Me.tabSceneContent.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneContent.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneContent.TabIndex = 1
        Me.tabSceneContent.Text = "Content"
        '
        'tabSceneDescription
        '
        Me.tabSceneDescription.BackColor = System.Drawing.SystemColors.Window
        Me.tabSceneDescription.Controls.Add(Me.cmdSaveSceneDesc)
        Me.tabSceneDescription.Controls.Add(Me.txtDesc)
        Me.tabSceneDescription.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneDescription.Name = "tabSceneDescription"
        Me.tabSceneDescription.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneDescription.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneDescription.TabIndex = 0
        Me.tabSceneDescription.Text = "Description"
        '
        'cmdSaveSceneDesc
        '
        Me.cmdSaveSceneDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveSceneDesc.Location = New System.Drawing.Point(522, 235)
        Me.cmdSaveSceneDesc.Name = "cmdSaveSceneDesc"
        Me.cmdSaveSceneDesc.Size = New System.Drawing.Size(61, 30)
        Me.cmdSaveSceneDesc.TabIndex = 44
        Me.cmdSaveSceneDesc.Text = "Save"
        Me.cmdSaveSceneDesc.UseVisualStyleBackColor = True
        '
        'tabSceneCharacters
        '
        Me.tabSceneCharacters.Controls.Add(Me.TableLayoutPanel4)
        Me.tabSceneCharacters.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneCharacters.Name = "tabSceneCharacters"
        Me.tabSceneCharacters.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneCharacters.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneCharacters.TabIndex = 2
        Me.tabSceneCharacters.Text = "Characters"
        Me.tabSceneCharacters.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.ListCharAll, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.ListCharUsed, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 144.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(583, 144)
        Me.TableLayoutPanel4.TabIndex = 32
        '
        'ListCharAll
        '
        Me.ListCharAll.AllowDrop = True
        Me.ListCharAll.BackColor = System.Drawing.SystemColors.Window
        Me.ListCharAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListCharAll.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ListCharCol1, Me.ListCharCol2})
        Me.ListCharAll.ContextMenuStrip = Me.ctxAllListsRC
        Me.ListCharAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCharAll.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListCharAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListCharAll.HideSelection = False
        Me.ListCharAll.Location = New System.Drawing.Point(294, 3)
        Me.ListCharAll.Name = "ListCharAll"
        Me.ListCharAll.Size = New System.Drawing.Size(286, 138)
        Me.ListCharAll.SmallImageList = Me.ImageList2
        Me.ListCharAll.TabIndex = 29
        Me.ListCharAll.UseCompatibleStateImageBehavior = False
        Me.ListCharAll.View = System.Windows.Forms.View.Details
        '
        'ListCharCol1
        '
        Me.ListCharCol1.Text = "All characters"
        Me.ListCharCol1.Width = 294
        '
        'ListCharCol2
        '
        Me.ListCharCol2.Text = "Full Name"
        Me.ListCharCol2.Width = 170
        '
        'ctxAllListsRC
        '
        Me.ctxAllListsRC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxAddToAllSel, Me.ctxRemoveFromAllSel, Me.ToolStripSeparator18, Me.tsmAddNewItem})
        Me.ctxAllListsRC.Name = "ctxAllCharRC"
        Me.ctxAllListsRC.Size = New System.Drawing.Size(306, 88)
        '
        'ctxAddToAllSel
        '
        Me.ctxAddToAllSel.Name = "ctxAddToAllSel"
        Me.ctxAddToAllSel.Size = New System.Drawing.Size(305, 26)
        Me.ctxAddToAllSel.Text = "Add to all selected scenes"
        '
        'ctxRemoveFromAllSel
        '
        Me.ctxRemoveFromAllSel.Name = "ctxRemoveFromAllSel"
        Me.ctxRemoveFromAllSel.Size = New System.Drawing.Size(305, 26)
        Me.ctxRemoveFromAllSel.Text = "Remove from all selected scenes"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(302, 6)
        '
        'tsmAddNewItem
        '
        Me.tsmAddNewItem.Name = "tsmAddNewItem"
        Me.tsmAddNewItem.Size = New System.Drawing.Size(305, 26)
        Me.tsmAddNewItem.Text = "Add new"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList2.Images.SetKeyName(0, "desc")
        Me.ImageList2.Images.SetKeyName(1, "viewpoint")
        Me.ImageList2.Images.SetKeyName(2, "item")
        Me.ImageList2.Images.SetKeyName(3, "location")
        Me.ImageList2.Images.SetKeyName(4, "character")
        Me.ImageList2.Images.SetKeyName(5, "todo")
        Me.ImageList2.Images.SetKeyName(6, "edit")
        Me.ImageList2.Images.SetKeyName(7, "outcome")
        Me.ImageList2.Images.SetKeyName(8, "conflict")
        Me.ImageList2.Images.SetKeyName(9, "goal")
        Me.ImageList2.Images.SetKeyName(10, "yw_Scene_16_ico.ico")
        Me.ImageList2.Images.SetKeyName(11, "yw_Chapter_16_ico.ico")
        Me.ImageList2.Images.SetKeyName(12, "yw_Note_16_ico.ico")
        Me.ImageList2.Images.SetKeyName(13, "ywChapterOther_16.png")
        Me.ImageList2.Images.SetKeyName(14, "yw_Chapter_Unused_16.png")
        Me.ImageList2.Images.SetKeyName(15, "yw_Scene_Unused_16.png")
        Me.ImageList2.Images.SetKeyName(16, "yw_Unused_16.png")
        '
        'ListCharUsed
        '
        Me.ListCharUsed.AllowDrop = True
        Me.ListCharUsed.BackColor = System.Drawing.SystemColors.Window
        Me.ListCharUsed.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListCharUsed.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ListChar0Col1, Me.ListChar0Col2})
        Me.ListCharUsed.ContextMenuStrip = Me.ctxListsRC
        Me.ListCharUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListCharUsed.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListCharUsed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListCharUsed.HideSelection = False
        Me.ListCharUsed.Location = New System.Drawing.Point(3, 3)
        Me.ListCharUsed.Name = "ListCharUsed"
        Me.ListCharUsed.Size = New System.Drawing.Size(285, 138)
        Me.ListCharUsed.SmallImageList = Me.ImageList2
        Me.ListCharUsed.TabIndex = 28
        Me.ListCharUsed.UseCompatibleStateImageBehavior = False
        Me.ListCharUsed.View = System.Windows.Forms.View.Details
        '
        'ListChar0Col1
        '
        Me.ListChar0Col1.Text = "In this scene"
        Me.ListChar0Col1.Width = 294
        '
        'ListChar0Col2
        '
        Me.ListChar0Col2.Text = "Full Name"
        Me.ListChar0Col2.Width = 170
        '
        'ctxListsRC
        '
        Me.ctxListsRC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxSetVP, Me.ctxRemoveFromScene, Me.ToolStripSeparator4, Me.ctxEditListItem, Me.AddNewToolStripMenuItem})
        Me.ctxListsRC.Name = "ctxCharRC"
        Me.ctxListsRC.Size = New System.Drawing.Size(236, 114)
        '
        'ctxSetVP
        '
        Me.ctxSetVP.Name = "ctxSetVP"
        Me.ctxSetVP.Size = New System.Drawing.Size(235, 26)
        Me.ctxSetVP.Text = "Set as viewpoint"
        '
        'ctxRemoveFromScene
        '
        Me.ctxRemoveFromScene.Name = "ctxRemoveFromScene"
        Me.ctxRemoveFromScene.Size = New System.Drawing.Size(235, 26)
        Me.ctxRemoveFromScene.Text = "Remove from scene(s)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(232, 6)
        '
        'ctxEditListItem
        '
        Me.ctxEditListItem.Name = "ctxEditListItem"
        Me.ctxEditListItem.Size = New System.Drawing.Size(235, 26)
        Me.ctxEditListItem.Text = "Edit"
        '
        'AddNewToolStripMenuItem
        '
        Me.AddNewToolStripMenuItem.Name = "AddNewToolStripMenuItem"
        Me.AddNewToolStripMenuItem.Size = New System.Drawing.Size(235, 26)
        Me.AddNewToolStripMenuItem.Text = "Add new"
        '
        'tabSceneLocations
        '
        Me.tabSceneLocations.BackColor = System.Drawing.Color.Transparent
        Me.tabSceneLocations.Controls.Add(Me.TableLayoutPanel2)
        Me.tabSceneLocations.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneLocations.Name = "tabSceneLocations"
        Me.tabSceneLocations.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneLocations.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneLocations.TabIndex = 3
        Me.tabSceneLocations.Text = "Locations"
        Me.tabSceneLocations.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ListLocAll, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ListLocUsed, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 144.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(583, 144)
        Me.TableLayoutPanel2.TabIndex = 17
        '
        'ListLocAll
        '
        Me.ListLocAll.AllowDrop = True
        Me.ListLocAll.BackColor = System.Drawing.SystemColors.Window
        Me.ListLocAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListLocAll.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.__ListLoc_1_ColumnHeader_1})
        Me.ListLocAll.ContextMenuStrip = Me.ctxAllListsRC
        Me.ListLocAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListLocAll.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListLocAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListLocAll.HideSelection = False
        Me.ListLocAll.Location = New System.Drawing.Point(294, 3)
        Me.ListLocAll.Name = "ListLocAll"
        Me.ListLocAll.Size = New System.Drawing.Size(286, 138)
        Me.ListLocAll.SmallImageList = Me.ImageList2
        Me.ListLocAll.TabIndex = 14
        Me.ListLocAll.UseCompatibleStateImageBehavior = False
        Me.ListLocAll.View = System.Windows.Forms.View.Details
        '
        '__ListLoc_1_ColumnHeader_1
        '
        Me.__ListLoc_1_ColumnHeader_1.Text = "All locations"
        Me.__ListLoc_1_ColumnHeader_1.Width = 294
        '
        'ListLocUsed
        '
        Me.ListLocUsed.AllowDrop = True
        Me.ListLocUsed.BackColor = System.Drawing.SystemColors.Window
        Me.ListLocUsed.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListLocUsed.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.__ListLoc_0_ColumnHeader_1})
        Me.ListLocUsed.ContextMenuStrip = Me.ctxListsRC
        Me.ListLocUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListLocUsed.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListLocUsed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListLocUsed.HideSelection = False
        Me.ListLocUsed.Location = New System.Drawing.Point(3, 3)
        Me.ListLocUsed.Name = "ListLocUsed"
        Me.ListLocUsed.Size = New System.Drawing.Size(285, 138)
        Me.ListLocUsed.SmallImageList = Me.ImageList2
        Me.ListLocUsed.TabIndex = 13
        Me.ListLocUsed.UseCompatibleStateImageBehavior = False
        Me.ListLocUsed.View = System.Windows.Forms.View.Details
        '
        '__ListLoc_0_ColumnHeader_1
        '
        Me.__ListLoc_0_ColumnHeader_1.Text = "In this scene"
        Me.__ListLoc_0_ColumnHeader_1.Width = 294
        '
        'tabSceneItems
        '
        Me.tabSceneItems.Controls.Add(Me.TableLayoutPanel1)
        Me.tabSceneItems.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneItems.Name = "tabSceneItems"
        Me.tabSceneItems.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneItems.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneItems.TabIndex = 4
        Me.tabSceneItems.Text = "Items"
        Me.tabSceneItems.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ListItemsAll, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ListItemsUsed, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(583, 144)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'ListItemsAll
        '
        Me.ListItemsAll.AllowDrop = True
        Me.ListItemsAll.BackColor = System.Drawing.SystemColors.Window
        Me.ListItemsAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListItemsAll.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.__ListItems_1_ColumnHeader_1})
        Me.ListItemsAll.ContextMenuStrip = Me.ctxAllListsRC
        Me.ListItemsAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListItemsAll.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListItemsAll.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListItemsAll.HideSelection = False
        Me.ListItemsAll.Location = New System.Drawing.Point(294, 3)
        Me.ListItemsAll.Name = "ListItemsAll"
        Me.ListItemsAll.Size = New System.Drawing.Size(286, 138)
        Me.ListItemsAll.SmallImageList = Me.ImageList2
        Me.ListItemsAll.TabIndex = 9
        Me.ListItemsAll.UseCompatibleStateImageBehavior = False
        Me.ListItemsAll.View = System.Windows.Forms.View.Details
        '
        '__ListItems_1_ColumnHeader_1
        '
        Me.__ListItems_1_ColumnHeader_1.Text = "All items"
        Me.__ListItems_1_ColumnHeader_1.Width = 294
        '
        'ListItemsUsed
        '
        Me.ListItemsUsed.AllowDrop = True
        Me.ListItemsUsed.BackColor = System.Drawing.SystemColors.Window
        Me.ListItemsUsed.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListItemsUsed.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.__ListItems_0_ColumnHeader_1})
        Me.ListItemsUsed.ContextMenuStrip = Me.ctxListsRC
        Me.ListItemsUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListItemsUsed.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListItemsUsed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListItemsUsed.HideSelection = False
        Me.ListItemsUsed.Location = New System.Drawing.Point(3, 3)
        Me.ListItemsUsed.Name = "ListItemsUsed"
        Me.ListItemsUsed.Size = New System.Drawing.Size(285, 138)
        Me.ListItemsUsed.SmallImageList = Me.ImageList2
        Me.ListItemsUsed.TabIndex = 8
        Me.ListItemsUsed.UseCompatibleStateImageBehavior = False
        Me.ListItemsUsed.View = System.Windows.Forms.View.Details
        '
        '__ListItems_0_ColumnHeader_1
        '
        Me.__ListItems_0_ColumnHeader_1.Text = "In this scene"
        Me.__ListItems_0_ColumnHeader_1.Width = 294
        '
        'tabSceneNotes
        '
        Me.tabSceneNotes.Controls.Add(Me.cmdSaveSceneNotes)
        Me.tabSceneNotes.Controls.Add(Me.txtSceneNotes)
        Me.tabSceneNotes.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneNotes.Name = "tabSceneNotes"
        Me.tabSceneNotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneNotes.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneNotes.TabIndex = 6
        Me.tabSceneNotes.Text = "Scene Notes"
        Me.tabSceneNotes.UseVisualStyleBackColor = True
        '
        'cmdSaveSceneNotes
        '
        Me.cmdSaveSceneNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveSceneNotes.Location = New System.Drawing.Point(522, 234)
        Me.cmdSaveSceneNotes.Name = "cmdSaveSceneNotes"
        Me.cmdSaveSceneNotes.Size = New System.Drawing.Size(61, 30)
        Me.cmdSaveSceneNotes.TabIndex = 43
        Me.cmdSaveSceneNotes.Text = "Save"
        Me.cmdSaveSceneNotes.UseVisualStyleBackColor = True
        '
        'tabSceneGoals
        '
        Me.tabSceneGoals.Controls.Add(Me.cmdSaveGoals)
        Me.tabSceneGoals.Controls.Add(Me.TableLayoutGoals)
        Me.tabSceneGoals.Location = New System.Drawing.Point(4, 30)
        Me.tabSceneGoals.Name = "tabSceneGoals"
        Me.tabSceneGoals.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSceneGoals.Size = New System.Drawing.Size(589, 150)
        Me.tabSceneGoals.TabIndex = 5
        Me.tabSceneGoals.Text = "Goals"
        Me.tabSceneGoals.UseVisualStyleBackColor = True
        '
        'cmdSaveGoals
        '
        Me.cmdSaveGoals.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveGoals.Location = New System.Drawing.Point(518, 234)
        Me.cmdSaveGoals.Name = "cmdSaveGoals"
        Me.cmdSaveGoals.Size = New System.Drawing.Size(61, 30)
        Me.cmdSaveGoals.TabIndex = 42
        Me.cmdSaveGoals.Text = "Save"
        Me.cmdSaveGoals.UseVisualStyleBackColor = True
        '
        'TableLayoutGoals
        '
        Me.TableLayoutGoals.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutGoals.ColumnCount = 2
        Me.TableLayoutGoals.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.14487!))
        Me.TableLayoutGoals.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.85513!))
        Me.TableLayoutGoals.Controls.Add(Me.lblGoal, 0, 0)
        Me.TableLayoutGoals.Controls.Add(Me.txtOutcome, 1, 2)
        Me.TableLayoutGoals.Controls.Add(Me.txtConflict, 1, 1)
        Me.TableLayoutGoals.Controls.Add(Me.txtGoal, 1, 0)
        Me.TableLayoutGoals.Controls.Add(Me.lblConflict, 0, 1)
        Me.TableLayoutGoals.Controls.Add(Me.lblOutcome, 0, 2)
        Me.TableLayoutGoals.Location = New System.Drawing.Point(3, 66)
        Me.TableLayoutGoals.MinimumSize = New System.Drawing.Size(0, 81)
        Me.TableLayoutGoals.Name = "TableLayoutGoals"
        Me.TableLayoutGoals.RowCount = 3
        Me.TableLayoutGoals.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.44259!))
        Me.TableLayoutGoals.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.11148!))
        Me.TableLayoutGoals.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.44593!))
        Me.TableLayoutGoals.Size = New System.Drawing.Size(579, 81)
        Me.TableLayoutGoals.TabIndex = 41
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProject, Me.mnuPrint, Me.mnuSearch, Me.mnuChapters, Me.mnuScene, Me.mnuChar, Me.mnuLocations, Me.mnuItems, Me.mnuTools, Me.mnuLocalise, Me.mnuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1002, 29)
        Me.MainMenu1.TabIndex = 42
        '
        'mnuProject
        '
        Me.mnuProject.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewProj, Me.mnuProjectGen, Me.pbarcreatetext, Me.mnuLoadProj, Me.OpenProjectFolderToolStripMenuItem, Me.mnuOpenRecent, Me.ImportFileToolStripMenuItem, Me.ImportDataToolStripMenuItem, Me.ApplyOutlineToolStripMenuItem, Me.pbart, Me.mnuPrintProject, Me.ToolStripSeparator25, Me.mnuSaveProj, Me.mnuSaveAs, Me.mnuExportProj, Me.mnuExportSelectedChapters, Me.ExportSelectedScenesToolStripMenuItem, Me.mnuExportData, Me.pbarm, Me.mnuCloseProject, Me.mnubar33, Me.LoadPreviousProjectOnStartupToolStripMenuItem, Me.mnuSettings, Me.ToolStripSeparator7, Me.mnuConfirmExit})
        Me.mnuProject.Name = "mnuProject"
        Me.mnuProject.Size = New System.Drawing.Size(70, 25)
        Me.mnuProject.Text = "Project"
        '
        'mnuNewProj
        '
        Me.mnuNewProj.Name = "mnuNewProj"
        Me.mnuNewProj.Size = New System.Drawing.Size(305, 26)
        Me.mnuNewProj.Text = "Create Empty Project"
        '
        'mnuProjectGen
        '
        Me.mnuProjectGen.Name = "mnuProjectGen"
        Me.mnuProjectGen.Size = New System.Drawing.Size(305, 26)
        Me.mnuProjectGen.Text = "New Project Wizard"
        '
        'pbarcreatetext
        '
        Me.pbarcreatetext.Name = "pbarcreatetext"
        Me.pbarcreatetext.Size = New System.Drawing.Size(302, 6)
        '
        'mnuLoadProj
        '
        Me.mnuLoadProj.Name = "mnuLoadProj"
        Me.mnuLoadProj.Size = New System.Drawing.Size(305, 26)
        Me.mnuLoadProj.Text = "Open Project"
        '
        'OpenProjectFolderToolStripMenuItem
        '
        Me.OpenProjectFolderToolStripMenuItem.Name = "OpenProjectFolderToolStripMenuItem"
        Me.OpenProjectFolderToolStripMenuItem.Size = New System.Drawing.Size(305, 26)
        Me.OpenProjectFolderToolStripMenuItem.Text = "Open Project Folder"
        '
        'mnuOpenRecent
        '
        Me.mnuOpenRecent.Name = "mnuOpenRecent"
        Me.mnuOpenRecent.Size = New System.Drawing.Size(305, 26)
        Me.mnuOpenRecent.Text = "Recent Projects"
        '
        'ImportFileToolStripMenuItem
        '
        Me.ImportFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImportProject, Me.mnuImportSceneFile, Me.ToolStripSeparator6, Me.mnuImportyWriter2, Me.mnuImportyWriter3, Me.mnuImportyWriter4})
        Me.ImportFileToolStripMenuItem.Name = "ImportFileToolStripMenuItem"
        Me.ImportFileToolStripMenuItem.Size = New System.Drawing.Size(305, 26)
        Me.ImportFileToolStripMenuItem.Text = "Import into new project"
        '
        'mnuImportProject
        '
        Me.mnuImportProject.Name = "mnuImportProject"
        Me.mnuImportProject.Size = New System.Drawing.Size(382, 26)
        Me.mnuImportProject.Text = "Import a work in progress"
        Me.mnuImportProject.ToolTipText = "Import an RTF or TXT file with chapter headings and scenes separated by '* * *'"
        '
        'mnuImportSceneFile
        '
        Me.mnuImportSceneFile.Name = "mnuImportSceneFile"
        Me.mnuImportSceneFile.Size = New System.Drawing.Size(382, 26)
        Me.mnuImportSceneFile.Text = "Convert an outline into chapters and scenes"
        Me.mnuImportSceneFile.ToolTipText = "One paragraph per scene. First sentence is the scene title, the rest is the descr" & _
            "iption."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(379, 6)
        '
        'mnuImportyWriter2
        '
        Me.mnuImportyWriter2.Name = "mnuImportyWriter2"
        Me.mnuImportyWriter2.Size = New System.Drawing.Size(382, 26)
        Me.mnuImportyWriter2.Text = "Import yWriter2 Project"
        '
        'mnuImportyWriter3
        '
        Me.mnuImportyWriter3.Name = "mnuImportyWriter3"
        Me.mnuImportyWriter3.Size = New System.Drawing.Size(382, 26)
        Me.mnuImportyWriter3.Text = "Import yWriter3 Project"
        '
        'mnuImportyWriter4
        '
        Me.mnuImportyWriter4.Name = "mnuImportyWriter4"
        Me.mnuImportyWriter4.Size = New System.Drawing.Size(382, 26)
        Me.mnuImportyWriter4.Text = "Import yWriter4 Project"
        '
        'ImportDataToolStripMenuItem
        '
        Me.ImportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScenesToolStripMenuItem, Me.ImportCharactersToolStripMenuItem, Me.ImportLocationsToolStripMenuItem, Me.ImportItemsToolStripMenuItem, Me.ToolStripSeparator16, Me.AppendYWriter5ProjectToolStripMenuItem})
        Me.ImportDataToolStripMenuItem.Name = "ImportDataToolStripMenuItem"
        Me.ImportDataToolStripMenuItem.Size = New System.Drawing.Size(305, 26)
        Me.ImportDataToolStripMenuItem.Text = "Import into current project"
        '
        'ScenesToolStripMenuItem
        '
        Me.ScenesToolStripMenuItem.Name = "ScenesToolStripMenuItem"
        Me.ScenesToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.ScenesToolStripMenuItem.Text = "Scenes (RTF/TXT files)"
        Me.ScenesToolStripMenuItem.ToolTipText = "Read one or more TXT or RTF files into the selected chapter as new scenes"
        '
        'ImportCharactersToolStripMenuItem
        '
        Me.ImportCharactersToolStripMenuItem.Name = "ImportCharactersToolStripMenuItem"
        Me.ImportCharactersToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.ImportCharactersToolStripMenuItem.Text = "Characters"
        Me.ImportCharactersToolStripMenuItem.ToolTipText = "Imports a yWriter 5 character export file"
        '
        'ImportLocationsToolStripMenuItem
        '
        Me.ImportLocationsToolStripMenuItem.Name = "ImportLocationsToolStripMenuItem"
        Me.ImportLocationsToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.ImportLocationsToolStripMenuItem.Text = "Locations"
        Me.ImportLocationsToolStripMenuItem.ToolTipText = "Imports a yWriter 5 location export file"
        '
        'ImportItemsToolStripMenuItem
        '
        Me.ImportItemsToolStripMenuItem.Name = "ImportItemsToolStripMenuItem"
        Me.ImportItemsToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.ImportItemsToolStripMenuItem.Text = "Items"
        Me.ImportItemsToolStripMenuItem.ToolTipText = "Imports a yWriter 5 items export file"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(252, 6)
        '
        'AppendYWriter5ProjectToolStripMenuItem
        '
        Me.AppendYWriter5ProjectToolStripMenuItem.Name = "AppendYWriter5ProjectToolStripMenuItem"
        Me.AppendYWriter5ProjectToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.AppendYWriter5ProjectToolStripMenuItem.Text = "Append yWriter 5 project"
        Me.AppendYWriter5ProjectToolStripMenuItem.ToolTipText = "Appends another yWriter 5 project to this one"
        '
        'ApplyOutlineToolStripMenuItem
        '
        Me.ApplyOutlineToolStripMenuItem.Name = "ApplyOutlineToolStripMenuItem"
        Me.ApplyOutlineToolStripMenuItem.Size = New System.Drawing.Size(305, 26)
        Me.ApplyOutlineToolStripMenuItem.Text = "Apply Outline"
        '
        'pbart
        '
        Me.pbart.Name = "pbart"
        Me.pbart.Size = New System.Drawing.Size(302, 6)
        '
        'mnuPrintProject
        '
        Me.mnuPrintProject.Name = "mnuPrintProject"
        Me.mnuPrintProject.Size = New System.Drawing.Size(305, 26)
        Me.mnuPrintProject.Text = "Print Project"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(302, 6)
        '
        'mnuSaveProj
        '
        Me.mnuSaveProj.Name = "mnuSaveProj"
        Me.mnuSaveProj.Size = New System.Drawing.Size(305, 26)
        Me.mnuSaveProj.Text = "Save Project"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(305, 26)
        Me.mnuSaveAs.Text = "Save Project as..."
        Me.mnuSaveAs.Visible = False
        '
        'mnuExportProj
        '
        Me.mnuExportProj.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHTML, Me.mnuCombineFiles, Me.mnuExportToRTF, Me.tsmExportRTFChapters, Me.ToolStripSeparator29, Me.tsbExportToLaTeX, Me.LaTeXHelpToolStripMenuItem, Me.ToolStripSeparator30, Me.ToEbookToolStripMenuItem, Me.ToEbooktoChaptersToolStripMenuItem, Me.EbookHelpToolStripMenuItem, Me.mnuExportNano, Me.mnuExportOutline, Me.mnuSaveSynopsis, Me.mnuExportTimeline, Me.mnuExportDesc, Me.ToolStripSeparator31, Me.EditCustomExportersToolStripMenuItem})
        Me.mnuExportProj.Name = "mnuExportProj"
        Me.mnuExportProj.Size = New System.Drawing.Size(305, 26)
        Me.mnuExportProj.Text = "Export Project..."
        '
        'mnuExportHTML
        '
        Me.mnuExportHTML.Name = "mnuExportHTML"
        Me.mnuExportHTML.Size = New System.Drawing.Size(294, 26)
        Me.mnuExportHTML.Text = "to HTML"
        '
        'mnuCombineFiles
        '
        Me.mnuCombineFiles.Name = "mnuCombineFiles"
        Me.mnuCombineFiles.Size = New System.Drawing.Size(294, 26)
        Me.mnuCombineFiles.Text = "to Text"
        '
        'mnuExportToRTF
        '
        Me.mnuExportToRTF.Name = "mnuExportToRTF"
        Me.mnuExportToRTF.Size = New System.Drawing.Size(294, 26)
        Me.mnuExportToRTF.Text = "to RTF"
        '
        'tsmExportRTFChapters
        '
        Me.tsmExportRTFChapters.Name = "tsmExportRTFChapters"
        Me.tsmExportRTFChapters.Size = New System.Drawing.Size(294, 26)
        Me.tsmExportRTFChapters.Text = "to RTF (One file per chapter)"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(291, 6)
        '
        'tsbExportToLaTeX
        '
        Me.tsbExportToLaTeX.Name = "tsbExportToLaTeX"
        Me.tsbExportToLaTeX.Size = New System.Drawing.Size(294, 26)
        Me.tsbExportToLaTeX.Text = "to LaTeX"
        '
        'LaTeXHelpToolStripMenuItem
        '
        Me.LaTeXHelpToolStripMenuItem.Name = "LaTeXHelpToolStripMenuItem"
        Me.LaTeXHelpToolStripMenuItem.Size = New System.Drawing.Size(294, 26)
        Me.LaTeXHelpToolStripMenuItem.Text = "... LaTeX help"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(291, 6)
        '
        'ToEbookToolStripMenuItem
        '
        Me.ToEbookToolStripMenuItem.Name = "ToEbookToolStripMenuItem"
        Me.ToEbookToolStripMenuItem.Size = New System.Drawing.Size(294, 26)
        Me.ToEbookToolStripMenuItem.Text = "to Ebook"
        Me.ToEbookToolStripMenuItem.ToolTipText = "Creates one html file per chapter plus an index file. Suitable for importing into " & _
            "Calibre."
        '
        'ToEbooktoChaptersToolStripMenuItem
        '
        Me.ToEbooktoChaptersToolStripMenuItem.Name = "ToEbooktoChaptersToolStripMenuItem"
        Me.ToEbooktoChaptersToolStripMenuItem.Size = New System.Drawing.Size(294, 26)
        Me.ToEbooktoChaptersToolStripMenuItem.Text = "to Ebook (chapters)"
        '
        'EbookHelpToolStripMenuItem
        '
        Me.EbookHelpToolStripMenuItem.Name = "EbookHelpToolStripMenuItem"
        Me.EbookHelpToolStripMenuItem.Size = New System.Drawing.Size(294, 26)
        Me.EbookHelpToolStripMenuItem.Text = "... ebook help"
        '
        'mnuExportNano
        '
        Me.mnuExportNano.Name = "mnuExportNano"
        Me.mnuExportNano.Size = New System.Drawing.Size(294, 26)
        Me.mnuExportNano.Text = "to Nanowrimo Obfuscated Text"
        '
        'mnuExportOutline
        '
        Me.mnuExportOutline.Name = "mnuExportOutline"
        Me.mnuExportOutline.Size = New System.Drawing.Size(294, 26)
        Me.mnuExportOutline.Text = "Outline"
        '
        'mnuSaveSynopsis
        '
        Me.mnuSaveSynopsis.Name = "mnuSaveSynopsis"
        Me.mnuSaveSynopsis.Size = New System.Drawing.Size(294, 26)
        Me.mnuSaveSynopsis.Text = "Synopsis"
        '
        'mnuExportTimeline
        '
        Me.mnuExportTimeline.Name = "mnuExportTimeline"
        Me.mnuExportTimeline.Size = New System.Drawing.Size(294, 26)
        Me.mnuExportTimeline.Text = "Synopsis with HTML Timeline"
        '
        'mnuExportDesc
        '
        Me.mnuExportDesc.Name = "mnuExportDesc"
        Me.mnuExportDesc.Size = New System.Drawing.Size(294, 26)
        Me.mnuExportDesc.Text = "Scene descriptions"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(291, 6)
        '
        'EditCustomExportersToolStripMenuItem
        '
        Me.EditCustomExportersToolStripMenuItem.Name = "EditCustomExportersToolStripMenuItem"
        Me.EditCustomExportersToolStripMenuItem.Size = New System.Drawing.Size(294, 26)
        Me.EditCustomExportersToolStripMenuItem.Text = "Edit Custom Exports"
        '
        'mnuExportSelectedChapters
        '
        Me.mnuExportSelectedChapters.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToRTFToolStripMenuItem, Me.ToYWriter5FormatToolStripMenuItem})
        Me.mnuExportSelectedChapters.Name = "mnuExportSelectedChapters"
        Me.mnuExportSelectedChapters.Size = New System.Drawing.Size(305, 26)
        Me.mnuExportSelectedChapters.Text = "Export Selected Chapter(s)"
        '
        'ToRTFToolStripMenuItem
        '
        Me.ToRTFToolStripMenuItem.Name = "ToRTFToolStripMenuItem"
        Me.ToRTFToolStripMenuItem.Size = New System.Drawing.Size(183, 26)
        Me.ToRTFToolStripMenuItem.Text = "To RTF"
        '
        'ToYWriter5FormatToolStripMenuItem
        '
        Me.ToYWriter5FormatToolStripMenuItem.Name = "ToYWriter5FormatToolStripMenuItem"
        Me.ToYWriter5FormatToolStripMenuItem.Size = New System.Drawing.Size(183, 26)
        Me.ToYWriter5FormatToolStripMenuItem.Text = "To YW5 format"
        '
        'ExportSelectedScenesToolStripMenuItem
        '
        Me.ExportSelectedScenesToolStripMenuItem.Name = "ExportSelectedScenesToolStripMenuItem"
        Me.ExportSelectedScenesToolStripMenuItem.Size = New System.Drawing.Size(305, 26)
        Me.ExportSelectedScenesToolStripMenuItem.Text = "Export Selected Scene(s)"
        Me.ExportSelectedScenesToolStripMenuItem.Visible = False
        '
        'mnuExportData
        '
        Me.mnuExportData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmExportChar, Me.tsmExportLocations, Me.tsmExportItems, Me.ToolStripSeparator32, Me.ProjectNotesToolStripMenuItem})
        Me.mnuExportData.Name = "mnuExportData"
        Me.mnuExportData.Size = New System.Drawing.Size(305, 26)
        Me.mnuExportData.Text = "Export Data"
        '
        'tsmExportChar
        '
        Me.tsmExportChar.Name = "tsmExportChar"
        Me.tsmExportChar.Size = New System.Drawing.Size(173, 26)
        Me.tsmExportChar.Text = "Characters"
        '
        'tsmExportLocations
        '
        Me.tsmExportLocations.Name = "tsmExportLocations"
        Me.tsmExportLocations.Size = New System.Drawing.Size(173, 26)
        Me.tsmExportLocations.Text = "Locations"
        '
        'tsmExportItems
        '
        Me.tsmExportItems.Name = "tsmExportItems"
        Me.tsmExportItems.Size = New System.Drawing.Size(173, 26)
        Me.tsmExportItems.Text = "Items"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(170, 6)
        '
        'ProjectNotesToolStripMenuItem
        '
        Me.ProjectNotesToolStripMenuItem.Name = "ProjectNotesToolStripMenuItem"
        Me.ProjectNotesToolStripMenuItem.Size = New System.Drawing.Size(173, 26)
        Me.ProjectNotesToolStripMenuItem.Text = "Project Notes"
        '
        'pbarm
        '
        Me.pbarm.Name = "pbarm"
        Me.pbarm.Size = New System.Drawing.Size(302, 6)
        '
        'mnuCloseProject
        '
        Me.mnuCloseProject.Name = "mnuCloseProject"
        Me.mnuCloseProject.Size = New System.Drawing.Size(305, 26)
        Me.mnuCloseProject.Text = "Close Project"
        '
        'mnubar33
        '
        Me.mnubar33.Name = "mnubar33"
        Me.mnubar33.Size = New System.Drawing.Size(302, 6)
        '
        'LoadPreviousProjectOnStartupToolStripMenuItem
        '
        Me.LoadPreviousProjectOnStartupToolStripMenuItem.Checked = True
        Me.LoadPreviousProjectOnStartupToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LoadPreviousProjectOnStartupToolStripMenuItem.Name = "LoadPreviousProjectOnStartupToolStripMenuItem"
        Me.LoadPreviousProjectOnStartupToolStripMenuItem.Size = New System.Drawing.Size(305, 26)
        Me.LoadPreviousProjectOnStartupToolStripMenuItem.Text = "Load previous project on startup"
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(305, 26)
        Me.mnuSettings.Text = "Project Settings"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(302, 6)
        '
        'mnuConfirmExit
        '
        Me.mnuConfirmExit.Name = "mnuConfirmExit"
        Me.mnuConfirmExit.Size = New System.Drawing.Size(305, 26)
        Me.mnuConfirmExit.Text = "Exit"
        '
        'mnuPrint
        '
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintWorkSched, Me.SynopsisToolStripMenuItem, Me.ToolStripSeparator15, Me.mnuDailyWritingTargetToolStripMenuItem, Me.OneDayWritingWorksheetToolStripMenuItem, Me.SetReportWidthToolStripMenuItem})
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(76, 25)
        Me.mnuPrint.Text = "Reports"
        '
        'mnuPrintWorkSched
        '
        Me.mnuPrintWorkSched.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintOnStatus0, Me.mnuPrintOnStatus1, Me.mnuPrintOnStatus2, Me.mnuPrintOnStatus3, Me.mnuPrintOnStatus4})
        Me.mnuPrintWorkSched.Name = "mnuPrintWorkSched"
        Me.mnuPrintWorkSched.Size = New System.Drawing.Size(267, 26)
        Me.mnuPrintWorkSched.Text = "Work Schedule"
        '
        'mnuPrintOnStatus0
        '
        Me.mnuPrintOnStatus0.Name = "mnuPrintOnStatus0"
        Me.mnuPrintOnStatus0.Size = New System.Drawing.Size(171, 26)
        Me.mnuPrintOnStatus0.Tag = "0"
        Me.mnuPrintOnStatus0.Text = "Complete"
        '
        'mnuPrintOnStatus1
        '
        Me.mnuPrintOnStatus1.Name = "mnuPrintOnStatus1"
        Me.mnuPrintOnStatus1.Size = New System.Drawing.Size(171, 26)
        Me.mnuPrintOnStatus1.Tag = "1"
        Me.mnuPrintOnStatus1.Text = "Outline only"
        '
        'mnuPrintOnStatus2
        '
        Me.mnuPrintOnStatus2.Name = "mnuPrintOnStatus2"
        Me.mnuPrintOnStatus2.Size = New System.Drawing.Size(171, 26)
        Me.mnuPrintOnStatus2.Tag = "2"
        Me.mnuPrintOnStatus2.Text = "Draft only"
        '
        'mnuPrintOnStatus3
        '
        Me.mnuPrintOnStatus3.Name = "mnuPrintOnStatus3"
        Me.mnuPrintOnStatus3.Size = New System.Drawing.Size(171, 26)
        Me.mnuPrintOnStatus3.Tag = "3"
        Me.mnuPrintOnStatus3.Text = "1st Edit only"
        '
        'mnuPrintOnStatus4
        '
        Me.mnuPrintOnStatus4.Name = "mnuPrintOnStatus4"
        Me.mnuPrintOnStatus4.Size = New System.Drawing.Size(171, 26)
        Me.mnuPrintOnStatus4.Tag = "4"
        Me.mnuPrintOnStatus4.Text = "2nd Edit only"
        '
        'SynopsisToolStripMenuItem
        '
        Me.SynopsisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintSummary, Me.mnuPrintSynopsis, Me.mnuPrintFullSynopsis})
        Me.SynopsisToolStripMenuItem.Name = "SynopsisToolStripMenuItem"
        Me.SynopsisToolStripMenuItem.Size = New System.Drawing.Size(267, 26)
        Me.SynopsisToolStripMenuItem.Text = "Synopsis"
        '
        'mnuPrintSummary
        '
        Me.mnuPrintSummary.Name = "mnuPrintSummary"
        Me.mnuPrintSummary.Size = New System.Drawing.Size(358, 26)
        Me.mnuPrintSummary.Text = "Summary (Short scene descriptions)"
        '
        'mnuPrintSynopsis
        '
        Me.mnuPrintSynopsis.Name = "mnuPrintSynopsis"
        Me.mnuPrintSynopsis.Size = New System.Drawing.Size(358, 26)
        Me.mnuPrintSynopsis.Text = "Brief Synopsis (Long scene descriptions)"
        '
        'mnuPrintFullSynopsis
        '
        Me.mnuPrintFullSynopsis.Name = "mnuPrintFullSynopsis"
        Me.mnuPrintFullSynopsis.Size = New System.Drawing.Size(358, 26)
        Me.mnuPrintFullSynopsis.Text = "Full Synopsis (Both descriptions)"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(264, 6)
        '
        'mnuDailyWritingTargetToolStripMenuItem
        '
        Me.mnuDailyWritingTargetToolStripMenuItem.Name = "mnuDailyWritingTargetToolStripMenuItem"
        Me.mnuDailyWritingTargetToolStripMenuItem.Size = New System.Drawing.Size(267, 26)
        Me.mnuDailyWritingTargetToolStripMenuItem.Text = "Daily Writing Target"
        '
        'OneDayWritingWorksheetToolStripMenuItem
        '
        Me.OneDayWritingWorksheetToolStripMenuItem.Name = "OneDayWritingWorksheetToolStripMenuItem"
        Me.OneDayWritingWorksheetToolStripMenuItem.Size = New System.Drawing.Size(267, 26)
        Me.OneDayWritingWorksheetToolStripMenuItem.Text = "One day writing worksheet"
        Me.OneDayWritingWorksheetToolStripMenuItem.ToolTipText = "Prints a generic writing worksheet"
        '
        'SetReportWidthToolStripMenuItem
        '
        Me.SetReportWidthToolStripMenuItem.Name = "SetReportWidthToolStripMenuItem"
        Me.SetReportWidthToolStripMenuItem.Size = New System.Drawing.Size(267, 26)
        Me.SetReportWidthToolStripMenuItem.Text = "Set report width"
        '
        'mnuSearch
        '
        Me.mnuSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFind, Me.cmdFindNext, Me.mnuFindPrev, Me.mnubar3, Me.mnuGlobalReplace, Me.pbarxz, Me.mnuNull})
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.Size = New System.Drawing.Size(69, 25)
        Me.mnuSearch.Text = "Search"
        '
        'mnuFind
        '
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.Size = New System.Drawing.Size(264, 26)
        Me.mnuFind.Text = "Find (Ctrl-F)"
        '
        'cmdFindNext
        '
        Me.cmdFindNext.Name = "cmdFindNext"
        Me.cmdFindNext.Size = New System.Drawing.Size(264, 26)
        Me.cmdFindNext.Text = "Find Next (F3)"
        '
        'mnuFindPrev
        '
        Me.mnuFindPrev.Name = "mnuFindPrev"
        Me.mnuFindPrev.Size = New System.Drawing.Size(264, 26)
    End Sub

End Class
End Namespace
