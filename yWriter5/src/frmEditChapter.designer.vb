Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditChapter
#Region "Windows Form Designer generated code "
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
    Public WithEvents txtSceneSummary As System.Windows.Forms.TextBox
    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
	Public WithEvents txtTitle As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditChapter))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSceneSummary = New System.Windows.Forms.TextBox
        Me.txtDesc = New System.Windows.Forms.RichTextBox
        Me.cmdPrevChapter = New System.Windows.Forms.Button
        Me.cmdNextChapter = New System.Windows.Forms.Button
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabDetails = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.chkSectionStart = New System.Windows.Forms.CheckBox
        Me.TabBooks = New System.Windows.Forms.TabPage
        Me.cmdSetupBooks = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbParts = New System.Windows.Forms.ComboBox
        Me.cmbBooks = New System.Windows.Forms.ComboBox
        Me.TabSummary = New System.Windows.Forms.TabPage
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabBooks.SuspendLayout()
        Me.TabSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSceneSummary
        '
        Me.txtSceneSummary.AcceptsReturn = True
        Me.txtSceneSummary.BackColor = System.Drawing.SystemColors.Window
        Me.txtSceneSummary.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtSceneSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSceneSummary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSceneSummary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSceneSummary.Location = New System.Drawing.Point(3, 3)
        Me.txtSceneSummary.MaxLength = 0
        Me.txtSceneSummary.Multiline = True
        Me.txtSceneSummary.Name = "txtSceneSummary"
        Me.txtSceneSummary.ReadOnly = True
        Me.txtSceneSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSceneSummary.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSceneSummary.Size = New System.Drawing.Size(486, 235)
        Me.txtSceneSummary.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtSceneSummary, "Automatically generated from scene descriptions.")
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(92, 32)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(391, 174)
        Me.txtDesc.TabIndex = 2
        Me.txtDesc.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDesc, "This box is where you enter a short description of the current chapter." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To enter scene " & _
                "text, return to the main screen, click 'Scene' then 'Add Scene'")
        '
        'cmdPrevChapter
        '
        Me.cmdPrevChapter.Location = New System.Drawing.Point(7, 68)
        Me.cmdPrevChapter.Name = "cmdPrevChapter"
        Me.cmdPrevChapter.Size = New System.Drawing.Size(32, 36)
        Me.cmdPrevChapter.TabIndex = 6
        Me.cmdPrevChapter.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdPrevChapter, "Previous Chapter")
        Me.cmdPrevChapter.UseVisualStyleBackColor = True
        '
        'cmdNextChapter
        '
        Me.cmdNextChapter.Location = New System.Drawing.Point(7, 110)
        Me.cmdNextChapter.Name = "cmdNextChapter"
        Me.cmdNextChapter.Size = New System.Drawing.Size(32, 36)
        Me.cmdNextChapter.TabIndex = 6
        Me.cmdNextChapter.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdNextChapter, "Next Chapter")
        Me.cmdNextChapter.UseVisualStyleBackColor = True
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(92, 3)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(391, 23)
        Me.txtTitle.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(83, 180)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(83, 29)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(463, 287)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(78, 42)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(45, 287)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(79, 42)
        Me.cmdExit.TabIndex = 15
        Me.cmdExit.Text = "Cancel"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(7, 11)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 11
        Me.Image1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDetails)
        Me.TabControl1.Controls.Add(Me.TabBooks)
        Me.TabControl1.Controls.Add(Me.TabSummary)
        Me.TabControl1.Location = New System.Drawing.Point(45, 11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(500, 270)
        Me.TabControl1.TabIndex = 13
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.TableLayoutPanel1)
        Me.TabDetails.Location = New System.Drawing.Point(4, 25)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDetails.Size = New System.Drawing.Size(492, 241)
        Me.TabDetails.TabIndex = 0
        Me.TabDetails.Text = "Chapter Details"
        Me.TabDetails.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTitle, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDesc, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkSectionStart, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(486, 235)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'chkSectionStart
        '
        Me.chkSectionStart.AutoSize = True
        Me.chkSectionStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkSectionStart.Location = New System.Drawing.Point(92, 212)
        Me.chkSectionStart.Name = "chkSectionStart"
        Me.chkSectionStart.Size = New System.Drawing.Size(391, 20)
        Me.chkSectionStart.TabIndex = 3
        Me.chkSectionStart.Text = "This chapter begins a new section"
        Me.chkSectionStart.UseVisualStyleBackColor = True
        '
        'TabBooks
        '
        Me.TabBooks.Controls.Add(Me.cmdSetupBooks)
        Me.TabBooks.Controls.Add(Me.Label5)
        Me.TabBooks.Controls.Add(Me.Label4)
        Me.TabBooks.Controls.Add(Me.Label3)
        Me.TabBooks.Controls.Add(Me.cmbParts)
        Me.TabBooks.Controls.Add(Me.cmbBooks)
        Me.TabBooks.Location = New System.Drawing.Point(4, 25)
        Me.TabBooks.Name = "TabBooks"
        Me.TabBooks.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBooks.Size = New System.Drawing.Size(492, 241)
        Me.TabBooks.TabIndex = 2
        Me.TabBooks.Text = "Book and Part Number"
        Me.TabBooks.UseVisualStyleBackColor = True
        '
        'cmdSetupBooks
        '
        Me.cmdSetupBooks.Location = New System.Drawing.Point(20, 138)
        Me.cmdSetupBooks.Name = "cmdSetupBooks"
        Me.cmdSetupBooks.Size = New System.Drawing.Size(75, 35)
        Me.cmdSetupBooks.TabIndex = 7
        Me.cmdSetupBooks.Text = "Setup"
        Me.cmdSetupBooks.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.Location = New System.Drawing.Point(101, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(369, 45)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "You can specify which Book and/or Part this chapter belongs to. Click Setup to cr" & _
            "eate new books and parts."
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.Location = New System.Drawing.Point(98, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Part:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label3.Location = New System.Drawing.Point(98, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Book:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbParts
        '
        Me.cmbParts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbParts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParts.FormattingEnabled = True
        Me.cmbParts.Location = New System.Drawing.Point(155, 79)
        Me.cmbParts.MaxDropDownItems = 15
        Me.cmbParts.Name = "cmbParts"
        Me.cmbParts.Size = New System.Drawing.Size(219, 24)
        Me.cmbParts.TabIndex = 6
        '
        'cmbBooks
        '
        Me.cmbBooks.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbBooks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBooks.FormattingEnabled = True
        Me.cmbBooks.Location = New System.Drawing.Point(155, 39)
        Me.cmbBooks.MaxDropDownItems = 15
        Me.cmbBooks.Name = "cmbBooks"
        Me.cmbBooks.Size = New System.Drawing.Size(219, 24)
        Me.cmbBooks.TabIndex = 5
        '
        'TabSummary
        '
        Me.TabSummary.Controls.Add(Me.txtSceneSummary)
        Me.TabSummary.Location = New System.Drawing.Point(4, 25)
        Me.TabSummary.Name = "TabSummary"
        Me.TabSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSummary.Size = New System.Drawing.Size(492, 241)
        Me.TabSummary.TabIndex = 1
        Me.TabSummary.Text = "Scene Summaries (Read only)"
        Me.TabSummary.UseVisualStyleBackColor = True
        '
        'frmEditChapter
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(558, 341)
        Me.Controls.Add(Me.cmdNextChapter)
        Me.Controls.Add(Me.cmdPrevChapter)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Image1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(508, 354)
        Me.Name = "frmEditChapter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Chapter Details"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabDetails.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabBooks.ResumeLayout(False)
        Me.TabSummary.ResumeLayout(False)
        Me.TabSummary.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabDetails As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabSummary As System.Windows.Forms.TabPage
    Friend WithEvents chkSectionStart As System.Windows.Forms.CheckBox
    Friend WithEvents TabBooks As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbParts As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBooks As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSetupBooks As System.Windows.Forms.Button
    Friend WithEvents cmdPrevChapter As System.Windows.Forms.Button
    Friend WithEvents cmdNextChapter As System.Windows.Forms.Button
#End Region
End Class
End Namespace
