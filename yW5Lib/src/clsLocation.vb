' Holds a single location in the clsBase fields, serializes it as one LOCATION element, and
' rebuilds it from such a fragment after clearing. Exceptions in either direction are logged,
' giving an empty string or False.
Option Strict On
Option Explicit On
Imports TalbeFen
Imports SJVars

Public Class clsLocation
	Inherits clsBase

	''' <summary>
	''' clsLocations.AddLocation sets this once the location is accepted into the list.
	''' </summary>
	Public AddedToProject As Boolean
	Private mvarSceneCount As Integer

	Public Const ObjectName As String = "Location"


	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub Clear()

		' clear current object data and initialize object variables
		BaseClear()

	End Sub

	Public Property SceneCount() As Integer
		Get
			Return mvarSceneCount
		End Get
		Set(ByVal Value As Integer)
			mvarSceneCount = Value
		End Set
	End Property

	Public Function DataAsXML() As String

		Dim returnValue As String = ""

		Try

			Dim SBT As New System.Text.StringBuilder
			SBT.AppendLine(vbTab & "<LOCATION>")
			SBT.Append(Me.BaseDataAsXML)
			SBT.Append(vbTab & "</LOCATION>")

			returnValue = SBT.ToString

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

		Return returnValue

	End Function

	Public Function CreateFromXML(ByVal XMLData As String) As Boolean

		' populate object from XML string

		Dim bSuccess As Boolean = False

		Try

			' Clearing first means a reused object starts from its cleared state before the
			' fragment is read.
			Me.Clear()

			bSuccess = Me.BaseCreateFromXML(XMLData)

		Catch ex As Exception
			cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
		End Try

		Return bSuccess

	End Function

End Class
