' Keeps a project's list of exports in the generic base collection and reads and writes it as a
' PROJECTEXPS block of PROJECTEXP elements. WriteXML appends each export's own DataAsXML between
' the list tags. CreateFromXML clears the list, splits the block into fragments and rebuilds one
' clsExport per fragment. Failures are logged and reported through the Boolean results instead of
' being raised.
Option Strict On
Option Explicit On
Imports TalbeFen
Imports SJVars


Public Class clsExports
    Inherits clsGenericBase(Of clsExport)

    '-----------------------------------------------------------------
	Public Function IDByTitle(ByVal Title As String) As Integer

		Dim returnValue As Integer = -1
		Dim oCE As clsExport

		' The loop has no early exit, so when two exports share a title the later one's ID is
		' returned; -1 means no title matched.
		For Each oCE In Me.colObjects
			If oCE.Title = Title Then returnValue = oCE.ID
		Next oCE

		Return returnValue

	End Function

    '-----------------------------------------------------------------
	Public Function WriteXML(ByRef SBP As System.Text.StringBuilder) As Boolean

		On Error GoTo ErrHandler

		WriteXML = True
		Dim ce As clsExport

		SBP.AppendLine(vbTab & "<PROJECTEXPS>")

		For Each ce In Me
			SBP.AppendLine(ce.DataAsXML)
		Next ce

		SBP.AppendLine(vbTab & "</PROJECTEXPS>")

		Exit Function

ErrHandler:
		WriteXML = False
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		' Execution resumes after the failing statement, so the remaining exports and the closing
		' tag are still written even though the result is False.
		Resume Next

	End Function

	'-----------------------------------------------------------------
	Public Function CreateFromXML(ByVal XMLData As String) As Boolean

		On Error GoTo ErrHandler

		Dim oCE As clsExport
		Dim sData() As String
		Dim lLoop As Integer
		CreateFromXML = True

		Me.Clear()

		ReDim sData(1)
		cHtml.ExtractXMLArray(XMLData, "<PROJECTEXPS>", "</PROJECTEXPS>", "</PROJECTEXP>", sData)

		For lLoop = 0 To sData.Length - 1
			' CompareMethod.Text makes the tag test case-insensitive, and fragments without an
			' opening PROJECTEXP tag are skipped.
			If InStr(1, sData(lLoop), "<PROJECTEXP>", CompareMethod.Text) > 0 Then
				oCE = New clsExport
				' An export that cannot be read or added is logged and the result becomes False, but the
				' remaining fragments are still loaded.
				If Not oCE.CreateFromXML(sData(lLoop)) Then
					cLog.AddAction("Unable to read Export data for project.")
					CreateFromXML = False
				ElseIf Not Me.Added(oCE) Then

					cLog.AddAction("Unable to add Export " & oCE.Title & " to project.")
					CreateFromXML = False
				End If
			End If
		Next lLoop
		sData = Nothing

		Exit Function

ErrHandler:
		CreateFromXML = False
		' The handler has no Resume, so an error ends the load with whatever exports were already
		' added left in the list.
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)

	End Function

	'-----------------------------------------------------------------
	Public ReadOnly Property colExports() As Collection
		Get
			Return colObjects
		End Get
	End Property

End Class
