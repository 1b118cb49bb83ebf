Option Strict On
Option Explicit On
Imports TalbeFen
Imports SJVars

''' <summary>
''' Arbitrary data item class
''' </summary>
Public Class clsItem
	Inherits clsBase

	''' <summary>
	''' SceneCount is only stored here; nothing in this class updates it.
	''' </summary>
	Private mvarSceneCount As Integer

	''' <summary>
	''' Set to True by clsItems.AddItem once the item is in a list.
	''' </summary>
	Public AddedToProject As Boolean

	' blank class constructor so class can be created to the heap
	Public Sub New()
		MyBase.New()
	End Sub

	' current number of scenes using this item
	Public Property SceneCount() As Integer
		Get
			Return mvarSceneCount
		End Get
		Set(ByVal Value As Integer)
			mvarSceneCount = Value
		End Set
	End Property

	Public Sub Clear()

		' clear current object data and initialize object variables
		BaseClear()

	End Sub

	Public Function DataAsXML() As String

		' export to xml string

		On Error GoTo ErrHandler

		Dim SBT As New System.Text.StringBuilder

		SBT.AppendLine(vbTab & "<ITEM>")
		SBT.Append(Me.BaseDataAsXML)
		SBT.Append(vbTab & "</ITEM>")

		DataAsXML = SBT.ToString
		Exit Function

ErrHandler:
		cLog.AddAction(Err, System.Reflection.MethodBase.GetCurrentMethod)
		Resume Next

	End Function

	Public Function CreateFromXML(ByVal XMLData As String) As Boolean

		' populate object from XML string

		Dim bSuccess As Boolean = False

		Try

			' Clearing first means fields absent from XMLData do not keep earlier values.
			Me.Clear()

			bSuccess = Me.BaseCreateFromXML(XMLData)

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

		Return bSuccess

	End Function

End Class
