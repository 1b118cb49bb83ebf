Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPickChapters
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

    Public WithEvents cmdAll As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmbLastChapter As System.Windows.Forms.ComboBox
    Public WithEvents cmbFirstChapter As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAll = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.txtTags = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmbLastChapter = New System.Windows.Forms.ComboBox()
        Me.cmbFirstChapter = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUnused = New System.Windows.Forms.CheckBox()
        Me.lblTags = New System.Windows.Forms.Label()
        Me.lblVP = New System.Windows.Forms.Label()
        Me.cmbVP = New System.Windows.Forms.ComboBox()
        Me.lblPrinterPrompt = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.optAllPresets = New System.Windows.Forms.RadioButton()
        Me.optPresets = New System.Windows.Forms.RadioButton()
        Me.optChapters = New System.Windows.Forms.RadioButton()
        Me.GroupBoxPresets = New System.Windows.Forms.GroupBox()
        Me.cmdEditPresets = New System.Windows.Forms.Button()
        Me.cmbPresets = New System.Windows.Forms.ComboBox()
        Me.GroupBoxChapters = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout
        Me.GroupBoxPresets.SuspendLayout
        Me.GroupBoxChapters.SuspendLayout
        Me.SuspendLayout
        '
        'cmdAll
        '
        Me.cmdAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAll.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAll.Location = New System.Drawing.Point(325, 400)
        Me.cmdAll.Name = "cmdAll"
        Me.cmdAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAll.Size = New System.Drawing.Size(70, 37)
        Me.cmdAll.TabIndex = 6
        Me.cmdAll.Text = "All"
        Me.ToolTip1.SetToolTip(Me.cmdAll, "Select all files")
        Me.cmdAll.UseVisualStyleBackColor = true
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(418, 400)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOk.Size = New System.Drawing.Size(70, 37)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.cmdOk, "Use the chosen range of files")
        Me.cmdOk.UseVisualStyleBackColor = true
        '
        'txtTags
        '
        Me.txtTags.Location = New System.Drawing.Point(147, 263)
        Me.txtTags.Name = "txtTags"
        Me.txtTags.Size = New System.Drawing.Size(259, 23)
        Me.txtTags.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtTags, "Only prints scenes with these tags")
        Me.txtTags.Visible = false
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(12, 400)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(75, 37)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = true
        '
        'cmbLastChapter
        '
        Me.cmbLastChapter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmbLastChapter.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLastChapter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbLastChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLastChapter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmbLastChapter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLastChapter.Location = New System.Drawing.Point(98, 55)
        Me.cmbLastChapter.Name = "cmbLastChapter"
        Me.cmbLastChapter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLastChapter.Size = New System.Drawing.Size(241, 24)
        Me.cmbLastChapter.TabIndex = 1
        '
        'cmbFirstChapter
        '
        Me.cmbFirstChapter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmbFirstChapter.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFirstChapter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFirstChapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFirstChapter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmbFirstChapter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFirstChapter.Location = New System.Drawing.Point(98, 22)
        Me.cmbFirstChapter.Name = "cmbFirstChapter"
        Me.cmbFirstChapter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFirstChapter.Size = New System.Drawing.Size(241, 24)
        Me.cmbFirstChapter.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(14, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(78, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Last File:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 19)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "1st File:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkUnused
        '
        Me.chkUnused.AutoSize = true
        Me.chkUnused.Location = New System.Drawing.Point(129, 228)
        Me.chkUnused.Name = "chkUnused"
        Me.chkUnused.Size = New System.Drawing.Size(234, 20)
        Me.chkUnused.TabIndex = 7
        Me.chkUnused.Text = "Include unused chapters/scenes"
        Me.chkUnused.UseVisualStyleBackColor = true
        '
        'lblTags
        '
        Me.lblTags.BackColor = System.Drawing.SystemColors.Control
        Me.lblTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTags.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTags.Location = New System.Drawing.Point(60, 266)
        Me.lblTags.Name = "lblTags"
        Me.lblTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTags.Size = New System.Drawing.Size(78, 19)
        Me.lblTags.TabIndex = 3
        Me.lblTags.Text = "Tags:"
        Me.lblTags.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTags.Visible = false
        '
        'lblVP
        '
        Me.lblVP.BackColor = System.Drawing.SystemColors.Control
        Me.lblVP.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVP.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVP.Location = New System.Drawing.Point(60, 301)
        Me.lblVP.Name = "lblVP"
        Me.lblVP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVP.Size = New System.Drawing.Size(78, 19)
        Me.lblVP.TabIndex = 3
        Me.lblVP.Text = "Viewpoint:"
        Me.lblVP.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblVP.Visible = false
        '
        'cmbVP
        '
        Me.cmbVP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVP.FormattingEnabled = true
        Me.cmbVP.Location = New System.Drawing.Point(147, 298)
        Me.cmbVP.Name = "cmbVP"
        Me.cmbVP.Size = New System.Drawing.Size(259, 24)
        Me.cmbVP.TabIndex = 9
        Me.cmbVP.Visible = false
        '
        'lblPrinterPrompt
        '
        Me.lblPrinterPrompt.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrinterPrompt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrinterPrompt.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblPrinterPrompt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinterPrompt.Location = New System.Drawing.Point(60, 335)
        Me.lblPrinterPrompt.Name = "lblPrinterPrompt"
        Me.lblPrinterPrompt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrinterPrompt.Size = New System.Drawing.Size(78, 19)
        Me.lblPrinterPrompt.TabIndex = 3
        Me.lblPrinterPrompt.Text = "Printer:"
        Me.lblPrinterPrompt.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPrinterPrompt.Visible = false
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrinter.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrinter.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinter.Location = New System.Drawing.Point(144, 335)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrinter.Size = New System.Drawing.Size(262, 19)
        Me.lblPrinter.TabIndex = 3
        Me.lblPrinter.Visible = false
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optAllPresets)
        Me.Panel1.Controls.Add(Me.optPresets)
        Me.Panel1.Controls.Add(Me.optChapters)
        Me.Panel1.Controls.Add(Me.GroupBoxPresets)
        Me.Panel1.Controls.Add(Me.GroupBoxChapters)
        Me.Panel1.Controls.Add(Me.lblTags)
        Me.Panel1.Controls.Add(Me.cmbVP)
        Me.Panel1.Controls.Add(Me.lblVP)
        Me.Panel1.Controls.Add(Me.txtTags)
        Me.Panel1.Controls.Add(Me.lblPrinterPrompt)
        Me.Panel1.Controls.Add(Me.chkUnused)
        Me.Panel1.Controls.Add(Me.lblPrinter)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(475, 369)
        Me.Panel1.TabIndex = 12
        '
        'optAllPresets
        '
        Me.optAllPresets.AutoSize = true
        Me.optAllPresets.Location = New System.Drawing.Point(11, 183)
        Me.optAllPresets.Name = "optAllPresets"
        Me.optAllPresets.Size = New System.Drawing.Size(438, 20)
        Me.optAllPresets.TabIndex = 13
        Me.optAllPresets.Text = "All Presets (Please ensure you've set a filename for each preset)"
        Me.optAllPresets.UseVisualStyleBackColor = true
        Me.optAllPresets.Visible = false
        '
        'optPresets
        '
        Me.optPresets.AutoSize = true
        Me.optPresets.Location = New System.Drawing.Point(11, 109)
        Me.optPresets.Name = "optPresets"
        Me.optPresets.Size = New System.Drawing.Size(77, 20)
        Me.optPresets.TabIndex = 13
        Me.optPresets.Text = "Presets"
        Me.optPresets.UseVisualStyleBackColor = true
        '
        'optChapters
        '
        Me.optChapters.AutoSize = true
        Me.optChapters.Checked = true
        Me.optChapters.Location = New System.Drawing.Point(11, 13)
        Me.optChapters.Name = "optChapters"
        Me.optChapters.Size = New System.Drawing.Size(87, 20)
        Me.optChapters.TabIndex = 13
        Me.optChapters.TabStop = true
        Me.optChapters.Text = "Chapters"
        Me.optChapters.UseVisualStyleBackColor = true
        '
        'GroupBoxPresets
        '
        Me.GroupBoxPresets.Controls.Add(Me.cmdEditPresets)
        Me.GroupBoxPresets.Controls.Add(Me.cmbPresets)
        Me.GroupBoxPresets.Location = New System.Drawing.Point(112, 109)
        Me.GroupBoxPresets.Name = "GroupBoxPresets"
        Me.GroupBoxPresets.Size = New System.Drawing.Size(345, 58)
        Me.GroupBoxPresets.TabIndex = 12
        Me.GroupBoxPresets.TabStop = false
        Me.GroupBoxPresets.Text = "Select a preset"
        Me.GroupBoxPresets.Visible = false
        '
        'cmdEditPresets
        '
        Me.cmdEditPresets.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdEditPresets.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditPresets.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditPresets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEditPresets.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdEditPresets.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditPresets.Location = New System.Drawing.Point(282, 21)
        Me.cmdEditPresets.Name = "cmdEditPresets"
        Me.cmdEditPresets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditPresets.Size = New System.Drawing.Size(57, 24)
        Me.cmdEditPresets.TabIndex = 6
        Me.cmdEditPresets.Text = "Edit"
        Me.cmdEditPresets.UseVisualStyleBackColor = true
        '
        'cmbPresets
        '
        Me.cmbPresets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmbPresets.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPresets.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPresets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPresets.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmbPresets.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPresets.Location = New System.Drawing.Point(17, 22)
        Me.cmbPresets.Name = "cmbPresets"
        Me.cmbPresets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPresets.Size = New System.Drawing.Size(250, 24)
        Me.cmbPresets.TabIndex = 1
        '
        'GroupBoxChapters
        '
        Me.GroupBoxChapters.Controls.Add(Me.Label1)
        Me.GroupBoxChapters.Controls.Add(Me.cmbLastChapter)
        Me.GroupBoxChapters.Controls.Add(Me.cmbFirstChapter)
        Me.GroupBoxChapters.Controls.Add(Me.Label2)
        Me.GroupBoxChapters.Location = New System.Drawing.Point(112, 13)
        Me.GroupBoxChapters.Name = "GroupBoxChapters"
        Me.GroupBoxChapters.Size = New System.Drawing.Size(345, 90)
        Me.GroupBoxChapters.TabIndex = 11
        Me.GroupBoxChapters.TabStop = false
        Me.GroupBoxChapters.Text = "Chapters"
        '
        'frmPickChapters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(500, 449)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdAll)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = true
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MinimumSize = New System.Drawing.Size(518, 450)
        Me.Name = "frmPickChapters"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select the range of files"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.GroupBoxPresets.ResumeLayout(false)
        Me.GroupBoxChapters.ResumeLayout(false)
        Me.ResumeLayout(false)

    End Sub
    Friend WithEvents chkUnused As System.Windows.Forms.CheckBox
    Public WithEvents lblTags As System.Windows.Forms.Label
    Friend WithEvents txtTags As System.Windows.Forms.TextBox
    Public WithEvents lblVP As System.Windows.Forms.Label
    Friend WithEvents cmbVP As System.Windows.Forms.ComboBox
    Public WithEvents lblPrinterPrompt As System.Windows.Forms.Label
    Public WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents cmdEditPresets As System.Windows.Forms.Button
    Friend WithEvents GroupBoxPresets As System.Windows.Forms.GroupBox
    Public WithEvents cmbPresets As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxChapters As System.Windows.Forms.GroupBox
    Friend WithEvents optPresets As System.Windows.Forms.RadioButton
    Friend WithEvents optChapters As System.Windows.Forms.RadioButton
    Friend WithEvents optAllPresets As System.Windows.Forms.RadioButton
End Class
End Namespace
