Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalReplace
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
	Public WithEvents txtLookfor As System.Windows.Forms.TextBox
	Public WithEvents txtReplaceWith As System.Windows.Forms.TextBox
	Public WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
	Public WithEvents chkWholeWordOnly As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.Frame1 = New System.Windows.Forms.GroupBox
Me.txtLookfor = New System.Windows.Forms.TextBox
Me.txtReplaceWith = New System.Windows.Forms.TextBox
Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
Me.chkWholeWordOnly = New System.Windows.Forms.CheckBox
Me.Label3 = New System.Windows.Forms.Label
Me.Label1 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.cmdOK = New System.Windows.Forms.Button
Me.cmdExit = New System.Windows.Forms.Button
Me.Label4 = New System.Windows.Forms.Label
Me.Frame1.SuspendLayout()
Me.SuspendLayout()
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.Color.Transparent
Me.Frame1.Controls.Add(txtLookfor)
Me.Frame1.Controls.Add(txtReplaceWith)
Me.Frame1.Controls.Add(chkCaseSensitive)
Me.Frame1.Controls.Add(chkWholeWordOnly)
Me.Frame1.Controls.Add(Label3)
Me.Frame1.Controls.Add(Label1)
Me.Frame1.Controls.Add(Label2)
Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame1.Location = New System.Drawing.Point(29, 45)
Me.Frame1.Name = "Frame1"
Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(438, 154)
Me.Frame1.TabIndex = 6
Me.Frame1.TabStop = False
'
'txtLookfor
'
Me.txtLookfor.AcceptsReturn = True
Me.txtLookfor.BackColor = System.Drawing.SystemColors.Window
Me.txtLookfor.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtLookfor.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtLookfor.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtLookfor.Location = New System.Drawing.Point(91, 20)
Me.txtLookfor.MaxLength = 0
Me.txtLookfor.Name = "txtLookfor"
Me.txtLookfor.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtLookfor.Size = New System.Drawing.Size(332, 23)
Me.txtLookfor.TabIndex = 0
'
'txtReplaceWith
'
Me.txtReplaceWith.AcceptsReturn = True
Me.txtReplaceWith.BackColor = System.Drawing.SystemColors.Window
Me.txtReplaceWith.Cursor = System.Windows.Forms.Cursors.IBeam
Me.txtReplaceWith.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.txtReplaceWith.ForeColor = System.Drawing.SystemColors.WindowText
Me.txtReplaceWith.Location = New System.Drawing.Point(91, 58)
Me.txtReplaceWith.MaxLength = 0
Me.txtReplaceWith.Name = "txtReplaceWith"
Me.txtReplaceWith.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.txtReplaceWith.Size = New System.Drawing.Size(332, 23)
Me.txtReplaceWith.TabIndex = 1
'
'chkCaseSensitive
'
Me.chkCaseSensitive.BackColor = System.Drawing.SystemColors.Control
Me.chkCaseSensitive.Checked = True
Me.chkCaseSensitive.CheckState = System.Windows.Forms.CheckState.Checked
Me.chkCaseSensitive.Cursor = System.Windows.Forms.Cursors.Default
Me.chkCaseSensitive.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.chkCaseSensitive.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkCaseSensitive.Location = New System.Drawing.Point(103, 95)
Me.chkCaseSensitive.Name = "chkCaseSensitive"
Me.chkCaseSensitive.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkCaseSensitive.Size = New System.Drawing.Size(135, 21)
Me.chkCaseSensitive.TabIndex = 2
Me.chkCaseSensitive.Text = "Case Sensitive"
Me.chkCaseSensitive.UseVisualStyleBackColor = True
'
'chkWholeWordOnly
'
Me.chkWholeWordOnly.BackColor = System.Drawing.SystemColors.Control
Me.chkWholeWordOnly.Cursor = System.Windows.Forms.Cursors.Default
Me.chkWholeWordOnly.Enabled = False
Me.chkWholeWordOnly.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.chkWholeWordOnly.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkWholeWordOnly.Location = New System.Drawing.Point(258, 95)
Me.chkWholeWordOnly.Name = "chkWholeWordOnly"
Me.chkWholeWordOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.chkWholeWordOnly.Size = New System.Drawing.Size(154, 21)
Me.chkWholeWordOnly.TabIndex = 3
Me.chkWholeWordOnly.Text = "Whole words only"
Me.chkWholeWordOnly.UseVisualStyleBackColor = True
Me.chkWholeWordOnly.Visible = False
'
'Label3
'
Me.Label3.BackColor = System.Drawing.SystemColors.Control
Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label3.Location = New System.Drawing.Point(14, 126)
Me.Label3.Name = "Label3"
Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label3.Size = New System.Drawing.Size(409, 26)
Me.Label3.TabIndex = 9
Me.Label3.Text = "EXAMPLE: Replacing Hal with Bal will also turn Half into Balf"
Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'Label1
'
Me.Label1.BackColor = System.Drawing.SystemColors.Control
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Location = New System.Drawing.Point(28, 24)
Me.Label1.Name = "Label1"
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.Size = New System.Drawing.Size(56, 21)
Me.Label1.TabIndex = 8
Me.Label1.Text = "Find:"
Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'Label2
'
Me.Label2.BackColor = System.Drawing.SystemColors.Control
Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label2.Location = New System.Drawing.Point(12, 54)
Me.Label2.Name = "Label2"
Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label2.Size = New System.Drawing.Size(72, 33)
Me.Label2.TabIndex = 7
Me.Label2.Text = "Replace With:"
Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
'
'cmdOK
'
Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdOK.Location = New System.Drawing.Point(386, 205)
Me.cmdOK.Name = "cmdOK"
Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdOK.Size = New System.Drawing.Size(81, 41)
Me.cmdOK.TabIndex = 5
Me.cmdOK.Text = "OK"
Me.cmdOK.UseVisualStyleBackColor = True
'
'cmdExit
'
Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdExit.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdExit.Location = New System.Drawing.Point(29, 205)
Me.cmdExit.Name = "cmdExit"
Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdExit.Size = New System.Drawing.Size(81, 41)
Me.cmdExit.TabIndex = 4
Me.cmdExit.Text = "Exit"
Me.cmdExit.UseVisualStyleBackColor = True
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.ForeColor = System.Drawing.SystemColors.MenuHighlight
Me.Label4.Location = New System.Drawing.Point(24, 21)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(449, 16)
Me.Label4.TabIndex = 10
Me.Label4.Text = "I recommend you take a full backup before using this (Tools - Backup)"
'
'frmGlobalReplace
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(507, 261)
Me.Controls.Add(Label4)
Me.Controls.Add(Frame1)
Me.Controls.Add(cmdOK)
Me.Controls.Add(cmdExit)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Location = New System.Drawing.Point(3, 22)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmGlobalReplace"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Text = "Global Search and Replace"
Me.Frame1.ResumeLayout(False)
Me.Frame1.PerformLayout()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
	Friend WithEvents Label4 As System.Windows.Forms.Label
#End Region 
End Class
End Namespace
