' Keeps the project's list of items in the generic base collection, re-raises any member's Saved
' event as its own, and reads and writes the ITEMS block of the project XML. AddItem wires an
' item's Saved handler, and the shadowed Clear detaches those handlers before emptying the list.
' UpdateFromXML merges items into the list, with optional fresh IDs and save events, while
' CreateFromXML first empties it. AlphaSort and Resort reorder the list and then renumber
' SortOrder from 1.
Option Strict On
Option Explicit On
Imports TalbeFen
Imports SJVars

''' <summary>
''' Collection of arbitrary data items
''' </summary>
Public Class clsItems
	Inherits clsGenericBase(Of clsItem)

	' triggers to parent that an item has been saved
	Public Event Saved(ByVal ID As Integer)

	Public Function ItemByID(ByVal ID As Integer) As clsItem

		Return MyBase.ByID(ID)

	End Function

	Public Function ItemByIndex(ByVal Index As Integer) As clsItem

		Return MyBase.ByIndex(Index)

	End Function

	Public Function AddItem(ByRef Item As clsItem) As Boolean

		' Only an item the base collection accepted is wired and flagged, so a rejected item
		' raises no Saved through this list.
		If Me.Added(Item) Then
			AddHandler Item.Saved, AddressOf Item_Saved
			Item.AddedToProject = True
			Return True
		Else
			Return False
		End If

	End Function

	''' <summary>
	''' The items' Saved handlers are detached before they are dropped.
	''' </summary>
	Public Shadows Sub Clear()
		' Shadows hides the base Clear only for calls typed as clsItems; a call through a
		' clsGenericBase reference skips the detach.
		For Each oIt As clsItem In Me
			RemoveHandler oIt.Saved, AddressOf Item_Saved
		Next
		MyBase.Clear()
	End Sub

	Public Function CreateFromXML(ByVal XMLData As String) As Boolean

		' populates list of items from string

		' <ITEMS>
		' <ITEM>...</ITEM>
		' <ITEM>...</ITEM>
		' </ITEMS>

		Dim bSuccess As Boolean

		Me.Clear()

		bSuccess = Me.UpdateFromXML(XMLData, False, False)

		Return bSuccess

	End Function

	Public Function UpdateFromXML(ByVal XMLData As String, ByVal ResetID As Boolean, ByVal TriggerSaveEvent As Boolean) As Boolean

		On Error GoTo ErrHandler

		Dim sData() As String
		Dim lLoop As Integer
		Dim oIt As clsItem
		UpdateFromXML = True

		ReDim sData(1)
		cHtml.ExtractXMLArray(XMLData, "<ITEMS>", "</ITEMS>", "</ITEM>", sData)

		For lLoop = 0 To sData.Length - 1
			If InStr(1, sData(lLoop), "<ITEM>", CompareMethod.Text) > 0 Then
				oIt = New clsItem
				oIt.CreateFromXML(sData(lLoop))
				' A missing SortOrder falls back to the fragment's position; for example, the
				' fragment at array index 2 gets 3.
				If oIt.SortOrder = 0 Then oIt.SortOrder = lLoop + 1
				If ResetID Then
					oIt.ID = 0 ' force next available ID
					' Resetting also moves the item to the end: with 4 items already listed, it
					' gets SortOrder 5.
					oIt.SortOrder = Me.Count + 1
				End If
				If Not Me.AddItem(oIt) Then

					cLog.AddAction("Unable to add item " & oIt.Title & " to project.")
					' The load stops at the first rejected item, and items added before it stay in
					' the list.
					Return False
				Else
					If TriggerSaveEvent Then oIt.TriggerSaveEvent()
				End If
			End If
		Next lLoop
		sData = Nothing

		Exit Function

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Return False

	End Function

	Public Function SelectedItemsAsXML(ByVal colIDS As Collection) As String

		' export only the items attached to scene with IDs in colIDS

		Dim returnValue As String = ""
		Dim SBT As New System.Text.StringBuilder
		Dim oIt As clsItem

		Try

			SBT.AppendLine(vbTab & "<ITEMS>")

			For Each oIt In Me
				' colIDS is looked up by key, so it must be keyed by the IDs as strings; the ITEMS
				' tags are written even when no ID matches.
				If colIDS.Contains(CStr(oIt.ID)) Then SBT.AppendLine(oIt.DataAsXML)
			Next oIt

			SBT.AppendLine(vbTab & "</ITEMS>")

			returnValue = SBT.ToString

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

		Return returnValue

	End Function

	Public Function WriteXML(ByRef SBP As System.Text.StringBuilder) As Boolean

		On Error GoTo ErrHandler

		Dim ItItem As clsItem
		WriteXML = True

		SBP.AppendLine(vbTab & "<ITEMS>")

		For Each ItItem In Me
			SBP.AppendLine(ItItem.DataAsXML)
		Next ItItem

		SBP.AppendLine(vbTab & "</ITEMS>")

		Exit Function

ErrHandler:
		WriteXML = False
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Function

	Public Function AlphaSort() As Boolean

		Try

			Dim lIndex As Integer
			Dim bSortSuccess As Boolean
			Dim oItNext, oItThis As clsItem

			Do
				bSortSuccess = True
				For lIndex = 1 To Me.Count - 1
					oItThis = Me.ByIndex(lIndex)
					oItNext = Me.ByIndex(lIndex + 1)
					' An adjacent pair in the wrong order is swapped by removing the later item
					' and inserting it at lIndex, the current item's index, and passes repeat
					' until one makes no swap. For example, titles B, A become A, B in one pass,
					' and a second pass confirms the order.
					If oItNext.Title < oItThis.Title Then ' reverse order
						bSortSuccess = False
						Me.RemoveByID(oItNext.ID)
						If Not Me.Inserted(oItNext, lIndex) Then
							Me.Added(oItNext)
							cLog.AddAction("Error while sorting Items - could not put " & oItNext.Title & " back.")
							' The item is appended at the end so it is not lost, and the function
							' returns its default False without renumbering.
							Exit Function

						End If
					End If
				Next lIndex
			Loop Until bSortSuccess

			' update sort order
			lIndex = 0
			For Each oItThis In Me
				lIndex += 1
				oItThis.SortOrder = lIndex
			Next oItThis

			Return True

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

	End Function

	Public Sub Resort()

		Dim lIndex As Integer
		Dim bSortSuccess As Boolean
		Dim oItNext, oItThis As clsItem

		Do
			bSortSuccess = True
			For lIndex = 1 To Me.Count - 1
				oItThis = Me.ByIndex(lIndex)
				oItNext = Me.ByIndex(lIndex + 1)
				If oItNext.SortOrder < oItThis.SortOrder Then ' reverse order
					bSortSuccess = False
					Me.RemoveByID(oItNext.ID)
					If Not Me.Inserted(oItNext, lIndex) Then
						Me.Added(oItNext)
						cLog.AddAction("Error while sorting - could not put " & oItNext.Title & " back.")
						Exit Sub

					End If
				End If
			Next lIndex
		Loop Until bSortSuccess

		' update sort order
		lIndex = 0
		For Each oItThis In Me
			lIndex += 1
			oItThis.SortOrder = lIndex
		Next oItThis

	End Sub

	Private Sub Item_Saved(ByVal ID As Integer)

		RaiseEvent Saved(ID)

	End Sub

End Class
