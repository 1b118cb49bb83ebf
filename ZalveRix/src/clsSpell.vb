' Checks spelling against a set of word lists and colours misspelled words in a RichTextBox.
' InitDict builds seven clsDict objects from files in the dictionary folder. Slot 0 is the custom
' list that AddWordToCustomDict writes to, and WordOK calls InitDict on first use.
' SpellCheckRichText resets the box to one colour, turns punctuation into spaces with
' CleanPunctuation, then walks the text one space-delimited word at a time and recolours each word
' WordOK rejects. The caret position is saved before and restored after through the shared
' CurrentPos field.
Imports System.Text
Imports SJVars
Imports Lorbeto

Public Class clsSpell

#Region "declarations"

    ''' <summary>
    ''' This is set at the very start of InitDict, before any file is read, so WordOK never retries
    ''' a failed load.
    ''' </summary>
    Private Initialised As Boolean
    Private cDicts() As clsDict
    Private CurrentPos As Integer

    'Some consts to make it easier to change the order/number of dictionaries
    Private Const LastDict As Integer = 6
    ''' <summary>
    ''' Lookups run from this index to LastDict inclusive, so seven slots are searched.
    ''' </summary>
    Private Const CustomDictIDX As Integer = 0

    Public DictAvailable As Boolean
    Private DictPath As String

#End Region

#Region "Function OverridePath"

    ''' <summary>
    ''' This only takes effect if called before the first InitDict, because InitDict fills in the
    ''' default folder only when the path is still empty.
    ''' </summary>
    Public Sub OverridePath(ByVal FullDictPath As String)

        DictPath = FullDictPath

    End Sub

#End Region

#Region "property DictionaryFolder"

    Public ReadOnly Property DictionaryFolder() As String
        Get
            Return DictPath
        End Get
    End Property

#End Region

#Region "Function WordOK"

    Public Function WordOK(ByVal Word As String) As Boolean

        Dim lPos As Integer
        Dim NoApos As String

        On Error GoTo EH

        If Not Initialised Then
            InitDict()
        End If

        ' Numbers and anything IsDate accepts pass without a lookup, so "42" or a date string is
        ' never flagged.
        If IsNumeric(Word) Then
            Return True
        End If

        If IsDate(Word) Then
            Return True
        End If

        ' Slots are tried in index order, and the loop stops at the first list that has the word.
        ' A slot whose file failed to load is empty and simply answers False.
        For lPos = CustomDictIDX To LastDict
            WordOK = cDicts(lPos).WordExists(Word)
            If WordOK = True Then Exit For
        Next

        'If it's not found, try removing the possessive form and re-checking
        If WordOK = False Then
            If InStr(1, Word, "'s", CompareMethod.Text) > 0 Then
                ' Every "'s" is removed, matched without case, so "John's" is rechecked as "John".
                NoApos = Replace(Word, "'s", "", 1, -1, CompareMethod.Text)
                For lPos = CustomDictIDX To LastDict
                    WordOK = cDicts(lPos).WordExists(NoApos)
                    If WordOK = True Then Exit For
                Next
            End If
        End If

        Return WordOK

' Any error is logged and execution resumes at the statement after the one that failed.
EH:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Function

#End Region

#Region "Sub InitDict"

    Public Function InitDict() As Boolean

        Dim lPos As Integer

        Initialised = True

        If DictPath = "" Then
            DictPath = IO.Path.Combine(App.Path, "Dict")
        End If

        If clsShared.cFile.FolderExists(DictPath) = True Then

            ' All seven slots get an object, even those whose file later fails to load, so WordOK
            ' can query every index without a null check.
            ReDim cDicts(LastDict)
            For lPos = CustomDictIDX To LastDict
                cDicts(lPos) = New clsDict
            Next

            ' Files go into fixed slots rather than slot order. The slot number only sets the
            ' search order in WordOK.
            cDicts(0).LoadDict(IO.Path.Combine(DictPath, "Custom.txt"))     'Custom dictionary
            cDicts(1).LoadDict(IO.Path.Combine(DictPath, "2of12inf.txt"))   'Dictionary with plurals etc
            cDicts(4).LoadDict(IO.Path.Combine(DictPath, "2of12.txt"))      'British dictionary
            cDicts(5).LoadDict(IO.Path.Combine(DictPath, "6of12.txt"))      'American Name Dictionary ('frasier' etc)
            cDicts(3).LoadDict(IO.Path.Combine(DictPath, "2of4brif.txt"))   'Brief US dictionary
            cDicts(2).LoadDict(IO.Path.Combine(DictPath, "5desk.txt"))      'World English (vs Americanised)
            cDicts(6).LoadDict(IO.Path.Combine(DictPath, "3esl.txt"))       'Words confused by foreign English speakers

            ' The loop starts at 1, so the custom list alone never turns spell checking on; at
            ' least one of the other six files must have loaded words.
            For lPos = 1 To LastDict
                If cDicts(lPos).Available = True Then
                    InitDict = True
                    DictAvailable = True
                    Exit For
                End If
            Next

            clsShared.cLog.AddAction("Dictionaries initialised", "", "")

        Else

            DictAvailable = False

        End If

    End Function

#End Region

#Region "Sub AddWordToCustomDict"

    Public Sub AddWordToCustomDict(ByVal Word As String)

        cDicts(0).AddNewWord(Word)

    End Sub

#End Region

#Region "Sub CleanPunctuation"

    ''' <summary>
    ''' Each punctuation character becomes a single space rather than being removed. The result
    ''' therefore keeps the input's length, and every index still lines up with the original text,
    ''' which SpellCheckRichText relies on when selecting words.
    ''' </summary>
    Public Sub CleanPunctuation(ByRef StringToClean As String)

        Dim iPos As Integer
        Dim [Char] As String
        Dim PChars As String
        Dim NewString As New StringBuilder
        Dim NeedsCleaning As Boolean

        On Error GoTo EH

        If Trim(StringToClean) = "" Then Exit Sub

        ' The set is the stored PunctuationChars setting, or DefaultPunctuationChars when none is
        ' stored, plus ExtraPunctionChars. That adds the double quote, line-break characters and
        ' tab, so separate lines split into separate words.
        PChars = clsShared.cSettings.sGet("PunctuationChars", DefaultPunctuationChars)
        PChars = PChars & ExtraPunctionChars

        ' This first pass only asks whether any punctuation is present, so text without any is
        ' left as it is and no new string is built.
        For iPos = 0 To PChars.Length - 1
            [Char] = PChars(iPos)
            If StringToClean.Contains([Char]) Then
                NeedsCleaning = True
                Exit For
            End If
        Next

        If NeedsCleaning Then
            For iPos = 0 To StringToClean.Length - 1
                [Char] = StringToClean(iPos)
                If PChars.Contains([Char]) = True Then
                    NewString.Append(" ")
                Else
                    NewString.Append([Char])
                End If
            Next
            StringToClean = NewString.ToString
        End If

        Exit Sub

EH:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

#End Region

#Region "Sub SpellcheckRichText"

    Public Sub SpellCheckRichText(ByRef txtMain As RichTextBox, ByVal FGColour As Color, ByVal Spellingcolour As Color)

        Dim StartPos As Long
        Dim EndPos As Long
        Dim Word As String
        Dim WordLen As Integer
        Dim NewStr As String

        On Error GoTo EH

        If DictAvailable = False Then
            Exit Sub
        End If

        txtMain.SuspendLayout()

        ' The caret is saved before the whole-text selection below moves it.
        StorePos(txtMain)

        'Set to default-colour
        txtMain.Select(0, txtMain.Text.Length)
        txtMain.SelectionColor = FGColour
        txtMain.Select(0, 0)


        ' The leading space makes the first word a chunk like the others.
        NewStr = " " & txtMain.Text
        CleanPunctuation(NewStr)

        'Not ideal method to find the start of the word,
        'but punctuation is already cleaned, so only spaces to worry about.
        'Hopefully this is quicker than a char-by-char forward.search for space

        EndPos = 1
        ' Each chunk starts with its space, and that 1-based position in NewStr, less one, is the
        ' 0-based index of the word in the box. " ab cd": the space is at 4, Mid gives " cd", and
        ' Select(3, 2) covers "cd".
        While EndPos > 0

            StartPos = EndPos
            EndPos = InStr(CInt(EndPos + 1), NewStr, " ", CompareMethod.Text)

            If EndPos = 0 Then
                'Last word
                Word = Mid(NewStr, StartPos)
            Else
                Word = Mid(NewStr, StartPos, EndPos - StartPos)
            End If

            Word = Word.Trim
            ' The length is taken after trimming, so the chunk's leading space is not counted.
            WordLen = Word.Length

            If Word <> "" Then
                'Trim apostrophes
                Do Until Word.StartsWith("'") = False
                    Word = Word.Substring(1)
                    StartPos += 1
                    WordLen -= 1
                Loop
                Do Until Word.EndsWith("'") = False
                    Word = Word.Substring(0, Word.Length - 1)
                    WordLen -= 1
                Loop
            End If

            If Word <> "" Then
                ' WordOK gets the word without outer apostrophes, and a "'s" inside it is handled
                ' there.
                If WordOK(Word) = False Then
                    'Select the word to highlight, and set the spelling color
                    txtMain.Select(StartPos - 1, WordLen)
                    txtMain.SelectionColor = Spellingcolour
                End If
            End If

        End While

        ' This clears the last highlight selection before the saved caret position is put back.
        txtMain.Select(0, 0)
        RestorePos(txtMain)
        txtMain.ResumeLayout()

        Exit Sub

EH:
        clsShared.cLog.AddAction(Err, Reflection.MethodInfo.GetCurrentMethod)
        Resume Next

    End Sub

#End Region

#Region "Sub Store/Restore Pos"

    Private Sub StorePos(ByRef txtMain As RichTextBox)

        On Error Resume Next
        CurrentPos = txtMain.SelectionStart

    End Sub

    Private Sub RestorePos(ByRef txtMain As RichTextBox)

        On Error Resume Next
        txtMain.Select(0, 0)
        txtMain.SelectionStart = CurrentPos
        txtMain.Focus()

    End Sub

#End Region

#Region "Sub ShowInstructions"

    Public Sub ShowInstructions()

        ' Once any dictionary has loaded, this shows nothing.
        If DictAvailable = False Then
            MsgBox("To enable spell checking, follow these instructions:" & vbCrLf & _
                   "1) Download the latest 12dicts from http://prdownloads.sourceforge.net/wordlist/" & vbCrLf & _
                   "2) Extract to " & DictPath & IO.Path.DirectorySeparatorChar & "Dict" & vbCrLf & _
                   "3) Restart this program")
        End If

    End Sub

#End Region

#Region "Function Alternative"

    Public Function Alternatives(ByVal Count As Integer) As String()

        Dim AltArr(Count - 1) As String

        Return AltArr

    End Function

#End Region

End Class
