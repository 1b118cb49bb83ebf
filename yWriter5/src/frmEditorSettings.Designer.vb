Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditorSettings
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
	Public WithEvents chkCreateTextToo As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents optSameFile As System.Windows.Forms.RadioButton
    Public WithEvents txtFreq As System.Windows.Forms.TextBox
    Public WithEvents optSequential As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCreateTextToo = New System.Windows.Forms.CheckBox
        Me.txtPunctuationChar = New System.Windows.Forms.TextBox
        Me.cmdDefault = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.optSameFile = New System.Windows.Forms.RadioButton
        Me.txtFreq = New System.Windows.Forms.TextBox
        Me.optSequential = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cmdDefaultThes = New System.Windows.Forms.Button
        Me.cmdDefaultDict = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtThesURL = New System.Windows.Forms.TextBox
        Me.txtDictURL = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkCreateTextToo
        '
        Me.chkCreateTextToo.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateTextToo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCreateTextToo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCreateTextToo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCreateTextToo.Location = New System.Drawing.Point(99, 208)
        Me.chkCreateTextToo.Name = "chkCreateTextToo"
        Me.chkCreateTextToo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCreateTextToo.Size = New System.Drawing.Size(334, 23)
        Me.chkCreateTextToo.TabIndex = 9
        Me.chkCreateTextToo.Text = "Create a text file mirror when saving rtf scenes"
        Me.ToolTip1.SetToolTip(Me.chkCreateTextToo, "Not needed on most systems")
        Me.chkCreateTextToo.UseVisualStyleBackColor = False
        '
        'txtPunctuationChar
        '
        Me.txtPunctuationChar.Location = New System.Drawing.Point(9, 27)
        Me.txtPunctuationChar.Name = "txtPunctuationChar"
        Me.txtPunctuationChar.Size = New System.Drawing.Size(480, 23)
        Me.txtPunctuationChar.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtPunctuationChar, "Any characters in this list will not be visible to the spell checker")
        '
        'cmdDefault
        '
        Me.cmdDefault.Location = New System.Drawing.Point(495, 27)
        Me.cmdDefault.Name = "cmdDefault"
        Me.cmdDefault.Size = New System.Drawing.Size(27, 23)
        Me.cmdDefault.TabIndex = 14
        Me.cmdDefault.Text = "D"
        Me.ToolTip1.SetToolTip(Me.cmdDefault, "Reset to default")
        Me.cmdDefault.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(416, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Dictionary Lookup URL or EXE (Put @@@ where the word goes)"
        Me.ToolTip1.SetToolTip(Me.Label7, "Put a @@@ where the word goes")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(24, 195)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(421, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Thesaurus Lookup URL or EXE (Put @@@ where the word goes)"
        Me.ToolTip1.SetToolTip(Me.Label8, "Put a @@@ where the word goes")
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(17, 359)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(70, 41)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'optSameFile
        '
        Me.optSameFile.BackColor = System.Drawing.Color.Transparent
        Me.optSameFile.Checked = True
        Me.optSameFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSameFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSameFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSameFile.Location = New System.Drawing.Point(22, 20)
        Me.optSameFile.Name = "optSameFile"
        Me.optSameFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSameFile.Size = New System.Drawing.Size(245, 28)
        Me.optSameFile.TabIndex = 10
        Me.optSameFile.TabStop = True
        Me.optSameFile.Text = "Save backups to the same file"
        Me.optSameFile.UseVisualStyleBackColor = False
        '
        'txtFreq
        '
        Me.txtFreq.AcceptsReturn = True
        Me.txtFreq.BackColor = System.Drawing.SystemColors.Window
        Me.txtFreq.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFreq.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFreq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFreq.Location = New System.Drawing.Point(306, 106)
        Me.txtFreq.MaxLength = 0
        Me.txtFreq.Name = "txtFreq"
        Me.txtFreq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFreq.Size = New System.Drawing.Size(28, 23)
        Me.txtFreq.TabIndex = 6
        Me.txtFreq.Text = "5"
        Me.txtFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optSequential
        '
        Me.optSequential.BackColor = System.Drawing.Color.Transparent
        Me.optSequential.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSequential.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSequential.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSequential.Location = New System.Drawing.Point(22, 101)
        Me.optSequential.Name = "optSequential"
        Me.optSequential.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSequential.Size = New System.Drawing.Size(278, 33)
        Me.optSequential.TabIndex = 3
        Me.optSequential.TabStop = True
        Me.optSequential.Text = "Save backups to sequential files every"
        Me.optSequential.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(50, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(469, 28)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Use this option if you've never deleted a paragraph by mistake."
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(350, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(169, 25)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "mins (Recommended)"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(28, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(491, 41)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "This option can use a lot of disk space. e.g. after 3-4 months editing a novel I " & _
            "had over 28mb of backups."
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(469, 359)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(70, 41)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(37, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(464, 121)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(37, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(481, 103)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(13, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(545, 332)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.optSameFile)
        Me.TabPage1.Controls.Add(Me.txtFreq)
        Me.TabPage1.Controls.Add(Me.optSequential)
        Me.TabPage1.Controls.Add(Me.chkCreateTextToo)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(537, 303)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Autobackups"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(537, 303)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Help"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmdDefaultThes)
        Me.TabPage3.Controls.Add(Me.cmdDefaultDict)
        Me.TabPage3.Controls.Add(Me.cmdDefault)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.txtThesURL)
        Me.TabPage3.Controls.Add(Me.txtDictURL)
        Me.TabPage3.Controls.Add(Me.txtPunctuationChar)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(537, 303)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Other"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmdDefaultThes
        '
        Me.cmdDefaultThes.Location = New System.Drawing.Point(495, 169)
        Me.cmdDefaultThes.Name = "cmdDefaultThes"
        Me.cmdDefaultThes.Size = New System.Drawing.Size(27, 23)
        Me.cmdDefaultThes.TabIndex = 14
        Me.cmdDefaultThes.Text = "D"
        Me.cmdDefaultThes.UseVisualStyleBackColor = True
        '
        'cmdDefaultDict
        '
        Me.cmdDefaultDict.Location = New System.Drawing.Point(495, 97)
        Me.cmdDefaultDict.Name = "cmdDefaultDict"
        Me.cmdDefaultDict.Size = New System.Drawing.Size(27, 23)
        Me.cmdDefaultDict.TabIndex = 14
        Me.cmdDefaultDict.Text = "D"
        Me.cmdDefaultDict.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(157, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Punctuation Characters"
        '
        'txtThesURL
        '
        Me.txtThesURL.Location = New System.Drawing.Point(9, 169)
        Me.txtThesURL.Name = "txtThesURL"
        Me.txtThesURL.Size = New System.Drawing.Size(480, 23)
        Me.txtThesURL.TabIndex = 12
        '
        'txtDictURL
        '
        Me.txtDictURL.Location = New System.Drawing.Point(9, 97)
        Me.txtDictURL.Name = "txtDictURL"
        Me.txtDictURL.Size = New System.Drawing.Size(480, 23)
        Me.txtDictURL.TabIndex = 12
        '
        'frmEditorSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(568, 414)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditorSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPunctuationChar As System.Windows.Forms.TextBox
    Friend WithEvents cmdDefault As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmdDefaultThes As System.Windows.Forms.Button
    Friend WithEvents cmdDefaultDict As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtThesURL As System.Windows.Forms.TextBox
    Friend WithEvents txtDictURL As System.Windows.Forms.TextBox
#End Region
End Class
End Namespace
