' Loads the scene list of a project. It reads one settings file from the Data folder that names
' each scene's own file, imports each scene through clsYW3Scene.ImportYW3, and adds the scenes to
' the inherited collection. A blank entry or a failed scene import raises error 23000, which stops
' the whole load; scenes added before the failure stay in the collection.
Imports System.IO
Imports Lorbeto
Imports SJVars.clsShared

Public Class clsYW3Scenes
    Inherits clsGenericYW3Base(Of clsYW3Scene)

    Public Function SceneByIndex(ByVal Index As Integer) As clsYW3Scene
        SceneByIndex = ByIndex(Index)
    End Function

    Public Function SceneByID(ByVal ID As Integer) As clsYW3Scene
        SceneByID = Me(ID)
    End Function

    Public Function AddScene(ByRef Scene As clsYW3Scene) As Boolean
        ' Marks AddedToProject only when the base Added call succeeds; otherwise the function
        ' returns False.
        If Added(Scene) Then Scene.AddedToProject = True : Return True
    End Function

    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        Dim i As Integer
        Dim tScene As clsYW3Scene
        Dim fData As clsSettings
        Dim SceneFile As String
        On Error GoTo bye
        ' Empties the collection first so a reload does not mix in scenes from a previous project.
        Me.Clear()
        Dim ScFilename As String = cFile.FileOnly(IniFilename)

        Dim ScFileFull As String = Path.Combine(Path.Combine(ProjectPath, "Data"), ScFilename)

        fData = New clsSettings(cLog)
        fData.LoadSettings(ScFileFull)

        Dim iEnd As System.Int32 = fData.SetCount("Scenes")
        For i = 1 To iEnd
            tScene = New clsYW3Scene
            SceneFile = fData.sGet("Scenes_" & i, "")
            If SceneFile = "" Then
                Err.Raise(23000, , "Error loading scene " & i & " - filename is blank! Project load cancelled")
            Else
                If Not tScene.ImportYW3(ProjectPath, SceneFile) Then
                    Err.Raise(23000, , "Error loading scene " & SceneFile & ". Project load cancelled")
                End If
            End If
            AddScene(tScene)
        Next i
        ImportYW3 = True
        Exit Function

bye:
        ImportYW3 = False
        ' Re-raises with the original number and description, so the caller receives the 23000
        ' message.
        Err.Raise(Err.Number, , Err.Description)
        Resume Next
    End Function

End Class
