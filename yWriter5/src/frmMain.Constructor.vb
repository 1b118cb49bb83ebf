' frmMain's constructor (creates the helpers the form's code uses) and the ebook export progress handlers.
Option Strict Off
Option Explicit On

Namespace yWriter5
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the designer controls first, then the list-fill helper, the two editor collections
    ''' and a RichTextBox that this code doesn't add to the form's controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        cFill = New clsFillList
        colEditors = New Collection
        colSpareEditors = New Collection
        RTBHidden = New System.Windows.Forms.RichTextBox
    End Sub

    Private Sub EbookProgress(ByVal ProgressString As String, ByVal Count As Long, ByVal Total As Long)
        ' CInt narrows the Long counts for PrintProgress, so a count above Integer.MaxValue throws
        ' an OverflowException.
        PrintProgress(ProgressString, CInt(Count), CInt(Total))
    End Sub

    Private Sub GotProgress(ByVal ProgressString As String, ByVal Count As Long, ByVal Total As Long)
        PrintProgress(ProgressString, CInt(Count), CInt(Total))
    End Sub

End Class
End Namespace
