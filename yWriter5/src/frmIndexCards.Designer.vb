Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndexCards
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
        Me.components = New System.ComponentModel.Container
        Me.NUDDown = New System.Windows.Forms.NumericUpDown
        Me.NUDAcross = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblPerPage = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.NUDMargin = New System.Windows.Forms.NumericUpDown
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmbFont = New System.Windows.Forms.ComboBox
        Me.cmbFontSize = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        CType(Me.NUDDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDAcross, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NUDDown
        '
        Me.NUDDown.Location = New System.Drawing.Point(95, 51)
        Me.NUDDown.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NUDDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDDown.Name = "NUDDown"
        Me.NUDDown.Size = New System.Drawing.Size(66, 22)
        Me.NUDDown.TabIndex = 0
        Me.NUDDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.NUDDown, "Number of cards down the page")
        Me.NUDDown.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'NUDAcross
        '
        Me.NUDAcross.Location = New System.Drawing.Point(95, 23)
        Me.NUDAcross.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUDAcross.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDAcross.Name = "NUDAcross"
        Me.NUDAcross.Size = New System.Drawing.Size(66, 22)
        Me.NUDAcross.TabIndex = 0
        Me.NUDAcross.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.NUDAcross, "Number of cards across the page")
        Me.NUDAcross.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(42, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Down:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(34, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Across:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(181, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Cards Per Page:"
        '
        'lblPerPage
        '
        Me.lblPerPage.Location = New System.Drawing.Point(299, 56)
        Me.lblPerPage.Name = "lblPerPage"
        Me.lblPerPage.Size = New System.Drawing.Size(52, 23)
        Me.lblPerPage.TabIndex = 3
        Me.lblPerPage.Text = "0"
        Me.lblPerPage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(424, 189)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(82, 31)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "Ok"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(34, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Margin:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NUDMargin
        '
        Me.NUDMargin.Location = New System.Drawing.Point(95, 99)
        Me.NUDMargin.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NUDMargin.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUDMargin.Name = "NUDMargin"
        Me.NUDMargin.Size = New System.Drawing.Size(66, 22)
        Me.NUDMargin.TabIndex = 0
        Me.NUDMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.NUDMargin, "Number of pixels to use as a margin")
        Me.NUDMargin.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'cmbFont
        '
        Me.cmbFont.FormattingEnabled = True
        Me.cmbFont.Location = New System.Drawing.Point(95, 138)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(208, 24)
        Me.cmbFont.TabIndex = 5
        '
        'cmbFontSize
        '
        Me.cmbFontSize.FormattingEnabled = True
        Me.cmbFontSize.Location = New System.Drawing.Point(332, 138)
        Me.cmbFontSize.Name = "cmbFontSize"
        Me.cmbFontSize.Size = New System.Drawing.Size(90, 24)
        Me.cmbFontSize.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(34, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 17)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Font:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmIndexCards
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 232)
        Me.Controls.Add(Me.cmbFontSize)
        Me.Controls.Add(Me.cmbFont)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblPerPage)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NUDMargin)
        Me.Controls.Add(Me.NUDAcross)
        Me.Controls.Add(Me.NUDDown)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmIndexCards"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Index Cards"
        CType(Me.NUDDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDAcross, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDMargin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NUDDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDAcross As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPerPage As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NUDMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
End Namespace
