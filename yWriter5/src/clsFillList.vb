' Forwards each list-filling request to one frmFillList instance created in the constructor, so
' callers can fill character, location and item ListViews without holding the form. Each method
' passes its arguments through unchanged to the form method of the same name.
Imports yW5Lib

Namespace yWriter5
Public Class clsFillList

    Private FillForm As frmFillList

    Public Sub New()
        ' One form serves every call for the life of this object.
        FillForm = New frmFillList
    End Sub

    Public Sub FillAllCharList(ByVal cProject As clsProject, ByRef aList As System.Windows.Forms.ListView, Optional ByVal MajorOnly As Boolean = False)
        FillForm.FillAllCharList(cProject, aList, MajorOnly)
    End Sub

    Public Sub FillCharInScene(ByVal cProject As clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal ScID As Integer, Optional ByVal MajorOnly As Boolean = False)
        FillForm.FillCharInScene(cProject, aList, ScID, MajorOnly)
    End Sub

    Public Sub FillLocationsInScene(ByVal cProject As clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal ScID As Integer)
        FillForm.FillLocationsInScene(cProject, aList, ScID)
    End Sub

    Public Sub FillItemsInScene(ByVal cProject As clsProject, ByRef aList As System.Windows.Forms.ListView, ByVal ScID As Integer)
        FillForm.FillItemsInScene(cProject, aList, ScID)
    End Sub

    Public Sub FillAllLocations(ByVal cProject As clsProject, ByRef aList As System.Windows.Forms.ListView)
        FillForm.FillAllLocations(cProject, aList)
    End Sub

    Public Sub FillAllItems(ByVal cProject As clsProject, ByRef aList As System.Windows.Forms.ListView)
        FillForm.FillAllItems(cProject, aList)
    End Sub


End Class
End Namespace
