''' <summary>
''' Loads a project's items from a list file and keeps them in the generic base collection. Each
''' name listed under Items_1 to Items_N is imported by a new clsYW3Item, given its list position as
''' SortOrder and added through AddItem. A blank name or failed import stops the load with error
''' 23000, which is raised to the caller.
''' </summary>
Public Class clsYW3Items
    Inherits clsGenericYW3Base(Of clsYW3Item)

    Public Function ItemByID(ByVal ID As Integer) As clsYW3Item
        Return Me(ID)
    End Function

    Public Function ItemByIndex(ByVal Index As Integer) As clsYW3Item
        Return Me.ByIndex(Index)
    End Function

    ''' <summary>
    ''' Marks the item as part of the project only when the base Added call succeeds, and returns
    ''' that result.
    ''' </summary>
    Public Function AddItem(ByRef Item As clsYW3Item) As Boolean
        If Me.Added(Item) Then
            Item.AddedToProject = True
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ImportYW3(ByVal ProjectPath As String, ByVal IniFilename As String) As Boolean
        On Error GoTo Err_Handler

        Dim cData As Lorbeto.clsSettings
        Dim V As Integer
        Dim cItem As clsYW3Item
        Dim sCleanFilename As String
        Dim sPathandFile As String
        Dim sFilename As String

        sCleanFilename = SJVars.clsShared.cFile.FileOnly(IniFilename)
        sPathandFile = IO.Path.Combine(IO.Path.Combine(ProjectPath, "Data"), sCleanFilename)
        cData = New Lorbeto.clsSettings(SJVars.clsShared.cLog)
        cData.LoadSettings(sPathandFile)

        ' A zero count skips the loop, leaving the collection as it was and returning True.
        For V = 1 To cData.SetCount("Items")
            cItem = New clsYW3Item
            sFilename = cData.sGet("Items_" & V.ToString, "")

            If sFilename = "" Then
                Err.Raise(23000, , "Error loading Item file. Filename is blank. Project load cancelled")

            ElseIf Not cItem.ImportYW3(ProjectPath, sFilename) Then
                Err.Raise(23000, , "Error loading Item " & sFilename & ". Project load cancelled")
            End If

            ' The list position becomes the sort order, so the file named by Items_2 gets
            ' SortOrder 2.
            cItem.SortOrder = V
            Me.AddItem(cItem)

        Next

        ImportYW3 = True
        Exit Function

Err_Handler:
        ImportYW3 = False

        Err.Raise(Err.Number, , Err.Description)
        Resume
    End Function

End Class
