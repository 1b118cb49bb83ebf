' Caches the names of the installed font families and fills combo boxes with them. FillCombo
' copies the cached names into another combo's items and fills the cache first if it is empty.
Option Strict On
Option Explicit On

Imports System.Reflection.MethodBase

Namespace yWriter5
Public Class frmFonts
    ''' <summary>
    ''' Sized to the number of families when the form is created; FillFonts stores each name at its
    ''' enumeration index.
    ''' </summary>
    Private myItems(System.Drawing.FontFamily.Families.Length - 1) As Object

    Public Sub FillFonts()
        Try
            Dim CurrentFont As System.Drawing.FontFamily
            Dim i As Integer

            Me.cmbFonts.SuspendLayout()
            Me.cmbFonts.Items.Clear()
            For Each CurrentFont In System.Drawing.FontFamily.Families
                Me.cmbFonts.Items.Add(CurrentFont.Name)
                myItems(i) = CurrentFont.Name
                i = i + 1
            Next CurrentFont
            Me.cmbFonts.ResumeLayout()
        Catch ex As Exception
            cLog.AddAction(ex, GetCurrentMethod())
        End Try
    End Sub
	Public Sub FillCombo(ByRef FontComboItems As System.Windows.Forms.ComboBox.ObjectCollection)
		Try
			' An unset first slot means FillFonts has not run yet.
			If myItems.Length = 0 OrElse myItems(0) Is Nothing Then Me.FillFonts()
			FontComboItems.Clear()
			FontComboItems.AddRange(myItems)
		Catch ex As Exception
            cLog.AddAction(ex, GetCurrentMethod())
        End Try
    End Sub

    Private Sub frmFonts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
End Namespace
