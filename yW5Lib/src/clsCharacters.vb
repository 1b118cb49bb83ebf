' Keeps the project's characters in a collection with 1-based indexes and forwards each
' character's Saved event as its own Saved event with the character's ID. AddChar attaches the
' forwarder, and the remove methods and Clear detach it, so every path into or out of the
' collection must go through these methods. UpdateFromXML splits a CHARACTERS block into single
' fragments and builds and adds one character per fragment. WriteXML and SelectedCharsAsXML write
' characters back in collection order. Resort and AlphaSortMajorMinor reorder the items and then
' renumber SortOrder as 1 to Count.
Imports System.Text
Imports TalbeFen
Imports SJVars

Public Class clsCharacters
    Inherits clsGenericBase(Of clsCharacter)

    Public Event Saved(ByVal ID As Integer)

    Public Function CharByID(ByVal ID As Integer) As clsCharacter
        Return ByID(ID)
    End Function

    Public Function CharByIndex(ByVal Index As Integer) As clsCharacter
        Return ByIndex(Index)
    End Function

    ''' <summary>
    ''' The handler is attached only when the base Added call succeeds, so a rejected character is
    ''' not wired up.
    ''' </summary>
    Public Function AddChar(ByRef Character As clsCharacter) As Boolean
        If MyBase.Added(Character) Then

            AddHandler Character.Saved, AddressOf Char_Saved
            Character.AddedToProject = True
            AddChar = True
        Else
            AddChar = False
        End If
    End Function

    ''' <summary>
    ''' The handler is detached before the item is removed, because after RemoveByID the character
    ''' can no longer be looked up by ID.
    ''' </summary>
    Public Sub RemoveCharByID(ByVal ID As Integer)

        If IDUsed(ID) Then
            RemoveHandler CharByID(ID).Saved, AddressOf Char_Saved
            RemoveByID(ID)
        Else
            clsShared.cLog.AddAction("Tried to remove character ID " & CStr(ID) & " but it's not in the project.", "", "")
        End If

    End Sub

    ''' <summary>
    ''' Errors, such as an index out of range, are logged and swallowed, so the caller cannot tell
    ''' whether anything was removed.
    ''' </summary>
    Public Sub RemoveCharByIndex(ByVal Index As Integer)
        Try
            RemoveHandler CharByIndex(Index).Saved, AddressOf Char_Saved
            RemoveByIndex(Index)
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Sub

    ''' <summary>
    ''' Collection.Contains checks keys, so colIDS must hold each wanted ID as a string key. Values
    ''' added without a key never match.
    ''' </summary>
    Public Function SelectedCharsAsXML(ByVal colIDS As Collection) As String
        Dim sbTemp As New StringBuilder
        SelectedCharsAsXML = ""

        Try
            sbTemp.AppendLine("	<CHARACTERS>")

            For Each Struct As clsCharacter In Me
                If colIDS.Contains(CStr(Struct.ID)) = True Then
                    sbTemp.AppendLine(Struct.DataAsXML)
                End If
            Next

            sbTemp.AppendLine("	</CHARACTERS>")
            SelectedCharsAsXML = sbTemp.ToString
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Public Function WriteXML(ByRef SBP As StringBuilder) As Boolean
        On Error GoTo ErrHandler

        WriteXML = True

        SBP.AppendLine("	<CHARACTERS>")
        For Each clsP As clsCharacter In Me
            SBP.AppendLine(clsP.DataAsXML)
        Next clsP
        SBP.AppendLine("	</CHARACTERS>")

        Exit Function

' The method reports False, and Resume Next keeps writing the remaining characters and the closing
' tag.
ErrHandler:
        WriteXML = False
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
        Resume Next

    End Function

    ''' <summary>
    ''' The characters' Saved handlers are detached before they are dropped.
    ''' </summary>
    Public Shadows Sub Clear()
        For Each oChar As clsCharacter In Me
            RemoveHandler oChar.Saved, AddressOf Char_Saved
        Next
        MyBase.Clear()
    End Sub

    Public Overloads Function CreateFromXML(ByVal XMLData As String) As Boolean

        Me.Clear()

        Return UpdateFromXML(XMLData, False, False)

    End Function

    ''' <summary>
    ''' The method returns False on the first character that fails to parse or add. Characters added
    ''' before that point stay in the collection.
    ''' </summary>
    Public Overloads Function UpdateFromXML(ByVal XMLData As String, ByVal ResetID As Boolean, ByVal TriggerSaveEvent As Boolean) As Boolean
        Dim sXML() As String
        Dim oChar As clsCharacter
        Dim I As Integer

        On Error GoTo ErrHandler

        UpdateFromXML = True

        ReDim sXML(1)
        clsShared.cHtml.ExtractXMLArray(XMLData, "<CHARACTERS>", "</CHARACTERS>", "</CHARACTER>", sXML)

        For I = 0 To UBound(sXML)
            ' Load in the values
            If InStr(1, sXML(I), "<Character>", CompareMethod.Text) > 0 Then
                oChar = New clsCharacter
                If oChar.CreateFromXML(sXML(I)) = False Then
                    clsShared.cLog.AddAction("Unable to load character from XML.", "", "")
                    Return False
                End If
                ' A character without a stored order takes its position in the fragment list. For
                ' example, the third fragment gets SortOrder 3.
                If oChar.SortOrder = 0 Then oChar.SortOrder = I + 1
                ' When ResetID is True, the parsed ID is discarded and the character is placed
                ' after the characters already in the collection. For example, with 5 characters
                ' present it gets SortOrder 6.
                If ResetID Then
                    oChar.ID = 0
                    oChar.SortOrder = Me.Count + 1
                End If
                If AddChar(oChar) = False Then
                    clsShared.cLog.AddAction("Unable to add character " & oChar.Title & " to project.", "", "")
                    Return False
                Else
                    If TriggerSaveEvent Then oChar.TriggerSaveEvent()
                End If
            End If
        Next
        sXML = Nothing


        Exit Function

ErrHandler:
        clsShared.cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

        UpdateFromXML = False
    End Function


    ''' <summary>
    ''' This is a bubble sort on SortOrder. Each pass moves a lower item up by removing it and
    ''' reinserting it at position I, and the passes repeat until one pass makes no move.
    ''' </summary>
    Public Function Resort() As Boolean
        Dim I As Integer
        Dim oCU As clsCharacter, oCU2 As clsCharacter
        Dim bResorted As Boolean

        If Me.Count <= 1 Then Return True

        Try
            Do
                bResorted = True
                For I = 1 To Me.Count - 1
                    oCU = ByIndex(I)
                    oCU2 = ByIndex(I + 1)

                    If oCU2.SortOrder < oCU.SortOrder Then
                        bResorted = False
                        RemoveByID(oCU2.ID)
                        ' If reinsertion fails, the item is appended at the end so it is not lost.
                        ' The function then exits and returns False, and the collection stays only
                        ' partly sorted.
                        If Inserted(oCU2, I) = False Then
                            MyBase.Added(oCU2)
                            clsShared.cLog.AddAction("Error while sorting characters - could not put " & oCU2.Title & " back.", "", "")
                            Exit Function
                        End If
                    End If
                Next I
            Loop Until bResorted

            ' Renumbering closes any gaps and duplicates in SortOrder, so after a successful sort
            ' the values run from 1 to Count.
            I = 0

            For Each oCU In Me
                I += 1
                oCU.SortOrder = I
            Next

            Return True

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    Private Sub Char_Saved(ByVal ID As Integer)
        RaiseEvent Saved(ID)
    End Sub

    ''' <summary>
    ''' The characters are first sorted by title, which sets SortOrder to 1 to N, and then each
    ''' minor character's SortOrder is raised by N+1. Example with A major, B minor, C major: the
    ''' orders 1, 2, 3 become 1, 6, 3, so Resort gives A, C, B, which is then renumbered 1, 2, 3.
    ''' </summary>
    Public Function AlphaSortMajorMinor() As Boolean
        Dim I As Integer

        If Me.Count <= 1 Then
            Return True
        End If

        Try
            If AlphaSortHidden() Then
                I = Me.Count + 1
                ' Give all the Minor characters much larger SortOrders
                ' so they'll load last
                For index As Integer = 1 To Me.Count
                    If Not ByIndex(index).Major Then
                        ByIndex(index).SortOrder += I
                    End If
                Next
                ' The result of Resort is not checked, so this method returns True even if Resort
                ' stops early.
                Resort()
                Return True
            End If

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function

    ''' <summary>
    ''' This uses the same remove-and-reinsert bubble sort as Resort, but compares Title with the VB
    ''' string comparison under the project's Option Compare setting. It returns False if
    ''' reinsertion fails or an exception is logged.
    ''' </summary>
    Private Function AlphaSortHidden() As Boolean
        Dim I As Integer
        Dim oCU As clsCharacter, oCU2 As clsCharacter
        Dim bResorted As Boolean

        Try
            Do
                bResorted = True
                For I = 1 To Me.Count - 1
                    oCU = ByIndex(I)
                    oCU2 = ByIndex(I + 1)

                    If oCU2.Title < oCU.Title Then
                        bResorted = False
                        RemoveByID(oCU2.ID)
                        If Inserted(oCU2, I) = False Then
                            MyBase.Added(oCU2)
                            clsShared.cLog.AddAction("Error while sorting characters - could not put " & oCU2.Title & " back.", "", "")
                            Exit Function
                        End If
                    End If
                Next I
            Loop Until bResorted

            I = 0

            For Each oCU In Me
                I += 1
                oCU.SortOrder = I
            Next

            Return True

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

    End Function
End Class
