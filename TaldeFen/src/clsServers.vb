' Keeps the mail servers in a Collection keyed by the string form of each server ID. It loads and
' saves them as one XML file whose path is set at construction. LoadServers rebuilds the
' collection from the file's server fragments through AddReplace. SaveServers writes every
' server's DataAsXML inside a SERVERS element. Lookups by ID or title return a new placeholder
' server instead of Nothing when nothing matches.
Imports SJVars
Imports System.Text

Public Class clsServers
    Implements System.Collections.IEnumerable
    Private colServers As New Collection

    Public ReadOnly Property Servers() As Collection
        Get
            Servers = colServers
        End Get
    End Property
    Public ReadOnly Property CurrentServersFile() As String
        Get
            CurrentServersFile = ServersFile
        End Get
    End Property
    Private ServersFile As String
    Public Sub New(ByVal Filename As String)
        ServersFile = Filename
    End Sub
    Public Sub Clear()
        colServers.Clear()
    End Sub

    ''' <summary>
    ''' Takes text because the keys are the string form of the ID; ID 12 is stored under "12".
    ''' </summary>
    Public Function Contains(ByVal ID As String) As Boolean
        Contains = colServers.Contains(ID)
    End Function
    Public Function LoadServers() As Boolean
        LoadServers = False
        Try
            Dim XMLData As String
            Dim accumulator As String()
            Clear()
            XMLData = ""
            ReDim accumulator(1)
            clsShared.cFile.LoadTextFile(ServersFile, XMLData, False)
            clsShared.cHtml.ExtractXMLArray(XMLData, "<SERVERS>", "</SERVERS>", "</SERVER>", accumulator)
            For i As Integer = 0 To UBound(accumulator)
                ' InStr with text comparison ignores case, so it matches the "<Server>" tag that
                ' clsServer.DataAsXML writes. Fragments without that tag are skipped.
                If InStr(1, accumulator(i), "<SERVER>", CompareMethod.Text) > 0 Then
                    Dim cServer As New clsServer
                    cServer.CreateFromXML(accumulator(i))
                    ' A server with no title is listed by its address.
                    If cServer.Title.Trim = "" Then cServer.Title = cServer.Address
                    ' The first server that cannot be added ends the load with False. Servers
                    ' already added stay in the collection.
                    If Not AddReplace(cServer) Then
                        LoadServers = False
                        clsShared.cLog.AddAction("Unable to add Server " & cServer.Title & " to project.", "", "")
                        GoTo ExitTag
                    End If
                End If
            Next
            accumulator = Nothing
            LoadServers = True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try
ExitTag:
    End Function
    Public Function SaveServers() As Boolean
        SaveServers = False
        Try

            Dim cServer As clsServer
            Dim bData As New StringBuilder
            bData.AppendLine("" & vbTab & "<SERVERS>")
            For Each cServer In colServers
                bData.AppendLine(cServer.DataAsXML)
            Next
            bData.AppendLine("" & vbTab & "</SERVERS>")
            clsShared.cFile.WriteTextFile(ServersFile, bData.ToString, False)
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Function

    ''' <summary>
    ''' For an unknown ID this returns a new server titled "Unknown" with ID 0, and that server is
    ''' not added to the collection.
    ''' </summary>
    Default Public ReadOnly Property Server(ByVal ID As Integer) As clsServer
        Get
            Dim strID As String = CStr(ID)
            If colServers.Contains(strID) Then
                Return CType(colServers(strID), clsServer)
            Else
                Dim cServer As New clsServer
                cServer.Title = "Unknown"
                Return cServer
            End If
        End Get
    End Property

    Public Function AddReplace(ByRef cServer As clsServer) As Boolean
        AddReplace = False
        Try
            ' An ID of zero or less is replaced with a free generated one, set on the same object
            ' so the caller sees it.
            If cServer.ID <= 0 Then cServer.ID = GenID()
            Dim vid As String = CStr(cServer.ID)
            ' Removing and then adding replaces the entry with the same ID and moves it to the end
            ' of the collection. That is the order SaveServers writes in.
            If colServers.Contains(vid) Then
                colServers.Remove(vid)
            End If
            colServers.Add(cServer, vid)
            Return True
        Catch ex As Exception
            clsShared.cLog.AddAction(ex, System.Reflection.MethodBase.GetCurrentMethod)
        End Try


    End Function
    ''' <summary>
    ''' Returns True whether or not the ID was present.
    ''' </summary>
    Public Function Delete(ByVal ID As Integer) As Boolean

        Dim vFid As String = CStr(ID)
        If colServers.Contains(vFid) Then
            colServers.Remove(vFid)
        End If
        Return True

    End Function
    ''' <summary>
    ''' Compares titles in lower case and returns the first match in collection order. When nothing
    ''' matches, it returns a new server with ID -1.
    ''' </summary>
    Public Function ServerByTitle(ByVal Title As String) As clsServer
        Dim blnFound As Boolean = False
        ServerByTitle = New clsServer
        For Each cServer As clsServer In colServers
            If cServer.Title.ToLower = Title.ToLower Then
                ServerByTitle = cServer
                blnFound = True
                Exit For
            End If
        Next
        If Not blnFound Then
            ServerByTitle.ID = -1
        End If
    End Function
    Private Function GenID() As Integer
        Dim objRandom As New Random
        Dim strID As String
        Dim intID As Integer
        Do
            ' Draws IDs from 1 to 499 and repeats until one is not already a key.
            intID = objRandom.Next(1, 500)
            strID = CStr(intID)
        Loop While colServers.Contains(strID)
        Return intID
    End Function
    ''' <summary>
    ''' Allows user to implement for each loop
    ''' </summary> 
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return colServers.GetEnumerator
    End Function
End Class
