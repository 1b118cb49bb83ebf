' Prints a project's scenes as a grid of index cards using System.Drawing printing.
' PrintIndexCards gathers the chapter range, the unused flag, the printer settings and the card
' layout from dialogs, builds the font, then previews or prints PrintDoc. Each PrintPage event
' calls PrintNextPage, which resumes from the saved ChapterIndex and SceneIndex, draws up to
' CardsPerPage cards through PrintCard, and saves where it stopped so HasMorePages can be set.
' Row, Col, Pagenum, the cached page size and the resume position are instance fields shared
' across pages. ResetVariables runs at BeginPrint, so each job starts again from the first
' chapter.
Option Strict On
Option Explicit On

Imports SJVars.clsShared

Namespace yWriter5
Public Class clsPrintSceneIndexCards

    Public Event PrintProgress(ByVal ProgressString As String)

    Private WithEvents PrintPvw As New PrintPreviewDialog

    Private WithEvents PrintDLG As New PrintDialog
    Private WithEvents PrintDoc As New Printing.PrintDocument

    ' Private Variables
    Private Row As Integer = 0

    ''' <summary>
    ''' Row and Col are the 1-based grid cell for the next card; PrintNextPage sets both to 1 for
    ''' each page and PrintCard advances them.
    ''' </summary>
    Private Col As Integer = 0
    Private Pagenum As Integer = 0
    Private NumRows As Integer = 2
    Private NumCols As Integer = 3
    ''' <summary>
    ''' This is computed from the defaults (2 × 3 = 6) only when the object is built; ResetVariables
    ''' recomputes it once the layout dialog has changed NumRows or NumCols.
    ''' </summary>
    Private CardsPerPage As Integer = NumRows * NumCols

    Private cProject As yW5Lib.clsProject

    ' tranking of more concise variables
    Private ChapterIndex As Integer
    ''' <summary>
    ''' The 1-based scene position, inside the chapter at ChapterIndex, where the next page resumes;
    ''' 1 means the start of the chapter.
    ''' </summary>
    Private SceneIndex As Integer
    ''' <summary>
    ''' Chapter indices, not IDs, bounding the print run; they come from the first and last picked
    ''' chapters.
    ''' </summary>
    Private FirstChapter As Integer
    Private LastChapter As Integer
    Private ShowUnused As Boolean

    ' scene card variables
    Private Margin As Integer = 10
    ''' <summary>
    ''' Margin is both the left inset and the gap between cards. TopMargin is the band above the
    ''' grid kept for the page header, and it is recalculated from the font size.
    ''' </summary>
    Private TopMargin As Integer = 30
    Private P As Pen = Pens.Black
    ''' <summary>
    ''' Created by SetupFont and used for both the header and the card text; PrintCard reads its
    ''' height, so it must exist before printing starts.
    ''' </summary>
    Private F As Font
    Private FontName As String
    Private FontSize As Single
    ''' <summary>
    ''' Printed in every page header; set once per job in ResetVariables.
    ''' </summary>
    Private PrintDate As Date

    ''' <summary>
    ''' Cached printable-area size and top, filled on the first page of each job.
    ''' </summary>
    Private PageTop As Integer = 0
    Private PageWidth As Integer = 0
    Private PageHeight As Integer = 0

    ' Page setup variables
    Private bPageSetup As Boolean = False


    ''' <summary>
    ''' Cancelling a dialog returns without printing. Once the chapter picker exists, it is disposed
    ''' on each exit path.
    ''' </summary>
    Public Sub PrintIndexCards(ByVal ProjectClass As yW5Lib.clsProject, ByVal WithPreview As Boolean)

        Dim PickedList As New Collection
        Dim PickChapters As frmPickChapters

        cProject = ProjectClass

        ' Can't print scene repors if there are no chapters
        If cProject.ChapterCount = 0 Then Exit Sub

        ' pick desired chapters from the list
        PickChapters = New frmPickChapters(cProject)
        PickChapters.EnablePrinterSelect()

        PickChapters.ShowDialog()

        If PickChapters.Cancelled Then PickChapters.Dispose() : Exit Sub

        PickedList = PickChapters.PickedIDs

        ' Only the first and last picked chapters are used, so every chapter whose index lies
        ' between them is considered, in index order.
        FirstChapter = cProject.Chapters.IndexFromID(CInt(PickedList.Item(1)))
        LastChapter = cProject.Chapters.IndexFromID(CInt(PickedList.Item(PickedList.Count)))

        ShowUnused = PickChapters.WithUnused

        Try
            Dim CardForm As New frmIndexCards

            If CardForm.ShowDialog = DialogResult.OK Then

                ' The layout dialog's values replace the defaults. CSng throws on a non-numeric
                ' font size, which lands in the Catch below and stops the run.
                NumRows = CInt(CardForm.NUDDown.Value)
                NumCols = CInt(CardForm.NUDAcross.Value)

                Margin = CInt(CardForm.NUDMargin.Value)
                FontName = CardForm.cmbFont.Text
                FontSize = CSng(CardForm.cmbFontSize.Text)

                SetupFont()
                ' ResetVariables recomputes CardsPerPage from the new grid and starts the cursor
                ' at FirstChapter.
                ResetVariables()

            Else

                PickChapters.Dispose()
                Exit Sub
            End If

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            PickChapters.Dispose()
            Exit Sub
        End Try

        Try
            ' Preview also renders through PrintDoc, so BeginPrint resets the cursor. Printing
            ' from the preview window therefore starts again at the first chapter.
            If WithPreview Then

                PrintDoc.PrinterSettings = PickChapters.PrintSettings
                PrintPvw.Document = PrintDoc
                PrintPvw.ShowDialog()
            Else

                PrintDLG.PrinterSettings = PickChapters.PrintSettings

                If PrintDLG.ShowDialog = DialogResult.OK Then
                    RaiseEvent PrintProgress("Printing index cards")
                    ' The printer chosen in the dialog is copied back to the document before
                    ' printing.
                    PrintDoc.PrinterSettings = PrintDLG.PrinterSettings
                    PrintDoc.Print()
                End If
            End If

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
        PickChapters.Dispose()
    End Sub

    ''' <summary>
    ''' Runs before every job, including each preview rendering, so page numbers and the chapter and
    ''' scene cursor restart.
    ''' </summary>
    Private Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.BeginPrint

        ResetVariables()

    End Sub

    Private Sub PrintDoc_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintDoc.Disposed

    End Sub


    Private Sub PrintDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.EndPrint

    End Sub


    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage

        PrintNextPage(e)
    End Sub

    Private Sub PrintDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PrintDoc.QueryPageSettings

    End Sub

    Private Sub PrintDLG_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintDLG.Disposed

    End Sub

    Private Sub PrintDLG_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintDLG.HelpRequest

    End Sub

    ''' <summary>
    ''' Draws one page of cards and sets e.HasMorePages when cards remain. Only ChapterIndex and
    ''' SceneIndex carry the position between calls, so pages must be requested in order within one
    ''' job.
    ''' </summary>
    Private Sub PrintNextPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Try

            Dim CardWidth As Single
            Dim CardHeight As Single
            Dim PrintWidth As Single
            Dim PrintHeight As Single
            Dim Cards As Integer
            Dim Chapter As yW5Lib.clsChapter
            Dim Ch As Integer
            Dim PageSetupPrinted As Boolean
            Dim Scene As yW5Lib.clsScene
            Dim Sc As Integer


            ' Page size is read once per job from the first page's printable area, in hundredths
            ' of an inch, and reused for later pages. ResetVariables clears the flag. Where the
            ' printable area is empty (Mono), the page's bounds stand in for it.
            If Not bPageSetup Then
                PageHeight = CInt(e.PageSettings.PrintableArea.Height)
                PageWidth = CInt(e.PageSettings.PrintableArea.Width)
                PageTop = CInt(e.PageSettings.PrintableArea.Top)
                If PageWidth = 0 Then PageHeight = e.PageBounds.Height : PageWidth = e.PageBounds.Width

                bPageSetup = True
            End If

            ' In landscape the cached height is used as the width. The header band and two margins
            ' come off the height: an area 1050 high with TopMargin 24 and Margin 10 leaves 1050 -
            ' 24 - 20 = 1006.
            If e.PageSettings.Landscape Then
                PrintWidth = PageHeight
                PrintHeight = PageWidth - TopMargin - (Margin * 2)
            Else
                PrintWidth = PageWidth
                PrintHeight = PageHeight - TopMargin - (Margin * 2)
            End If

            ' init variables
            CardWidth = PrintWidth / NumCols
            CardHeight = PrintHeight / NumRows
            PageSetupPrinted = False
            ' Each card gives up one Margin to the gap next to it: an area 800 wide over 3 columns
            ' gives 266.67, less 10, so each card is 256.67 wide.
            CardWidth -= Margin
            CardHeight -= Margin
            Pagenum = Pagenum + 1
            Cards = 0

            RaiseEvent PrintProgress("Printing page " & CStr(Pagenum))

            Col = 1
            Row = 1
            ' Begin printing from where we left off
            For Ch = ChapterIndex To LastChapter

                Chapter = cProject.Chapters.ChapterByIndex(Ch)

                If Chapter.SceneCount > 0 Then

                    If SceneIndex > Chapter.SceneCount Then
                        ' Past the last SceneIndex already, get the first scene
                        SceneIndex = 1
                    Else

                        ' print the chapter's scene
                        If Not Chapter.Unused Or Chapter.Type = yW5Lib.ChapterTypes.ChapterNormal Or ShowUnused Then

                            For Sc = SceneIndex To Chapter.SceneCount

                                Scene = cProject.SceneByID(Chapter.SceneIDByIndex(Sc))

                                ' Skipped unused scenes do not count toward CardsPerPage.
                                If (Not Scene.Unused Or ShowUnused) Then

                                    ' The header is drawn only when the first card on a page is
                                    ' drawn, so a page with no cards gets no header.
                                    If Not PageSetupPrinted Then
                                        ' Print the Scenes title and page setupCardSummary

                                        e.Graphics.DrawString(cProject.Title & " by " & cProject.AuthorName & ". " _
                                                 & "Page " & CStr(Pagenum) & " (Printed " & CStr(PrintDate) & ")" _
                                                 , F, Brushes.Black, Margin, e.PageSettings.PrintableArea.Top)

                                        PageSetupPrinted = True
                                    End If

                                    PrintCard(e, CardWidth, CardHeight, Chapter, Scene)

                                    Cards = Cards + 1
                                End If

                                ' See if this is the last card
                                If Cards >= CardsPerPage Then Exit For
                            Next Sc

                            ' After a full loop Sc is SceneCount + 1; after an early exit it is
                            ' the last scene printed. A 10-scene chapter starting at scene 1 fills
                            ' a 6-card page at Sc = 6, so the next page resumes at scene 7.
                            ' Exiting at Sc = 10 marks the chapter as done, with SceneIndex set to
                            ' 1.
                            If Sc >= Chapter.SceneCount Then
                                SceneIndex = 1
                            Else
                                SceneIndex = Sc + 1
                            End If
                        Else

                            ' Chapter was unused, skip to next
                        End If

                        If Cards >= CardsPerPage Then
                            ' chapter finished, continue with the next one
                            If SceneIndex = 1 Then Ch += 1
                            Exit For
                        End If
                    End If
                End If

            Next Ch

            ' When the loop runs to its end without filling a page, Ch is LastChapter + 1, which
            ' ends the job below.
            ChapterIndex = Ch

            If ChapterIndex <= LastChapter Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub


    ''' <summary>
    ''' Draws one card in the cell given by Row and Col, then advances Col. The wrap to the next row
    ''' happens at the start of the next call.
    ''' </summary>
    Private Sub PrintCard(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal CardW As Single _
             , ByVal CardH As Single, ByVal Chapter As yW5Lib.clsChapter, ByVal Scene As yW5Lib.clsScene)

        Dim CardText As String = ""
        Dim SceneTitle As String
        Dim SceneDesc As String
        Dim ChapterTitle As String
        Dim Wordcount As Integer
        Dim SF As StringFormat
        Dim G As Graphics
        Dim Ch As Integer
        Dim Cp As Integer
        Dim Lc As Integer
        Dim RectF As RectangleF
        Dim SizeF As SizeF
        Dim CardX As Single
        Dim CardY As Single

        Try

            G = e.Graphics
            Wordcount = CInt(CStr(Scene.Wordcount))
            SceneTitle = Scene.Title.Trim
            SceneDesc = Scene.DescText.Trim
            ChapterTitle = Chapter.Title.Trim

            If SceneDesc = "" Then
                SceneDesc = "No summary"
            End If

            If Col > NumCols Then
                ' go to next row
                Col = 1
                Row += 1
            End If

            ' Wraps back to the first cell if the grid is exceeded; PrintNextPage stops at
            ' CardsPerPage cards, so this is reached only if that count and the grid size
            ' disagree.
            If Row > NumRows Then
                Col = 1
                Row = 1
            End If

            ' Column 2, with cards 256.67 wide and Margin 10, starts at 1 × 266.67 + 10 = 276.67.
            ' Rows step by card height plus Margin, below the header band and offset by the
            ' printable area's top.
            CardX = ((Col - 1) * (CardW + Margin)) + Margin
            CardY = PageTop + ((Row - 1) * (CardH + Margin)) + TopMargin

            G.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
            ' Draw Card Outline
            G.DrawRectangle(P, CardX, CardY, CardW, CardH)

            ' Card Text
            CardText = Chapter.Title & "." & Chapter.SceneIndex(Scene.ID) & ") "
            ' The card text is "chapter.sceneNumber) title (N words)", a "---" line, then the
            ' summary or "No summary".
            CardText = CardText & SceneTitle.Trim & " "
            CardText = CardText & "(" & Wordcount & " words)" & vbCrLf & "---" & vbCrLf
            CardText = CardText & SceneDesc

            ' See if this text will fit on a single card
            SizeF = G.MeasureString(CardText, F)
            Lc = CInt(CSng(CardH / F.Height))

            ' see if this string will fit
            RectF = New RectangleF(CardX + 3, CardY + 3, CardW - 6, CardH - 6)
            ' LineLimit draws only lines that fit whole, so a long summary is cut at the card's
            ' bottom edge instead of running onto the next card. The text rectangle sits 3 units
            ' inside the outline.
            SF = New StringFormat(StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.LineLimit)

            G.MeasureString(CardText, F, New SizeF(CardW - 3, CardH - 3), SF, _
                 Ch, Cp)

            ' Print the string, with the card's corner moved to the origin: Mono scales text
            ' positions on a printed page, but not the page's transform.
            G.TranslateTransform(RectF.X, RectF.Y)
            G.DrawString(CardText, F, Brushes.Black, New RectangleF(0, 0, RectF.Width, RectF.Height), SF)
            ' Clears the translation so the next card's outline is drawn in page coordinates.
            G.ResetTransform()

            Col += 1

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    ''' <summary>
    ''' Restores the cursor and page state for a new job; FirstChapter and the grid size must
    ''' already be set.
    ''' </summary>
    Private Sub ResetVariables()

        Try
            ' set all variable for a fresh start

            CardsPerPage = NumRows * NumCols
            Pagenum = 0
            ChapterIndex = FirstChapter
            SceneIndex = 1
            bPageSetup = False
            ' The header band is twice the font size, with a floor of 20: a 12 pt font gives 24,
            ' while 8 pt gives 16, which is raised to 20.
            TopMargin = CInt(FontSize * 2)
            If TopMargin < 20 Then TopMargin = 20

            PrintDate = Now

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub


    Private Sub SetupFont()

        Try

            ' The new font is built before the old one is disposed, so a bad name or size throws
            ' while F still holds the previous font.
            Dim NewFont As New Font(FontName, FontSize)
            If F IsNot Nothing Then F.Dispose()
            F = NewFont
            TopMargin = CInt(FontSize * 2)
            If TopMargin < 20 Then TopMargin = 20

        Catch ex As Exception

            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
End Class
End Namespace
