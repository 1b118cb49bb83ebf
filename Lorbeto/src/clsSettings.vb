' Settings kept in a plain "Key=Value" text file (also reads yWriter 3 data files); lists are Name_1..Name_N.
Imports System.Globalization

Namespace Lorbeto

    ''' <summary>
    ''' Holds settings as text in a case-insensitive dictionary, with KeyOrder remembering the order
    ''' in which keys first appeared so SaveSettings writes them back in that order. Typed values go
    ''' through ToText on the way in and FromText on the way out, both in the invariant culture, so
    ''' a file reads the same under any locale.
    ''' </summary>
    Public Class clsSettings

        Private cLog As clsLog
        ''' <summary>
        ''' Keys match regardless of case, so Width and width are one setting; KeyOrder keeps the
        ''' spelling that was used first.
        ''' </summary>
        Private Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Must list exactly the keys in Values. Store adds a key only when it is new, and
        ''' DeleteSettingByName removes it from both.
        ''' </summary>
        Private KeyOrder As New List(Of String)
        ''' <summary>
        ''' Holds the name as passed in, before any NativePath conversion.
        ''' </summary>
        Private mvarFile As String = ""

        Public Sub New(ByVal LogClass As clsLog)
            cLog = LogClass
        End Sub

        ''' <summary>The file last loaded or saved.</summary>
        Public ReadOnly Property CurrentSettingsFile As String
            Get
                Return mvarFile
            End Get
        End Property

#Region "File"

        ''' <summary>Replaces the settings with those in the file. A missing file leaves no settings.</summary>
        Public Sub LoadSettings(ByVal Filename As String)
            ' The settings are cleared before the file is checked, so loading a missing or
            ' unreadable file leaves an empty set rather than the old one.
            Values.Clear()
            KeyOrder.Clear()
            mvarFile = Filename
            Filename = clsFile.NativePath(Filename)
            Try
                If Not IO.File.Exists(Filename) Then Exit Sub
                Dim f As New clsFile(cLog)
                Dim text As String = ""
                f.ReadTextAuto(Filename, text, False)
                ' CRLF is listed first so a Windows line end splits once instead of leaving an
                ' empty line between. Empty lines are skipped anyway, since they contain no equals
                ' sign.
                For Each line As String In text.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
                    Dim p As Integer = line.IndexOf("="c)
                    ' p <= 0 skips lines with no equals sign or with an empty name before it;
                    ' lines starting with ; or [ are comments and section headers.
                    If p <= 0 OrElse line.StartsWith(";") OrElse line.StartsWith("[") Then Continue For
                    Dim key As String = line.Substring(0, p).Trim()
                    ' Only the key is trimmed: Width = 800 stores key Width with value ' 800',
                    ' which the typed sGet trims before parsing. A key repeated later in the file
                    ' overwrites the value but keeps its first place in KeyOrder.
                    If key <> "" Then Store(key, Decode(line.Substring(p + 1)))
                Next
            Catch ex As Exception
                If cLog IsNot Nothing Then cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Writes every setting to the file as Key=Value lines.</summary>
        Public Sub SaveSettings(ByVal Filename As String)
            mvarFile = Filename
            Dim sb As New System.Text.StringBuilder
            For Each key As String In KeyOrder
                ' Every key in KeyOrder has a value, and no value is Nothing, because Store only
                ' receives decoded file text or ToText output.
                sb.Append(key).Append("="c).Append(Encode(Values(key))).Append(vbCrLf)
            Next
            Call New clsFile(cLog).WriteTextFile(Filename, sb.ToString())
        End Sub

        ' Line breaks inside a value are kept as character references so each setting stays on one line.
        Private Shared Function Encode(ByVal s As String) As String
            ' A value of a, CR, LF, b is written as a&#13;&#10;b, and Decode turns it back.
            Return s.Replace(vbCr, "&#13;").Replace(vbLf, "&#10;")
        End Function

        Private Shared Function Decode(ByVal s As String) As String
            Return s.Replace("&#13;", vbCr).Replace("&#10;", vbLf)
        End Function

        Private Sub Store(ByVal Key As String, ByVal Value As String)
            If Not Values.ContainsKey(Key) Then KeyOrder.Add(Key)
            Values(Key) = Value
        End Sub

#End Region

#Region "Get and set"

        ''' <summary>The stored text of Key, or "" when missing.</summary>
        Public Function sGet(ByVal Key As String) As String
            Dim s As String = Nothing
            ' Returns the raw stored text, untrimmed.
            If Values.TryGetValue(Key, s) Then Return s
            Return ""
        End Function

        ''' <summary>The value of Key converted to the type of DefaultValue, or DefaultValue when missing or unreadable.</summary>
        Public Function sGet(Of T)(ByVal Key As String, ByVal DefaultValue As T) As T
            Dim s As String = Nothing
            If Not Values.TryGetValue(Key, s) Then Return DefaultValue
            Dim result As Object = Nothing
            ' T is taken from DefaultValue, so sGet("ReportWidth", 790) parses as Integer: a
            ' stored ' 800' gives 800, while a stored 'wide' gives 790.
            If FromText(s, GetType(T), result) Then Return CType(result, T)
            Return DefaultValue
        End Function

        ''' <summary>As sGet: the stored value, or DefaultValue when missing.</summary>
        Public Function RetrieveWithDefault(Of T)(ByVal Key As String, ByVal DefaultValue As T) As T
            Return sGet(Key, DefaultValue)
        End Function

        ''' <summary>Stores Value (text, number, Boolean, Date, Color, enum...) under Key.</summary>
        Public Sub sSet(ByVal Key As String, ByVal Value As Object)
            Store(Key, ToText(Value))
        End Sub

        ''' <summary>The number of list entries Name_1..Name_N (or the count stored under Name_Count or Name).</summary>
        Public Function SetCount(ByVal Name As String) As Integer
            Dim s As String = Nothing, n As Integer
            ' An explicit Name_Count wins, then a number stored under Name itself; the entries are
            ' counted only when neither of these parses.
            If Values.TryGetValue(Name & "_Count", s) AndAlso Integer.TryParse(s.Trim, n) Then Return n
            If Values.TryGetValue(Name, s) AndAlso Integer.TryParse(s.Trim, n) Then Return n
            n = 0
            ' Counting stops at the first gap, so with Name_1, Name_2 and Name_4 present the
            ' result is 2.
            While Values.ContainsKey(Name & "_" & (n + 1).ToString)
                n += 1
            End While
            Return n
        End Function

        Public Sub DeleteSettingByName(ByVal Key As String)
            ' Both removals ignore case, which keeps KeyOrder in step with Values.
            If Values.Remove(Key) Then KeyOrder.RemoveAll(Function(k) String.Equals(k, Key, StringComparison.OrdinalIgnoreCase))
        End Sub

        Public Sub DeleteSettingsStartingWith(ByVal Prefix As String)
            ' Iterates over a copy because DeleteSettingByName removes items from KeyOrder.
            For Each k As String In KeyOrder.ToArray()
                If k.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then DeleteSettingByName(k)
            Next
        End Sub

        Private Shared Function ToText(ByVal Value As Object) As String
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return ""
            If TypeOf Value Is Color Then Return ColorToText(DirectCast(Value, Color))
            ' Date and enum are checked before IFormattable because both implement it. This keeps
            ' dates in one fixed sortable pattern and stores enums as their number rather than
            ' their name.
            If TypeOf Value Is Date Then Return DirectCast(Value, Date).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            If TypeOf Value Is [Enum] Then Return Convert.ToInt64(Value).ToString(CultureInfo.InvariantCulture)
            If TypeOf Value Is IFormattable Then Return DirectCast(Value, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Dim c As Object = Nothing
            ' A type with a conversion operator to Color is stored as that colour.
            If ConvertByOperator(Value, Value.GetType(), GetType(Color), c) Then Return ColorToText(DirectCast(c, Color))
            Return Value.ToString()
        End Function

        Private Shared Function ColorToText(ByVal c As Color) As String
            If c.IsEmpty Then Return "Empty"
            ' Stored as the signed ARGB integer, so opaque red becomes -65536. Color.Empty gets
            ' its own word because its ARGB value is 0, the same as transparent black.
            Return c.ToArgb().ToString(CultureInfo.InvariantCulture)
        End Function

        Private Shared Function FromText(ByVal s As String, ByVal Target As Type, ByRef Result As Object) As Boolean
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            ' The trimmed text is used for parsing, but String and Object receive the value
            ' untouched.
            Dim t As String = s.Trim()
            Try
                If Target Is GetType(String) OrElse Target Is GetType(Object) Then
                    Result = s : Return True
                ElseIf Target Is GetType(Boolean) Then
                    Dim b As Boolean, d As Double
                    If Boolean.TryParse(t, b) Then Result = b : Return True
                    ' Besides True and False, any number is accepted: 0 reads as False, and 1 or
                    ' 2.5 read as True.
                    If Double.TryParse(t, NumberStyles.Float, inv, d) Then Result = (d <> 0) : Return True
                    Return False
                ElseIf Target Is GetType(Date) Then
                    Dim d As Date
                    ' Tries the fixed pattern that ToText writes, then the invariant culture, then
                    ' the current culture.
                    If Date.TryParseExact(t, "yyyy-MM-dd HH:mm:ss", inv, DateTimeStyles.None, d) OrElse Date.TryParse(t, inv, DateTimeStyles.None, d) OrElse Date.TryParse(t, d) Then Result = d : Return True
                    Return False
                ElseIf Target Is GetType(Color) Then
                    Dim n As Integer
                    If t = "" Then Return False
                    If t = "Empty" Then Result = Color.Empty : Return True
                    If Integer.TryParse(t, NumberStyles.Integer, inv, n) Then Result = Color.FromArgb(n) : Return True
                    ' Anything else is read as an HTML colour, such as #FF0000 or a name like Red.
                    ' Text that FromHtml cannot read throws, and the Catch turns it into False.
                    Result = ColorTranslator.FromHtml(t) : Return True
                ElseIf Target.IsEnum Then
                    Dim n As Long
                    ' Accepts the stored number or a member name in any case; an unknown name
                    ' throws and yields False.
                    If Long.TryParse(t, n) Then Result = [Enum].ToObject(Target, n) Else Result = [Enum].Parse(Target, t, True)
                    Return True
                ElseIf Target.IsPrimitive OrElse Target Is GetType(Decimal) Then
                    Dim d As Double
                    If Target Is GetType(Decimal) Then Result = Decimal.Parse(t, NumberStyles.Float, inv) : Return True
                    If Not Double.TryParse(t, NumberStyles.Float, inv, d) Then Return False
                    If Target Is GetType(Single) OrElse Target Is GetType(Double) Then
                        Result = Convert.ChangeType(d, Target, inv)
                    Else
                        ' Integral types are rounded first, and Math.Round rounds halves to even,
                        ' so 2.5 gives 2. A value out of range, such as 300 for Byte, throws and
                        ' yields False.
                        Result = Convert.ChangeType(Math.Round(d), Target, inv)
                    End If
                    Return True
                Else
                    ' Types that convert from Color (the ink colours) are read as colours.
                    Dim c As Object = Nothing
                    If FromText(s, GetType(Color), c) AndAlso ConvertByOperator(c, GetType(Color), Target, Result) Then Return True
                    ' Other types go through Convert.ChangeType, which throws for types it cannot
                    ' build from text, giving False.
                    Result = Convert.ChangeType(s, Target, inv) : Return True
                End If
            Catch
                Return False
            End Try
        End Function

        ' Uses a user-defined conversion operator (Widening/Narrowing CType) between two types, if one exists.
        Private Shared Function ConvertByOperator(ByVal Value As Object, ByVal FromType As Type, ByVal ToType As Type, ByRef Result As Object) As Boolean
            ' Operators may be declared on either the source or the target type, so both are
            ' searched. Parameter and return types must match exactly, and the first match is
            ' used.
            For Each owner As Type In New Type() {FromType, ToType}
                For Each m As Reflection.MethodInfo In owner.GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                    If (m.Name = "op_Implicit" OrElse m.Name = "op_Explicit") AndAlso m.ReturnType Is ToType Then
                        Dim ps As Reflection.ParameterInfo() = m.GetParameters()
                        If ps.Length = 1 AndAlso ps(0).ParameterType Is FromType Then
                            Result = m.Invoke(Nothing, New Object() {Value})
                            Return True
                        End If
                    End If
                Next
            Next
            Return False
        End Function

#End Region

#Region "Windows and columns"

        ''' <summary>Stores the form's position, size and state under Name.</summary>
        Public Sub StoreWindowSettings(ByVal Name As String, ByVal Frm As Form)
            Try
                ' When the form is minimized or maximized, RestoreBounds gives its normal-state
                ' rectangle, so a maximized size is not stored as the normal one.
                Dim b As Rectangle = If(Frm.WindowState = FormWindowState.Normal, Frm.Bounds, Frm.RestoreBounds)
                sSet(Name & "_Left", b.Left)
                sSet(Name & "_Top", b.Top)
                sSet(Name & "_Width", b.Width)
                sSet(Name & "_Height", b.Height)
                sSet(Name & "_Maximized", Frm.WindowState = FormWindowState.Maximized)
            Catch ex As Exception
                If cLog IsNot Nothing Then cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Puts the form back where StoreWindowSettings found it (the size too when SetSize), kept on a screen.</summary>
        Public Sub ReadWindowSettings(ByVal Name As String, ByVal Frm As Form, Optional ByVal SetSize As Boolean = True)
            Try
                ' With nothing stored for this Name, the form keeps its own placement.
                If Not Values.ContainsKey(Name & "_Left") Then Exit Sub
                Dim b As New Rectangle(sGet(Name & "_Left", Frm.Left), sGet(Name & "_Top", Frm.Top), Frm.Width, Frm.Height)
                ' Stored sizes are raised to at least 100 by 60; without SetSize the form keeps
                ' its current size.
                If SetSize Then b.Size = New Size(Math.Max(100, sGet(Name & "_Width", Frm.Width)), Math.Max(60, sGet(Name & "_Height", Frm.Height)))
                ' Takes the working area of the screen that holds the largest part of the
                ' rectangle, so the clamping below fits that screen.
                Dim wa As Rectangle = Screen.FromRectangle(b).WorkingArea
                If b.Width > wa.Width Then b.Width = wa.Width
                If b.Height > wa.Height Then b.Height = wa.Height
                ' Clamps the position inside the working area: with an area from 0 to 1920 and a
                ' width of 400, a stored Left of 1800 becomes 1520.
                b.X = Math.Max(wa.Left, Math.Min(b.X, wa.Right - b.Width))
                b.Y = Math.Max(wa.Top, Math.Min(b.Y, wa.Bottom - b.Height))
                ' Manual start position makes the form keep these bounds when it is first shown.
                Frm.StartPosition = FormStartPosition.Manual
                Frm.Bounds = b
                ' Maximizing after Bounds is set leaves b as the size the form returns to when
                ' restored.
                If sGet(Name & "_Maximized", False) Then Frm.WindowState = FormWindowState.Maximized
            Catch ex As Exception
                If cLog IsNot Nothing Then cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub

        ''' <summary>Stores the width of each column of the list under Name_Col_1..N.</summary>
        Public Sub StoreColumnSettings(ByVal Name As String, ByVal List As ListView)
            For i As Integer = 0 To List.Columns.Count - 1
                ' Columns are numbered from 1 in the keys, so the first column is stored as
                ' Name_Col_1.
                sSet(Name & "_Col_" & (i + 1).ToString, List.Columns(i).Width)
            Next
        End Sub

        Public Sub ReadColumnSettings(ByVal Name As String, ByVal List As ListView)
            For i As Integer = 0 To List.Columns.Count - 1
                ' A column without a stored width keeps its current one.
                List.Columns(i).Width = sGet(Name & "_Col_" & (i + 1).ToString, List.Columns(i).Width)
            Next
        End Sub

#End Region

    End Class

End Namespace
