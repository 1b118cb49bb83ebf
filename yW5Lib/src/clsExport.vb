' Holds one export entry in the clsBase fields and serializes it as a single PROJECTEXP element of
' the project XML. DataAsXML wraps BaseDataAsXML in the element tags. CreateFromXML clears the
' object before BaseCreateFromXML reads a fragment back, so a reused object starts from its
' cleared state. Both methods log exceptions rather than raise them, and then return an empty
' string or False.
Option Strict On
Option Explicit On
Imports TalbeFen
Imports SJVars

''' <summary>
''' Export class
''' </summary>
Public Class clsExport
    Inherits clsBase

    Public Const ObjectName As String = "Export"

    ' Blank class constructor so class can be created to the heap
    '-----------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    '-----------------------------------------------------------------
    Public Sub Clear()

        ' clear current object data and initialize object variables
        BaseClear()

    End Sub

    '-----------------------------------------------------------------
    Public Property Filename() As String
        Get
            Return ImageFile
        End Get
        Set(ByVal Value As String)
            ' The value passes through cFile.FileWithoutExt and then cFile.FileOnly before it is
            ' stored, and the getter returns ImageFile, so callers read back the reduced form
            ' rather than what they assigned.
            ImageFile = cFile.FileOnly(cFile.FileWithoutExt(Value))
        End Set
    End Property

    '-----------------------------------------------------------------
    Public Property ChIDsSemiColonSeparated() As String
        Get
            Return mvarAKA
        End Get
        Set(ByVal value As String)
            AKA = value
        End Set
    End Property

    '-----------------------------------------------------------------
    Public Function DataAsXML() As String

        ' This stays empty if building the string throws, so callers get "" rather than a
        ' half-built element.
        Dim returnValue As String = ""

        Try

            Dim SBT As New System.Text.StringBuilder
            SBT.Append(vbTab & "<PROJECTEXP>" & vbCrLf)
            SBT.Append(Me.BaseDataAsXML)
            SBT.Append(vbTab & "</PROJECTEXP>")

            returnValue = SBT.ToString

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return returnValue

    End Function

    '-----------------------------------------------------------------
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean

        ' populate object from XML string

        Dim bSuccess As Boolean = False

        Try

            Me.Clear()

            bSuccess = Me.BaseCreateFromXML(XMLData)

        Catch ex As Exception
            cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try

        Return bSuccess

    End Function

End Class
