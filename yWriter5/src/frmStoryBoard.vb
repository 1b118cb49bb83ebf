' Renders a project as a storyboard grid in a picture box: scenes run across in chapter order,
' rows are viewpoint characters, and each scene's card sits in its viewpoint's row. Setup rebuilds
' the row, column and colour lists and the font, then DrawStoryboardOnScreen paints a fresh bitmap
' through DrawStoryboard, which printing reuses with its own page bitmap and row/column window.
' Project events and most menu actions funnel into RefreshStoryboard, guarded by SuppressChange.
' Mouse handlers turn pixels into grid cells for hovering, editing and dragging, where a drop
' changes a scene's viewpoint and chapter position. SetCardSize must run before any drawing.
Imports Lorbeto
Imports TalbeFen
Imports SJVars.clsShared
Imports yW5Lib
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace yWriter5
Friend Class frmStoryBoard

    ' ******** StoryBoard UI form. Each column is a scene, grouped under its chapter, and
    ' ******** each row is a viewpoint character.

#Region "Events and attributes"

    ''' <summary>
    ''' Raised only when the user closes the form, not when it is closed from code; the project
    ''' handlers are detached either way.
    ''' </summary>
    Public Event ClosedForm()
    ''' <summary>
    ''' Carries the scene ID and a tab number; every raise in this form passes tab 0.
    ''' </summary>
    Public Event EditScene(ByVal ScID As Integer, ByVal WhichTab As Integer)
    ''' <summary>
    ''' Chooses which characters get rows in FillVPIDs: every character, or only those that are a
    ''' viewpoint in some scene.
    ''' </summary>
    Public Enum eShowWhat
        ShowAllChar
        ShowVPOnly
    End Enum
    ''' <summary>
    ''' Each size maps to fixed card pixel dimensions in SetCardSize and is stored in the settings
    ''' under "CardSize".
    ''' </summary>
    Public Enum eSizes
        Small
        Medium
        Large
    End Enum

    ''' <summary>
    ''' LeftCol and TopRow are the 1-based positions in colSceneIDs and colRows of the first column
    ''' and row drawn on screen; the scrollbars set them and DrawStoryboardOnScreen resets them to 1
    ''' when they pass the end.
    ''' </summary>
    Private LeftCol As Integer
    Private TopRow As Integer
    ''' <summary>
    ''' How many columns and rows fit in the picture box, computed in Setup and used for drawing and
    ''' for the scrollbar page size.
    ''' </summary>
    Private ColsVisible As Integer
    Private RowsVisible As Integer

    ''' <summary>
    ''' Set while a refresh is running so nested refreshes from resize or project events return at
    ''' once; also held around this form's own extra chapter save after a drag.
    ''' </summary>
    Private SuppressChange As Boolean
    ''' <summary>
    ''' Rebuilt from the settings on every Setup and used for viewpoint names, chapter labels and
    ''' card titles alike.
    ''' </summary>
    Private CardFont As Font
    ''' <summary>
    ''' Card size in pixels, set only by SetCardSize.
    ''' </summary>
    Private CardWidth As Integer
    Private CardHeight As Integer


    ''' <summary>
    ''' Pixel layout: ColGap is the space before each card, LeftMargin holds the viewpoint names,
    ''' TopMargin holds the chapter labels, and VPRowHeight is both the thickness of a row's colour
    ''' bar and the drop from a row's start to its card top.
    ''' </summary>
    Private Const ColGap As Integer = 14
    Private Const RowGap As Integer = 10
    Private Const LeftMargin As Integer = 80
    Private Const TopMargin As Integer = 30
    Private Const VPRowHeight As Integer = 10
    ''' <summary>
    ''' RowHeight is CardHeight + 10 and ColWidth is CardWidth + ColGap, both set in SetCardSize;
    ''' medium cards give 130 and 164. Both stay zero until SetCardSize first runs.
    ''' </summary>
    Private RowHeight As Integer
    Private ColWidth As Integer

#End Region

#Region "Setup and Drawing"


    ''' <summary>
    ''' Keyed by the VPID as a string, each value is that character's row number; position 1 holds
    ''' the no-viewpoint row with no key, so Count is the number of rows.
    ''' </summary>
    Private colRows As Collection   'Maps between row no and VPID
    ''' <summary>
    ''' Position n holds the VPID drawn in row n, and is also keyed by n as a string; position 1
    ''' holds 0 for the no-viewpoint row.
    ''' </summary>
    Private colVPIDs As Collection  'Maps between VPID and row no
    ''' <summary>
    ''' Position n holds the scene drawn in column n, keyed by the scene ID as a string, so a
    ''' repeated ID makes Add throw and ends FillSceneIDs early.
    ''' </summary>
    Private colSceneIDs As Collection   'Maps between col no and SceneID
    ''' <summary>
    ''' Read by position, so position n is the colour of row n.
    ''' </summary>
    Private colColours As Collection    'Contains the DrawingColor for each VPID

    ''' <summary>
    ''' Every project event attached here ends in RefreshStoryboard; adding and removing characters
    ''' share one handler. FormClosed detaches the same set, so the project stops calling into a
    ''' closed form.
    ''' </summary>
    Public Sub New(ByVal Project As yW5Lib.clsProject)
        InitializeComponent()
        cProject = Project
        colRows = New Collection
        colVPIDs = New Collection
        colSceneIDs = New Collection
        colColours = New Collection
        AddHandler cProject.AddedNewScene, AddressOf Me.cProject_AddedNewScene
        AddHandler cProject.AddedNewChar, AddressOf Me.cProject_UpdatedChar
        AddHandler cProject.AddedNewChapter, AddressOf Me.cProject_AddedNewChapter
        AddHandler cProject.RemovedChar, AddressOf Me.cProject_UpdatedChar
        AddHandler cProject.SavedScene, AddressOf Me.cProject_SavedScene
        AddHandler cProject.SavedChar, AddressOf Me.cProject_SavedChar
        AddHandler cProject.SavedChapter, AddressOf Me.cProject_SavedChapter
    End Sub

    ''' <summary>
    ''' The row and column window of the page being printed, advanced by PrintPage after each page,
    ''' plus the page's margin size used as the page bitmap size.
    ''' </summary>
    Private PrinterTopRow As Integer
    Private PrinterLeftCol As Integer
    Private PrinterColsVisible As Integer
    Private PrinterRowsVisible As Integer
    Private PrinterHeight As Integer
    Private PrinterWidth As Integer
    ''' <summary>
    ''' Paints card shadows and greys out a card's slot while it is being dragged.
    ''' </summary>
    Private ShadowBrush As New SolidBrush(Color.DarkGray)
    Private cProject As yW5Lib.clsProject   'Link back to clsProject.
    ''' <summary>
    ''' Shared scratch rectangles; MouseDown sets only the position of RectCard and relies on the
    ''' width and height left by the DrawCard call just before it.
    ''' </summary>
    Private RectCard As Rectangle
    Private RectFrame As Rectangle
    ''' <summary>
    ''' CardSize is read from the settings on load and decides which size menu item is ticked.
    ''' </summary>
    Private CardSize As eSizes
    Private ShowWhat As eShowWhat

    ''' <summary>
    ''' Grid cell under the mouse from the last move or button press, relative to the visible
    ''' window; SceneIDUnderMouse, double-click, the context menu and the drop all read it.
    ''' </summary>
    Private MouseCol As Integer
    Private MouseRow As Integer
    ''' <summary>
    ''' DraggingCard is true from a left press on a scene column until the button is released;
    ''' DraggingID is the scene picked up.
    ''' </summary>
    Private DraggingCard As Boolean
    Private DraggingID As Integer

    Private CardXOffset As Integer
    Private CardYOffset As Integer

    Private Sub Setup()
        'Do all the discovery necessary to set up the storyboard (determine number of
        'characters and scenes so we can set the size of the storyboard appropriately, etc)
        SetupFont()
        ' The colour, row and column lists are rebuilt before the scrollbars, which size
        ' themselves from those lists' counts.
        SetupColours()
        FillVPIDs()
        FillSceneIDs()


        Try
            ' CInt rounds to nearest, so a column at least half visible is counted and drawn
            ' clipped: a 1000-pixel box with medium cards gives (1000 - 80) / 164 = 5.6, so 6
            ' columns. If ColWidth or RowHeight is still zero the division gives infinity, CInt
            ' throws, and the old counts remain.
            ColsVisible = CInt((picStoryBoard.Width - LeftMargin) / ColWidth)
            RowsVisible = CInt((picStoryBoard.Height - TopMargin) / RowHeight)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        ' Runs after the counts because the scrollbar page sizes come from them.
        SetupScrollbars()
    End Sub

    Private Sub DrawStoryboardOnScreen()
        'Draw the storyboard at whatever the top-left row and column are currently set to.
        'NOTE return immediately if minimized, otherwise will get out of memory/paramater error
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        Try

            ' A new bitmap is drawn each time and swapped in; the old image is disposed only after
            ' the picture box holds the new one, so it never shows a disposed image.
            Dim NewBit As Bitmap = New Bitmap(Me.picStoryBoard.ClientSize.Width, Me.picStoryBoard.ClientSize.Height)
            Dim G As Graphics = Graphics.FromImage(NewBit)
            G.CompositingQuality = CompositingQuality.GammaCorrected
            G.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit

            ' Pulls the window back to the start when the lists have shrunk below it, for example
            ' after a switch to viewpoint-only rows.
            If Me.TopRow > Me.colRows.Count Then Me.TopRow = 1
            If Me.LeftCol > Me.colSceneIDs.Count Then Me.LeftCol = 1

            ' Draws with the screen window; printing calls the same routine with its own.
            DrawStoryboard(NewBit, G, Me.RowsVisible, Me.ColsVisible, Me.TopRow, Me.LeftCol)

            Dim OldImage As Image = Me.picStoryBoard.Image
            Me.picStoryBoard.Image = NewBit
            If OldImage IsNot Nothing Then OldImage.Dispose()
            G.Dispose()
            cDelay.DoEvents()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub DrawStoryboard(ByRef B As Bitmap, ByRef G As Graphics, ByVal RowsVisible As Integer, ByVal ColsVisible As Integer, ByVal TopRow As Integer, ByVal LeftCol As Integer)
        'All screen and printer drawing happens here, using whichever Bitmap and graphics are provided.

        Const VERTLINEHEIGHT As Integer = 3
        Const LEFTEDGE As Integer = 2
        Const RIGHTEDGE As Integer = 4

        ' The first pass paints a colour bar and name for each visible row; the second walks the
        ' visible columns, opening a chapter frame whenever the chapter changes and drawing each
        ' card in its viewpoint's row.
        Dim RR As Integer
        Dim RC As Integer
        Dim SC As Integer
        Dim CID As Integer
        Dim LastCID As Integer
        Dim ChapCards As Integer
        Const ChapLabelSpace As Integer = 0
        Try

            ' Starts at LeftMargin but is the full bitmap width, so every bar runs past the right
            ' edge and is clipped there.
            Dim RectRow As Rectangle = New Rectangle(0, 0, B.Width, VPRowHeight)

            'Draw row colour bars & VP names 

            For RC = 1 To RowsVisible
                'Draw the row colour bar

                RR = RC + TopRow - 1
                ' RR is the absolute row; drawing stops when the rows run out before the window
                ' does.
                If RR > Me.colRows.Count Then Exit For
                Dim DrBr As New SolidBrush(CType(Me.colColours.Item(RR), Color))
                RectRow.X = LeftMargin
                ' Centres the bar on the card: with medium cards row 1's bar top is 130 - 65 + 30
                ' = 95, and card 1 spans Y 40 to 160, so the 10-pixel bar crosses its middle.
                RectRow.Y = (RC * RowHeight) - (RowHeight \ 2) + TopMargin
                G.FillRectangle(DrBr, RectRow)

                Dim VPID As Integer = CType(Me.colVPIDs.Item(RR), Integer)
                Dim VPName As String

                ' VPID 0 is the no-viewpoint row that FillVPIDs always puts first.
                If VPID = 0 Then
                    VPName = "NONE"
                Else
                    VPName = cProject.CharByID(VPID).Title
                End If

                Dim S As Single = 2
                ' Lifts the name by half the font height so it is centred on the bar; it is drawn
                ' 2 pixels from the left in the row's colour.
                Dim TH As Single = (RC * RowHeight) - RowHeight \ 2 + TopMargin - (Me.CardFont.Height \ 2)

                G.DrawString(VPName, CardFont, DrBr, S, TH)
                DrBr.Dispose()

            Next

            'Draw cards and chapter frames 

            Dim VR As Integer
            Dim X As Single
            Dim Y As Single
            Dim SCN As yW5Lib.clsScene
            Dim CH As yW5Lib.clsChapter
            Dim FramingBrush As Brush
            Dim LeftFramePen As Pen
            Dim ChapName As String
            Dim SC2 As Integer
            Dim CHximg As Integer
            Dim CHYimg As Integer

            Dim PLeftFrame As Pen = New Pen(SystemColors.WindowText)
            PLeftFrame.DashStyle = Drawing2D.DashStyle.Dash

            For SC = 1 To ColsVisible
                SC2 = SC + LeftCol - 1
                If Me.colSceneIDs.Count >= SC2 Then
                    SCN = cProject.SceneByID(CType(Me.colSceneIDs.Item(SC2), Integer))
                    ' LastCID starts at 0, so the first visible column opens a frame for its
                    ' chapter even when that chapter began further left, unless the chapter ID is
                    ' 0.
                    If SCN.BelongsToChID <> LastCID Then      'Draw chapter frame and line on left
                        ChapCards = ChapCards + 1
                        LastCID = SCN.BelongsToChID
                        CH = cProject.ChapterByID(LastCID)
                        ChapName = CH.Title
                        ' Chapter labels sit in the top margin above row 1, so they are drawn only
                        ' when the screen's top row is 1; otherwise only the dashed divider is
                        ' drawn, from the very top.
                        If Me.TopRow = 1 Then
                            CHximg = CInt(G.MeasureString(ChapName, Me.CardFont).Width + 4)
                            CHYimg = CInt(G.MeasureString(ChapName, Me.CardFont).Height + 4)
                            ' The label box is centred on the column's left edge, which for column
                            ' 1 is X 80, the end of the left margin.
                            X = (SC - 1) * ColWidth + LeftMargin - (CHximg \ 2)
                            RectFrame.X = CInt(X)
                            RectFrame.Y = 2
                            RectFrame.Width = CHximg
                            RectFrame.Height = CHYimg
                            ' Notes chapters get a light blue box, unused chapters a light grey
                            ' one, the rest black.
                            If CH.Type = ChapterTypes.ChapterNotes Then
                                G.DrawRectangle(Pens.LightBlue, RectFrame)
                            ElseIf CH.Unused = True Then
                                G.DrawRectangle(Pens.LightGray, RectFrame)
                            Else
                                G.DrawRectangle(Pens.Black, RectFrame)
                            End If
                            G.DrawString(ChapName, CardFont, SystemBrushes.WindowText, X + 4, 4)
                        End If
                        'Move X across to start area for next chapter
                        X = (SC - 1) * ColWidth + ColGap + LeftMargin - 7
                        If Me.TopRow = 1 Then
                            G.DrawLine(PLeftFrame, X, CHYimg + 2, X, B.Height)
                        Else
                            G.DrawLine(PLeftFrame, X, 0, X, B.Height)
                        End If

                    End If

                    'Draw the card (work out the VR and leverage the RowsVisible again)

                    If SCN.ViewPointID > 0 Then
                        ' colRows is keyed by VPID, so this gives the absolute row, which is then
                        ' made relative to the window; cards above or below the window get Y
                        ' values off the bitmap and are clipped.
                        VR = CInt(Me.colRows.Item(CStr(SCN.ViewPointID)))  'Get actual row from VPID
                        VR = VR - TopRow + 1             'Adjust for visible, based on TopRow
                    Else
                        ' Made relative like any other row, so this row is on screen only while
                        ' TopRow is 1.
                        VR = 1 - TopRow + 1              'The no-viewpoint row is board row 1
                    End If

                    ' Column 1 with medium cards gives X 80 + 14 = 94, and row 1 gives Y 0 + 10 +
                    ' 30 = 40.
                    X = (SC - 1) * ColWidth + ColGap + LeftMargin
                    Y = (VR - 1) * RowHeight + VPRowHeight + TopMargin
                    DrawCard(G, CInt(X), CInt(Y), SCN)
                End If
            Next
            PLeftFrame.Dispose()

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Draws a shadow 4 pixels down and right, the yellow card over it and a frame, then renders
    ''' the title into a bitmap 2 pixels smaller than the card and copies it in one pixel inside the
    ''' frame, so text cannot spill onto the border or neighbouring cards. Unused scenes get a light
    ''' grey frame and text.
    ''' </summary>
    Private Sub DrawCard(ByRef G As Graphics, ByVal X As Integer, ByVal Y As Integer, ByVal Scene As yW5Lib.clsScene)
        Dim NewBit As Bitmap
        Dim CardG As Graphics
        Dim VPID As Integer
        Dim CardText As StringFormat
        Dim CharsFit As Integer
        Dim LinesFitted As Integer
        Dim CardTextX As Integer
        Dim CardTextY As Integer
        Dim CardTextWidth As Integer
        Dim CardTextHeight As Integer
        Dim TextRectF As RectangleF
        Dim Ttext As String
        Dim Tsize As SizeF
        Try
            'Draw card shadow

            RectCard.X = X + 4
            RectCard.Y = Y + 4
            RectCard.Width = CardWidth
            RectCard.Height = CardHeight
            ' The shadow is painted first so the card covers all of it except a 4-pixel strip on
            ' the right and bottom.
            G.FillRectangle(Me.ShadowBrush, RectCard)

            'Draw card
            RectCard.X = X
            RectCard.Y = Y
            RectCard.Width = CardWidth
            RectCard.Height = CardHeight
            G.FillRectangle(Brushes.LightYellow, RectCard)

            'Draw card frame
            RectFrame.X = X
            RectFrame.Y = Y
            RectFrame.Width = CardWidth
            RectFrame.Height = CardHeight
            If Scene.Unused = True Then
                G.DrawRectangle(Pens.LightGray, RectFrame)
            Else
                G.DrawRectangle(Pens.Black, RectFrame)
            End If
            'Write text
            'Clear an offscreen bitmap the same size as a card
            CardTextX = 2
            CardTextY = 2
            VPID = Scene.ViewPointID
            Ttext = Scene.Title
            CardTextHeight = CardHeight - 2      'Ensure no overdraw
            CardTextWidth = CardWidth - 2
            NewBit = New Bitmap(CardTextWidth, CardTextHeight)
            CardG = Graphics.FromImage(NewBit)
            CardG.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit
            Tsize = CardG.MeasureString(Ttext, CardFont)
            LinesFitted = CInt(CardTextHeight / CardFont.Height)
            ' Text starts 2 pixels in from the corner of the offscreen bitmap.
            TextRectF = New RectangleF(CardTextX, CardTextY, CardTextWidth, CardTextHeight)
            ' LineLimit shows only whole lines, so a long title is cut at the last line that fits
            ' rather than showing half a line.
            CardText = New StringFormat(StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.LineLimit)
            CardG.MeasureString(Ttext, CardFont, New SizeF(CardTextWidth, CardTextHeight), CardText, CharsFit, LinesFitted)
            If Scene.Unused = True Then
                CardG.DrawString(Ttext, CardFont, Brushes.LightGray, TextRectF, CardText)
            Else
                CardG.DrawString(Ttext, CardFont, Brushes.Black, TextRectF, CardText)
            End If
            'Dump offscreen bitmap to screen
            G.DrawImage(NewBit, X + 1, Y + 1)
            CardG.Dispose()
            NewBit.Dispose()
            CardText.Dispose()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds and redraws on resize so the visible counts and scrollbars match the new size;
    ''' skipped during a refresh and before a project is set.
    ''' </summary>
    Private Sub frmNewSB_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        If Me.SuppressChange = True OrElse cProject Is Nothing Then Exit Sub
        RefreshStoryboard()
    End Sub

    Private Sub frmNewSB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If e.CloseReason = CloseReason.UserClosing Then
            RaiseEvent ClosedForm()
        End If
        Try
            RemoveHandler cProject.AddedNewScene, AddressOf Me.cProject_AddedNewScene
            RemoveHandler cProject.AddedNewChar, AddressOf Me.cProject_UpdatedChar
            RemoveHandler cProject.AddedNewChapter, AddressOf Me.cProject_AddedNewChapter
            RemoveHandler cProject.RemovedChar, AddressOf Me.cProject_UpdatedChar
            RemoveHandler cProject.SavedScene, AddressOf Me.cProject_SavedScene
            RemoveHandler cProject.SavedChar, AddressOf Me.cProject_SavedChar
            RemoveHandler cProject.SavedChapter, AddressOf Me.cProject_SavedChapter
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub frmNewSB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Window position and size are stored and read under the same key, "StoryBoard5".
        cSettings.StoreWindowSettings("StoryBoard5", Me)
    End Sub

    Private Sub frmNewSB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        cSettings.ReadWindowSettings("StoryBoard5", Me, True)
        ' Load is where drawing first becomes possible: SetCardSize gives ColWidth and RowHeight
        ' their values and performs the first refresh.
        Me.CardSize = CType(cSettings.sGet("CardSize", eSizes.Medium), eSizes)
        Me.TopRow = 1
        Me.LeftCol = 1
        SetCardSize(Me.CardSize)
    End Sub

    ''' <summary>
    ''' Rebuilds both row maps: row 1 is always the no-viewpoint row, then characters follow in
    ''' project order, filtered by ShowWhat. With characters 5, 9 and 12 and only 9 a viewpoint,
    ''' viewpoint-only mode gives colRows values 0 and 2 (the latter keyed "9") and colVPIDs values
    ''' 0 and 9 (the latter keyed "2").
    ''' </summary>
    Private Sub FillVPIDs()
        Dim CH As yW5Lib.clsCharacter
        Dim ThisRow As Integer = 0
        Dim ShowVP As Boolean
        Try
            colRows.Clear()
            colVPIDs.Clear()
            ThisRow = ThisRow + 1
            ' Added without a key, so this entry is reachable only by position.
            colRows.Add(0)   ' 0 is the 'fake' VPID to represent no character entry.
            colVPIDs.Add(0)     ' 0 is the 'fake' VPID to represent no character entry.
            For Each CH In cProject.Chars
                ShowVP = False
                Select Case ShowWhat
                    Case eShowWhat.ShowAllChar
                        ShowVP = True
                    Case eShowWhat.ShowVPOnly
                        If cProject.IsViewpointSomewhere(CH.ID) = True Then ShowVP = True
                End Select
                If ShowVP = True Then
                    ThisRow = ThisRow + 1
                    colRows.Add(ThisRow, CH.ID.ToString)
                    colVPIDs.Add(CH.ID, ThisRow.ToString)
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Flattens the chapters in project order into one list of scene IDs whose positions become the
    ''' board's columns; each chapter's scenes are read by index from 1 to SceneCount.
    ''' </summary>
    Private Sub FillSceneIDs()
        Dim CH As yW5Lib.clsChapter
        Dim SceneID As Integer
        Try
            colSceneIDs.Clear()
            For Each CH In cProject.Chapters
                For SCN As Integer = 1 To CH.SceneCount
                    SceneID = CH.SceneIDByIndex(SCN)
                    colSceneIDs.Add(SceneID, SceneID.ToString)
                Next
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' Full rebuild and redraw; a call made while one is running returns without doing anything.
    ''' </summary>
    Public Sub RefreshStoryboard()
        If SuppressChange = True Then Exit Sub
        Try
            SuppressChange = True
            Setup()
            DrawStoryboardOnScreen()
            SuppressChange = False
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
   
#End Region

    ''' <summary>
    ''' Both bars run from 1 to the number of rows or scenes, so their values are TopRow and LeftCol
    ''' directly. LargeChange is one less than the visible count so paging keeps one row or column
    ''' in view. WinForms lets a bar reach only Maximum - LargeChange + 1, so 20 scenes with 6
    ''' visible columns allow a last LeftCol of 16. A bar is disabled when everything fits.
    ''' </summary>
    Private Sub SetupScrollbars()
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        Try
            Me.VScrollBar1.Minimum = 1
            Me.HScrollBar1.Minimum = 1
            Dim NewSetting As Integer = Me.colRows.Count
            If NewSetting < 0 Then NewSetting = 0
            Me.VScrollBar1.Maximum = NewSetting
            If NewSetting = 0 Then
                Me.VScrollBar1.SmallChange = 0
                Me.VScrollBar1.LargeChange = 0
            Else
                Me.VScrollBar1.SmallChange = 1
                Me.VScrollBar1.LargeChange = RowsVisible - 1
            End If

            NewSetting = Me.colSceneIDs.Count
            If NewSetting < 0 Then NewSetting = 0
            Me.HScrollBar1.Maximum = NewSetting
            If NewSetting = 0 Then
                Me.HScrollBar1.SmallChange = 0
                Me.HScrollBar1.LargeChange = 0
            Else
                Me.HScrollBar1.SmallChange = 1
                Me.HScrollBar1.LargeChange = ColsVisible - 1
            End If

            If Me.colRows.Count < RowsVisible Then
                Me.VScrollBar1.Enabled = False
            Else
                Me.VScrollBar1.Enabled = True
            End If
            If Me.colSceneIDs.Count < ColsVisible Then
                Me.HScrollBar1.Enabled = False
            Else
                Me.HScrollBar1.Enabled = True
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub SetupColours()
        colColours.Clear()
        Try
            For i As Integer = 0 To cProject.CharCount
                Me.colColours.Add(cColours.BlueInk, Nothing)
                Me.colColours.Add(cColours.DarkRedInk, Nothing)
                Me.colColours.Add(cColours.PurpleInk, Nothing)
                Me.colColours.Add(cColours.DarkGreenInk, Nothing)
                Me.colColours.Add(cColours.OrangeInk, Nothing)
                Me.colColours.Add(cColours.PinkInk, Nothing)
                Me.colColours.Add(cColours.GreenInk, Nothing)
                Me.colColours.Add(cColours.BrownInk, Nothing)
                Me.colColours.Add(cColours.YellowInk, Nothing)
                Me.colColours.Add(cColours.LightBlueInk, Nothing)
                Me.colColours.Add(cColours.RedInk, Nothing)
                ' Colours repeat in blocks of 11, and the loop stops once there are more colours
                ' than characters, so the NONE row and every character row get one. For example,
                ' 12 characters give 22 colours for at most 13 rows. With no characters one block
                ' is still added for the NONE row.
                If Me.colColours.Count > cProject.CharCount Then
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The new scroll position becomes the window origin and only the drawing is redone; the
        ' lists are not rebuilt.
        LeftCol = e.NewValue
        DrawStoryboardOnScreen()

    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        TopRow = e.NewValue
        DrawStoryboardOnScreen()
    End Sub

    Private Sub picSB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picStoryBoard.Click

    End Sub

    ''' <summary>
    ''' Only the column matters, so a double-click anywhere in a scene's column, even on an empty
    ''' row, opens that scene.
    ''' </summary>
    Private Sub picSB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picStoryBoard.DoubleClick
        Dim SCol As Integer
        Try
            SCol = Me.LeftCol + Me.MouseCol - 1
            If SCol > 0 And SCol <= Me.colSceneIDs.Count Then
                RaiseEvent EditScene(CType(Me.colSceneIDs.Item(SCol), Integer), 0)
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub picSB_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picStoryBoard.MouseClick

    End Sub

    ''' <summary>
    ''' A left press on any row of a scene's column starts a drag: the card is drawn into a small
    ''' bitmap that becomes the cursor, and the pressed cell on the current screen image is painted
    ''' with the shadow colour. The move itself happens in MouseUp.
    ''' </summary>
    Private Sub picSB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picStoryBoard.MouseDown
        Dim NewBit As Bitmap
        Dim G As Graphics
        If e.Button = MouseButtons.Left AndAlso DraggingCard = False Then

            Try

                XYToColRow(e.X, e.Y, MouseCol, MouseRow)
                DraggingID = SceneIDUnderMouse()
                If DraggingID > 0 Then
                    'Start dragging somehow
                    DraggingCard = True
                    NewBit = New Bitmap(CardWidth + 4, CardHeight + 4)
                    G = Graphics.FromImage(NewBit)
                    DrawCard(G, 0, 0, cProject.SceneByID(DraggingID))
                    Dim C As New Cursor(NewBit.GetHicon())
                    picStoryBoard.Cursor = C
                    G.Dispose()

                    '******************************************************
                    'Change the backing card to a shadow
                    '******************************************************
                    Dim I As Image
                    ' Same card-position formula as DrawStoryboard, applied to the pressed cell.
                    Dim LX As Integer
                    Dim LY As Integer

                    LX = (MouseCol - 1) * ColWidth + ColGap + LeftMargin    'Back one column 2/3/2011 (bug 555 on CP)
                    LY = (MouseRow - 1) * RowHeight + TopMargin + VPRowHeight
                    I = picStoryBoard.Image
                    G = Graphics.FromImage(I)
                    RectCard.X = LX
                    RectCard.Y = LY
                    G.FillRectangle(Me.ShadowBrush, RectCard)
                    ' Reassigns the image so the picture box shows the painted shadow.
                    picStoryBoard.Image = I
                    G.Dispose()

                    CardXOffset = e.X
                    CardYOffset = e.Y
                End If

            Catch ex As Exception
                cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Tracks the cell on every move; when not dragging, fills the status strip with the hovered
    ''' scene's characters, locations, items, word count and status, coloured by status. Errors here
    ''' are ignored. Away from a scene only the characters text is cleared; the other fields keep
    ''' the last scene's values.
    ''' </summary>
    Private Sub picSB_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picStoryBoard.MouseMove
        Dim SceneID As Integer
        Dim TScene As yW5Lib.clsScene
        XYToColRow(e.X, e.Y, MouseCol, MouseRow)


        If Not DraggingCard Then
            SceneID = SceneIDUnderMouse()
            Try
                If SceneID > 0 Then
                    TScene = Me.cProject.SceneByID(SceneID)
                    tssChar.Text = cLang.GetTranslation("Characters", ": " & cProject.CharacterList(SceneID, ", "))
                    tssLocations.Text = cLang.GetTranslation("Locations", ": " & cProject.LocationList(SceneID, ", "))
                    tssItems.Text = cLang.GetTranslation("Items", ": " & cProject.ItemList(SceneID, ", "))
                    tssWordCount.Text = cLang.GetTranslation("Words", ": " & TScene.Wordcount)
                    ' The scene's status is used as an index into StatusNames and StatusColours.
                    tssStatus.Text = cLang.GetTranslation(StatusNames(CType(TScene.Status, Integer)))
                    tssStatus.ForeColor = StatusColours(CType(TScene.Status, Integer))
                Else
                    tssChar.Text = ""
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Converts picture-box pixels to a visible cell by rounding. Medium cards (ColWidth 164) put
    ''' card 1 at X 94 to 244; X 100 gives 0.61, column 1, and X 250 gives 1.52, column 2. Y 100
    ''' gives (100 + 65 - 30) / 130 = 1.04, row 1. Column 0 lies in the left margin, and CInt rounds
    ''' exact halves to even.
    ''' </summary>
    Private Sub XYToColRow(ByVal X As Single, ByVal Y As Single, ByRef Col As Integer, ByRef Row As Integer)
        Try
            Col = CInt(X / ColWidth)
            Row = CInt((Y + (RowHeight / 2) - TopMargin) / RowHeight)
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    ''' <summary>
    ''' This and the project handlers below all rebuild the whole board; none of them uses the ID.
    ''' </summary>
    Private Sub cProject_SavedChapter(ByVal ID As Integer)
        RefreshStoryboard()
    End Sub

    Private Sub cProject_SavedChar(ByVal ID As Integer)
        'Use this to change the colour of a card, the background colour, caption, etc
        'if the screen changes.
        RefreshStoryboard()
    End Sub

    Private Sub cProject_SavedScene(ByVal ID As Integer)
        'Use this to change the colour of a card, the background colour, caption, etc
        'if the screen changes.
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
    ''' The row is ignored: every position in a column maps to that column's scene. Callers treat
    ''' anything not above 0 as no scene.
    ''' </summary>
    Private Function SceneIDUnderMouse() As Integer
        'Return the SceneID under the last mouse position.
        Dim NewCol As Integer
        NewCol = Me.LeftCol + Me.MouseCol - 1
        If NewCol > 0 And NewCol <= Me.colSceneIDs.Count Then
            Return CType(Me.colSceneIDs.Item(NewCol), Integer)
        Else
            Return -1 'Return -1 if not on a card
        End If
    End Function

    ''' <summary>
    ''' Ends a drag. A drop outside the rows or scenes only refreshes, which also clears the shadow
    ''' left by MouseDown. Otherwise the dragged scene takes the viewpoint of the drop row and, when
    ''' dropped on another scene's column, moves into that scene's chapter at that scene's position.
    ''' </summary>
    Private Sub picSB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picStoryBoard.MouseUp
        Dim NewCol As Integer
        Dim NewChID As Integer
        Dim DropSceneID As Integer
        Dim OldChID As Integer
        Dim NewRow As Integer
        Dim NewSceneIndex As Integer
        Dim Cr As System.Windows.Forms.Cursor
        Dim DragSC As yW5Lib.clsScene
        Try
            If DraggingCard = True Then
                DraggingCard = False
                Cr = System.Windows.Forms.Cursors.Default
                picStoryBoard.Cursor = Cr
                ' Converts the visible cell to an absolute row and column.
                NewRow = Me.MouseRow + Me.TopRow - 1
                NewCol = Me.MouseCol + Me.LeftCol - 1

                If NewRow < 1 Or NewRow > colRows.Count Then
                    RefreshStoryboard()
                    Exit Sub
                End If

                If NewCol < 1 Or NewCol > Me.colSceneIDs.Count Then
                    RefreshStoryboard()
                    Exit Sub
                End If

                DropSceneID = SceneIDUnderMouse() 'The SceneID the mouse was released over

                DragSC = Me.cProject.SceneByID(Me.DraggingID)
                ' Position NewRow in colVPIDs is that row's VPID, 0 for the no-viewpoint row.
                Dim NewVPRow As Integer = CInt(Me.colVPIDs.Item(NewRow)) 'Row to VPID
                If DragSC.ViewPointID <> NewVPRow Then
                    DragSC.SetViewpointByID(NewVPRow)
                End If

                ' Dropping on its own column changes only the viewpoint.
                If Me.DraggingID = DropSceneID Then
                    DragSC.TriggerSaveEvent()
                Else
                    OldChID = DragSC.BelongsToChID
                    NewChID = Me.cProject.SceneByID(DropSceneID).BelongsToChID 'Get the ID of the chapter that the scene we dropped on belongs to
                    ' The index is read before the dragged scene is removed, so within one chapter
                    ' it is a position in the order that still includes the dragged scene.
                    NewSceneIndex = Me.cProject.ChapterByID(NewChID).SceneIndex(DropSceneID)

                    ' A zero index means the drop target was not found in its chapter; the move is
                    ' logged and skipped, though the viewpoint set above stays.
                    If NewSceneIndex > 0 Then
                        Me.cProject.ChapterByID(OldChID).RemoveSceneByID(Me.DraggingID)

                        DragSC.BelongsToChID = NewChID
                        Me.cProject.ChapterByID(NewChID).InsertSceneID(Me.DraggingID, NewSceneIndex)

                        ' SuppressChange is held during the old chapter's save so any refresh it
                        ' triggers returns at once, leaving the new chapter's save to redraw.
                        If OldChID <> NewChID Then
                            SuppressChange = True
                            Me.cProject.ChapterByID(OldChID).TriggerSaveEvent()
                            SuppressChange = False
                        End If
                        Me.cProject.ChapterByID(NewChID).TriggerSaveEvent()
                    Else
                        cLog.AddAction("Tried to move scene in storyboard, but scene we dropped on wasn't present in chapter we dropped on. Odd.", "", "")
                    End If
                End If


            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

#Region "Printing"

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Try
            ' Landscape is set as the default before the dialog opens; the chosen settings then go
            ' to the document.
            PrintDialog1.PrinterSettings.DefaultPageSettings.Landscape = True
            If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument1.DocumentName = "Storyboard for " & Me.cProject.Title
                PrintDocument1.Print()
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintToolStripMenuItem.Enabled = False
        PageSetupToolStripMenuItem.Enabled = False
        Try
            ' Each print or preview run starts from the top-left of the board.
            PrinterTopRow = 1
            PrinterLeftCol = 1
            ' OriginAtMargins puts the Graphics origin at the margin corner, so drawing the page
            ' bitmap at 0,0 lands inside the margins.
            PrintDocument1.OriginAtMargins = True
            cSubs.BusyMouse()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        Try
            ' Restores the menus and cursor changed in BeginPrint.
            PrintToolStripMenuItem.Enabled = True
            PageSetupToolStripMenuItem.Enabled = True
            cSubs.NormalMouse()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim ThisBit As Bitmap
        Dim ThisG As Graphics
        Try
            PrinterHeight = e.MarginBounds.Height
            PrinterWidth = e.MarginBounds.Width
            ' Integer division here, unlike the rounding on screen, means a page holds only whole
            ' columns and rows. MarginBounds is in hundredths of an inch and becomes the bitmap size
            ' in pixels. Landscape Letter with 1 inch margins (900 by 650) with medium cards gives
            ' (900 - 80) \ 164 = 5 columns and (650 - 30) \ 130 = 4 rows.
            PrinterColsVisible = (PrinterWidth - LeftMargin) \ ColWidth
            PrinterRowsVisible = (PrinterHeight - TopMargin) \ RowHeight

            ThisBit = New Bitmap(PrinterWidth, PrinterHeight)
            ThisG = Graphics.FromImage(ThisBit)
            ThisG.CompositingQuality = CompositingQuality.HighQuality
            ThisG.TextRenderingHint = TextRenderingHint.SingleBitPerPixelGridFit

            DrawStoryboard(ThisBit, ThisG, PrinterRowsVisible, PrinterColsVisible, PrinterTopRow, PrinterLeftCol)

            ThisG.Dispose()
            e.Graphics.DrawImage(ThisBit, 0, 0)
            ThisBit.Dispose()

            ' Pages go across all columns for one band of rows, then down to the next band. With
            ' 12 scenes, 13 rows, 5 columns and 4 rows per page, LeftCol goes 1, 6, 11 and TopRow
            ' 1, 5, 9, 13, giving 12 pages.
            PrinterLeftCol = PrinterLeftCol + PrinterColsVisible
            e.HasMorePages = True
            If PrinterLeftCol > Me.colSceneIDs.Count Then
                'We've reached the last scene
                PrinterTopRow = PrinterTopRow + PrinterRowsVisible
                If PrinterTopRow > colRows.Count Then
                    e.HasMorePages = False
                Else
                    PrinterLeftCol = 1
                End If
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
    End Sub

    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click
        Try
            If PageSetupDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Page setup writes into the print dialog's settings, which the Print command
                ' passes to the document.
                Me.PrintDialog1.PrinterSettings = PageSetupDialog1.PrinterSettings
            End If
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Sub

    Private Sub AboutPrintingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutPrintingToolStripMenuItem.Click
        cLang.TransMsgBox("Printing will use a lot of paper, since you'll only get 4-6 scenes across each page. I suggest using 'Print Preview' first.")
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try
            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
            cLang.TransMsgBox("Print Preview failed. Please ensure you have at least one printer accessible from your computer.@1@@2@", MsgBoxStyle.Exclamation, "", vbCrLf, ex.Message)
        End Try
    End Sub

#End Region

    Private Sub SelectFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectFontToolStripMenuItem.Click
        ' The dialog is given the two setting keys SetupFont reads, so a saved choice takes effect
        ' on the refresh.
        Dim frmF As New frmPickFont("StoryBoardFontName", "StoryBoardFontSize")
        frmF.ShowDialog()
        If frmF.Saved = True Then
            RefreshStoryboard()
        End If
    End Sub

    Private Sub SetupFont()
        Dim FontName As String
        Dim FontSize As Integer

        Try
            ' Falls back to Arial 7 when nothing is stored; a failure is logged and leaves the
            ' previous font in place.
            FontName = cSettings.sGet("StoryBoardFontName", "Arial")
            FontSize = CInt(cSettings.sGet("StoryBoardFontSize", 7))
            CardFont = New Font(FontName, FontSize)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub
    Private Sub AllCharactersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllCharactersToolStripMenuItem.Click
        ShowWhat = eShowWhat.ShowAllChar
        ' The row count changes with the filter, so the view returns to row 1 before the rebuild.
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

    Private Sub ViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Ticks the menu items to match the current row filter and card size each time the View menu
    ''' opens.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.DropDownOpening

        UnTickAllShowWhat()
        Select Case ShowWhat
            Case eShowWhat.ShowAllChar
                AllCharactersToolStripMenuItem.Checked = True
            Case eShowWhat.ShowVPOnly
                ViewpointOnlyToolStripMenuItem.Checked = True
        End Select

        SmallerToolStripMenuItem.Checked = False
        LargerToolStripMenuItem.Checked = False
        NormalToolStripMenuItem.Checked = False
        Select Case Me.CardSize
            Case eSizes.Small
                SmallerToolStripMenuItem.Checked = True
            Case eSizes.Medium
                NormalToolStripMenuItem.Checked = True
            Case eSizes.Large
                LargerToolStripMenuItem.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Resets TopRow and moves the scrollbar thumb to match.
    ''' </summary>
    Private Sub ScrollToTop()
        TopRow = 1
        SuppressChange = True
        VScrollBar1.Value = 1
        SuppressChange = False
    End Sub

    Private Sub EditSelectedSceneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSelectedSceneToolStripMenuItem.Click
        Dim SceneID As Integer

        ' Uses the column last recorded by MouseMove or MouseDown.
        SceneID = SceneIDUnderMouse()
        If SceneID > 0 Then
            RaiseEvent EditScene(SceneID, 0)
        End If
    End Sub

    Private Sub ctxCards_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxCards.Opening
        Dim SceneID As Integer

        ' The card menu opens only over a scene column.
        SceneID = SceneIDUnderMouse()
        If SceneID > 0 Then
            'Opens context menu - edit scene, etc
        Else
            e.Cancel = True ' Cancels context menu.
        End If
    End Sub

    Private Sub PrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewDialog1.Load

    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub SmallerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallerToolStripMenuItem.Click
        SetCardSize(eSizes.Small)
    End Sub

    Private Sub NormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalToolStripMenuItem.Click
        SetCardSize(eSizes.Medium)
    End Sub

    Private Sub LargerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargerToolStripMenuItem.Click
        SetCardSize(eSizes.Large)
    End Sub

    ''' <summary>
    ''' Fixed sizes per setting; medium is 150 by 120, giving RowHeight 130 and ColWidth 164. The
    ''' choice is stored and the board rebuilt so the visible counts and scrollbars follow the new
    ''' size.
    ''' </summary>
    Private Sub SetCardSize(ByVal eSize As eSizes)
        Select Case eSize
            Case eSizes.Small
                CardWidth = 100
                CardHeight = 90
            Case eSizes.Medium
                CardWidth = 150
                CardHeight = 120
            Case eSizes.Large
                CardWidth = 220
                CardHeight = 160
        End Select
        RowHeight = CardHeight + 10
        ColWidth = CardWidth + ColGap
        cSettings.sSet("CardSize", eSize)
        RefreshStoryboard()
    End Sub
End Class
End Namespace
