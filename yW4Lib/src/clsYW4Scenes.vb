''' <summary>
''' Collects a project's scenes on top of the generic base collection and adds lookup by position
''' and by ID. ImportYW4 empties the collection and splits the &lt;SCENES&gt; block at each
''' &lt;/SCENE&gt;. It builds a clsYW4Scene from each piece containing &lt;Scene&gt;, loading the
''' scene's RTF from the project's RTF folder when the RTF is not embedded, and then adds the scene.
''' AddScene marks a scene as part of the project only when the base's Added accepts it.
''' </summary>
Public Class clsYW4Scenes
    Inherits clsGenericYW4Base(Of clsYW4Scene)
    Public Function SceneByIndex(ByVal Index As Integer) As clsYW4Scene
        SceneByIndex = ByIndex(Index)
    End Function
    Public Function SceneByID(ByVal ID As Integer) As clsYW4Scene
        SceneByID = Me(ID)
    End Function

    Function AddScene(ByRef Scene As clsYW4Scene) As Boolean
        If Added(Scene) Then
            Scene.AddedToProject = True
            AddScene = True
        Else
            AddScene = False
        End If
    End Function
    Public Function ImportYW4(ByVal Projectpath As String, _
                                    ByVal XMLData As String _
                                    , ByVal RTFIncluded As Boolean _
                                    ) As Boolean
        ' Scenes explicitly stored in separate file for both YW v3 and YW4.
        On Error GoTo Err_Handler

        ImportYW4 = True

        Dim SceneArray() As String
        Dim newScene As clsYW4Scene
        Dim ArrayCount As Integer, ArrayItems As Integer

        Clear()
Scenes:
        ReDim SceneArray(1)
        SJVars.clsShared.cHtml.ExtractXMLArray(XMLData, "<SCENES>", "</SCENES>", "</SCENE>", SceneArray)
        ' ArrayCount is never assigned, so the loop starts at 0. The first failure to load RTF or
        ' to add a scene stops the import with False and leaves the scenes added so far in place;
        ' a raised error is logged and also returns False.
        For ArrayItems = ArrayCount To UBound(SceneArray)

            If InStr(1, SceneArray(ArrayItems), "<Scene>", CompareMethod.Text) > 0 Then

                newScene = New clsYW4Scene
                newScene.ImportYW4(SceneArray(ArrayItems))

                If Not RTFIncluded Then
                    If Not newScene.ImportV4RTF(Projectpath) Then
                        SJVars.clsShared.cLog.AddAction("Unable to load RTF file " & newScene.RTFFilename, "", "")
                        ImportYW4 = False
                        Exit Function
                    End If
                End If

                If Not AddScene(newScene) Then
                    SJVars.clsShared.cLog.AddAction("Unable to add scene " & newScene.Title & " to project.", "", "")
                    ImportYW4 = False
                    Exit Function
                End If

            End If
        Next
        Erase SceneArray
        Exit Function
Err_Handler:
        ImportYW4 = False
        SJVars.clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Exit Function

    End Function


End Class
