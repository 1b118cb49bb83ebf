' clsVars holds the project's variables in the inherited keyed collection and reads and writes
' them as a <PROJECTVARS> block. clsVar is a single variable whose data is just the base fields
' inside <PROJECTVAR> tags. Unlike scene loading, a variable the collection rejects is logged and
' skipped, and loading goes on.
Option Explicit On

Imports TalbeFen
Imports SJVars

''' <summary>
''' Collection of project-level variable definitions
''' </summary>
''' <remarks></remarks>
Public Class clsVars
    Inherits clsGenericBase(Of clsVar)

    ''' <summary>
    ''' The handler logs and resumes at the next statement, so the closing tag is still appended
    ''' after an error.
    ''' </summary>
    Public Function WriteXML(ByRef SBP As System.Text.StringBuilder) As Boolean
        On Error GoTo Handler
        WriteXML = True

        SBP.AppendLine(vbTab & "<PROJECTVARS>")

        'Iterate through variables
        Dim objVar As clsVar

        For Each objVar In Me
            SBP.AppendLine(objVar.DataAsXML)
        Next

        SBP.AppendLine(vbTab & "</PROJECTVARS>")
        Exit Function
Handler:
        WriteXML = False
        clsShared.cLog.AddAction(Err(), Reflection.MethodInfo.GetCurrentMethod)
        Resume Next
    End Function

    ''' <summary>
    ''' Existing variables are dropped first, so the result holds only what the XML contains.
    ''' </summary>
    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        Clear()
        Return UpdateFromXML(XMLData)
    End Function

    ''' <summary>
    ''' There is no error handler here, so an exception from the extraction or parsing reaches the
    ''' caller. A rejected add only turns the result to False.
    ''' </summary>
    Public Function UpdateFromXML(ByVal XMLData As String) As Boolean
        Dim XMLAry() As String
        Dim objVar As clsVar

        UpdateFromXML = True   'Assume success
        ReDim XMLAry(1)
        clsShared.cHtml.ExtractXMLArray(XMLData, "<PROJECTVARS>", "</PROJECTVARS>", "</PROJECTVAR>", XMLAry)

        'Iterate through variables
        For n = 0 To UBound(XMLAry)
            'only process if any <PROJECTVAR> items found
            If InStr(1, XMLAry(n), "<PROJECTVAR>", CompareMethod.Text) > 0 Then
                objVar = New clsVar
                objVar.CreateFromXML(XMLAry(n))
                If Not Added(objVar) Then
                    clsShared.cLog.AddAction("Unable to add variable " + objVar.Title + " to project.")
                    UpdateFromXML = False
                End If
            End If
        Next n
        XMLAry = Nothing
    End Function

    ''' <summary>
    ''' Returns the inherited ColObjects reference itself, not a copy.
    ''' </summary>
    Public ReadOnly Property colVars As Collection
        Get
            Return ColObjects
        End Get
    End Property
End Class

''' <summary>
''' Variable object
''' </summary>
''' <remarks></remarks>
Public Class clsVar
    Inherits clsBase
    Public Const ObjectName As String = "Var"

    Public Sub Clear()
        BaseClear()
    End Sub

    ''' <summary>
    ''' The closing tag gets no line break because clsVars.WriteXML adds one with AppendLine. An
    ''' exception returns the empty string.
    ''' </summary>
    Public Function DataAsXML() As String
        Dim SBP As System.Text.StringBuilder

        DataAsXML = ""
        Try
            SBP = New Text.StringBuilder

            SBP.Append(vbTab & "<PROJECTVAR>" + vbCrLf)

            'Add base data
            SBP.Append(BaseDataAsXML)

            'Close item
            SBP.Append(vbTab & "</PROJECTVAR>")
            DataAsXML = SBP.ToString

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)

        End Try
    End Function

    Public Function CreateFromXML(ByVal XMLData As String) As Boolean
        CreateFromXML = False
        Try
            ' Resetting the base fields first keeps values from an earlier load out of fields the
            ' new XML lacks.
            Clear()
            CreateFromXML = BaseCreateFromXML(XMLData)

        Catch ex As Exception
            clsShared.cLog.AddAction(ex, Reflection.MethodInfo.GetCurrentMethod)

        End Try
    End Function

End Class
