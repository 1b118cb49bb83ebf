Namespace yWriter5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewSB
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewSB))
        Me.picSB = New System.Windows.Forms.PictureBox
        Me.ctxCards = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditSelectedSceneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllCharactersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewpointOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutPrintingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssChar = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssLocations = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssItems = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssWordCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.SmallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LargerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        CType(Me.picSB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxCards.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picSB
        '
        Me.picSB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSB.BackColor = System.Drawing.SystemColors.Window
        Me.picSB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picSB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSB.ContextMenuStrip = Me.ctxCards
        Me.picSB.Location = New System.Drawing.Point(11, 34)
        Me.picSB.Name = "picSB"
        Me.picSB.Size = New System.Drawing.Size(700, 371)
        Me.picSB.TabIndex = 0
        Me.picSB.TabStop = False
        '
        'ctxCards
        '
        Me.ctxCards.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditSelectedSceneToolStripMenuItem})
        Me.ctxCards.Name = "ctxCards"
        Me.ctxCards.Size = New System.Drawing.Size(218, 26)
        '
        'EditSelectedSceneToolStripMenuItem
        '
        Me.EditSelectedSceneToolStripMenuItem.Name = "EditSelectedSceneToolStripMenuItem"
        Me.EditSelectedSceneToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.EditSelectedSceneToolStripMenuItem.Text = "Edit Selected Scene"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar1.Location = New System.Drawing.Point(11, 408)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(700, 21)
        Me.HScrollBar1.TabIndex = 1
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Location = New System.Drawing.Point(717, 34)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(21, 371)
        Me.VScrollBar1.TabIndex = 2
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(747, 26)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PageSetupToolStripMenuItem, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(40, 22)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.PageSetupToolStripMenuItem.Text = "Page Setup"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        Me.PrintToolStripMenuItem.ToolTipText = "WARNING - this can use a LOT of paper"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Preview"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectFontToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(43, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'SelectFontToolStripMenuItem
        '
        Me.SelectFontToolStripMenuItem.Name = "SelectFontToolStripMenuItem"
        Me.SelectFontToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.SelectFontToolStripMenuItem.Text = "Select Font"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllCharactersToolStripMenuItem, Me.ViewpointOnlyToolStripMenuItem, Me.ToolStripSeparator1, Me.SmallerToolStripMenuItem, Me.NormalToolStripMenuItem, Me.LargerToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(49, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'AllCharactersToolStripMenuItem
        '
        Me.AllCharactersToolStripMenuItem.Checked = True
        Me.AllCharactersToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AllCharactersToolStripMenuItem.Name = "AllCharactersToolStripMenuItem"
        Me.AllCharactersToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.AllCharactersToolStripMenuItem.Text = "All Characters"
        '
        'ViewpointOnlyToolStripMenuItem
        '
        Me.ViewpointOnlyToolStripMenuItem.Name = "ViewpointOnlyToolStripMenuItem"
        Me.ViewpointOnlyToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ViewpointOnlyToolStripMenuItem.Text = "Viewpoint Characters Only"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutPrintingToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(48, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutPrintingToolStripMenuItem
        '
        Me.AboutPrintingToolStripMenuItem.Name = "AboutPrintingToolStripMenuItem"
        Me.AboutPrintingToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AboutPrintingToolStripMenuItem.Text = "About Printing"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.MainMenuStrip = Me.MenuStrip1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssChar, Me.tssLocations, Me.tssItems, Me.tssWordCount, Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 433)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(747, 27)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssChar
        '
        Me.tssChar.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssChar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssChar.Name = "tssChar"
        Me.tssChar.Size = New System.Drawing.Size(32, 22)
        Me.tssChar.Text = "    "
        Me.tssChar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssLocations
        '
        Me.tssLocations.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssLocations.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssLocations.Name = "tssLocations"
        Me.tssLocations.Size = New System.Drawing.Size(27, 22)
        Me.tssLocations.Text = "   "
        '
        'tssItems
        '
        Me.tssItems.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssItems.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssItems.Name = "tssItems"
        Me.tssItems.Size = New System.Drawing.Size(27, 22)
        Me.tssItems.Text = "   "
        '
        'tssWordCount
        '
        Me.tssWordCount.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssWordCount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssWordCount.Name = "tssWordCount"
        Me.tssWordCount.Size = New System.Drawing.Size(32, 22)
        Me.tssWordCount.Text = "    "
        '
        'tssStatus
        '
        Me.tssStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tssStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssStatus.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(28, 22)
        Me.tssStatus.Text = "    "
        '
        'SmallerToolStripMenuItem
        '
        Me.SmallerToolStripMenuItem.Name = "SmallerToolStripMenuItem"
        Me.SmallerToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.SmallerToolStripMenuItem.Text = "Small"
        Me.SmallerToolStripMenuItem.Visible = False
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        Me.NormalToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.NormalToolStripMenuItem.Text = "Normal"
        Me.NormalToolStripMenuItem.Visible = False
        '
        'LargerToolStripMenuItem
        '
        Me.LargerToolStripMenuItem.Name = "LargerToolStripMenuItem"
        Me.LargerToolStripMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.LargerToolStripMenuItem.Text = "Large"
        Me.LargerToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(257, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'frmNewSB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 460)
        Me.Controls.Add(Me.picSB)
        Me.Controls.Add(Me.VScrollBar1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(520, 342)
        Me.Name = "frmNewSB"
        Me.Text = "StoryBoard"
        CType(Me.picSB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxCards.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents picSB As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutPrintingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllCharactersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewpointOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCards As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditSelectedSceneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssChar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssWordCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssLocations As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssItems As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SmallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
