<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditServer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkAuth = New System.Windows.Forms.CheckBox
        Me.chkSSL = New System.Windows.Forms.CheckBox
        Me.panelAuth = New System.Windows.Forms.Panel
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.chkStopAtLast = New System.Windows.Forms.CheckBox
        Me.chkDeleteOnRetrieve = New System.Windows.Forms.CheckBox
        Me.panelAuth.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(55, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Address:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(76, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Port:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Username:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(13, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Password:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(73, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 23)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Title:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkAuth
        '
        Me.chkAuth.AutoSize = True
        Me.chkAuth.Location = New System.Drawing.Point(154, 129)
        Me.chkAuth.Name = "chkAuth"
        Me.chkAuth.Size = New System.Drawing.Size(175, 21)
        Me.chkAuth.TabIndex = 4
        Me.chkAuth.Text = "Authorisation Required"
        Me.chkAuth.UseVisualStyleBackColor = True
        '
        'chkSSL
        '
        Me.chkSSL.AutoSize = True
        Me.chkSSL.Location = New System.Drawing.Point(244, 91)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(85, 21)
        Me.chkSSL.TabIndex = 3
        Me.chkSSL.Text = "Use SSL"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'panelAuth
        '
        Me.panelAuth.Controls.Add(Me.txtPassword)
        Me.panelAuth.Controls.Add(Me.txtUsername)
        Me.panelAuth.Controls.Add(Me.Label3)
        Me.panelAuth.Controls.Add(Me.Label4)
        Me.panelAuth.Location = New System.Drawing.Point(90, 165)
        Me.panelAuth.Name = "panelAuth"
        Me.panelAuth.Size = New System.Drawing.Size(336, 79)
        Me.panelAuth.TabIndex = 2
        Me.panelAuth.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(115, 43)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(204, 22)
        Me.txtPassword.TabIndex = 6
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(115, 15)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(204, 22)
        Me.txtUsername.TabIndex = 5
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(154, 21)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(268, 22)
        Me.txtTitle.TabIndex = 0
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(154, 54)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(268, 22)
        Me.txtAddress.TabIndex = 1
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(154, 89)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(75, 22)
        Me.txtPort.TabIndex = 2
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(12, 348)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(112, 41)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(385, 348)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(112, 41)
        Me.cmdOk.TabIndex = 10
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'chkStopAtLast
        '
        Me.chkStopAtLast.BackColor = System.Drawing.Color.Transparent
        Me.chkStopAtLast.Checked = True
        Me.chkStopAtLast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStopAtLast.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStopAtLast.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStopAtLast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStopAtLast.Location = New System.Drawing.Point(106, 260)
        Me.chkStopAtLast.Name = "chkStopAtLast"
        Me.chkStopAtLast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStopAtLast.Size = New System.Drawing.Size(316, 26)
        Me.chkStopAtLast.TabIndex = 7
        Me.chkStopAtLast.Text = "This account times out after last message"
        Me.chkStopAtLast.UseVisualStyleBackColor = False
        Me.chkStopAtLast.Visible = False
        '
        'chkDeleteOnRetrieve
        '
        Me.chkDeleteOnRetrieve.BackColor = System.Drawing.Color.Transparent
        Me.chkDeleteOnRetrieve.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeleteOnRetrieve.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteOnRetrieve.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeleteOnRetrieve.Location = New System.Drawing.Point(106, 292)
        Me.chkDeleteOnRetrieve.Name = "chkDeleteOnRetrieve"
        Me.chkDeleteOnRetrieve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeleteOnRetrieve.Size = New System.Drawing.Size(303, 28)
        Me.chkDeleteOnRetrieve.TabIndex = 8
        Me.chkDeleteOnRetrieve.Text = "Delete Mail from Server when retrieving"
        Me.chkDeleteOnRetrieve.UseVisualStyleBackColor = False
        '
        'frmEditServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 401)
        Me.Controls.Add(Me.chkDeleteOnRetrieve)
        Me.Controls.Add(Me.chkStopAtLast)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.panelAuth)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.chkAuth)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmEditServer"
        Me.Text = "Edit Server"
        Me.panelAuth.ResumeLayout(False)
        Me.panelAuth.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkAuth As System.Windows.Forms.CheckBox
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents panelAuth As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents chkStopAtLast As System.Windows.Forms.CheckBox
    Public WithEvents chkDeleteOnRetrieve As System.Windows.Forms.CheckBox
End Class
