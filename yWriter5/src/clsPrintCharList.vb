' Prints every character in the project. Each character gets an outer row holding a nested
' two-column table (name, full name, bio, goals, notes and description) beside a cell with the
' character's image, then a rule row. No dialog or filter is used, and characters come in the
' order cProject.Chars gives them. Errors are logged and execution resumes at the next statement.
Imports Lorbeto

Namespace yWriter5
Public Class clsPrintCharList
    Public Event PrintProgress(ByVal ProgressString As String)

    Public Sub PrintCharList(ByVal cProject As yW5Lib.clsProject)
        On Error GoTo L0

        SJVars.clsShared.cSubs.BusyMouse()

        Dim [cChar] As yW5Lib.clsCharacter

        Dim Report As New clsReport(SJVars.clsShared.cLog, SJVars.clsShared.cSettings, "Character List")
        Report.AddTitle()
        Report.AddCentered(cProject.Title & " by " & cProject.AuthorName)
        Report.AddBR(2)
        Report.SetTableBorder(0)
        Report.OpenTable()
        ' The width is halved after the outer table is opened; for example, a TableWidth of 100
        ' becomes 50.
        Report.SetTableWidth(Report.TableWidth / 2)

        For Each [cChar] In cProject.Chars
            Report.OpenRow()
            ' The outer row splits about 70/30 between the text table and the image.
            Report.OpenCell("maxwidth=70%")
            Report.OpenTable("cellpadding=5")
            Report.OpenRow()
            Report.AddCell("Name: <b>" & [cChar].Title & "</b> (AKA: " & [cChar].AKA & ")", Report.Class_Header & " width=50%")
            Report.AddCell("Full Name: <b>" & [cChar].FullName & "</b>", Report.Class_Header & " width=50%")
            Report.CloseRow()
            Report.OpenRow()
            Report.AddCell("Bio: " & [cChar].Bio, Report.Class_Header & " width=50%")
            Report.AddCell("Goals: " & [cChar].Goals, Report.Class_Header & " width=50%")
            Report.CloseRow()
            Report.OpenRow()
            Report.AddCell("Notes: " & [cChar].Notes, Report.Class_Header & " width=50%")
            Report.AddCell("Desc: " & [cChar].DescText, Report.Class_Header & " width=50%")
            Report.CloseRow()
            Report.CloseTable()
            Report.CloseCell()
            Report.OpenCell("maxwidth=30%")
            Report.OpenTable("cellpadding=5")
            Report.OpenRow()
            Report.OpenCell()
            ' The image is located from the project's images folder and the character's image file
            ' name.
            Report.AddImage(cProject.ImagesFolder, [cChar].ImageFile, False)
            Report.CloseCell()
            Report.CloseRow()
            Report.CloseTable()
            Report.CloseCell()
            Report.CloseRow()

            ' A spanning row with a horizontal rule separates one character from the next.
            Report.OpenRow()
            Report.OpenCell("colspan=2")
            Report.AddText("<hr>", True)
            Report.CloseCell()
            Report.CloseRow()

        Next
        Report.CloseTable()
        Report.AddFooter(App.Title)
        Report.Show()
        RaiseEvent PrintProgress("Printing Complete")

        SJVars.clsShared.cSubs.NormalMouse()

        Exit Sub

L0:
        SJVars.clsShared.cLog.AddAction(Err, Reflection.MethodBase.GetCurrentMethod)
        Resume Next
    End Sub


End Class
End Namespace
