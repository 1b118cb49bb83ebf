Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditProject
#Region "Windows Form Designer generated code "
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
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents _Frame_0 As System.Windows.Forms.GroupBox
    Public WithEvents txtBio As System.Windows.Forms.RichTextBox
    Public WithEvents txtAuthor As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _Frame_1 As System.Windows.Forms.GroupBox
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
    Public WithEvents _Frame_3 As System.Windows.Forms.GroupBox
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
    Public WithEvents _Frame_2 As System.Windows.Forms.GroupBox
#End Region
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditProject))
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
        Me._Frame_0 = New System.Windows.Forms.GroupBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtDesc = New System.Windows.Forms.RichTextBox
        Me._Label1_5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me._Frame_1 = New System.Windows.Forms.GroupBox
        Me.txtBio = New System.Windows.Forms.RichTextBox
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me._Frame_3 = New System.Windows.Forms.GroupBox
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
        Me._Frame_2 = New System.Windows.Forms.GroupBox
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
        Me._Frame_0.SuspendLayout()
        Me._Frame_1.SuspendLayout()
        Me._Frame_3.SuspendLayout()
        Me._Frame_2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDeadlineStart4
        '
        Me.lblDeadlineStart4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart4.Location = New System.Drawing.Point(142, 182)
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
        Me.lblDeadlineEnd0.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd0.Location = New System.Drawing.Point(266, 79)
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
        Me.lblDeadlineEnd1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd1.Location = New System.Drawing.Point(266, 105)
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
        Me.lblDeadlineEnd2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd2.Location = New System.Drawing.Point(266, 131)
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
        Me.lblDeadlineEnd3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd3.Location = New System.Drawing.Point(266, 156)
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
        Me.lblDeadlineEnd4.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineEnd4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineEnd4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineEnd4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineEnd4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineEnd4.Location = New System.Drawing.Point(266, 182)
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
        Me.lblDeadlineStart0.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart0.Location = New System.Drawing.Point(142, 79)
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
        Me.lblDeadlineStart1.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart1.Location = New System.Drawing.Point(142, 105)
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
        Me.lblDeadlineStart2.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart2.Location = New System.Drawing.Point(142, 131)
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
        Me.lblDeadlineStart3.BackColor = System.Drawing.SystemColors.Window
        Me.lblDeadlineStart3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDeadlineStart3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeadlineStart3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeadlineStart3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeadlineStart3.Location = New System.Drawing.Point(142, 156)
        Me.lblDeadlineStart3.Name = "lblDeadlineStart3"
        Me.lblDeadlineStart3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeadlineStart3.Size = New System.Drawing.Size(116, 20)
        Me.lblDeadlineStart3.TabIndex = 6
        Me.lblDeadlineStart3.Tag = "4"
        Me.lblDeadlineStart3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblDeadlineStart3, "Project Deadline")
        '
        '_Frame_0
        '
        Me._Frame_0.BackColor = System.Drawing.Color.Transparent
        Me._Frame_0.Controls.Add(Me.txtTitle)
        Me._Frame_0.Controls.Add(Me.txtDesc)
        Me._Frame_0.Controls.Add(Me._Label1_5)
        Me._Frame_0.Controls.Add(Me.Label6)
        Me._Frame_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_0.Location = New System.Drawing.Point(9, 7)
        Me._Frame_0.Name = "_Frame_0"
        Me._Frame_0.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_0.Size = New System.Drawing.Size(460, 300)
        Me._Frame_0.TabIndex = 32
        Me._Frame_0.TabStop = False
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(121, 29)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(325, 23)
        Me.txtTitle.TabIndex = 0
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(121, 62)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(325, 224)
        Me.txtDesc.TabIndex = 1
        Me.txtDesc.Text = ""
        '
        '_Label1_5
        '
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.Color.Transparent
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_5.Location = New System.Drawing.Point(77, 32)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(38, 16)
        Me._Label1_5.TabIndex = 36
        Me._Label1_5.Text = "Title:"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(32, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(83, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Description:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Frame_1
        '
        Me._Frame_1.BackColor = System.Drawing.Color.Transparent
        Me._Frame_1.Controls.Add(Me.txtBio)
        Me._Frame_1.Controls.Add(Me.txtAuthor)
        Me._Frame_1.Controls.Add(Me.Label5)
        Me._Frame_1.Controls.Add(Me.Label4)
        Me._Frame_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_1.Location = New System.Drawing.Point(10, 7)
        Me._Frame_1.Name = "_Frame_1"
        Me._Frame_1.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_1.Size = New System.Drawing.Size(459, 300)
        Me._Frame_1.TabIndex = 37
        Me._Frame_1.TabStop = False
        '
        'txtBio
        '
        Me.txtBio.AcceptsTab = True
        Me.txtBio.BackColor = System.Drawing.SystemColors.Window
        Me.txtBio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBio.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBio.Location = New System.Drawing.Point(120, 62)
        Me.txtBio.MaxLength = 0
        Me.txtBio.Name = "txtBio"
        Me.txtBio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBio.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtBio.Size = New System.Drawing.Size(323, 226)
        Me.txtBio.TabIndex = 1
        Me.txtBio.Text = ""
        '
        'txtAuthor
        '
        Me.txtAuthor.AcceptsReturn = True
        Me.txtAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.txtAuthor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAuthor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAuthor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAuthor.Location = New System.Drawing.Point(120, 29)
        Me.txtAuthor.MaxLength = 0
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAuthor.Size = New System.Drawing.Size(323, 23)
        Me.txtAuthor.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(32, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(78, 16)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Author Bio:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(56, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(54, 16)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Author:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(12, 360)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(79, 31)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(413, 360)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(82, 31)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        '_Frame_3
        '
        Me._Frame_3.BackColor = System.Drawing.Color.Transparent
        Me._Frame_3.Controls.Add(Me.txtField0)
        Me._Frame_3.Controls.Add(Me.txtField1)
        Me._Frame_3.Controls.Add(Me.txtField2)
        Me._Frame_3.Controls.Add(Me.txtField3)
        Me._Frame_3.Controls.Add(Me.cmdDefault)
        Me._Frame_3.Controls.Add(Me._Label1_4)
        Me._Frame_3.Controls.Add(Me._Label1_1)
        Me._Frame_3.Controls.Add(Me._Label1_2)
        Me._Frame_3.Controls.Add(Me._Label1_3)
        Me._Frame_3.Controls.Add(Me.LblInstr)
        Me._Frame_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_3.Location = New System.Drawing.Point(10, 6)
        Me._Frame_3.Name = "_Frame_3"
        Me._Frame_3.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_3.Size = New System.Drawing.Size(462, 301)
        Me._Frame_3.TabIndex = 20
        Me._Frame_3.TabStop = False
        '
        'txtField0
        '
        Me.txtField0.AcceptsReturn = True
        Me.txtField0.BackColor = System.Drawing.SystemColors.Window
        Me.txtField0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField0.Location = New System.Drawing.Point(104, 51)
        Me.txtField0.MaxLength = 10
        Me.txtField0.Name = "txtField0"
        Me.txtField0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField0.Size = New System.Drawing.Size(109, 23)
        Me.txtField0.TabIndex = 0
        Me.txtField0.Tag = "1"
        Me.txtField0.Text = "Field1"
        '
        'txtField1
        '
        Me.txtField1.AcceptsReturn = True
        Me.txtField1.BackColor = System.Drawing.SystemColors.Window
        Me.txtField1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField1.Location = New System.Drawing.Point(104, 78)
        Me.txtField1.MaxLength = 10
        Me.txtField1.Name = "txtField1"
        Me.txtField1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField1.Size = New System.Drawing.Size(109, 23)
        Me.txtField1.TabIndex = 2
        Me.txtField1.Tag = "2"
        Me.txtField1.Text = "Field1"
        '
        'txtField2
        '
        Me.txtField2.AcceptsReturn = True
        Me.txtField2.BackColor = System.Drawing.SystemColors.Window
        Me.txtField2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField2.Location = New System.Drawing.Point(299, 51)
        Me.txtField2.MaxLength = 10
        Me.txtField2.Name = "txtField2"
        Me.txtField2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField2.Size = New System.Drawing.Size(121, 23)
        Me.txtField2.TabIndex = 1
        Me.txtField2.Tag = "3"
        Me.txtField2.Text = "Field1"
        '
        'txtField3
        '
        Me.txtField3.AcceptsReturn = True
        Me.txtField3.BackColor = System.Drawing.SystemColors.Window
        Me.txtField3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtField3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtField3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtField3.Location = New System.Drawing.Point(299, 80)
        Me.txtField3.MaxLength = 10
        Me.txtField3.Name = "txtField3"
        Me.txtField3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtField3.Size = New System.Drawing.Size(121, 23)
        Me.txtField3.TabIndex = 3
        Me.txtField3.Tag = "4"
        Me.txtField3.Text = "Field1"
        '
        'cmdDefault
        '
        Me.cmdDefault.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDefault.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDefault.Location = New System.Drawing.Point(164, 131)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDefault.Size = New System.Drawing.Size(130, 26)
        Me.cmdDefault.TabIndex = 4
        Me.cmdDefault.Text = "Reset to Defaults"
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        '_Label1_4
        '
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.Color.Transparent
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_4.Location = New System.Drawing.Point(41, 54)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(55, 16)
        Me._Label1_4.TabIndex = 30
        Me._Label1_4.Text = "Field 1:"
        Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(41, 81)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(55, 16)
        Me._Label1_1.TabIndex = 29
        Me._Label1_1.Text = "Field 2:"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_2
        '
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_2.Location = New System.Drawing.Point(238, 54)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(55, 16)
        Me._Label1_2.TabIndex = 28
        Me._Label1_2.Text = "Field 3:"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_3
        '
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_3.Location = New System.Drawing.Point(238, 83)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(55, 16)
        Me._Label1_3.TabIndex = 27
        Me._Label1_3.Text = "Field 4:"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblInstr
        '
        Me.LblInstr.BackColor = System.Drawing.Color.Transparent
        Me.LblInstr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInstr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInstr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblInstr.Location = New System.Drawing.Point(16, 179)
        Me.LblInstr.Name = "LblInstr"
        Me.LblInstr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInstr.Size = New System.Drawing.Size(428, 110)
        Me.LblInstr.TabIndex = 26
        Me.LblInstr.Text = resources.GetString("LblInstr.Text")
        '
        '_Frame_2
        '
        Me._Frame_2.BackColor = System.Drawing.Color.Transparent
        Me._Frame_2.Controls.Add(Me.lblDeadlineStart4)
        Me._Frame_2.Controls.Add(Me.lblDeadlineEnd0)
        Me._Frame_2.Controls.Add(Me.lblFinish0)
        Me._Frame_2.Controls.Add(Me.lblDeadlineEnd1)
        Me._Frame_2.Controls.Add(Me.lblFinish1)
        Me._Frame_2.Controls.Add(Me.lblDeadlineEnd2)
        Me._Frame_2.Controls.Add(Me.lblFinish2)
        Me._Frame_2.Controls.Add(Me.lblDeadlineEnd3)
        Me._Frame_2.Controls.Add(Me.lblFinish3)
        Me._Frame_2.Controls.Add(Me.lblDeadlineEnd4)
        Me._Frame_2.Controls.Add(Me.lblFinish4)
        Me._Frame_2.Controls.Add(Me.lblDeadlineStart0)
        Me._Frame_2.Controls.Add(Me._Label1_0)
        Me._Frame_2.Controls.Add(Me.Label2)
        Me._Frame_2.Controls.Add(Me.lblDeadlineStart1)
        Me._Frame_2.Controls.Add(Me.lblDeadlineStart2)
        Me._Frame_2.Controls.Add(Me.lblDeadlineStart3)
        Me._Frame_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Frame_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame_2.Location = New System.Drawing.Point(6, 6)
        Me._Frame_2.Name = "_Frame_2"
        Me._Frame_2.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame_2.Size = New System.Drawing.Size(462, 291)
        Me._Frame_2.TabIndex = 3
        Me._Frame_2.TabStop = False
        '
        'lblFinish0
        '
        Me.lblFinish0.AutoSize = True
        Me.lblFinish0.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish0.Location = New System.Drawing.Point(87, 83)
        Me.lblFinish0.Name = "lblFinish0"
        Me.lblFinish0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish0.Size = New System.Drawing.Size(46, 16)
        Me.lblFinish0.TabIndex = 18
        Me.lblFinish0.Text = "Finish"
        Me.lblFinish0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish1
        '
        Me.lblFinish1.AutoSize = True
        Me.lblFinish1.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish1.Location = New System.Drawing.Point(87, 108)
        Me.lblFinish1.Name = "lblFinish1"
        Me.lblFinish1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish1.Size = New System.Drawing.Size(46, 16)
        Me.lblFinish1.TabIndex = 16
        Me.lblFinish1.Text = "Finish"
        Me.lblFinish1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish2
        '
        Me.lblFinish2.AutoSize = True
        Me.lblFinish2.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish2.Location = New System.Drawing.Point(87, 134)
        Me.lblFinish2.Name = "lblFinish2"
        Me.lblFinish2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish2.Size = New System.Drawing.Size(46, 16)
        Me.lblFinish2.TabIndex = 14
        Me.lblFinish2.Text = "Finish"
        Me.lblFinish2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish3
        '
        Me.lblFinish3.AutoSize = True
        Me.lblFinish3.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish3.Location = New System.Drawing.Point(87, 159)
        Me.lblFinish3.Name = "lblFinish3"
        Me.lblFinish3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish3.Size = New System.Drawing.Size(46, 16)
        Me.lblFinish3.TabIndex = 12
        Me.lblFinish3.Text = "Finish"
        Me.lblFinish3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFinish4
        '
        Me.lblFinish4.AutoSize = True
        Me.lblFinish4.BackColor = System.Drawing.Color.Transparent
        Me.lblFinish4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinish4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinish4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinish4.Location = New System.Drawing.Point(35, 183)
        Me.lblFinish4.Name = "lblFinish4"
        Me.lblFinish4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinish4.Size = New System.Drawing.Size(98, 16)
        Me.lblFinish4.TabIndex = 10
        Me.lblFinish4.Text = "Finish Project:"
        Me.lblFinish4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(172, 51)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(56, 24)
        Me._Label1_0.TabIndex = 8
        Me._Label1_0.Text = "Begin"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(296, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(56, 24)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "End"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(483, 342)
        Me.TabControl1.TabIndex = 38
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me._Frame_0)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(475, 313)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Project"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me._Frame_1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(475, 313)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Author"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me._Frame_2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(475, 313)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Deadlines"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me._Frame_3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(475, 313)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Rating Names"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'frmEditProject
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(507, 403)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditProject"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Settings"
        Me._Frame_0.ResumeLayout(False)
        Me._Frame_0.PerformLayout()
        Me._Frame_1.ResumeLayout(False)
        Me._Frame_1.PerformLayout()
        Me._Frame_3.ResumeLayout(False)
        Me._Frame_3.PerformLayout()
        Me._Frame_2.ResumeLayout(False)
        Me._Frame_2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
End Class
End Namespace
