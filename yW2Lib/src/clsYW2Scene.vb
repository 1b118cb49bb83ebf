''' <summary>
''' A plain data holder for one scene: its Col and Row position, Actor name, description and content
''' text, file names, four integer field values, goal, conflict and result text, word count, and
''' day, hour, minute and duration values. clsYW2Project reads each scene's Actor to build its actor
''' list.
''' </summary>
Public Class clsYW2Scene
    Const Modulename As String = "clsScene"
    Public Col As Integer
    Public Row As Integer
    Public Actor As String
    Public Desc As String
    Public LongDesc As String
    Public Content As String
    Public Filename As String
    Public SaveToFileName As String
    Public Status As Integer
    Public Field1 As Integer
    Public Field2 As Integer
    Public Field3 As Integer
    Public Field4 As Integer
    Public Goal As String
    Public Conflict As String
    Public Result As String
    Public Wordcount As Integer
    Public SceneIndex As Integer
    Public StackPos As Integer
    Public Day_Renamed As Integer
    Public Hour_Renamed As Integer
    Public Minute_Renamed As Integer
    Public LastsDays As Integer
    Public LastsHours As Integer
    Public LastsMinutes As Integer
End Class
