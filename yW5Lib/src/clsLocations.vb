' Keeps the project's list of locations in the generic base collection, re-raises any member's
' Saved event as its own, and reads and writes the LOCATIONS block of the project XML. AddLocation
' attaches the Saved handler. RemoveLocationByID, RemoveLocationByIndex and the shadowed Clear
' detach it before the location leaves the list. UpdateFromXML merges fragments, while
' CreateFromXML first empties the list. AlphaSort and Resort reorder the list and renumber
' SortOrder from 1.
Option Strict On
Option Explicit On
Imports TalbeFen
Imports SJVars
Imports System.Text

Public Class clsLocations
	Inherits clsGenericBase(Of clsLocation)

	' triggers to parent that a location has been saved
	Public Event Saved(ByVal ID As Integer)


	Public Function LocationByID(ByVal ID As Integer) As clsLocation

		Return MyBase.ByID(ID)

	End Function

	Public Function LocationByIndex(ByVal Index As Integer) As clsLocation

		Return MyBase.ByIndex(Index)

	End Function

	Public Function AddLocation(ByRef Location As clsLocation) As Boolean

		' adds location if possible (ID not already used)
		' returns true if added, otherwise false
		If Me.Added(Location) Then
			AddHandler Location.Saved, AddressOf Location_Saved
			Location.AddedToProject = True
			Return True
		Else
			Return False
		End If

	End Function

	Public Sub RemoveLocationByID(ByVal ID As Integer)

		' search list for matching ID, remove object and data if found

		If Me.IDUsed(ID) Then
			' The handler is detached only for an ID the list holds; an absent ID is logged and
			' nothing is removed.
			RemoveHandler Me.LocationByID(ID).Saved, AddressOf Location_Saved
			Me.RemoveByID(ID)
		Else
			cLog.AddAction("Tried to remove location ID " & ID & " but it's not in the project.")
		End If

	End Sub

	Public Sub RemoveLocationByIndex(ByVal Index As Integer)

		Try

			' The handler is detached before removal, while Index still refers to this location; a
			' bad index throws and is logged.
			RemoveHandler Me.LocationByIndex(Index).Saved, AddressOf Location_Saved
			Me.RemoveByIndex(Index)

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

	End Sub

	Public Function SelectedLocationsAsXML(ByVal colIDS As Collection) As String

		' export only the locations attached to scene with IDs in colIDS

		Dim returnValue As String = ""
		Dim SBT As New System.Text.StringBuilder
		Dim oLoc As clsLocation

		Try

			SBT.AppendLine(vbTab & "<LOCATIONS>")

			For Each oLoc In Me
				If colIDS.Contains(CStr(oLoc.ID)) Then SBT.AppendLine(oLoc.DataAsXML)
			Next oLoc

			SBT.AppendLine(vbTab & "</LOCATIONS>")

			returnValue = SBT.ToString

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

		Return returnValue

	End Function

	Public Function WriteXML(ByRef SBP As System.Text.StringBuilder) As Boolean

		On Error GoTo ErrHandler

		Dim LocLocation As clsLocation
		WriteXML = True

		SBP.AppendLine(vbTab & "<LOCATIONS>")

		For Each LocLocation In Me
			SBP.AppendLine(LocLocation.DataAsXML)
		Next LocLocation

		SBP.AppendLine(vbTab & "</LOCATIONS>")

		Exit Function

ErrHandler:
		WriteXML = False
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		' Execution resumes after the failed statement, so the closing tag is still appended and
		' the result is False.
		Resume Next

	End Function

	''' <summary>
	''' The locations' Saved handlers are detached before they are dropped.
	''' </summary>
	Public Shadows Sub Clear()
		For Each oLoc As clsLocation In Me
			RemoveHandler oLoc.Saved, AddressOf Location_Saved
		Next
		MyBase.Clear()
	End Sub

	Public Function CreateFromXML(ByVal XMLData As String) As Boolean

		' populates list of locations from string
		Dim bSuccess As Boolean

		Me.Clear()

		bSuccess = Me.UpdateFromXML(XMLData, False, False)

		Return bSuccess

	End Function

	Public Function UpdateFromXML(ByVal XMLData As String, ByVal ResetID As Boolean, ByVal TriggerSaveEvent As Boolean) As Boolean

		On Error GoTo ErrHandler

		Dim sData() As String
		Dim lLoop As Integer
		Dim oLoc As clsLocation
		UpdateFromXML = True

		ReDim sData(1)
		cHtml.ExtractXMLArray(XMLData, "<LOCATIONS>", "</LOCATIONS>", "</LOCATION>", sData)

		For lLoop = 0 To UBound(sData)
			If InStr(1, sData(lLoop), "<LOCATION>", CompareMethod.Text) > 0 Then
				oLoc = New clsLocation
				oLoc.CreateFromXML(sData(lLoop))
				' The fragment's position stands in for a missing SortOrder (array index 0 gives
				' 1); with ResetID the location instead goes after the current members, for
				' example 6 when 5 are present.
				If oLoc.SortOrder = 0 Then oLoc.SortOrder = lLoop + 1
				If ResetID Then
					oLoc.ID = 0 ' force next available ID
					oLoc.SortOrder = Me.Count + 1
				End If
				If Not AddLocation(oLoc) Then

					cLog.AddAction("Unable to add location " & oLoc.Title & " to project.")
					' The load returns at the first rejected location; locations already added
					' stay, and the remaining fragments are not read.
					Return False
				Else
					If TriggerSaveEvent Then oLoc.TriggerSaveEvent()
				End If
			End If
		Next lLoop
		sData = Nothing
		XMLData = ""

		Exit Function

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Return False

	End Function

	Public Function AlphaSort() As Boolean

		Try

			Dim lIndex As Integer
			Dim bSortSuccess As Boolean
			Dim oLocNext, oLocThis As clsLocation

			Do
				bSortSuccess = True
				For lIndex = 1 To Me.Count - 1
					oLocThis = Me.ByIndex(lIndex)
					oLocNext = Me.ByIndex(lIndex + 1)
					' An adjacent pair in the wrong order is swapped by removing the later
					' location and inserting it at lIndex, the current one's index, and passes
					' repeat until one makes no swap. For example, titles C, A, B become A, B, C
					' after one pass.
					If oLocNext.Title < oLocThis.Title Then ' reverse order
						bSortSuccess = False
						Me.RemoveByID(oLocNext.ID)
						If Not Me.Inserted(oLocNext, lIndex) Then
							Me.Added(oLocNext)
							cLog.AddAction("Error while sorting Locs - could not put " & oLocNext.Title & " back.")
							' The location is appended at the end so it stays in the list, and the
							' function returns its default False without renumbering.
							Exit Function

						End If
					End If
				Next lIndex
			Loop Until bSortSuccess

			' update sort order
			lIndex = 0
			For Each oLocThis In Me
				lIndex += 1
				oLocThis.SortOrder = lIndex
			Next oLocThis

			Return True

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

	End Function

	Public Sub Resort()

		Dim lIndex As Integer
		Dim bSortSuccess As Boolean
		Dim oLocNext, oLocThis As clsLocation

		Do
			bSortSuccess = True
			For lIndex = 1 To Me.Count - 1
				oLocThis = Me.ByIndex(lIndex)
				oLocNext = Me.ByIndex(lIndex + 1)
				' These are the same passes as in AlphaSort, ordered by SortOrder; equal values
				' are never swapped, so ties keep their current order.
				If oLocNext.SortOrder < oLocThis.SortOrder Then ' reverse order
					bSortSuccess = False
					Me.RemoveByID(oLocNext.ID)
					If Not Me.Inserted(oLocNext, lIndex) Then
						Me.Added(oLocNext)
						cLog.AddAction("Error while sorting Locations - could not put " & oLocNext.Title & " back.")
						' Unlike AlphaSort, this logs and leaves without renumbering, and the
						' caller gets no result.
						Exit Sub

					End If
				End If
			Next lIndex
		Loop Until bSortSuccess

		' update sort order
		lIndex = 0
		' Renumbering compacts gaps and duplicates; for example, SortOrder values 2, 5 and 9
		' become 1, 2 and 3.
		For Each oLocThis In Me
			lIndex += 1
			oLocThis.SortOrder = lIndex
		Next oLocThis

	End Sub

	Private Sub Location_Saved(ByVal ID As Integer)

		RaiseEvent Saved(ID)

	End Sub

End Class
