' Passes each list-filling request straight through, with the same arguments, to one form instance
' held by the module, so callers can fill a ListView from a project without creating that form
' themselves.
Namespace yWriter5
Public Module modFillList
    ''' <summary>
    ''' Created once, when the module is first used, and shared by every call below; being private,
    ''' it is reached only through these wrappers.
    ''' </summary>
    Dim FillForm As New frmFillList

    Public Sub FillAllCharList( _
          ByVal cProject As yW5Lib.clsProject, _
          ByRef aList As ListView, _
          ByVal MajorOnly As Boolean)

        FillForm.FillAllCharList(cProject, aList, MajorOnly)

    End Sub

    Public Sub FillCharInScene( _
    ByVal cProject As yW5Lib.clsProject, _
    ByRef aList As ListView, _
    ByVal ScID As Integer, _
    ByVal MajorOnly As Boolean)

        ' ScID and MajorOnly are forwarded untouched, and this module does no checking of them.
        FillForm.FillCharInScene(cProject, aList, ScID, MajorOnly)

    End Sub

    Public Sub FillLocationsInScene( _
    ByVal cProject As yW5Lib.clsProject, _
    ByRef aList As ListView, _
    ByVal ScID As Integer)

        FillForm.FillLocationsInScene(cProject, aList, ScID)

    End Sub

    Public Sub FillItemsInScene( _
    ByVal cProject As yW5Lib.clsProject, _
    ByRef aList As ListView, _
    ByVal ScID As Integer)

        FillForm.FillItemsInScene(cProject, aList, ScID)

    End Sub

    Public Sub FillAllLocations( _
    ByVal cProject As yW5Lib.clsProject, _
    ByRef aList As ListView)

        FillForm.FillAllLocations(cProject, aList)

    End Sub

    Public Sub FillAllItems( _
    ByVal cProject As yW5Lib.clsProject, _
    ByRef aList As ListView)

        FillForm.FillAllItems(cProject, aList)

    End Sub

End Module
End Namespace
