Namespace yWriter5
Partial Class frmMain
    Inherits System.Windows.Forms.Form
	Public WithEvents ListLocAll As System.Windows.Forms.ListView
	Public WithEvents __ListItems_0_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents ListItemsUsed As System.Windows.Forms.ListView
	Public WithEvents __ListItems_1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents ListItemsAll As System.Windows.Forms.ListView
    Public WithEvents colVP As System.Windows.Forms.ColumnHeader
    Public WithEvents colWords As System.Windows.Forms.ColumnHeader
    Public WithEvents colScene As System.Windows.Forms.ColumnHeader
    Public WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Public WithEvents colAR As System.Windows.Forms.ColumnHeader
    Public WithEvents colFilename As System.Windows.Forms.ColumnHeader
    Public WithEvents colLetters As System.Windows.Forms.ColumnHeader
    Public WithEvents ListScenes As System.Windows.Forms.ListView
    Public WithEvents TimerUpdate As System.Windows.Forms.Timer
    Public WithEvents ImageList2 As System.Windows.Forms.ImageList
End Class
End Namespace
