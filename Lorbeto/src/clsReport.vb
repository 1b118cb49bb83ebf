' The HTML report that the print jobs build piece by piece, then save as an .html file and open in the desktop's viewer.
Namespace Lorbeto

    ''' <summary>
    ''' Collects body markup in mBody in the order the Add, table and markup methods are called, and
    ''' wraps it in a full page only when ReportContent is read; Show then writes that page out.
    ''' Text passed to the Add methods and cells goes in unescaped, so callers can embed tags built
    ''' by the helpers; only the title, the footer and the image name are HTML-encoded.
    ''' </summary>
    Public Class clsReport

        Private ReadOnly mLog As clsLog
        Private ReadOnly mSettings As clsSettings
        Private ReadOnly mTitle As String
        Private ReadOnly mBody As New StringBuilder
        ''' <summary>
        ''' Pixel width for tables. The 800 stays only when no settings object is given, because
        ''' otherwise the constructor reads ReportWidth, falling back to 790.
        ''' </summary>
        Private mTableWidth As Integer = 800
        ''' <summary>
        ''' A positive value makes OpenTable use a percentage instead of mTableWidth; SetTableWidth
        ''' sets it back to 0.
        ''' </summary>
        Private mTablePercent As Integer = 0
        Private mTableBorder As Integer = 1
        ''' <summary>
        ''' Counts of rows and cells opened through OpenRow and OpenCell, so CloseRow and CloseCell
        ''' write an end tag only for one that was opened. AddCell writes a complete cell and leaves
        ''' these counts alone.
        ''' </summary>
        Private mOpenRows, mOpenCells As Integer

        Public Sub New(ByVal Log As clsLog, ByVal Settings As clsSettings, ByVal Title As String)
            mLog = Log
            mSettings = Settings
            mTitle = If(Title, "")
            ' sGet(Of Integer) returns 790 when ReportWidth is missing or is not a number.
            If Settings IsNot Nothing Then mTableWidth = Settings.sGet("ReportWidth", 790)
        End Sub

#Region "Markup helpers"

        Public ReadOnly Property Class_Header As String
            Get
                Return "class='header'"
            End Get
        End Property

        Public ReadOnly Property PageBreakCode As String
            Get
                Return "<div style='page-break-before: always'></div>"
            End Get
        End Property

        Public ReadOnly Property TableWidth As Integer
            Get
                Return mTableWidth
            End Get
        End Property

        Public Function Bold(ByVal Text As String) As String
            Return "<b>" & Text & "</b>"
        End Function

        Public Function Italic(ByVal Text As String) As String
            Return "<i>" & Text & "</i>"
        End Function

        Public Function Center(ByVal Text As String) As String
            Return "<div align='center'>" & Text & "</div>"
        End Function

        Public Function H2(ByVal Text As String) As String
            Return "<h2>" & Text & "</h2>"
        End Function

        Public Function FontColour(ByVal Text As String, ByVal Colour As Color) As String
            ' Each channel is formatted as two hex digits, so Color.Red gives <font
            ' color='#FF0000'>; the alpha channel is dropped.
            Return String.Format("<font color='#{0:X2}{1:X2}{2:X2}'>", Colour.R, Colour.G, Colour.B) & Text & "</font>"
        End Function

#End Region

#Region "Content"

        Public Sub AddTitle()
            mBody.AppendLine("<h1 align='center'>" & Net.WebUtility.HtmlEncode(mTitle) & "</h1>")
        End Sub

        ''' <summary>Appends HTML as it is; False ends it with a line of its own in the page source.</summary>
        Public Sub AddText(ByVal Text As String, Optional ByVal SameLine As Boolean = False)
            If SameLine Then mBody.Append(Text) Else mBody.AppendLine(Text)
        End Sub

        Public Sub AddCentered(ByVal Text As String)
            mBody.AppendLine(Center(Text))
        End Sub

        Public Sub AddBR(Optional ByVal Count As Integer = 1)
            ' Count 2 writes <br /><br />; a Count below 1 writes only the line end.
            For i As Integer = 1 To Count
                mBody.Append("<br />")
            Next
            mBody.AppendLine()
        End Sub

        Public Sub PageBreak()
            mBody.AppendLine(PageBreakCode)
        End Sub

        ''' <summary>Adds the picture Folder\Filename when that file exists; nothing otherwise.</summary>
        Public Sub AddImage(ByVal Folder As String, ByVal Filename As String, ByVal Centred As Boolean)
            Try
                If String.IsNullOrEmpty(Filename) Then Return
                ' A rooted Filename is used as it is and Folder is ignored; otherwise a missing
                ' Folder counts as empty, which makes the path relative to the current directory.
                Dim sPath As String = If(Path.IsPathRooted(Filename), Filename, Path.Combine(If(Folder, ""), Filename))
                If Not File.Exists(sPath) Then Return
                ' The full path is turned into a file URI so the page finds the picture wherever
                ' the .html file is saved.
                Dim sImg As String = "<img src='" & New Uri(Path.GetFullPath(sPath)).AbsoluteUri & "' style='max-width: 100%' alt='" & Net.WebUtility.HtmlEncode(Path.GetFileName(sPath)) & "' />"
                If Centred Then AddCentered(sImg) Else mBody.AppendLine(sImg)
            Catch ex As Exception
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        Public Sub AddFooter(ByVal AppTitle As String)
            ' The stamp uses the current culture's short date and time pattern.
            mBody.AppendLine("<hr /><p class='footer'>" & Net.WebUtility.HtmlEncode(AppTitle & " - " & Now.ToString("g")) & "</p>")
        End Sub

#End Region

#Region "Tables"

        Public Sub SetTableWidth(ByVal Width As Integer)
            mTableWidth = Width
            mTablePercent = 0
        End Sub

        Public Sub SetTablePercentWidth(ByVal Percent As Integer)
            mTablePercent = Percent
        End Sub

        Public Sub SetTableBorder(ByVal Border As Integer)
            mTableBorder = Border
        End Sub

        Public Sub OpenTable(Optional ByVal Attributes As String = "")
            ' Percent 50 gives width='50%'; otherwise the pixel value is used, for example
            ' width='800'.
            Dim sWidth As String = If(mTablePercent > 0, mTablePercent & "%", CStr(mTableWidth))
            ' TrimEnd removes the trailing space left when Attributes is empty, giving <table
            ' border=1 width='800'>.
            mBody.AppendLine(("<table border=" & mTableBorder & " width='" & sWidth & "' " & Attributes).TrimEnd & ">")
        End Sub

        Public Sub CloseTable()
            mBody.AppendLine("</table>")
        End Sub

        Public Sub OpenRow(Optional ByVal Attributes As String = "")
            mOpenRows += 1
            mBody.AppendLine(Tag("tr", Attributes))
        End Sub

        ''' <summary>Closes the open row; does nothing when no row is open.</summary>
        Public Sub CloseRow()
            If mOpenRows = 0 Then Return
            mOpenRows -= 1
            mBody.AppendLine("</tr>")
        End Sub

        Public Sub OpenCell(Optional ByVal Attributes As String = "")
            mOpenCells += 1
            ' Append rather than AppendLine keeps the cell's content on the same source line as
            ' its opening tag.
            mBody.Append(Tag("td", Attributes))
        End Sub

        ''' <summary>Closes the open cell; does nothing when no cell is open.</summary>
        Public Sub CloseCell()
            If mOpenCells = 0 Then Return
            mOpenCells -= 1
            mBody.AppendLine("</td>")
        End Sub

        ''' <summary>One cell; an empty one gets a non-breaking space so that its borders show.</summary>
        Public Sub AddCell(ByVal Text As String, Optional ByVal Attributes As String = "")
            ' Null or empty Text becomes &nbsp;, and the whole cell is written as one source line.
            mBody.AppendLine(Tag("td", Attributes) & If(String.IsNullOrEmpty(Text), "&nbsp;", Text) & "</td>")
        End Sub

        Public Sub AddGreyCell(ByVal Text As String, Optional ByVal Attributes As String = "")
            ' Trim drops the trailing space when no Attributes are given, so the tag becomes <td
            ' class='grey'>.
            AddCell(Text, ("class='grey' " & Attributes).Trim)
        End Sub

        Private Shared Function Tag(ByVal Name As String, ByVal Attributes As String) As String
            ' Blank or whitespace-only attributes give a bare tag with no trailing space.
            If String.IsNullOrEmpty(Attributes) OrElse Attributes.Trim = "" Then Return "<" & Name & ">"
            Return "<" & Name & " " & Attributes.Trim & ">"
        End Function

#End Region

#Region "Output"

        ''' <summary>The whole HTML page built so far.</summary>
        Public ReadOnly Property ReportContent As String
            Get
                ' The header, grey and footer classes used by Class_Header, AddGreyCell and
                ' AddFooter are defined here. Body markup is inserted as built, and only the title
                ' is encoded.
                Return "<!DOCTYPE html>" & vbCrLf & "<html><head><meta charset='utf-8' />" & vbCrLf &
                    "<title>" & Net.WebUtility.HtmlEncode(mTitle) & "</title>" & vbCrLf &
                    "<style>body { font-family: sans-serif; } td { vertical-align: top; } " &
                    ".header { background-color: #e0e0e0; } .grey { background-color: #d8d8d8; color: #606060; } " &
                    ".footer { font-size: small; color: gray; text-align: center; }</style>" & vbCrLf &
                    "</head><body>" & vbCrLf & mBody.ToString & "</body></html>" & vbCrLf
            End Get
        End Property

        ''' <summary>Writes the page to an .html file in the temp folder and opens it in the desktop's viewer.</summary>
        Public Sub Show()
            Try
                Dim sName As String = mTitle
                ' Characters not allowed in file names are replaced by underscores so the title
                ' can serve as the file name.
                For Each c As Char In Path.GetInvalidFileNameChars()
                    sName = sName.Replace(c, "_"c)
                Next
                ' An empty or all-space title still yields Report.html.
                If sName.Trim = "" Then sName = "Report"
                Dim sFolder As String = Path.Combine(Path.GetTempPath(), "Reports")
                Directory.CreateDirectory(sFolder)
                ' The name depends only on the title, so a later report with the same title
                ' overwrites this file.
                Dim sFile As String = Path.Combine(sFolder, sName & ".html")
                ' The text is written as UTF-8 without a byte order mark, matching the charset the
                ' page declares.
                File.WriteAllText(sFile, ReportContent, New UTF8Encoding(False))
                SJVars.clsShared.cFile.RunFile(sFile)
            Catch ex As Exception
                ' Any failure in naming, writing or opening the file is logged rather than raised
                ' to the caller.
                mLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

#End Region

    End Class

End Namespace
