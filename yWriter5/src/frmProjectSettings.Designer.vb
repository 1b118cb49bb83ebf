Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectSettings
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
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
	Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents txtBio As System.Windows.Forms.RichTextBox
    Public WithEvents txtAuthor As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents txtField0 As System.Windows.Forms.TextBox
    Public WithEvents txtField1 As System.Windows.Forms.TextBox
    Public WithEvents txtField2 As System.Windows.Forms.TextBox
    Public WithEvents txtField3 As System.Windows.Forms.TextBox
    Public WithEvents cmdDefault As System.Windows.Forms.Button
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents LblInstr As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart4 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd0 As System.Windows.Forms.Label
    Public WithEvents lblFinish0 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd1 As System.Windows.Forms.Label
    Public WithEvents lblFinish1 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd2 As System.Windows.Forms.Label
    Public WithEvents lblFinish2 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd3 As System.Windows.Forms.Label
    Public WithEvents lblFinish3 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineEnd4 As System.Windows.Forms.Label
    Public WithEvents lblFinish4 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart0 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart1 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart2 As System.Windows.Forms.Label
    Public WithEvents lblDeadlineStart3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDeadlineStart4 = New System.Windows.Forms.Label
        Me.lblDeadlineEnd0 = New System.Windows.Forms.Label
        Me.lblDeadlineEnd1 = New System.Windows.Forms.Label
        Me.lblDeadlineEnd2 = New System.Windows.Forms.Label
        Me.lblDeadlineEnd3 = New System.Windows.Forms.Label
        Me.lblDeadlineEnd4 = New System.Windows.Forms.Label
        Me.lblDeadlineStart0 = New System.Windows.Forms.Label
        Me.lblDeadlineStart1 = New System.Windows.Forms.Label
        Me.lblDeadlineStart2 = New System.Windows.Forms.Label
        Me.lblDeadlineStart3 = New System.Windows.Forms.Label
        Me.chkOverWrite = New System.Windows.Forms.CheckBox
        Me.cmdLatex = New System.Windows.Forms.Button
        Me.cmdSelectImage = New System.Windows.Forms.Button
        Me.chkCollab = New System.Windows.Forms.CheckBox
        Me.txtCollabUser = New System.Windows.Forms.TextBox
        Me.txtCollabOffset = New System.Windows.Forms.TextBox
        Me.txtCollabFolder = New System.Windows.Forms.TextBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtDesc = New System.Windows.Forms.RichTextBox
        Me._Label1_5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtBio = New System.Windows.Forms.RichTextBox
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.txtField0 = New System.Windows.Forms.TextBox
        Me.txtField1 = New System.Windows.Forms.TextBox
        Me.txtField2 = New System.Windows.Forms.TextBox
        Me.txtField3 = New System.Windows.Forms.TextBox
        Me.cmdDefault = New System.Windows.Forms.Button
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me.LblInstr = New System.Windows.Forms.Label
        Me.lblFinish0 = New System.Windows.Forms.Label
        Me.lblFinish1 = New System.Windows.Forms.Label
        Me.lblFinish2 = New System.Windows.Forms.Label
        Me.lblFinish3 = New System.Windows.Forms.Label
        Me.lblFinish4 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.pnlPassword = New System.Windows.Forms.Panel
        Me.chkSetPassword = New System.Windows.Forms.CheckBox
        Me.lblPasswordCopy = New System.Windows.Forms.Label
        Me.GroupBoxPW = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPasswordCopy = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.tabLatex = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbLatexSceneDivider = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdDefaultLatex = New System.Windows.Forms.Button
        Me.cmdEditHeader = New System.Windows.Forms.Button
        Me.txtLatexHeader = New System.Windows.Forms.TextBox
        Me.chkLatexSuppressTitles = New System.Windows.Forms.CheckBox
        Me.chkLatexSingleQuotes = New System.Windows.Forms.CheckBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.chkHTMLUnicode = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbHTMLEncoding = New System.Windows.Forms.ComboBox
        Me.cmbHtmlSceneDivider = New System.Windows.Forms.ComboBox
        Me.TabPageCollab = New System.Windows.Forms.TabPage
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblCollabOffset = New System.Windows.Forms.Label
        Me.lblCollabUsername = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.pnlPassword.SuspendLayout()
        Me.GroupBoxPW.SuspendLayout()
        Me.tabLatex.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPageCollab.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDeadlineStart4
        '
        Me.lblDeadlineStart4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart4.Location = New System.Drawing.Point(206, 201)
        Me.lblDeadlineStart4.Name = "lblDeadlineStart4"
        Me.lblDeadlineStart4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart4.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineStart4.TabIndex = 8
        Me.lblDeadlineStart4.Tag = "5"
        Me.lblDeadlineStart4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart4, "Project Deadline")
        '
        'lblDeadlineEnd0
        '
        Me.lblDeadlineEnd0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd0.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd0.Location = New System.Drawing.Point(330, 98)
        Me.lblDeadlineEnd0.Name = "lblDeadlineEnd0"
        Me.lblDeadlineEnd0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd0.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineEnd0.TabIndex = 1
        Me.lblDeadlineEnd0.Tag = "1"
        Me.lblDeadlineEnd0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd0, "Project Deadline")
        '
        'lblDeadlineEnd1
        '
        Me.lblDeadlineEnd1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd1.Location = New System.Drawing.Point(330, 124)
        Me.lblDeadlineEnd1.Name = "lblDeadlineEnd1"
        Me.lblDeadlineEnd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd1.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineEnd1.TabIndex = 3
        Me.lblDeadlineEnd1.Tag = "2"
        Me.lblDeadlineEnd1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd1, "Project Deadline")
        '
        'lblDeadlineEnd2
        '
        Me.lblDeadlineEnd2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd2.Location = New System.Drawing.Point(330, 150)
        Me.lblDeadlineEnd2.Name = "lblDeadlineEnd2"
        Me.lblDeadlineEnd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd2.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineEnd2.TabIndex = 5
        Me.lblDeadlineEnd2.Tag = "3"
        Me.lblDeadlineEnd2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd2, "Project Deadline")
        '
        'lblDeadlineEnd3
        '
        Me.lblDeadlineEnd3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd3.Location = New System.Drawing.Point(330, 175)
        Me.lblDeadlineEnd3.Name = "lblDeadlineEnd3"
        Me.lblDeadlineEnd3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd3.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineEnd3.TabIndex = 7
        Me.lblDeadlineEnd3.Tag = "4"
        Me.lblDeadlineEnd3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd3, "Project Deadline")
        '
        'lblDeadlineEnd4
        '
        Me.lblDeadlineEnd4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineEnd4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd4.Location = New System.Drawing.Point(330, 201)
        Me.lblDeadlineEnd4.Name = "lblDeadlineEnd4"
        Me.lblDeadlineEnd4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineEnd4.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineEnd4.TabIndex = 9
        Me.lblDeadlineEnd4.Tag = "5"
        Me.lblDeadlineEnd4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineEnd4, "Project Deadline")
        '
        'lblDeadlineStart0
        '
        Me.lblDeadlineStart0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart0.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart0.Location = New System.Drawing.Point(206, 98)
        Me.lblDeadlineStart0.Name = "lblDeadlineStart0"
        Me.lblDeadlineStart0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart0.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineStart0.TabIndex = 0
        Me.lblDeadlineStart0.Tag = "1"
        Me.lblDeadlineStart0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart0, "Project Deadline")
        '
        'lblDeadlineStart1
        '
        Me.lblDeadlineStart1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart1.Location = New System.Drawing.Point(206, 124)
        Me.lblDeadlineStart1.Name = "lblDeadlineStart1"
        Me.lblDeadlineStart1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart1.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineStart1.TabIndex = 2
        Me.lblDeadlineStart1.Tag = "2"
        Me.lblDeadlineStart1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart1, "Project Deadline")
        '
        'lblDeadlineStart2
        '
        Me.lblDeadlineStart2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart2.Location = New System.Drawing.Point(206, 150)
        Me.lblDeadlineStart2.Name = "lblDeadlineStart2"
        Me.lblDeadlineStart2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart2.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineStart2.TabIndex = 4
        Me.lblDeadlineStart2.Tag = "3"
        Me.lblDeadlineStart2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart2, "Project Deadline")
        '
        'lblDeadlineStart3
        '
        Me.lblDeadlineStart3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblDeadlineStart3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart3.Location = New System.Drawing.Point(206, 175)
        Me.lblDeadlineStart3.Name = "lblDeadlineStart3"
        Me.lblDeadlineStart3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart3.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineStart3.TabIndex = 6
        Me.lblDeadlineStart3.Tag = "4"
        Me.lblDeadlineStart3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart3, "Project Deadline")
        '
        'chkOverWrite
        '
        Me.chkOverWrite.AutoSize = True
        Me.chkOverWrite.Location = New System.Drawing.Point(22, 16)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(211, 24)
        Me.chkOverWrite.TabIndex = 0
        Me.chkOverWrite.Text = "Always overwrite on export"
        Me.ToolTip1.SetToolTip(Me.chkOverWrite, "When ticked, yWriter won't ask if you want to overwrite existing files when you ex" & _
                "port.")
        Me.chkOverWrite.UseVisualStyleBackColor = True
        '
        'cmdLatex
        '
        Me.cmdLatex.Location = New System.Drawing.Point(273, 51)
        Me.cmdLatex.Name = "cmdLatex"
        Me.cmdLatex.Size = New System.Drawing.Size(35, 28)
        Me.cmdLatex.TabIndex = 3
        Me.cmdLatex.Text = "?"
        Me.ToolTip1.SetToolTip(Me.cmdLatex, "LaTeX help")
        Me.cmdLatex.UseVisualStyleBackColor = True
        '
        'cmdSelectImage
        '
        Me.cmdSelectImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectImage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectImage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectImage.Location = New System.Drawing.Point(521, 19)
        Me.cmdSelectImage.Name = "cmdSelectImage"
        Me.cmdSelectImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectImage.Size = New System.Drawing.Size(57, 27)
        Me.cmdSelectImage.TabIndex = 23
        Me.cmdSelectImage.Text = ". . ."
        Me.ToolTip1.SetToolTip(Me.cmdSelectImage, "I recommend a size no larger than 300-400 pixels wide. Huge images will be slow t" & _
                "o load and should be resampled first.")
        Me.cmdSelectImage.UseVisualStyleBackColor = True
        '
        'chkCollab
        '
        Me.chkCollab.AutoSize = True
        Me.chkCollab.Location = New System.Drawing.Point(26, 27)
        Me.chkCollab.Name = "chkCollab"
        Me.chkCollab.Size = New System.Drawing.Size(171, 24)
        Me.chkCollab.TabIndex = 5
        Me.chkCollab.Text = "Collaborative project"
        Me.ToolTip1.SetToolTip(Me.chkCollab, "When ticked, yWriter will save Diff files to a shared collaboration folder")
        Me.chkCollab.UseVisualStyleBackColor = True
        '
        'txtCollabUser
        '
        Me.txtCollabUser.AcceptsReturn = True
        Me.txtCollabUser.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtCollabUser.BackColor = System.Drawing.SystemColors.Window
        Me.txtCollabUser.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCollabUser.Enabled = False
        Me.txtCollabUser.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCollabUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCollabUser.Location = New System.Drawing.Point(503, 25)
        Me.txtCollabUser.MaxLength = 10
        Me.txtCollabUser.Name = "txtCollabUser"
        Me.txtCollabUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCollabUser.Size = New System.Drawing.Size(109, 27)
        Me.txtCollabUser.TabIndex = 31
        Me.txtCollabUser.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.txtCollabUser, "Specify a username which is different to that of your fellow collaborators. I rec" & _
                "ommend your initials.")
        '
        'txtCollabOffset
        '
        Me.txtCollabOffset.AcceptsReturn = True
        Me.txtCollabOffset.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtCollabOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtCollabOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCollabOffset.Enabled = False
        Me.txtCollabOffset.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCollabOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCollabOffset.Location = New System.Drawing.Point(503, 69)
        Me.txtCollabOffset.MaxLength = 5
        Me.txtCollabOffset.Name = "txtCollabOffset"
        Me.txtCollabOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCollabOffset.Size = New System.Drawing.Size(109, 27)
        Me.txtCollabOffset.TabIndex = 33
        Me.txtCollabOffset.Tag = "1"
        Me.txtCollabOffset.Text = "1000"
        Me.ToolTip1.SetToolTip(Me.txtCollabOffset, "Specify a username which is different to that of your fellow collaborators")
        '
        'txtCollabFolder
        '
        Me.txtCollabFolder.AcceptsReturn = True
        Me.txtCollabFolder.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtCollabFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtCollabFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCollabFolder.Enabled = False
        Me.txtCollabFolder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCollabFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCollabFolder.Location = New System.Drawing.Point(104, 126)
        Me.txtCollabFolder.MaxLength = 0
        Me.txtCollabFolder.Name = "txtCollabFolder"
        Me.txtCollabFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCollabFolder.Size = New System.Drawing.Size(508, 27)
        Me.txtCollabFolder.TabIndex = 35
        Me.txtCollabFolder.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.txtCollabFolder, "Specify a username which is different to that of your fellow collaborators")
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(127, 14)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(425, 27)
        Me.txtTitle.TabIndex = 0
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(127, 47)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(425, 263)
        Me.txtDesc.TabIndex = 1
        Me.txtDesc.Text = ""
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.Color.Transparent
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(82, 17)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(41, 20)
        Me._Label1_5.TabIndex = 36
        Me._Label1_5.Text = "Title:"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(38, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(88, 20)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Description:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBio
        '
        Me.txtBio.AcceptsTab = True
        Me.txtBio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBio.BackColor = System.Drawing.SystemColors.Window
        Me.txtBio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBio.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBio.Location = New System.Drawing.Point(127, 47)
        Me.txtBio.MaxLength = 0
        Me.txtBio.Name = "txtBio"
        Me.txtBio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBio.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtBio.Size = New System.Drawing.Size(483, 269)
        Me.txtBio.TabIndex = 1
        Me.txtBio.Text = ""
        '
        'txtAuthor
        '
        Me.txtAuthor.AcceptsReturn = True
        Me.txtAuthor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.txtAuthor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAuthor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAuthor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAuthor.Location = New System.Drawing.Point(127, 14)
        Me.txtAuthor.MaxLength = 0
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAuthor.Size = New System.Drawing.Size(483, 27)
        Me.txtAuthor.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(43, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(83, 20)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Author Bio:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(67, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 20)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Author:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(12, 384)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(79, 37)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(585, 384)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(82, 37)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtField0
        '
        Me.txtField0.AcceptsReturn = True
        Me.txtField0.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField0.BackColor = System.Drawing.SystemColors.Window
        Me.txtField0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField0.Location = New System.Drawing.Point(157, 28)
        Me.txtField0.MaxLength = 10
        Me.txtField0.Name = "txtField0"
        Me.txtField0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField0.Size = New System.Drawing.Size(109, 27)
        Me.txtField0.TabIndex = 0
        Me.txtField0.Tag = "1"
        Me.txtField0.Text = "Field1"
        '
        'txtField1
        '
        Me.txtField1.AcceptsReturn = True
        Me.txtField1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField1.BackColor = System.Drawing.SystemColors.Window
        Me.txtField1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField1.Location = New System.Drawing.Point(157, 61)
        Me.txtField1.MaxLength = 10
        Me.txtField1.Name = "txtField1"
        Me.txtField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField1.Size = New System.Drawing.Size(109, 27)
        Me.txtField1.TabIndex = 2
        Me.txtField1.Tag = "2"
        Me.txtField1.Text = "Field1"
        '
        'txtField2
        '
        Me.txtField2.AcceptsReturn = True
        Me.txtField2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField2.BackColor = System.Drawing.SystemColors.Window
        Me.txtField2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField2.Location = New System.Drawing.Point(378, 26)
        Me.txtField2.MaxLength = 10
        Me.txtField2.Name = "txtField2"
        Me.txtField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField2.Size = New System.Drawing.Size(121, 27)
        Me.txtField2.TabIndex = 1
        Me.txtField2.Tag = "3"
        Me.txtField2.Text = "Field1"
        '
        'txtField3
        '
        Me.txtField3.AcceptsReturn = True
        Me.txtField3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtField3.BackColor = System.Drawing.SystemColors.Window
        Me.txtField3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField3.Location = New System.Drawing.Point(378, 61)
        Me.txtField3.MaxLength = 10
        Me.txtField3.Name = "txtField3"
        Me.txtField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField3.Size = New System.Drawing.Size(121, 27)
        Me.txtField3.TabIndex = 3
        Me.txtField3.Tag = "4"
        Me.txtField3.Text = "Field1"
        '
        'cmdDefault
        '
        Me.cmdDefault.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefault.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefault.Location = New System.Drawing.Point(243, 107)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefault.Size = New System.Drawing.Size(130, 30)
        Me.cmdDefault.TabIndex = 4
        Me.cmdDefault.Text = "Reset to Defaults"
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        '_Label1_4
        '
        Me._Label1_4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(96, 31)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(56, 20)
        Me._Label1_4.TabIndex = 30
        Me._Label1_4.Text = "Field 1:"
        Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_1
        '
        Me._Label1_1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(96, 64)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(56, 20)
        Me._Label1_1.TabIndex = 29
        Me._Label1_1.Text = "Field 2:"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_2
        '
        Me._Label1_2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(317, 29)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(56, 20)
        Me._Label1_2.TabIndex = 28
        Me._Label1_2.Text = "Field 3:"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_3
        '
        Me._Label1_3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(317, 64)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(56, 20)
        Me._Label1_3.TabIndex = 27
        Me._Label1_3.Text = "Field 4:"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblInstr
        '
        Me.LblInstr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblInstr.BackColor = System.Drawing.Color.Transparent
        Me.LblInstr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInstr.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInstr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblInstr.Location = New System.Drawing.Point(21, 149)
        Me.LblInstr.Name = "LblInstr"
        Me.LblInstr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInstr.Size = New System.Drawing.Size(606, 133)
        Me.LblInstr.TabIndex = 26
        Me.LblInstr.Text = resources.GetString("LblInstr.Text")
        '
        'lblFinish0
        '
        Me.lblFinish0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish0.AutoSize = True
        Me.lblFinish0.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish0.Location = New System.Drawing.Point(151, 99)
        Me.lblFinish0.Name = "lblFinish0"
        Me.lblFinish0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish0.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish0.TabIndex = 18
        Me.lblFinish0.Text = "Finish"
        Me.lblFinish0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish1
        '
        Me.lblFinish1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish1.AutoSize = True
        Me.lblFinish1.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish1.Location = New System.Drawing.Point(151, 125)
        Me.lblFinish1.Name = "lblFinish1"
        Me.lblFinish1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish1.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish1.TabIndex = 16
        Me.lblFinish1.Text = "Finish"
        Me.lblFinish1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish2
        '
        Me.lblFinish2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish2.AutoSize = True
        Me.lblFinish2.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish2.Location = New System.Drawing.Point(151, 151)
        Me.lblFinish2.Name = "lblFinish2"
        Me.lblFinish2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish2.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish2.TabIndex = 14
        Me.lblFinish2.Text = "Finish"
        Me.lblFinish2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish3
        '
        Me.lblFinish3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish3.AutoSize = True
        Me.lblFinish3.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish3.Location = New System.Drawing.Point(151, 176)
        Me.lblFinish3.Name = "lblFinish3"
        Me.lblFinish3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish3.Size = New System.Drawing.Size(46, 20)
        Me.lblFinish3.TabIndex = 12
        Me.lblFinish3.Text = "Finish"
        Me.lblFinish3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish4
        '
        Me.lblFinish4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFinish4.AutoSize = True
        Me.lblFinish4.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish4.Location = New System.Drawing.Point(99, 202)
        Me.lblFinish4.Name = "lblFinish4"
        Me.lblFinish4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish4.Size = New System.Drawing.Size(99, 20)
        Me.lblFinish4.TabIndex = 10
        Me.lblFinish4.Text = "Finish Project:"
        Me.lblFinish4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.Anchor = System.Windows.Forms.AnchorStyles.None
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(244, 70)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(47, 20)
        Me._Label1_0.TabIndex = 8
        Me._Label1_0.Text = "Begin"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(373, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(34, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "End"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.tabLatex)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPageCollab)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(655, 366)
        Me.TabControl1.TabIndex = 38
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.txtDesc)
        Me.TabPage1.Controls.Add(Me._Label1_5)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(647, 333)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Project"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtBio)
        Me.TabPage2.Controls.Add(Me.txtAuthor)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(647, 333)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Author"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart4)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd0)
        Me.TabPage3.Controls.Add(Me.lblFinish0)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart3)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd1)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart2)
        Me.TabPage3.Controls.Add(Me.lblFinish1)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart1)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd2)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.lblFinish2)
        Me.TabPage3.Controls.Add(Me._Label1_0)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd3)
        Me.TabPage3.Controls.Add(Me.lblDeadlineStart0)
        Me.TabPage3.Controls.Add(Me.lblFinish3)
        Me.TabPage3.Controls.Add(Me.lblFinish4)
        Me.TabPage3.Controls.Add(Me.lblDeadlineEnd4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(647, 333)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Deadlines"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtField0)
        Me.TabPage4.Controls.Add(Me.txtField1)
        Me.TabPage4.Controls.Add(Me._Label1_4)
        Me.TabPage4.Controls.Add(Me.txtField2)
        Me.TabPage4.Controls.Add(Me.LblInstr)
        Me.TabPage4.Controls.Add(Me.txtField3)
        Me.TabPage4.Controls.Add(Me._Label1_3)
        Me.TabPage4.Controls.Add(Me.cmdDefault)
        Me.TabPage4.Controls.Add(Me._Label1_2)
        Me.TabPage4.Controls.Add(Me._Label1_1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(647, 333)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Rating Names"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.pnlPassword)
        Me.TabPage5.Controls.Add(Me.chkOverWrite)
        Me.TabPage5.Location = New System.Drawing.Point(4, 29)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(647, 333)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Misc Settings"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'pnlPassword
        '
        Me.pnlPassword.Controls.Add(Me.chkSetPassword)
        Me.pnlPassword.Controls.Add(Me.lblPasswordCopy)
        Me.pnlPassword.Controls.Add(Me.GroupBoxPW)
        Me.pnlPassword.Controls.Add(Me.txtPasswordCopy)
        Me.pnlPassword.Controls.Add(Me.txtPassword)
        Me.pnlPassword.Location = New System.Drawing.Point(6, 56)
        Me.pnlPassword.Name = "pnlPassword"
        Me.pnlPassword.Size = New System.Drawing.Size(560, 265)
        Me.pnlPassword.TabIndex = 4
        Me.pnlPassword.Visible = False
        '
        'chkSetPassword
        '
        Me.chkSetPassword.AutoSize = True
        Me.chkSetPassword.Location = New System.Drawing.Point(16, 6)
        Me.chkSetPassword.Name = "chkSetPassword"
        Me.chkSetPassword.Size = New System.Drawing.Size(282, 24)
        Me.chkSetPassword.TabIndex = 0
        Me.chkSetPassword.Text = "Use a password to protect this project"
        Me.chkSetPassword.UseVisualStyleBackColor = True
        '
        'lblPasswordCopy
        '
        Me.lblPasswordCopy.AutoSize = True
        Me.lblPasswordCopy.Location = New System.Drawing.Point(80, 40)
        Me.lblPasswordCopy.Name = "lblPasswordCopy"
        Me.lblPasswordCopy.Size = New System.Drawing.Size(218, 20)
        Me.lblPasswordCopy.TabIndex = 3
        Me.lblPasswordCopy.Text = "Enter the same password again:"
        Me.lblPasswordCopy.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBoxPW
        '
        Me.GroupBoxPW.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBoxPW.Controls.Add(Me.Label11)
        Me.GroupBoxPW.Controls.Add(Me.Label12)
        Me.GroupBoxPW.Controls.Add(Me.Label10)
        Me.GroupBoxPW.Controls.Add(Me.Label9)
        Me.GroupBoxPW.Controls.Add(Me.Label8)
        Me.GroupBoxPW.Location = New System.Drawing.Point(13, 78)
        Me.GroupBoxPW.Name = "GroupBoxPW"
        Me.GroupBoxPW.Size = New System.Drawing.Size(534, 184)
        Me.GroupBoxPW.TabIndex = 1
        Me.GroupBoxPW.TabStop = False
        Me.GroupBoxPW.Text = "Things you need to know about yWriter's password protection"
        Me.GroupBoxPW.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(17, 148)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(474, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Lorbeto Software does not offer tech support for lost passwords"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 99)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(365, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "yWriter 5.2.0.3 and earlier ignore the password setting"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(468, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "It's easy to manually edit the yW5 project file && remove the password"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(411, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "It does not encrypt your data (e.g. RTF files are still readable)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(450, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "It's designed to stop casual snooping by kids/family/coworkers/etc"
        '
        'txtPasswordCopy
        '
        Me.txtPasswordCopy.Location = New System.Drawing.Point(304, 37)
        Me.txtPasswordCopy.Name = "txtPasswordCopy"
        Me.txtPasswordCopy.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordCopy.Size = New System.Drawing.Size(150, 27)
        Me.txtPasswordCopy.TabIndex = 2
        Me.txtPasswordCopy.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(304, 4)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(150, 27)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Visible = False
        '
        'tabLatex
        '
        Me.tabLatex.Controls.Add(Me.Label7)
        Me.tabLatex.Controls.Add(Me.cmbLatexSceneDivider)
        Me.tabLatex.Controls.Add(Me.Panel1)
        Me.tabLatex.Controls.Add(Me.chkLatexSuppressTitles)
        Me.tabLatex.Controls.Add(Me.chkLatexSingleQuotes)
        Me.tabLatex.Location = New System.Drawing.Point(4, 29)
        Me.tabLatex.Name = "tabLatex"
        Me.tabLatex.Padding = New System.Windows.Forms.Padding(3)
        Me.tabLatex.Size = New System.Drawing.Size(647, 333)
        Me.tabLatex.TabIndex = 5
        Me.tabLatex.Text = "LaTeX"
        Me.tabLatex.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 231)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(142, 20)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Latex Scene Divider:"
        '
        'cmbLatexSceneDivider
        '
        Me.cmbLatexSceneDivider.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbLatexSceneDivider.FormattingEnabled = True
        Me.cmbLatexSceneDivider.Items.AddRange(New Object() {"Blank line", "*", "* * *", "#"})
        Me.cmbLatexSceneDivider.Location = New System.Drawing.Point(181, 228)
        Me.cmbLatexSceneDivider.Name = "cmbLatexSceneDivider"
        Me.cmbLatexSceneDivider.Size = New System.Drawing.Size(121, 28)
        Me.cmbLatexSceneDivider.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cmdSelectImage)
        Me.Panel1.Controls.Add(Me.cmdDefaultLatex)
        Me.Panel1.Controls.Add(Me.cmdLatex)
        Me.Panel1.Controls.Add(Me.cmdEditHeader)
        Me.Panel1.Controls.Add(Me.txtLatexHeader)
        Me.Panel1.Location = New System.Drawing.Point(26, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 128)
        Me.Panel1.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 20)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Open project folder"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Latex Header File:"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(155, 88)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(39, 26)
        Me.Button1.TabIndex = 7
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cmdDefaultLatex
        '
        Me.cmdDefaultLatex.Location = New System.Drawing.Point(155, 51)
        Me.cmdDefaultLatex.Name = "cmdDefaultLatex"
        Me.cmdDefaultLatex.Size = New System.Drawing.Size(91, 28)
        Me.cmdDefaultLatex.TabIndex = 3
        Me.cmdDefaultLatex.Text = "Default"
        Me.cmdDefaultLatex.UseVisualStyleBackColor = True
        '
        'cmdEditHeader
        '
        Me.cmdEditHeader.Location = New System.Drawing.Point(340, 51)
        Me.cmdEditHeader.Name = "cmdEditHeader"
        Me.cmdEditHeader.Size = New System.Drawing.Size(91, 28)
        Me.cmdEditHeader.TabIndex = 3
        Me.cmdEditHeader.Text = "Edit"
        Me.cmdEditHeader.UseVisualStyleBackColor = True
        '
        'txtLatexHeader
        '
        Me.txtLatexHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLatexHeader.Location = New System.Drawing.Point(155, 18)
        Me.txtLatexHeader.Name = "txtLatexHeader"
        Me.txtLatexHeader.Size = New System.Drawing.Size(351, 27)
        Me.txtLatexHeader.TabIndex = 5
        '
        'chkLatexSuppressTitles
        '
        Me.chkLatexSuppressTitles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLatexSuppressTitles.AutoSize = True
        Me.chkLatexSuppressTitles.Location = New System.Drawing.Point(26, 194)
        Me.chkLatexSuppressTitles.Name = "chkLatexSuppressTitles"
        Me.chkLatexSuppressTitles.Size = New System.Drawing.Size(200, 24)
        Me.chkLatexSuppressTitles.TabIndex = 6
        Me.chkLatexSuppressTitles.Text = "Suppress all chapter titles"
        Me.chkLatexSuppressTitles.UseVisualStyleBackColor = True
        '
        'chkLatexSingleQuotes
        '
        Me.chkLatexSingleQuotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLatexSingleQuotes.AutoSize = True
        Me.chkLatexSingleQuotes.Location = New System.Drawing.Point(26, 164)
        Me.chkLatexSingleQuotes.Name = "chkLatexSingleQuotes"
        Me.chkLatexSingleQuotes.Size = New System.Drawing.Size(372, 24)
        Me.chkLatexSingleQuotes.TabIndex = 6
        Me.chkLatexSingleQuotes.Text = "Convert Double Quotes (" & Chr(34) & ") to single in exported file"
        Me.chkLatexSingleQuotes.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.chkHTMLUnicode)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.Label13)
        Me.TabPage6.Controls.Add(Me.cmbHTMLEncoding)
        Me.TabPage6.Controls.Add(Me.cmbHtmlSceneDivider)
        Me.TabPage6.Location = New System.Drawing.Point(4, 29)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(647, 333)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "HTML"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'chkHTMLUnicode
        '
        Me.chkHTMLUnicode.AutoSize = True
        Me.chkHTMLUnicode.Location = New System.Drawing.Point(342, 73)
        Me.chkHTMLUnicode.Name = "chkHTMLUnicode"
        Me.chkHTMLUnicode.Size = New System.Drawing.Size(86, 24)
        Me.chkHTMLUnicode.TabIndex = 29
        Me.chkHTMLUnicode.Text = "Unicode"
        Me.chkHTMLUnicode.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(50, 74)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(111, 20)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Html Encoding:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 20)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Html Scene Divider:"
        '
        'cmbHTMLEncoding
        '
        Me.cmbHTMLEncoding.FormattingEnabled = True
        Me.cmbHTMLEncoding.Items.AddRange(New Object() {"utf8", "iso-8859-1"})
        Me.cmbHTMLEncoding.Location = New System.Drawing.Point(180, 71)
        Me.cmbHTMLEncoding.Name = "cmbHTMLEncoding"
        Me.cmbHTMLEncoding.Size = New System.Drawing.Size(121, 28)
        Me.cmbHTMLEncoding.TabIndex = 27
        '
        'cmbHtmlSceneDivider
        '
        Me.cmbHtmlSceneDivider.FormattingEnabled = True
        Me.cmbHtmlSceneDivider.Items.AddRange(New Object() {"&nbsp;", "*", "* * *", "#", "-=#=-", "&bull;"})
        Me.cmbHtmlSceneDivider.Location = New System.Drawing.Point(180, 27)
        Me.cmbHtmlSceneDivider.Name = "cmbHtmlSceneDivider"
        Me.cmbHtmlSceneDivider.Size = New System.Drawing.Size(121, 28)
        Me.cmbHtmlSceneDivider.TabIndex = 27
        '
        'TabPageCollab
        '
        Me.TabPageCollab.Controls.Add(Me.Button3)
        Me.TabPageCollab.Controls.Add(Me.Button2)
        Me.TabPageCollab.Controls.Add(Me.Label16)
        Me.TabPageCollab.Controls.Add(Me.txtCollabFolder)
        Me.TabPageCollab.Controls.Add(Me.Label15)
        Me.TabPageCollab.Controls.Add(Me.txtCollabOffset)
        Me.TabPageCollab.Controls.Add(Me.lblCollabOffset)
        Me.TabPageCollab.Controls.Add(Me.txtCollabUser)
        Me.TabPageCollab.Controls.Add(Me.lblCollabUsername)
        Me.TabPageCollab.Controls.Add(Me.chkCollab)
        Me.TabPageCollab.Location = New System.Drawing.Point(4, 29)
        Me.TabPageCollab.Name = "TabPageCollab"
        Me.TabPageCollab.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCollab.Size = New System.Drawing.Size(647, 333)
        Me.TabPageCollab.TabIndex = 7
        Me.TabPageCollab.Text = "Collaboration"
        Me.TabPageCollab.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(241, 65)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(115, 35)
        Me.Button3.TabIndex = 38
        Me.Button3.Text = "Server Setup"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(104, 65)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(109, 35)
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "Client Setup"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(100, 200)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(462, 60)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Do NOT change your username once you've started collaborating. Do NOT use anythin" & _
            "g but A-Z, 0-9 in the username."
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(20, 129)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(54, 20)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Folder:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCollabOffset
        '
        Me.lblCollabOffset.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCollabOffset.AutoSize = True
        Me.lblCollabOffset.BackColor = System.Drawing.Color.Transparent
        Me.lblCollabOffset.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCollabOffset.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCollabOffset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCollabOffset.Location = New System.Drawing.Point(419, 72)
        Me.lblCollabOffset.Name = "lblCollabOffset"
        Me.lblCollabOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCollabOffset.Size = New System.Drawing.Size(71, 20)
        Me.lblCollabOffset.TabIndex = 34
        Me.lblCollabOffset.Text = "ID Offset:"
        Me.lblCollabOffset.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCollabUsername
        '
        Me.lblCollabUsername.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCollabUsername.AutoSize = True
        Me.lblCollabUsername.BackColor = System.Drawing.Color.Transparent
        Me.lblCollabUsername.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCollabUsername.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCollabUsername.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCollabUsername.Location = New System.Drawing.Point(401, 28)
        Me.lblCollabUsername.Name = "lblCollabUsername"
        Me.lblCollabUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCollabUsername.Size = New System.Drawing.Size(89, 20)
        Me.lblCollabUsername.TabIndex = 32
        Me.lblCollabUsername.Text = "Your initials:"
        Me.lblCollabUsername.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmProjectSettings
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(679, 433)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(622, 472)
        Me.Name = "frmProjectSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.pnlPassword.ResumeLayout(False)
        Me.pnlPassword.PerformLayout()
        Me.GroupBoxPW.ResumeLayout(False)
        Me.GroupBoxPW.PerformLayout()
        Me.tabLatex.ResumeLayout(False)
        Me.tabLatex.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPageCollab.ResumeLayout(False)
        Me.TabPageCollab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents chkOverWrite As System.Windows.Forms.CheckBox
    Friend WithEvents tabLatex As System.Windows.Forms.TabPage
    Friend WithEvents cmdDefaultLatex As System.Windows.Forms.Button
    Friend WithEvents cmdEditHeader As System.Windows.Forms.Button
    Friend WithEvents cmdLatex As System.Windows.Forms.Button
    Friend WithEvents txtLatexHeader As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkLatexSingleQuotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkLatexSuppressTitles As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents cmdSelectImage As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbLatexSceneDivider As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBoxPW As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkSetPassword As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswordCopy As System.Windows.Forms.Label
    Friend WithEvents txtPasswordCopy As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnlPassword As System.Windows.Forms.Panel
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbHtmlSceneDivider As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbHTMLEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents chkHTMLUnicode As System.Windows.Forms.CheckBox
    Friend WithEvents chkCollab As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageCollab As System.Windows.Forms.TabPage
    Public WithEvents txtCollabUser As System.Windows.Forms.TextBox
    Public WithEvents lblCollabUsername As System.Windows.Forms.Label
    Public WithEvents txtCollabOffset As System.Windows.Forms.TextBox
    Public WithEvents lblCollabOffset As System.Windows.Forms.Label
    Public WithEvents txtCollabFolder As System.Windows.Forms.TextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
#End Region
End Class
End Namespace
