' Builds a new project from a text or RTF outline. It asks for a file, empties the project,
' reduces RTF to plain text, and splits the text on line breaks. Each non-blank line becomes one
' scene, and a new chapter starts before every third scene. The project is saved and True returned
' only if every step runs; any exception is logged and the result stays False.
Option Strict Off
Option Explicit On
Imports System.IO
Imports yW5Lib
Imports SJVars.clsShared
Namespace yWriter5
Module modImportOutlineToScenes

    Const HelpText As String = _
        "A suitable file will consist of separate paragraphs, one per scene." & vbCrLf & _
        "Each paragraph is a scene description. The first sentence will be " & _
        "used as the short description." & vbCrLf & _
        "After importing, there will be one new chapter for every three scenes."
    Public Function ImportOutlineToScenes(ByRef cProject As clsProject) As Boolean

        Dim InFile As String
        Dim k As Integer
        Dim Text As String
        Dim Para() As String
        Dim [Short] As String
        Dim cScene As clsScene
        Dim cChapter As clsChapter
        Dim [cChar] As clsCharacter
        Dim IDOfChapter As Integer
        Dim j As Integer
        Dim SceneNo As Integer

        ImportOutlineToScenes = False

        ' An empty path means no file was picked, so the project is left untouched.
        InFile = cFileSel.GetFile(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "*.txt;*.rtf")
        If InFile = "" Then Exit Function

        ' The existing project content is discarded before the file is even read, so every later
        ' failure leaves an emptied project titled "Imported Project".
        If cProject.CreateEmptyProject = False Then Exit Function

        cProject.Title = "Imported Project"
        cProject.AuthorName = ""

        Dim i As Integer
        Text = ""
        cFile.ReadTextFile(InFile, Text)

        Try
            ' RTF is loaded into a temporary RichTextBox only to strip its formatting; if the RTF
            ' cannot be parsed, the raw file text is used as it stands.
            If cFile.ExtOnly(InFile).ToLower() = "rtf" Then
                Using rtxWork As New RichTextBox
                Try
                    rtxWork.Rtf = Text
                Catch ex As Exception
                    rtxWork.Text = Text
                End Try
                Text = rtxWork.Text
                End Using
                Text = Text.Replace(vbCr & vbLf, vbCrLf)
                Text = Text.Replace(vbLf, vbCrLf)
            End If

            ' This HTML conversion runs for every file type, not only for RTF input.
            cHtml.HTMLToPlainText(Text)

            k = 0
            SceneNo = 0
            ' Line ends are collapsed to LF so each line is one paragraph; blank lines give empty
            ' or whitespace entries that the loop skips.
            Para = Split(Replace(Text, vbCrLf, vbLf), vbLf)
            ' One character titled "Unnamed" is added before any scene is created.
            [cChar] = New clsCharacter
            [cChar].Title = "Unnamed"
            cProject.AddChar([cChar])

            For j = 0 To UBound(Para)
                If Trim(Para(j)) <> "" Then
                    ' The short description runs up to and including the first '.', or the first
                    ' '!' if that comes earlier: "Run! He fled." gives "Run!". With no '.', i
                    ' stays 0 and a '!' alone is ignored, giving "No short description".
                    i = InStr(Para(j), ".")
                    If InStr(Para(j), "!") < i And InStr(Para(j), "!") <> 0 Then i = InStr(Para(j), "!")
                    If i <> 0 Then
                        [Short] = Left(Para(j), i)
                    Else
                        [Short] = "No short description"
                    End If
                    ' SceneNo counts the scenes already added, so a chapter opens at 0, 3, 6 and
                    ' so on: scenes 1-3 go to Chapter 1 and scenes 4-6 to Chapter 2. IDOfChapter
                    ' keeps the newest chapter for the following scenes.
                    If SceneNo Mod 3 = 0 Then
                        k = k + 1
                        cChapter = New clsChapter
                        cChapter.Title = "Chapter " & k
                        cChapter.DescText = ""
                        cProject.AddChapter(cChapter)
                        IDOfChapter = cChapter.ID
                    End If
                    SceneNo = SceneNo + 1
                    cScene = New clsScene
                    cScene.TextRTF = ""
                    cScene.Title = [Short]
                    cScene.DescText = Para(j)
                    cScene.Goal = ""
                    cScene.Conflict = ""
                    cScene.Outcome = ""
                    ' Every imported scene gets viewpoint ID 1.
                    cScene.SetViewpointByID(1)
                    cProject.AddSceneToProjectAndChapter(cScene, IDOfChapter)
                End If
            Next

            cProject.FullSaveYW5()
            ImportOutlineToScenes = True

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod())
        End Try

    End Function

End Module
End Namespace
