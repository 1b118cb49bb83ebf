' Draws a storyboard grid for a project and lets the user rearrange it by dragging cards. Each
' column is one scene in chapter order, and each row is one character, after a first row for
' scenes without a viewpoint; a scene's card sits in its viewpoint character's row. Setup rebuilds
' the lookup collections and visible counts, and DrawStoryboard paints one window of the grid into
' a bitmap, a step shared by the screen and printer paths. Mouse handlers turn pixels into grid
' cells, and a drop changes the scene's viewpoint and chapter position and then fires save events.
' The project's add and save events are routed to handlers that call RefreshStoryboard, which uses
' SuppressChange to block nested redraws.
Option Explicit On
Imports System.Drawing.Drawing2D
Namespace yWriter5
Public Class frmNewSB

    Public Event ClosedForm()
    Public Event EditScene(ByVal ScID As Integer, ByVal WhichTab As Integer)

    ''' <summary>
    ''' 1-based index into colSceneIDs of the leftmost visible column; DrawStoryboardOnScreen resets
    ''' it to 1 when it passes the number of scenes.
    ''' </summary>
    Private LeftCol As Integer
    ''' <summary>
    ''' 1-based board row shown at the top. Chapter headers are drawn only while it is 1.
    ''' </summary>
    Private TopRow As Integer
    ''' <summary>
    ''' Counts computed in Setup with rounding division, so a column or row that is more than half
    ''' visible is counted.
    ''' </summary>
    Private ColsVisible As Integer
    Private RowsVisible As Integer
    ''' <summary>
    ''' True while a refresh is running, or while other code wants to skip redraws.
    ''' RefreshStoryboard and the ClientSizeChanged handler return early while it is set.
    ''' </summary>
    Private SuppressChange As Boolean
    Private CardFont As Font

    Private Const CardWidth As Integer = 150
    Private Const CardHeight As Integer = 120
    Private Const ColGap As Integer = 14
    Private Const RowGap As Integer = 10
    Private Const LeftMargin As Integer = 80
    Private Const TopMargin As Integer = 30
    Private Const VPRowHeight As Integer = 10
    ''' <summary>
    ''' With the values above, each board row is 130 pixels high and each column 164 pixels wide.
    ''' </summary>
    Private Const RowHeight As Integer = CardHeight + VPRowHeight
    Private Const ColWidth As Integer = CardWidth + ColGap

    ''' <summary>
    ''' Maps a character ID, as a string key, to its board row number. The first entry is the
    ''' no-viewpoint row, added with value 0 and no key, so it can only be reached by position.
    ''' </summary>
    Private colRows As Collection
    ''' <summary>
    ''' Inverse of colRows: position n holds the character ID for board row n, with 0 for row 1. It
    ''' is also keyed by the row number as a string.
    ''' </summary>
    Private colVPIDs As Collection  'to find out which VP a row belongs to...
    ''' <summary>
    ''' Position n holds the scene ID shown in board column n, keyed by the ID as a string. A
    ''' duplicate ID makes Add throw; the catch in FillSceneIDs logs it and the remaining scenes are
    ''' left out.
    ''' </summary>
    Private colSceneIDs As Collection
    ''' <summary>
    ''' Ink colour for each board row, by position, so a row keeps its colour while scrolling.
    ''' </summary>
    Private colColours As Collection

    ''' <summary>
    ''' Page cursor for printing: the board row and column at the top left of the next page.
    ''' BeginPrint resets it and PrintPage advances it.
    ''' </summary>
    Private PrinterTopRow As Integer
    Private PrinterLeftCol As Integer
    Private PrinterColsVisible As Integer
    Private PrinterRowsVisible As Integer
    Private PrinterHeight As Integer
    Private PrinterWidth As Integer

    Private ShadowBrush As SolidBrush

    Private cProject As yW5Lib.clsProject
    ''' <summary>
    ''' Scratch rectangles shared by DrawStoryboard, DrawCard and picSB_MouseDown. MouseDown sets
    ''' only X and Y on RectCard, relying on the card size that DrawCard has just written.
    ''' </summary>
    Private RectCard As Rectangle
    Private RectFrame As Rectangle

    ''' <summary>
    ''' Chooses which characters get a board row; FillVPIDs reads it.
    ''' </summary>
    Private ShowWhat As eShowWhat
    Public Enum eShowWhat
        ShowAllChar
        ShowVPOnly
    End Enum

    ''' <summary>
    ''' Screen-relative cell under the pointer, updated on every move and press. SceneIDUnderMouse,
    ''' the double-click handler and the context menu use the column; MouseUp uses both values.
    ''' </summary>
    Private MouseCol As Integer
    Private MouseRow As Integer
    ''' <summary>
    ''' Set on a left press over a scene and cleared on release. While it is set, MouseMove stops
    ''' updating the status strip.
    ''' </summary>
    Private DraggingCard As Boolean
    Private DraggingID As Integer

    Private CardXOffset As Integer
    Private CardYOffset As Integer

    ''' <summary>
    ''' Kept so the cursor built from the card image can be disposed when the drag ends.
    ''' </summary>
    Private DragCursor As Cursor

    ''' <summary>
    ''' The order matters: font and colours first, then the row and scene maps, then the visible
    ''' counts, and the scrollbars last, because they read all of these.
    ''' </summary>
    Private Sub Setup()

        SetupFont()
        SetupColours()

        FillVPIDs()
        FillSceneIDs()

        Try

            ' For example, a 900 x 700 picture box gives (900 - 80) / 164 = 5.0, so 5 columns, and
            ' (700 - 30) / 130 = 5.15, so 5 rows.
            ColsVisible = CInt((picSB.Width - LeftMargin) / ColWidth)
            RowsVisible = CInt((picSB.Height - TopMargin) / RowHeight)

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

        SetupScrollbars()

    End Sub

    ''' <summary>
    ''' Paints the current grid window into a new bitmap the size of the picture box and swaps it
    ''' in. It returns early when minimized, because a Bitmap cannot be created with a zero client
    ''' size.
    ''' </summary>
    Private Sub DrawStoryboardOnScreen()

        If WindowState = FormWindowState.Minimized Then Exit Sub

        Dim DrawingBitmap As Bitmap
        Dim DrawingCanvasTemp As Graphics

        Try

            DrawingBitmap = New Bitmap(picSB.ClientSize.Width, picSB.ClientSize.Height)
            DrawingCanvasTemp = Graphics.FromImage(DrawingBitmap)

            DrawingCanvasTemp.CompositingQuality = Drawing2D.CompositingQuality.GammaCorrected
            DrawingCanvasTemp.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

            ' The collections may have shrunk since the last scroll, so an index past the end
            ' falls back to the start.
            If TopRow > colRows.Count Then
                TopRow = 1
            End If
            If LeftCol > colSceneIDs.Count Then
                LeftCol = 1
            End If

            DrawStoryboard(DrawingBitmap, DrawingCanvasTemp, RowsVisible, ColsVisible, TopRow, LeftCol)

            ' The new image is assigned before the old one is disposed, so the control never holds
            ' a disposed image.
            Dim OldImage As Image = picSB.Image
            picSB.Image = DrawingBitmap
            If OldImage IsNot Nothing Then OldImage.Dispose()
            DrawingCanvasTemp.Dispose()

            cDelay.DoEvents()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Shared by screen and printer drawing. The row, column and origin parameters hide the fields
    ''' of the same names, so printing can pass its own page window. It first draws a coloured band
    ''' and label for each visible row, then walks the visible columns, drawing a chapter header and
    ''' a dashed divider wherever the chapter changes, and then each scene's card.
    ''' </summary>
    Private Sub DrawStoryboard(ByRef B As Bitmap, ByRef G As Graphics, ByVal RowsVisible As Integer, ByVal ColsVisible As Integer, ByVal TopRow As Integer, ByVal LeftCol As Integer)

        Dim r As Integer
        Dim ArrayRow As Integer
        Dim SceneRow As Integer
        Dim ChapterCount As Integer

        Dim BGBrush As SolidBrush 'Brush for background filling

        Dim c As Integer
        Dim ArrayCol As Integer
        Dim Scene As yW5Lib.clsScene = Nothing
        Dim ChapterID As Integer
        Dim VPID As Integer
        Dim VP As Integer
        Dim VPTitle As String
        Dim x As Single
        Dim y As Single
        Dim ch As yW5Lib.clsChapter
        Dim ChapterPen As Pen
        Dim RectFillFrame As Rectangle
        Dim ChapterTitle As String
        Dim ChapterHeight As Integer
        Dim ChapterWidth As Integer

        Try

            RectFillFrame = New Rectangle(0, 0, B.Width, VPRowHeight)

            For r = 1 To RowsVisible

                ' Turns screen row r into a board row. For example, with TopRow 3, screen row 1
                ' shows board row 3.
                ArrayRow = r + TopRow - 1
                If ArrayRow > colRows.Count Then Exit For

                BGBrush = New SolidBrush(colColours.Item(ArrayRow))

                RectFillFrame.X = LeftMargin
                ' For example, screen row 1 gives 1 * 130 - 65 + 30 = 95.
                RectFillFrame.Y = CInt(r * RowHeight - 65 + TopMargin)
                G.FillRectangle(BGBrush, RectFillFrame)

                VPID = colVPIDs.Item(ArrayRow)
                ' A character ID of 0 marks the no-viewpoint row.
                If VPID = 0 Then
                    VPTitle = "NONE"
                Else
                    VPTitle = cProject.CharByID(VPID).Title
                End If

                x = 2
                y = CSng(r * RowHeight - 65 + TopMargin - CardFont.Height / 2)
                ' The label is drawn in the row's own colour, at the left edge inside the margin.
                G.DrawString(VPTitle, CardFont, BGBrush, x, y)
                BGBrush.Dispose()

            Next

            ChapterPen = New Pen(SystemColors.WindowText)
            ChapterPen.DashStyle = Drawing2D.DashStyle.Dash

            ' ChapterID starts at 0, so the first visible scene always starts a header unless its
            ' chapter ID is 0.
            For c = 1 To ColsVisible

                ArrayCol = LeftCol + c - 1
                If colSceneIDs.Count >= ArrayCol Then
                    Scene = cProject.SceneByID(colSceneIDs.Item(ArrayCol))
                    If Scene.BelongsToChID <> ChapterID Then
                        ChapterCount += 1
                        ChapterID = Scene.BelongsToChID
                        ch = cProject.ChapterByID(ChapterID)
                        ChapterTitle = ch.Title

                        ' Headers sit above the first row, so they are drawn only when the board
                        ' is scrolled to the top. The box is centred on the left edge of the
                        ' column's slot.
                        If TopRow = 1 Then
                            ChapterWidth = CInt(G.MeasureString(ChapterTitle, CardFont).Width + 4)
                            ChapterHeight = CInt(G.MeasureString(ChapterTitle, CardFont).Height + 4)
                            x = (c - 1) * ColWidth + LeftMargin - ChapterWidth / 2
                            RectFrame.X = CInt(x)
                            RectFrame.Y = 2
                            RectFrame.Width = ChapterWidth
                            RectFrame.Height = ChapterHeight

                            ' Chapters of type 1 get a light blue box and unused chapters a light
                            ' gray one; all others get black.
                            If ch.Type = 1 Then
                                G.DrawRectangle(Pens.LightBlue, RectFrame)
                            ElseIf ch.Unused Then
                                G.DrawRectangle(Pens.LightGray, RectFrame)
                            Else
                                G.DrawRectangle(Pens.Black, RectFrame)
                            End If
                            G.DrawString(ChapterTitle, CardFont, SystemBrushes.WindowText, x + 4, 4)
                        End If
                        ' The divider lies 7 pixels left of the card, in the middle of the
                        ' 14-pixel gap. Below the header it starts at ChapterHeight + 2, using the
                        ' most recently measured header height.
                        x = (c - 1) * ColWidth + ColGap + LeftMargin - 7
                        If TopRow = 1 Then
                            G.DrawLine(ChapterPen, x, ChapterHeight + 2, x, B.Height)
                        Else
                            G.DrawLine(ChapterPen, x, 0, x, B.Height)
                        End If
                    End If
                    If Scene.ViewPointID > 0 Then
                        ' colRows is looked up by the character ID as a string key to get the
                        ' board row.
                        VP = colRows.Item(CStr(Scene.ViewPointID))
                        ' For example, a character in board row 4 with TopRow 3 gives screen row
                        ' 2. Values below 1 or above the visible count put the card outside the
                        ' bitmap, where it is clipped.
                        SceneRow = VP - TopRow + 1
                    Else
                        ' Scenes with no viewpoint belong to board row 1 and scroll with it.
                        SceneRow = 1 - TopRow + 1
                    End If
                    x = (c - 1) * ColWidth + ColGap + LeftMargin
                    ' For example, screen row 2 gives 130 + 10 + 30 = 170.
                    y = (SceneRow - 1) * RowHeight + 10 + TopMargin
                    DrawCard(G, CInt(x), CInt(y), Scene)
                End If
            Next
            ChapterPen.Dispose()


        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Draws one card at X, Y: a shadow offset by 4 pixels, a light yellow face, and a frame. The
    ''' title is drawn into a small bitmap, which is then pasted one pixel inside the frame so the
    ''' text stays clipped to the card. Unused scenes get a gray frame and gray text.
    ''' </summary>
    Private Sub DrawCard(ByRef G As Graphics, ByVal X As Integer, ByVal Y As Integer, ByVal Scene As yW5Lib.clsScene)

        Dim SceneDrawingBitmap As Bitmap
        Dim SceneDrawingCanvasTemp As Graphics

        Dim TitleLines As Integer
        Dim VP As Integer
        Dim Title As String
        Dim txtY As Integer
        Dim txtX As Integer
        Dim PageWidth As Integer
        Dim PageHeight As Integer
        Dim ScrollText As System.Drawing.RectangleF
        Dim sf As StringFormat
        Dim SizeMyString As SizeF
        Dim NumChars As Integer
        Dim MaxLinesPerPage As Integer

        Try

            'Draw Shadow
            RectCard.X = X + 4
            RectCard.Y = Y + 4
            RectCard.Width = CardWidth
            RectCard.Height = CardHeight
            G.FillRectangle(ShadowBrush, RectCard)

            'Erase
            RectCard.X = X
            RectCard.Y = Y
            RectCard.Width = CardWidth
            RectCard.Height = CardHeight
            G.FillRectangle(Brushes.LightYellow, RectCard)

            'Draw Frame
            RectFrame.X = X
            RectFrame.Y = Y
            RectFrame.Width = CardWidth
            RectFrame.Height = CardHeight

            If CBool(Scene.Unused) Then
                G.DrawRectangle(Pens.LightGray, RectFrame)
            Else
                G.DrawRectangle(Pens.Black, RectFrame)
            End If

            'Draw Text
            txtX = 2
            txtY = 2
            VP = Scene.ViewPointID

            Title = CStr(Scene.Title)

            'Set up a bitmap and tell the canvas to draw in it, not on screen
            PageHeight = 118
            PageWidth = 148
            SceneDrawingBitmap = New Bitmap(PageWidth, PageHeight)
            SceneDrawingCanvasTemp = Graphics.FromImage(SceneDrawingBitmap)
            SceneDrawingCanvasTemp.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

            SizeMyString = SceneDrawingCanvasTemp.MeasureString(Title, CardFont)

            MaxLinesPerPage = CInt(PageHeight / CardFont.Height)
            ScrollText = New System.Drawing.RectangleF(txtX, txtY, PageWidth, PageHeight)
            ' LineLimit shows only whole lines, so a title too long for the card loses its last
            ' partial line instead of showing it cut in half.
            sf = New StringFormat(StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.LineLimit)

            'Measure how many characters will fit into a line in the bitmap
            SceneDrawingCanvasTemp.MeasureString(Title, CardFont, New SizeF(PageWidth, PageHeight), sf, NumChars, TitleLines)

            'draw the text onto the bitmap
            If CBool(Scene.Unused) Then
                SceneDrawingCanvasTemp.DrawString(Title, CardFont, Brushes.LightGray, ScrollText, sf)
            Else
                SceneDrawingCanvasTemp.DrawString(Title, CardFont, Brushes.Black, ScrollText, sf)
            End If

            'paste the bitmap onto the screen
            G.DrawImage(SceneDrawingBitmap, X + 1, Y + 1)

            SceneDrawingCanvasTemp.Dispose()
            SceneDrawingBitmap.Dispose()
            sf.Dispose()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' A resize changes the visible counts, so it rebuilds and redraws everything unless a refresh
    ''' is already running.
    ''' </summary>
    Private Sub frmNewSB_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        If Not SuppressChange Then
            RefreshStoryboard()
        End If
    End Sub

    Private Sub frmNewSB_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Owners hear ClosedForm only when the user closes the window, not when the program closes
        ' it.
        If e.CloseReason = CloseReason.UserClosing Then RaiseEvent ClosedForm()

        Try

            ' Detaches the project event handlers so the project stops calling into the closed
            ' form. AddedNewChar and RemovedChar both lead to the same handler.
            RemoveHandler cProject.AddedNewScene, AddressOf cProject_AddedNewScene
            RemoveHandler cProject.AddedNewChar, AddressOf cProject_UpdatedChar
            RemoveHandler cProject.AddedNewChapter, AddressOf cProject_AddedNewChapter

            RemoveHandler cProject.RemovedChar, AddressOf cProject_UpdatedChar

            RemoveHandler cProject.SavedScene, AddressOf cProject_SavedScene
            RemoveHandler cProject.SavedChar, AddressOf cProject_SavedChar
            RemoveHandler cProject.SavedChapter, AddressOf cProject_SavedChapter

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub frmNewSB_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The window layout is saved under the same key that the Load handler reads.
        cSettings.StoreWindowSettings("StoryBoard5", Me)
    End Sub

    Private Sub frmNewSB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        cSettings.ReadWindowSettings("StoryBoard5", Me, True)

        ' The scroll origin is reset before the first refresh so drawing starts at the top left
        ' cell.
        TopRow = 1
        LeftCol = 1

        RefreshStoryboard()

    End Sub

    ''' <summary>
    ''' Builds two inverse maps. For characters with IDs 4 and 7 under ShowAllChar, colRows holds 0
    ''' (no key), "4" -&gt; 2 and "7" -&gt; 3, and colVPIDs holds 0, "2" -&gt; 4 and "3" -&gt; 7.
    ''' colRows.Count is therefore the number of characters shown plus one.
    ''' </summary>
    Private Sub FillVPIDs()

        'Fills up the RowArray with the IDs of viewpoint characters
        'We run thru all chars, test if they are viewpoints
        'If they are, we put their ID into the array
        'RowArray plays a key role in making quick redraws possible.
        'RowArray(1) = ID of a VP character (eg 4)
        'RowArray(2) = ID of someone else VP, etc.

        'To use RowArray easily, you'll need to keep a copy of the view point ID you want to display. eg: frmViewer.CurrentVP
        'Get index no of ID:       IndexNo = frmView.RowArray.Item(frmViewer.CurrentViewPoint)
        'Now you just need, for each row displayed (lets say this one is row 5 on screen) :
        'ArrayIndexNo = row + indexno - 5
        'And the ID is:
        'VPID = RowArray.Item(ArrayIndexNo)

        Dim ch As yW5Lib.clsCharacter
        Dim ID As Integer
        Dim Use As Boolean
        Dim r As Integer = 0

        Try

            colRows.Clear()
            colVPIDs.Clear()

            ' Board row 1 is always reserved for scenes without a viewpoint, so the numbering of
            ' character rows starts at 2.
            r += 1
            colRows.Add(0, vbNullString)
            colVPIDs.Add(0, vbNullString)

            For Each ch In cProject.Chars

                ID = ch.ID
                Use = False
                Select Case ShowWhat
                    Case eShowWhat.ShowAllChar
                        Use = True
                    Case eShowWhat.ShowVPOnly
                        If cProject.IsViewpointSomewhere(ch.ID) Then Use = True
                End Select

                If Use = True Then
                    r += 1
                    colRows.Add(r, CStr(ID))
                    colVPIDs.Add(ch.ID, CStr(r))
                End If

            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every scene in chapter order, and within each chapter by scene index; a scene's
    ''' position here is its board column.
    ''' </summary>
    Private Sub FillSceneIDs()

        Dim ch As yW5Lib.clsChapter
        Dim s As Integer
        Dim ID As Integer

        colSceneIDs.Clear()

        Try

            For Each ch In cProject.Chapters
                For s = 1 To ch.SceneCount
                    ID = ch.SceneIDByIndex(s)
                    colSceneIDs.Add(ID, CStr(ID))
                Next
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Guarded against reentry, so events raised while Setup or the draw runs cannot start a second
    ''' refresh.
    ''' </summary>
    Public Sub RefreshStoryboard()
        If SuppressChange Then Exit Sub
        Try
            SuppressChange = True
            Setup()
            DrawStoryboardOnScreen()
            SuppressChange = False
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub SetupScrollbars()

        Dim maxi As Integer

        If WindowState = FormWindowState.Minimized Then Exit Sub

        Try

            ' A minimum of 1 lets a scrollbar's value be used directly as the 1-based TopRow or
            ' LeftCol.
            VScrollBar1.Minimum = 1
            HScrollBar1.Minimum = 1

            maxi = colRows.Count
            If maxi < 0 Then maxi = 0

            VScrollBar1.Maximum = maxi
            If maxi = 0 Then
                VScrollBar1.SmallChange = 0
                VScrollBar1.LargeChange = 0
            Else
                VScrollBar1.SmallChange = 1
                ' LargeChange is one less than the visible count, so a page scroll keeps one row
                ' in view. WinForms caps Value at Maximum - LargeChange + 1; for example, 10 rows
                ' with 5 visible allow values up to 7.
                VScrollBar1.LargeChange = CInt(RowsVisible - 1)
            End If

            maxi = colSceneIDs.Count
            If maxi < 0 Then maxi = 0

            HScrollBar1.Maximum = maxi
            If maxi = 0 Then
                HScrollBar1.SmallChange = 0
                HScrollBar1.LargeChange = 0
            Else
                HScrollBar1.SmallChange = 1
                HScrollBar1.LargeChange = CInt(ColsVisible - 1)
            End If

            ' A scrollbar is disabled when everything fits.
            If colRows.Count < RowsVisible Then
                VScrollBar1.Enabled = False
            Else
                VScrollBar1.Enabled = True
            End If

            If colSceneIDs.Count < ColsVisible Then
                HScrollBar1.Enabled = False
            Else
                HScrollBar1.Enabled = True
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub SetupColours()
        Dim ch As Short

        colColours.Clear()

        Try

            ' The 11-colour palette is repeated until there are more entries than characters, so
            ' there is one per row including the no-viewpoint row. For example, 15 characters give
            ' 22 entries. With zero characters one set of 11 is still added for the no-viewpoint row.
            For ch = 0 To cProject.CharCount
                colColours.Add(cColours.BlueInk)
                colColours.Add(cColours.DarkRedInk)
                colColours.Add(cColours.PurpleInk)
                colColours.Add(cColours.DarkGreenInk)
                colColours.Add(cColours.OrangeInk)
                colColours.Add(cColours.PinkInk)
                colColours.Add(cColours.GreenInk)
                colColours.Add(cColours.BrownInk)
                colColours.Add(cColours.YellowInk)
                colColours.Add(cColours.LightBlueInk)
                colColours.Add(cColours.RedInk)
                If colColours.Count > cProject.CharCount Then Exit Sub
            Next

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Scrolling only redraws; the collections are not rebuilt, and DrawStoryboardOnScreen
        ' clamps an index that is too large.
        LeftCol = e.NewValue
        DrawStoryboardOnScreen()
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        TopRow = e.NewValue
        DrawStoryboardOnScreen()
    End Sub

    Private Sub picSB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSB.Click
    End Sub

    Private Sub picSB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSB.DoubleClick
        Dim a As Integer
        Try
            ' Uses the column from the last mouse move; the row is ignored, so a double-click
            ' anywhere in a scene's column opens that scene.
            a = LeftCol + MouseCol - 1
            If a > 0 And a <= colSceneIDs.Count Then RaiseEvent EditScene(CInt(colSceneIDs.Item(a)), 0)
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub picSB_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSB.MouseClick
    End Sub

    ''' <summary>
    ''' Starts a drag on a left press over a scene's column. It builds a cursor from a drawn copy of
    ''' the card, then paints a shadow-coloured block at the pressed cell on the current image as a
    ''' placeholder. MouseUp redraws the board, which removes the block.
    ''' </summary>
    Private Sub picSB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSB.MouseDown

        Dim bmp As Bitmap
        Dim g As Graphics
        Dim xx As Single
        Dim yy As Single
        Dim CardCursor As Cursor

        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If DraggingCard Then Exit Sub

        Try

            XYToColRow(e.X, e.Y, MouseCol, MouseRow)
            DraggingID = SceneIDUnderMouse()

            If DraggingID > 0 Then

                DraggingCard = True

                'draw the card to a bitmap and use that as the cursor
                bmp = New Bitmap(CardWidth + 4, CardHeight + 4)
                g = Graphics.FromImage(bmp)
                DrawCard(g, 0, 0, cProject.SceneByID(DraggingID))
                CardCursor = New Cursor(bmp.GetHicon())
                DragCursor = CardCursor
                picSB.Cursor = CardCursor
                g.Dispose()
                bmp.Dispose()

                ' For example, column 2, row 1 gives x = 164 + 14 + 80 = 258 and y = 0 + 30 + 10 =
                ' 40, which matches where DrawStoryboard puts a card in that cell.
                xx = (MouseCol - 1) * ColWidth + ColGap + LeftMargin
                yy = (MouseRow - 1) * RowHeight + TopMargin + VPRowHeight

                bmp = picSB.Image
                g = Graphics.FromImage(bmp)

                RectCard.X = CInt(xx)
                RectCard.Y = CInt(yy)

                g.FillRectangle(ShadowBrush, RectCard)
                picSB.Image = bmp
                g.Dispose()

                CardXOffset = e.X
                CardYOffset = e.Y

            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub picSB_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSB.MouseMove

        Dim Scene As yW5Lib.clsScene
        Dim ID As Integer

        ' The cell is updated before the drag check, so during a drag it keeps following the
        ' pointer and MouseUp can read the drop cell.
        XYToColRow(e.X, e.Y, MouseCol, MouseRow)

        If DraggingCard Then
            Exit Sub
        End If

        ' When the pointer is not over a scene, only the characters label is cleared; the other
        ' labels keep their last values. Errors while filling the labels are ignored.
        ID = SceneIDUnderMouse()
        Try
            If ID > 0 Then
                Scene = cProject.SceneByID(ID)
                tssChar.Text = "Characters: " & cProject.CharacterList(ID, ", ")
                tssLocations.Text = "Locations: " & cProject.LocationList(ID, ", ")
                tssItems.Text = "Items: " & cProject.ItemList(ID, ", ")
                tssWordCount.Text = "Words: " & CStr(Scene.Wordcount)
                ' The status text and colour are looked up by the scene's status value.
                tssStatus.Text = StatusNames(Scene.Status)
                tssStatus.ForeColor = StatusColours(Scene.Status)
            Else
                tssChar.Text = ""
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' No margin is subtracted, and rounding does the snapping. For column 1 the card spans x 94 to
    ''' 244: 94 / 164 = 0.57 rounds to 1, and 244 / 164 = 1.49 also rounds to 1. A row example: y =
    ''' 100 gives (100 + 35) / 130 = 1.04, so row 1.
    ''' </summary>
    Private Sub XYToColRow(ByVal X As Single, ByVal Y As Single, ByRef Col As Integer, ByRef Row As Integer)
        Try
            Col = CInt(X / ColWidth)
            Row = CInt((Y + 65 - TopMargin) / RowHeight) '  (-65 December 5th 2008) 
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub cProject_SavedChapter(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    Private Sub cProject_SavedChar(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    Private Sub cProject_SavedScene(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    Private Sub cProject_UpdatedChar(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    Private Sub cProject_AddedNewScene(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    Private Sub cProject_AddedNewChapter(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    ''' <summary>
    ''' Returns the scene ID in the column under the pointer, or -1 when the column is outside the
    ''' board; callers test for a value above 0.
    ''' </summary>
    Private Function SceneIDUnderMouse() As Integer
        Dim a As Integer
        a = LeftCol + MouseCol - 1
        If a > 0 And a <= colSceneIDs.Count Then
            SceneIDUnderMouse = CInt(colSceneIDs.Item(a))
        Else
            SceneIDUnderMouse = -1
        End If
    End Function

    ''' <summary>
    ''' Finishes a drag: it resets the cursor, then converts the drop cell into a board row and
    ''' column. A drop outside the board only redraws, which removes the placeholder. A drop in a
    ''' row sets the scene's viewpoint to that row's character (0 in row 1). A drop on another scene
    ''' moves the dragged scene into that scene's chapter at that scene's index.
    ''' </summary>
    Private Sub picSB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSB.MouseUp
        Dim NewRow As Integer
        Dim NewCol As Integer
        Dim NewPos As Integer
        Dim NewSceneID As Integer
        Dim NewChapterID As Integer
        Dim OldChapterID As Integer
        Dim Scene As yW5Lib.clsScene
        Try
            If DraggingCard Then
                DraggingCard = False
                picSB.Cursor = System.Windows.Forms.Cursors.Default
                If DragCursor IsNot Nothing Then
                    DragCursor.Dispose()
                    DragCursor = Nothing
                End If
                NewRow = MouseRow + TopRow - 1
                NewCol = MouseCol + LeftCol - 1
                If NewRow < 1 Or NewRow > colRows.Count Then
                    RefreshStoryboard()
                    Exit Sub
                End If
                If NewCol < 1 Or NewCol > colSceneIDs.Count Then
                    RefreshStoryboard()
                    Exit Sub
                End If

                NewSceneID = SceneIDUnderMouse()

                Scene = cProject.SceneByID(DraggingID)

                'Change VP of Scene
                If Scene.ViewPointID <> colVPIDs.Item(NewRow) Then
                    Scene.SetViewpointByID(colVPIDs.Item(NewRow))
                End If
                ' Dropping back on its own column changes at most the viewpoint, so only the
                ' scene's save event is fired, and that leads to the redraw.
                If DraggingID = NewSceneID Then
                    'if we're dropping onto the same scene, then
                    'no need to shift the chapter order.
                    Scene.TriggerSaveEvent()
                    Exit Sub
                End If
                OldChapterID = Scene.BelongsToChID
                'find pos it's dropped on:
                NewChapterID = cProject.SceneByID(NewSceneID).BelongsToChID
                ' The target scene's index is read before the dragged scene is removed.
                NewPos = cProject.ChapterByID(NewChapterID).SceneIndex(NewSceneID)

                If NewPos > 0 Then
                    cProject.ChapterByID(OldChapterID).RemoveSceneByID(DraggingID)
                    Scene.BelongsToChID = NewChapterID
                    cProject.ChapterByID(NewChapterID).InsertSceneID(DraggingID, NewPos)
                    If OldChapterID <> NewChapterID Then
                        SuppressChange = True                       'prevent a double redraw
                        cProject.ChapterByID(OldChapterID).TriggerSaveEvent()
                        SuppressChange = False
                    End If
                    ' The new chapter's save event is fired outside the suppression, so this one
                    ' is the event that redraws.
                    cProject.ChapterByID(NewChapterID).TriggerSaveEvent()
                Else
                    'uh oh, how'd that happen?
                    cLog.AddAction("Tried to move scene in storyboard, but scene we dropped on wasn't present in chapter we dropped on. Odd.", "", "")
                End If

            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Try

            ' Landscape is set before the dialog so it shows as the default.
            PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape = True 'True=LandScape, False= Portrait
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument1.DocumentName = "Storyboard for " & cProject.Title
                PrintDocument1.Print()
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        PrintToolStripMenuItem.Enabled = False
        PageSetupToolStripMenuItem.Enabled = False

        Try

            PrinterTopRow = 1
            PrinterLeftCol = 1
            ' With OriginAtMargins, drawing at 0, 0 in PrintPage lands at the top left margin
            ' corner.
            PrintDocument1.OriginAtMargins = True
            cSubs.BusyMouse()

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Try
            PrintToolStripMenuItem.Enabled = True
            PageSetupToolStripMenuItem.Enabled = True
            cSubs.NormalMouse()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one page-sized window of the board, then moves the cursor across the column blocks of
    ''' the current row band before stepping down to the next band. For example, 30 scenes at 5
    ''' columns and 10 rows at 4 per page give bands starting at rows 1, 5 and 9, with 6 pages each,
    ''' so 18 pages.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim DrawingBitmap As Bitmap
        Dim DrawingCanvasTemp As Graphics
        Try

            PrinterHeight = e.MarginBounds.Height
            PrinterWidth = e.MarginBounds.Width

            ' Integer division keeps only whole columns and rows per page. MarginBounds is in
            ' hundredths of an inch, so a landscape 1100 x 850 page with 1 inch margins gives
            ' 900 x 650, which is (820 \ 164) = 5 columns and (620 \ 130) = 4 rows.
            PrinterColsVisible = CInt((PrinterWidth - LeftMargin) \ ColWidth)  'how many columns fit on this page
            PrinterRowsVisible = CInt((PrinterHeight - TopMargin) \ RowHeight) 'how many rows fit

            DrawingBitmap = New Bitmap(PrinterWidth, PrinterHeight)
            DrawingCanvasTemp = Graphics.FromImage(DrawingBitmap)

            DrawingCanvasTemp.CompositingQuality = Drawing2D.CompositingQuality.HighQuality 'changed from gamma Dec 5th 2008
            DrawingCanvasTemp.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit


            DrawStoryboard(DrawingBitmap, DrawingCanvasTemp, PrinterRowsVisible, PrinterColsVisible, PrinterTopRow, PrinterLeftCol)

            DrawingCanvasTemp.Dispose()
            e.Graphics.DrawImage(DrawingBitmap, 0, 0)
            DrawingBitmap.Dispose()

            PrinterLeftCol += PrinterColsVisible

            ' More pages are assumed until the row band moves past the last board row.
            e.HasMorePages = True

            If PrinterLeftCol > colSceneIDs.Count Then
                PrinterTopRow += PrinterRowsVisible
                If PrinterTopRow > colRows.Count Then
                    e.HasMorePages = False
                Else
                    PrinterLeftCol = 1
                End If
            End If

        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        Try
            If PageSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The chosen page settings are copied into the print dialog so the next print uses
                ' them.
                PrintDialog1.PrinterSettings = PageSetupDialog1.PrinterSettings
            End If
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AboutPrintingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutPrintingToolStripMenuItem.Click
        cLang.TransMsgBox("Printing will use a lot of paper, since you'll only get 4-6 scenes across each page. I suggest using 'Print Preview' first.")
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            ' The newline and the exception message are passed as extra arguments for the
            ' translated message.
            cLang.TransMsgBox("Print Preview failed. Please ensure you have at least one printer accessible from your computer.@1@@2@", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "", _
                        ControlChars.NewLine, ex.Message)
        End Try
    End Sub

    Private Sub SelectFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectFontToolStripMenuItem.Click
        Dim F As New frmPickFont("StoryBoardFontName", "StoryBoardFontSize")
        F.ShowDialog()
        ' The font is re-read in SetupFont during the refresh, so the board is redrawn only when a
        ' new font was saved.
        If F.Saved Then RefreshStoryboard()
    End Sub

    Private Sub SetupFont()
        Try
            ' Arial at size 7 is used when no font has been saved.
            CardFont = New Font(cSettings.sGet("StoryBoardFontName", "Arial"), CSng(cSettings.sGet("StoryBoardFontSize", 7)))
        Catch ex As Exception
            cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub AllCharactersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllCharactersToolStripMenuItem.Click
        ShowWhat = eShowWhat.ShowAllChar
        ' The row count changes with this setting, so the view returns to the top before the
        ' rebuild.
        ScrollToTop()
        RefreshStoryboard()
    End Sub

    Private Sub ViewpointOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewpointOnlyToolStripMenuItem.Click
        ShowWhat = eShowWhat.ShowVPOnly
        ScrollToTop()
        RefreshStoryboard()
    End Sub

    Private Sub UnTickAllShowWhat()
        AllCharactersToolStripMenuItem.Checked = False
        ViewpointOnlyToolStripMenuItem.Checked = False
    End Sub

    Private Sub ViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Each time the menu opens, its check marks are cleared and set again from ShowWhat, so they
    ''' always match the current mode.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.DropDownOpening
        UnTickAllShowWhat()
        Select Case ShowWhat
            Case eShowWhat.ShowAllChar
                AllCharactersToolStripMenuItem.Checked = True
            Case eShowWhat.ShowVPOnly
                ViewpointOnlyToolStripMenuItem.Checked = True
        End Select
    End Sub

    Private Sub ScrollToTop()
        TopRow = 1
        ' The flag is raised while the scrollbar value is set, so that change cannot start a
        ' refresh.
        SuppressChange = True
        VScrollBar1.Value = 1
        SuppressChange = False
    End Sub

    Private Sub EditSelectedSceneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSelectedSceneToolStripMenuItem.Click
        Dim ID As Integer
        ' Uses the column under the pointer when the menu was opened.
        ID = SceneIDUnderMouse()
        If ID > 0 Then RaiseEvent EditScene(ID, 0)
    End Sub

    Private Sub ctxCards_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxCards.Opening
        Dim ID As Integer
        ID = SceneIDUnderMouse()
        ' The card menu is cancelled when the pointer is not over a scene's column.
        If ID <= 0 Then
            e.Cancel = True
        End If
    End Sub
End Class
End Namespace
