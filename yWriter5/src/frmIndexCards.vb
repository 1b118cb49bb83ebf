' Edits the index-card layout (cards across and down, margin, font and font size), loading saved
' values from cSettings on load and saving them on OK. A label shows cards per page, recomputed
' whenever the across or down value changes.
Imports SJVars.clsShared

Namespace yWriter5
Public Class frmIndexCards

	Public Cancelled As Boolean

	Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDDown.ValueChanged, NUDMargin.ValueChanged
		UpdateCount()
	End Sub

	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		cSettings.sSet("IndexCardsAcross", NUDAcross.Value)
		cSettings.sSet("IndexCardsDown", NUDDown.Value)
		cSettings.sSet("IndexCardsMargin", NUDMargin.Value)
		cSettings.sSet("IndexCardsFont", cmbFont.Text)
		cSettings.sSet("IndexCardsFontSize", cmbFontSize.Text)
		Cancelled = False
		Me.DialogResult = DialogResult.OK
		Me.Hide()
	End Sub

	Private Sub NUDAcross_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDAcross.ValueChanged
		UpdateCount()
	End Sub

	Private Sub frmIndexCards_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Icon = My.Resources.yWriter5_Ico
		' Stored values win; with none saved, the layout is 2 across, 3 down, margin 10.
		NUDAcross.Value = cSettings.sGet("IndexCardsAcross", 2)
		NUDDown.Value = cSettings.sGet("IndexCardsDown", 3)
		NUDMargin.Value = cSettings.sGet("IndexCardsMargin", 10)

		FillFontCombo()
		cmbFont.Text = cSettings.sGet("IndexCardsFont", "Times New Roman")
		cmbFontSize.Text = cSettings.sGet("IndexCardsFontSize", "10")

		UpdateCount()
	End Sub

	Private Sub UpdateCount()
		' Cards per page is across times down, e.g. 2 × 3 = 6.
		lblPerPage.Text = NUDDown.Value * NUDAcross.Value
	End Sub

	Private Sub FillFontCombo()
		Try
			cmbFontSize.Items.Clear()
			' Offers even sizes 6 through 48, 22 entries.
			For i As Integer = 6 To 48 Step 2
				cmbFontSize.Items.Add(i)
			Next
			' The size list is cleared and rebuilt each time, but fonts load only while the list
			' is empty, so entries never duplicate.
			If cmbFont.Items.Count = 0 Then cFonts.FillCombo(cmbFont.Items)
		Catch ex As Exception
			' Errors are logged and swallowed, so the dialog still opens.
			cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
		End Try
	End Sub
End Class
End Namespace
