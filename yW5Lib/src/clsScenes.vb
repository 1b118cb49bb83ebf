' Keeps the project's scenes in the inherited keyed collection, turns them to and from a <SCENES>
' XML block, and passes each scene's Saved event on as this collection's Saved event. A scene gets
' its handler only in AddScene, once the base Added has accepted it. RemoveSceneByID and Clear
' detach that handler before a scene leaves. CreateFromXML empties the collection and then hands
' over to UpdateFromXML, which builds each scene, reads its RTF text from the project folder when
' the XML lacks it, and adds it. SaveScenesText writes every scene's RTF file back.
Option Explicit On
Imports TalbeFen
Imports SJVars

Public Class clsScenes
    Inherits clsGenericBase(Of clsScene)

    ''' <summary>
    ''' Raised with the chunk's array position plus one, so a chunk without a &lt;Scene&gt; tag
    ''' still uses up a number.
    ''' </summary>
    Public Event LoadingNum(ByVal Scenenum As Integer)
    Public Event SavingNum(ByVal Scenenum As Integer)
    ''' <summary>
    ''' Re-raised from Scene_Saved with the saving scene's ID.
    ''' </summary>
    Public Event Saved(ByVal ID As Integer)

    Public Function SceneByIndex(ByVal Index As Integer) As clsScene
        Return ByIndex(Index)
    End Function

    Public Function SceneByID(ByVal ID As Integer) As clsScene
        Return ByID(ID)
    End Function

    ''' <summary>
    ''' The handler is attached only when Added accepts the scene. On refusal it is detached, which
    ''' does nothing if none was attached, so a rejected scene keeps no link to this collection.
    ''' </summary>
    Public Function AddScene(ByRef Scene As clsScene) As Boolean
        If Added(Scene) Then
            Scene.AddedToProject = True
            AddHandlers(Scene)
            Return True
        Else
            RemoveHandlers(Scene)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Collection.Contains looks up keys, not items, so colIDS must hold the wanted IDs as keys
    ''' (their text form). RTF text is always included, and an exception leaves the result as the
    ''' empty string set first.
    ''' </summary>
    Public Function SelectedScenesAsXML(colIDS As Collection) As String
        SelectedScenesAsXML = ""
        Dim SBP As System.Text.StringBuilder = New Text.StringBuilder
        Try
            SBP.AppendLine(vbTab & "<SCENES>")

            'Iterate through scenes
            Dim objScene As clsScene

            For Each objScene In Me

                If colIDS.Contains(objScene.ID) Then SBP.AppendLine(objScene.DataAsXML(True))
            Next objScene
            SBP.AppendLine(vbTab & "</SCENES>")
            SelectedScenesAsXML = SBP.ToString

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)

        End Try
    End Function

    ''' <summary>
    ''' Appends into the caller's builder. On an error the handler logs it, sets False and resumes
    ''' at the next statement, so later scenes and the closing tag are still written.
    ''' </summary>
    Public Function WriteXML(ByRef SBP As System.Text.StringBuilder, _
            ByVal IncludeRTFinXML As Boolean) As Boolean
        On Error GoTo Handler

        Dim objScene As clsScene
        Dim NumScenes As Integer

        WriteXML = True

        SBP.AppendLine(vbTab & "<SCENES>")
        For Each objScene In Me
            NumScenes = NumScenes + 1
            SBP.AppendLine(objScene.DataAsXML(IncludeRTFinXML))
        Next
        SBP.AppendLine(vbTab & "</SCENES>")
        Exit Function
Handler:
        WriteXML = False
        clsShared.cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' An unknown ID is only logged, so calling this twice with the same ID is harmless.
    ''' </summary>
    Public Sub RemoveSceneByID(ByVal ID As Integer)

        If IDUsed(ID) Then
            Dim Scene As clsScene = SceneByID(ID)
            RemoveHandlers(Scene)
            RemoveByID(ID)
        Else
            clsShared.cLog.AddAction("Tried to remove scene ID " & ID & " but it's not in the project.")

        End If
    End Sub

    ''' <summary>
    ''' The scenes' Saved handlers are detached before they are dropped.
    ''' </summary>
    Public Shadows Sub Clear()
        ' Shadows hides rather than overrides, so only a call made through a clsScenes reference
        ' runs this loop; a call through the base type clears without detaching.
        For Each OldScene As clsScene In Me
            RemoveHandlers(OldScene)
        Next
        MyBase.Clear()
    End Sub

    Public Function CreateFromXML(ByVal Projectpath As String, ByVal XMLData As String, ByVal RTFIncluded As Boolean) As Boolean
        ' TriggerSaveEvent is False, so a fresh load neither recounts scenes nor fires save
        ' events.
        Clear()
        Return UpdateFromXML(Projectpath, XMLData, RTFIncluded, False)
    End Function

    Public Function UpdateFromXML(ByVal Projectpath As String, ByVal XMLData As String, ByVal RTFIncluded As Boolean, ByVal TriggerSaveEvent As Boolean) As Boolean
        On Error GoTo Handler
        Dim XMLAry() As String
        Dim Sc As clsScene

        UpdateFromXML = True   'Assume success
        ReDim XMLAry(1)
        clsShared.cHtml.ExtractXMLArray(XMLData, "<SCENES>", "</SCENES>", "</SCENE>", XMLAry)
        For n = 0 To UBound(XMLAry)
            ' CompareMethod.Text makes the test case-insensitive, so an uppercase <SCENE> tag also
            ' passes.
            If InStr(1, XMLAry(n), "<Scene>", CompareMethod.Text) > 0 Then
                RaiseEvent LoadingNum(n + 1)
                Sc = New clsScene
                Sc.CreateFromXML(XMLAry(n))
                ' When the XML carries no RTF, the text must load from a file under Projectpath.
                ' Failing that, the method returns False and scenes added earlier in the loop stay
                ' in place.
                If Not RTFIncluded Then
                    If Not Sc.LoadRTF(Projectpath) Then
                        clsShared.cLog.AddAction("Unable to load RTF file " + Sc.RTFFilename)
                        MsgBox("Unable to load RTF file " + Sc.RTFFilename)
                        Return False
                    End If
                End If
                If Not AddScene(Sc) Then
                    clsShared.cLog.AddAction("Unable to add scene " + Sc.Title + " to project.")
                    MsgBox("Unable to add scene " + Sc.Title + " to project.")
                    Return False
                End If
                ' AddScene has already attached the handler, so a save event fired here can reach
                ' Scene_Saved.
                If TriggerSaveEvent Then
                    Sc.DoCount()
                    Sc.TriggerSaveEvent()
                End If
            End If
        Next n
        XMLAry = Nothing
        Exit Function
Handler:
        UpdateFromXML = False
        clsShared.cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
    End Function

    ''' <summary>
    ''' A scene that fails to save only sets the result to False, and the loop goes on. The result
    ''' is True only if every SaveRTF succeeded.
    ''' </summary>
    Public Function SaveScenesText(ByVal ProjectPath As String) As Boolean
        On Error GoTo Handler
        SaveScenesText = True   'assume success

        For Each Scene As clsScene In Me
            If Not Scene.SaveRTF(ProjectPath) Then
                clsShared.cLog.AddAction("Could not save scene file " + Scene.RTFFilename, Reflection.MethodInfo.GetCurrentMethod)
                SaveScenesText = False
            End If
        Next
        Exit Function

Handler:
        SaveScenesText = False  'Failure
        clsShared.cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next 'Try to save rest of files if one file can't be saved
    End Function

    ''' <summary>
    ''' Exceptions thrown by listeners are swallowed, so they never reach the scene that raised
    ''' Saved.
    ''' </summary>
    Private Sub Scene_Saved(ByVal ID As Integer)
        Try
            RaiseEvent Saved(ID)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RemoveHandlers(ByRef Scene As clsScene)
        Try
            RemoveHandler Scene.Saved, AddressOf Scene_Saved
        Catch ex As Exception
        End Try
    End Sub

    Private Sub AddHandlers(ByRef Scene As clsScene)
        Try
            AddHandler Scene.Saved, AddressOf Scene_Saved
        Catch ex As Exception
        End Try
    End Sub
End Class
