Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCharacter
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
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
    Public WithEvents txtNotes As System.Windows.Forms.RichTextBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents txtImageFile As System.Windows.Forms.TextBox
    Public WithEvents cmdSelectImage As System.Windows.Forms.Button
    Public WithEvents lblImageData As System.Windows.Forms.Label
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents txtGoals As System.Windows.Forms.RichTextBox
    Public WithEvents txtBio As System.Windows.Forms.RichTextBox
    Public WithEvents txtTags As System.Windows.Forms.TextBox
    Public WithEvents optMinor As System.Windows.Forms.RadioButton
    Public WithEvents optMajor As System.Windows.Forms.RadioButton
    Public WithEvents txtDesc As System.Windows.Forms.RichTextBox
    Public WithEvents txtAlternate As System.Windows.Forms.TextBox
    Public WithEvents txtFullname As System.Windows.Forms.TextBox
    Public WithEvents txtShortName As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCharacter))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSelectImage = New System.Windows.Forms.Button()
        Me.optMinor = New System.Windows.Forms.RadioButton()
        Me.optMajor = New System.Windows.Forms.RadioButton()
        Me.txtAlternate = New System.Windows.Forms.TextBox()
        Me.txtShortName = New System.Windows.Forms.TextBox()
        Me.txtNotes = New System.Windows.Forms.RichTextBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.txtImageFile = New System.Windows.Forms.TextBox()
        Me.lblImageData = New System.Windows.Forms.Label()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.txtGoals = New System.Windows.Forms.RichTextBox()
        Me.txtBio = New System.Windows.Forms.RichTextBox()
        Me.txtTags = New System.Windows.Forms.TextBox()
        Me.txtDesc = New System.Windows.Forms.RichTextBox()
        Me.txtFullname = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabImage = New System.Windows.Forms.TabPage()
        Me.cmdClearPic = New System.Windows.Forms.Button()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdSelectImage
        '
        Me.cmdSelectImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectImage.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectImage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectImage.Location = New System.Drawing.Point(365, 6)
        Me.cmdSelectImage.Name = "cmdSelectImage"
        Me.cmdSelectImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectImage.Size = New System.Drawing.Size(67, 34)
        Me.cmdSelectImage.TabIndex = 22
        Me.cmdSelectImage.Text = "Select"
        Me.ToolTip1.SetToolTip(Me.cmdSelectImage, "I recommend a size no larger than 300-400 pixels wide. Huge images will be slow t" & _
        "o load and should be resampled first.")
        Me.cmdSelectImage.UseVisualStyleBackColor = True
        '
        'optMinor
        '
        Me.optMinor.AutoSize = True
        Me.optMinor.BackColor = System.Drawing.Color.Transparent
        Me.optMinor.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMinor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMinor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMinor.Location = New System.Drawing.Point(365, 3)
        Me.optMinor.Name = "optMinor"
        Me.optMinor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMinor.Size = New System.Drawing.Size(64, 20)
        Me.optMinor.TabIndex = 2
        Me.optMinor.TabStop = True
        Me.optMinor.Text = "Minor"
        Me.ToolTip1.SetToolTip(Me.optMinor, "This is a minor (less important) character")
        Me.optMinor.UseVisualStyleBackColor = False
        '
        'optMajor
        '
        Me.optMajor.AutoSize = True
        Me.optMajor.BackColor = System.Drawing.Color.Transparent
        Me.optMajor.Checked = True
        Me.optMajor.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMajor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMajor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMajor.Location = New System.Drawing.Point(295, 3)
        Me.optMajor.Name = "optMajor"
        Me.optMajor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMajor.Size = New System.Drawing.Size(64, 20)
        Me.optMajor.TabIndex = 1
        Me.optMajor.TabStop = True
        Me.optMajor.Text = "Major"
        Me.ToolTip1.SetToolTip(Me.optMajor, "This is a major (important) character")
        Me.optMajor.UseVisualStyleBackColor = False
        '
        'txtAlternate
        '
        Me.txtAlternate.AcceptsReturn = True
        Me.txtAlternate.AccessibleDescription = "Alternative names"
        Me.txtAlternate.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtAlternate, 3)
        Me.txtAlternate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAlternate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAlternate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlternate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAlternate.Location = New System.Drawing.Point(95, 61)
        Me.txtAlternate.MaxLength = 0
        Me.txtAlternate.Name = "txtAlternate"
        Me.txtAlternate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAlternate.Size = New System.Drawing.Size(334, 23)
        Me.txtAlternate.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtAlternate, "Case sensitive. Separate with ;")
        '
        'txtShortName
        '
        Me.txtShortName.AcceptsReturn = True
        Me.txtShortName.AccessibleDescription = "Short name"
        Me.txtShortName.BackColor = System.Drawing.SystemColors.Window
        Me.txtShortName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShortName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtShortName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShortName.Location = New System.Drawing.Point(95, 3)
        Me.txtShortName.MaxLength = 0
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShortName.Size = New System.Drawing.Size(194, 23)
        Me.txtShortName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtShortName, "If you change a character's name the old character will remain until deleted.")
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsTab = True
        Me.txtNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNotes.Location = New System.Drawing.Point(6, 6)
        Me.txtNotes.MaxLength = 0
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotes.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(426, 275)
        Me.txtNotes.TabIndex = 10
        Me.txtNotes.Text = ""
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(6, 6)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(62, 49)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture1.TabIndex = 24
        Me.Picture1.TabStop = False
        Me.Picture1.Visible = False
        '
        'txtImageFile
        '
        Me.txtImageFile.AcceptsReturn = True
        Me.txtImageFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtImageFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtImageFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImageFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtImageFile.Location = New System.Drawing.Point(87, 32)
        Me.txtImageFile.MaxLength = 0
        Me.txtImageFile.Name = "txtImageFile"
        Me.txtImageFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtImageFile.Size = New System.Drawing.Size(145, 23)
        Me.txtImageFile.TabIndex = 23
        Me.txtImageFile.Visible = False
        '
        'lblImageData
        '
        Me.lblImageData.BackColor = System.Drawing.SystemColors.Control
        Me.lblImageData.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblImageData.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImageData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImageData.Location = New System.Drawing.Point(84, 70)
        Me.lblImageData.Name = "lblImageData"
        Me.lblImageData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblImageData.Size = New System.Drawing.Size(105, 19)
        Me.lblImageData.TabIndex = 25
        Me.lblImageData.Visible = False
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Location = New System.Drawing.Point(6, 61)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(65, 49)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 26
        Me.Image2.TabStop = False
        '
        'txtGoals
        '
        Me.txtGoals.AcceptsTab = True
        Me.txtGoals.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGoals.BackColor = System.Drawing.SystemColors.Window
        Me.txtGoals.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGoals.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGoals.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGoals.Location = New System.Drawing.Point(6, 6)
        Me.txtGoals.MaxLength = 0
        Me.txtGoals.Name = "txtGoals"
        Me.txtGoals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGoals.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtGoals.Size = New System.Drawing.Size(426, 275)
        Me.txtGoals.TabIndex = 11
        Me.txtGoals.Text = ""
        '
        'txtBio
        '
        Me.txtBio.AcceptsTab = True
        Me.txtBio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBio.BackColor = System.Drawing.SystemColors.Window
        Me.txtBio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBio.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBio.Location = New System.Drawing.Point(6, 6)
        Me.txtBio.MaxLength = 0
        Me.txtBio.Name = "txtBio"
        Me.txtBio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBio.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtBio.Size = New System.Drawing.Size(426, 275)
        Me.txtBio.TabIndex = 9
        Me.txtBio.Text = ""
        '
        'txtTags
        '
        Me.txtTags.AcceptsReturn = True
        Me.txtTags.AccessibleDescription = "Tags"
        Me.txtTags.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtTags, 3)
        Me.txtTags.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTags.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTags.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTags.Location = New System.Drawing.Point(95, 245)
        Me.txtTags.MaxLength = 0
        Me.txtTags.Name = "txtTags"
        Me.txtTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTags.Size = New System.Drawing.Size(334, 23)
        Me.txtTags.TabIndex = 6
        '
        'txtDesc
        '
        Me.txtDesc.AcceptsTab = True
        Me.txtDesc.AccessibleDescription = "Description"
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtDesc, 3)
        Me.txtDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesc.Location = New System.Drawing.Point(95, 90)
        Me.txtDesc.MaxLength = 0
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesc.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(334, 149)
        Me.txtDesc.TabIndex = 5
        Me.txtDesc.Text = ""
        '
        'txtFullname
        '
        Me.txtFullname.AcceptsReturn = True
        Me.txtFullname.AccessibleDescription = "Full Name"
        Me.txtFullname.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtFullname, 3)
        Me.txtFullname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFullname.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFullname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFullname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFullname.Location = New System.Drawing.Point(95, 32)
        Me.txtFullname.MaxLength = 0
        Me.txtFullname.Name = "txtFullname"
        Me.txtFullname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFullname.Size = New System.Drawing.Size(334, 23)
        Me.txtFullname.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 242)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(86, 29)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Tags:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(3, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(86, 155)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Description:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(86, 29)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Alternates:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(3, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(86, 29)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Full Name:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(86, 29)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Short Name:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(40, 328)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(96, 41)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(393, 328)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(89, 41)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "OK"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(4, 13)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 20
        Me.Image1.TabStop = False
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
        Me.TabControl1.Controls.Add(Me.TabImage)
        Me.TabControl1.Location = New System.Drawing.Point(40, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(446, 306)
        Me.TabControl1.TabIndex = 21
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(438, 277)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Name"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTags, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtShortName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDesc, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.optMinor, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAlternate, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.optMajor, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFullname, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(432, 271)
        Me.TableLayoutPanel1.TabIndex = 30
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtBio)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(438, 287)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Bio"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtNotes)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(438, 287)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Notes"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtGoals)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(438, 287)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Goals"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabImage
        '
        Me.TabImage.Controls.Add(Me.Picture1)
        Me.TabImage.Controls.Add(Me.txtImageFile)
        Me.TabImage.Controls.Add(Me.cmdClearPic)
        Me.TabImage.Controls.Add(Me.cmdSelectImage)
        Me.TabImage.Controls.Add(Me.Image2)
        Me.TabImage.Controls.Add(Me.lblImageData)
        Me.TabImage.Location = New System.Drawing.Point(4, 25)
        Me.TabImage.Name = "TabImage"
        Me.TabImage.Padding = New System.Windows.Forms.Padding(3)
        Me.TabImage.Size = New System.Drawing.Size(438, 287)
        Me.TabImage.TabIndex = 4
        Me.TabImage.Text = "Picture"
        Me.TabImage.UseVisualStyleBackColor = True
        '
        'cmdClearPic
        '
        Me.cmdClearPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClearPic.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearPic.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearPic.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearPic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearPic.Location = New System.Drawing.Point(365, 46)
        Me.cmdClearPic.Name = "cmdClearPic"
        Me.cmdClearPic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearPic.Size = New System.Drawing.Size(67, 34)
        Me.cmdClearPic.TabIndex = 22
        Me.cmdClearPic.Text = "Clear"
        Me.cmdClearPic.UseVisualStyleBackColor = True
        '
        'frmEditCharacter
        '
        Me.AcceptButton = Me.cmdSave
        Me.AccessibleName = "Edit Character"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(507, 377)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Image1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 20)
        Me.MinimumSize = New System.Drawing.Size(514, 368)
        Me.Name = "frmEditCharacter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Character Sheet"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabImage.ResumeLayout(False)
        Me.TabImage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabImage As System.Windows.Forms.TabPage
    Public WithEvents cmdClearPic As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
#End Region
End Class
End Namespace
