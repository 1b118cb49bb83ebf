' Translation of messages and forms from plain text language files (<Language>.txt, "English text=Translated text" lines).
Imports System.Runtime.CompilerServices

Namespace Lorbeto

    ''' <summary>
    ''' Holds one language's translation table, keyed by English text, and applies it to message
    ''' strings and to form captions. SetLanguage fills the table, TranslateForm and GetTranslation
    ''' read it, and the template methods write files in the same "text=translation" format that
    ''' ReadLanguageFile parses.
    ''' </summary>
    Public Class clsLang

        ''' <summary>
        ''' Base name of the template file. It is left out of the language list, and
        ''' ForceConformLanguageFiles reads it but never rewrites it.
        ''' </summary>
        Private Const TemplateName As String = "Template"
        ''' <summary>
        ''' Reset to "English" at the start of each SetLanguage and set to the requested name only
        ''' after that language's file has been read, so a missing file leaves English current.
        ''' </summary>
        Private mLanguage As String = "English"
        ''' <summary>
        ''' An empty table means English: Translate then returns every text unchanged. SetLanguage
        ''' replaces the dictionary with a new one rather than clearing it.
        ''' </summary>
        Private mTable As New Dictionary(Of String, String)
        ' The English text of every control translated so far, so that a form can be put into another language later.
        Private ReadOnly mOriginal As New ConditionalWeakTable(Of Object, String)

        ''' <summary>
        ''' Holds the name as passed to SetLanguage when its file was loaded, otherwise "English".
        ''' </summary>
        Public ReadOnly Property CurrentLanguage As String
            Get
                Return mLanguage
            End Get
        End Property

        ''' <summary>The Languages folder beside the settings file, in the data folder.</summary>
        Public ReadOnly Property LanguagesFolder As String
            Get
                ' Starts empty so that a missing settings path, or an exception while reading it,
                ' falls through to the data folder below.
                Dim sFolder As String = ""
                Try
                    Dim sSettings As String = SJVars.clsShared.cSettings.CurrentSettingsFile
                    If Not String.IsNullOrEmpty(sSettings) Then sFolder = Path.GetDirectoryName(sSettings)
                Catch ex As Exception
                End Try
                If String.IsNullOrEmpty(sFolder) Then sFolder = clsFindSettingsFolder.DataFolder()
                sFolder = Path.Combine(sFolder, "Languages")
                Try
                    ' CreateDirectory does nothing when the folder already exists. If it fails,
                    ' the error is ignored and the path is still returned.
                    Directory.CreateDirectory(sFolder)
                Catch ex As Exception
                End Try
                Return sFolder
            End Get
        End Property

#Region "Languages"

        ''' <summary>English first, then one entry per language file, sorted; a language's index is its menu Tag.</summary>
        Private Function Languages() As List(Of String)
            ' English never comes from a file. English.txt and the template are skipped, and
            ' "English" is inserted at index 0 after sorting. For example, French.txt,
            ' Template.txt and german.txt give English, French, german, because the sort ignores
            ' case.
            Dim Names As New List(Of String)
            Try
                For Each f As String In Directory.GetFiles(LanguagesFolder, "*.txt")
                    Dim sName As String = Path.GetFileNameWithoutExtension(f)
                    If Not sName.Equals(TemplateName, StringComparison.OrdinalIgnoreCase) AndAlso Not sName.Equals("English", StringComparison.OrdinalIgnoreCase) Then Names.Add(sName)
                Next
            Catch ex As Exception
                ' When the folder can't be listed, the result is just "English".
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
            Names.Sort(StringComparer.OrdinalIgnoreCase)
            Names.Insert(0, "English")
            Return Names
        End Function

        ''' <summary>
        ''' Each call starts from an empty table and English, so an empty name, "English" or a
        ''' missing file all leave the program untranslated.
        ''' </summary>
        Public Sub SetLanguage(ByVal Language As String)
            mTable = New Dictionary(Of String, String)
            mLanguage = "English"
            If String.IsNullOrEmpty(Language) OrElse Language.Equals("English", StringComparison.OrdinalIgnoreCase) Then Return
            Dim sFile As String = Path.Combine(LanguagesFolder, Language & ".txt")
            If Not File.Exists(sFile) Then
                SJVars.clsShared.cLog.AddAction("Language file not found: " & sFile, "", "")
                Return
            End If
            For Each kv In ReadLanguageFile(sFile)
                ' Comment and blank lines come back with a Nothing key and are skipped. Pairs with
                ' an empty translation, such as template lines "text=", are also left out, so
                ' Translate keeps the English. A repeated key keeps its last value.
                If kv.Key IsNot Nothing AndAlso kv.Value <> "" Then mTable(kv.Key) = kv.Value
            Next
            mLanguage = Language
        End Sub

        ''' <summary>
        ''' The index is a Tag set by FillLanguageMenu. The language list is read afresh here, so
        ''' index i means the i-th name in the folder's current sorted list. An index out of range
        ''' leaves the language as it was.
        ''' </summary>
        Public Sub SetLanguage(ByVal Index As Integer)
            Dim Names As List(Of String) = Languages()
            If Index >= 0 AndAlso Index < Names.Count Then SetLanguage(Names(Index))
        End Sub

        ''' <summary>Fills the menu with one item per language, its Tag holding the index that SetLanguage takes.</summary>
        Public Sub FillLanguageMenu(ByVal Menu As ToolStripMenuItem)
            Menu.DropDownItems.Clear()
            Dim Names As List(Of String) = Languages()
            For i As Integer = 0 To Names.Count - 1
                Dim Item As New ToolStripMenuItem(Names(i))
                Item.Tag = i
                ' Ticks the entry whose name matches the current language, ignoring case.
                Item.Checked = Names(i).Equals(mLanguage, StringComparison.OrdinalIgnoreCase)
                Menu.DropDownItems.Add(Item)
            Next
        End Sub

#End Region

#Region "Translation"

        ''' <summary>
        ''' The suffix is added after translation, so it is never looked up. For example, ("Name",
        ''' ":") with Name=Nom gives "Nom:".
        ''' </summary>
        Public Function GetTranslation(ByVal Text As String, Optional ByVal Suffix As String = "") As String
            Return Translate(Text) & Suffix
        End Function

        ''' <summary>
        ''' Looks for an exact match first, then for the trimmed text, putting the original
        ''' surrounding whitespace back. For example, "  Save " with Save=Enregistrer gives "
        ''' Enregistrer ".
        ''' </summary>
        Private Function Translate(ByVal Text As String) As String
            If String.IsNullOrEmpty(Text) OrElse mTable.Count = 0 Then Return Text
            Dim sOut As String = Nothing
            If mTable.TryGetValue(Text, sOut) Then Return sOut
            Dim sCore As String = Text.Trim
            If sCore <> "" AndAlso mTable.TryGetValue(sCore, sOut) Then
                ' The trimmed core starts with a non-space character, so its first occurrence
                ' begins right after the leading whitespace. In the example, IndexOf gives 2, the
                ' prefix is "  " and Substring(6) is " ".
                Return Text.Substring(0, Text.IndexOf(sCore)) & sOut & Text.Substring(Text.IndexOf(sCore) + sCore.Length)
            End If
            Return Text
        End Function

        ''' <summary>Shows the translated Prompt with @1@, @2@... replaced by the parameters in order (an array parameter gives several).</summary>
        Public Function TransMsgBox(ByVal Prompt As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly,
                                    Optional ByVal Title As String = "", Optional ByVal Param1 As Object = Nothing,
                                    Optional ByVal Param2 As Object = Nothing, Optional ByVal Param3 As Object = Nothing,
                                    Optional ByVal Param4 As Object = Nothing) As MsgBoxResult
            ' Arrays, except Char arrays, are spread into single values, and Nothing parameters
            ' are dropped, so later values move down. For example, Param1 = Nothing and Param2 =
            ' "x" puts "x" into @1@.
            Dim Params As New List(Of Object)
            For Each p As Object In {Param1, Param2, Param3, Param4}
                If TypeOf p Is Array AndAlso Not TypeOf p Is Char() Then
                    Params.AddRange(DirectCast(p, Array).Cast(Of Object))
                ElseIf p IsNot Nothing Then
                    Params.Add(p)
                End If
            Next
            ' The prompt is translated before values are substituted, so translation files keep
            ' the @n@ markers and the values themselves are never translated.
            Dim sPrompt As String = GetTranslation(Prompt)
            For i As Integer = 0 To Params.Count - 1
                ' Placeholders are numbered from 1. For example, "Saved @1@ of @2@" with the array
                ' {3, 5} becomes "Saved 3 of 5".
                sPrompt = sPrompt.Replace("@" & (i + 1) & "@", CStr(Params(i)))
            Next
            ' An empty title falls back to App.Title, untranslated. A given title is translated.
            Return MsgBox(sPrompt, Buttons, If(String.IsNullOrEmpty(Title), App.Title, GetTranslation(Title)))
        End Function

        ''' <summary>Puts the form's captions into the current language (back into English when that is current).</summary>
        Public Sub TranslateForm(ByVal Frm As Form)
            If Frm Is Nothing Then Return
            For Each Item As Object In Captioned(Frm)
                Dim sEnglish As String = Nothing
                ' The first time an item is seen, its current text is stored as its English. Later
                ' calls translate from that stored text, so switching from one language to another
                ' never translates a translation. ConditionalWeakTable does not keep the controls
                ' alive.
                If Not mOriginal.TryGetValue(Item, sEnglish) Then
                    sEnglish = GetText(Item)
                    mOriginal.Add(Item, sEnglish)
                End If
                ' With English current, the table is empty and Translate returns the stored
                ' English, which puts the form back into English.
                SetText(Item, Translate(sEnglish))
            Next
        End Sub

        ''' <summary>The form, its controls, menus, tool strips, context menus and list columns that carry a caption.</summary>
        Private Function Captioned(ByVal Frm As Form) As List(Of Object)
            ' Seen makes every object count once, even when a context menu is shared by several
            ' controls or is also held in a form field.
            Dim Found As New List(Of Object)
            Dim Seen As New HashSet(Of Object)
            ' The delegate is declared before it is assigned so that the lambda can call itself
            ' recursively.
            Dim AddItem As Action(Of Object) = Nothing
            AddItem = Sub(o As Object)
                          ' HashSet.Add returns False for an object already visited, which stops
                          ' repeats and cycles.
                          If o Is Nothing OrElse Not Seen.Add(o) Then Return
                          ' ToolStrip derives from Control, so this test must come before the
                          ' Control branch. The strip itself is not added, only its items.
                          If TypeOf o Is ToolStrip Then
                              For Each ti As ToolStripItem In DirectCast(o, ToolStrip).Items
                                  AddItem(ti)
                              Next
                          ElseIf TypeOf o Is ToolStripItem Then
                              ' Text boxes and combo boxes on tool strips are skipped because
                              ' their Text is user data, not a caption.
                              If Not (TypeOf o Is ToolStripTextBox OrElse TypeOf o Is ToolStripComboBox) Then Found.Add(o)
                              ' Menu items and other drop-down items are followed into their
                              ' submenus.
                              If TypeOf o Is ToolStripDropDownItem Then
                                  For Each ti As ToolStripItem In DirectCast(o, ToolStripDropDownItem).DropDownItems
                                      AddItem(ti)
                                  Next
                              End If
                          ElseIf TypeOf o Is Control Then
                              Dim c As Control = DirectCast(o, Control)
                              ' Controls whose Text is their content are not translated, but their
                              ' children and context menus are still walked.
                              If Not (TypeOf c Is TextBoxBase OrElse TypeOf c Is ListControl OrElse TypeOf c Is UpDownBase OrElse TypeOf c Is DateTimePicker) Then Found.Add(c)
                              If TypeOf c Is ListView Then
                                  ' Column headers are not controls, so they are added directly
                                  ' and never pass through AddItem.
                                  For Each ch As ColumnHeader In DirectCast(c, ListView).Columns
                                      Found.Add(ch)
                                  Next
                              End If
                              ' A control without a context menu passes Nothing, which AddItem
                              ' ignores.
                              AddItem(c.ContextMenuStrip)
                              For Each cc As Control In c.Controls
                                  AddItem(cc)
                              Next
                          End If
                      End Sub
            AddItem(Frm)
            ' Context menus and menus held by the form but attached to no control.
            For Each fi In Frm.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
                If GetType(ToolStrip).IsAssignableFrom(fi.FieldType) Then AddItem(fi.GetValue(Frm))
            Next
            ' Texts with no letter, such as "", "-", "..." or "1", are dropped, so separators and
            ' numbers are neither translated nor written to templates.
            Return Found.Where(Function(o) HasWords(GetText(o))).ToList
        End Function

        Private Shared Function HasWords(ByVal s As String) As Boolean
            Return s IsNot Nothing AndAlso s.Any(Function(c) Char.IsLetter(c))
        End Function

        Private Shared Function GetText(ByVal o As Object) As String
            ' Anything that is neither a ToolStripItem nor a ColumnHeader is cast to Control.
            ' Captioned only yields these three kinds.
            If TypeOf o Is ToolStripItem Then Return DirectCast(o, ToolStripItem).Text
            If TypeOf o Is ColumnHeader Then Return DirectCast(o, ColumnHeader).Text
            Return DirectCast(o, Control).Text
        End Function

        Private Shared Sub SetText(ByVal o As Object, ByVal s As String)
            If TypeOf o Is ToolStripItem Then
                DirectCast(o, ToolStripItem).Text = s
            ElseIf TypeOf o Is ColumnHeader Then
                DirectCast(o, ColumnHeader).Text = s
            Else
                DirectCast(o, Control).Text = s
            End If
        End Sub

#End Region

#Region "Language files"

        ''' <summary>
        ''' Keeps a multi-line caption on a single file line. Unescape turns the two-character
        ''' sequences back into line breaks.
        ''' </summary>
        Private Shared Function Escape(ByVal s As String) As String
            Return s.Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Private Shared Function Unescape(ByVal s As String) As String
            Return s.Replace("\r", vbCr).Replace("\n", vbLf)
        End Function

        ''' <summary>The file's lines in order: pairs, or (Nothing, line) for comments and blank lines.</summary>
        Private Shared Function ReadLanguageFile(ByVal sFile As String) As List(Of KeyValuePair(Of String, String))
            ' Every line is kept, in file order, so that ForceConformLanguageFiles can copy
            ' comments and blank lines from the template.
            Dim Lines As New List(Of KeyValuePair(Of String, String))
            For Each sLine As String In File.ReadAllLines(sFile, Encoding.UTF8)
                Dim iEq As Integer = sLine.IndexOf("="c)
                ' iEq is -1 when there is no "=" and 0 when the key would be empty. Both cases are
                ' kept as comment lines.
                If iEq <= 0 OrElse sLine.StartsWith(";") OrElse sLine.StartsWith("#") Then
                    Lines.Add(New KeyValuePair(Of String, String)(Nothing, sLine))
                Else
                    ' The split is at the first "=", so a key never contains "=" but a translation
                    ' may. For example, "Open=Ouvrir=x" gives the key "Open" and the value
                    ' "Ouvrir=x".
                    Lines.Add(New KeyValuePair(Of String, String)(Unescape(sLine.Substring(0, iEq)), Unescape(sLine.Substring(iEq + 1))))
                End If
            Next
            Return Lines
        End Function

        ''' <summary>Writes the form's English captions to the template file as "text=" lines, skipping texts already there.</summary>
        Public Sub FormToTemplateFile(ByVal Frm As Form, ByVal Filename As String, ByVal StartNewFile As Boolean)
            Try
                ' Seeded from the existing file when appending, so texts already present are not
                ' written again. Known.Add also drops duplicates within the same form.
                Dim Known As New HashSet(Of String)
                If Not StartNewFile AndAlso File.Exists(Filename) Then
                    For Each kv In ReadLanguageFile(Filename)
                        If kv.Key IsNot Nothing Then Known.Add(kv.Key)
                    Next
                End If
                Dim sb As New StringBuilder
                ' The form-name header is written even when no new text follows it.
                sb.AppendLine("; " & Frm.Name)
                For Each Item As Object In Captioned(Frm)
                    Dim sEnglish As String = Nothing
                    ' A form already translated by TranslateForm still contributes its English,
                    ' taken from mOriginal.
                    If Not mOriginal.TryGetValue(Item, sEnglish) Then sEnglish = GetText(Item)
                    ' Texts containing "=" are skipped: ReadLanguageFile splits at the first "="
                    ' and would cut such a key short.
                    If Not sEnglish.Contains("=") AndAlso Known.Add(sEnglish) Then sb.AppendLine(Escape(sEnglish) & "=")
                Next
                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(Filename)))
                If StartNewFile Then
                    File.WriteAllText(Filename, sb.ToString, Encoding.UTF8)
                Else
                    File.AppendAllText(Filename, sb.ToString, Encoding.UTF8)
                End If
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

        ''' <summary>Adds the library's own forms to the template file.</summary>
        Public Sub SpacejockFormsToTemplate(ByVal Settings As clsSettings, ByVal Log As clsLog, ByVal DateSubs As clsDateSubs, ByVal Filename As String)
            ' Each form is built by its own factory, so a constructor that throws is logged and
            ' the remaining forms are still processed. Using disposes each form once its captions
            ' have been appended.
            Dim Makers As New List(Of Func(Of Form)) From {
                Function() New frmFind(Log, Me),
                Function() New frmAbout(Log),
                Function() New frmReg(Log, Settings, "", ""),
                Function() New SJSpeech.frmConfig}
            For Each MakeForm In Makers
                Try
                    Using Frm As Form = MakeForm()
                        FormToTemplateFile(Frm, Filename, False)
                    End Using
                Catch ex As Exception
                    Log.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
                End Try
            Next
        End Sub

        ''' <summary>Rewrites every language file in the template's order, keeping its translations; its other lines follow at the end.</summary>
        Public Sub ForceConformLanguageFiles()
            Try
                ' Looks in the Languages folder first, then in a Languages folder under the
                ' program's own directory.
                Dim sTemplate As String = Path.Combine(LanguagesFolder, TemplateName & ".txt")
                If Not File.Exists(sTemplate) Then sTemplate = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages", TemplateName & ".txt")
                If Not File.Exists(sTemplate) Then
                    SJVars.clsShared.cLog.AddAction("No language template file: " & sTemplate, "", "")
                    Return
                End If
                Dim Template = ReadLanguageFile(sTemplate)
                ' Used below to find translations whose key no longer appears in the template.
                Dim InTemplate As New HashSet(Of String)(Template.Where(Function(kv) kv.Key IsNot Nothing).Select(Function(kv) kv.Key))
                For Each sFile As String In Directory.GetFiles(LanguagesFolder, "*.txt")
                    ' Every other .txt file in the folder, English.txt included, is rewritten.
                    If Path.GetFileNameWithoutExtension(sFile).Equals(TemplateName, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim Old As New Dictionary(Of String, String)
                    For Each kv In ReadLanguageFile(sFile)
                        If kv.Key IsNot Nothing Then Old(kv.Key) = kv.Value
                    Next
                    Dim sb As New StringBuilder
                    For Each kv In Template
                        If kv.Key Is Nothing Then
                            ' Template comments and blank lines are copied exactly as they are,
                            ' which keeps each language file laid out like the template.
                            sb.AppendLine(kv.Value)
                        Else
                            Dim sValue As String = ""
                            ' A failed TryGetValue leaves Nothing, and Escape would throw on
                            ' Nothing, so a missing translation becomes "".
                            If Not Old.TryGetValue(kv.Key, sValue) Then sValue = ""
                            sb.AppendLine(Escape(kv.Key) & "=" & Escape(sValue))
                        End If
                    Next
                    ' Translations whose key is not in the template are kept under a marker line
                    ' rather than lost. For example, an "Old caption=Ancien" pair survives at the
                    ' end of the file.
                    Dim Extra = Old.Where(Function(kv) Not InTemplate.Contains(kv.Key)).ToList
                    If Extra.Count > 0 Then
                        sb.AppendLine("; Not in the template")
                        For Each kv In Extra
                            sb.AppendLine(Escape(kv.Key) & "=" & Escape(kv.Value))
                        Next
                    End If
                    File.WriteAllText(sFile, sb.ToString, Encoding.UTF8)
                Next
                ' Reloads the current language so that the table matches the rewritten files.
                SetLanguage(mLanguage)
            Catch ex As Exception
                SJVars.clsShared.cLog.AddAction(ex, Reflection.MethodBase.GetCurrentMethod)
            End Try
        End Sub

#End Region

    End Class

End Namespace
