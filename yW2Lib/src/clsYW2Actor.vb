' Holds one character's details and loads them from a text file in a Characters folder under the
' project path. LoadActorDetails must run first, because it sets SourcePath, which ActorPath and
' every filename function build on. The bio and goals files are found by adding a suffix to the
' actor file's name.
Option Strict Off
Option Explicit On
Imports Lorbeto
Public Class clsYW2Actor
    Const Modulename As String = "clsYW2Actor"
    Public ActorName As String
    Public SceneCount As Integer
    Public Bio As String
    Public FullName As String
    Public Goals As String
    Public AlternateNames As String

    ''' <summary>
    ''' Set only by LoadActorDetails; the path functions below depend on it.
    ''' </summary>
    Private SourcePath As String

    Dim cLog As Lorbeto.clsLog
    Dim cFile As Lorbeto.clsFile
    Public Sub New(ByRef LoggingClass As Lorbeto.clsLog)
        cLog = LoggingClass
        cFile = New clsFile(cLog)
    End Sub
    Public Function ActorPath() As String
        Return IO.Path.Combine(SourcePath, "Characters")
    End Function
    Public Function ActorFilename() As String
        ' The name goes through CleanString first, so an actor Anna under C:\Book gives
        ' C:\Book\Characters\Anna.txt if the name needs no cleaning.
        Dim CleanActorName As String = ActorName : cFile.CleanString(CleanActorName)
        Return IO.Path.Combine(ActorPath, CleanActorName & ".txt")
    End Function
    Public Function BioFilename() As String
        Return cFile.FileWithoutExt(ActorFilename) & "_bio.txt"
    End Function
    Public Function GoalsFilename() As String
        Return cFile.FileWithoutExt(ActorFilename) & "_goals.txt"
    End Function
    Public Sub LoadActorDetails(ByVal vSourcePath As String)
        On Error GoTo PROC_ERR
        Dim vData As String = ""
        Dim vRows() As String
        Dim vCells() As String
        Dim i As Integer
        SourcePath = vSourcePath
        cFile.ReadTextFile(ActorFilename, vData)

        'parse the data here to get things like filename
        'if we don't have a valid actor file, the settings will be used
        vRows = Split(vData, vbNewLine)
        For i = 0 To UBound(vRows)
            ' The text before the first colon is the key, and only the text between the first and
            ' second colons is kept as the value; lines without a colon are skipped.
            vCells = Split(vRows(i), ":")
            If UBound(vCells) > 0 Then
                Select Case UCase(vCells(0))
                    Case "FULLNAME"
                        FullName = vCells(1)
                    Case "ALTERNATENAMES"
                        AlternateNames = vCells(1)
                    Case "BIOFILE"
                        ' The value after BIOFILE is not used: the bio is read from the derived
                        ' _bio.txt name, and GOALSFILE likewise reads _goals.txt.
                        cFile.ReadTextFile(BioFilename, Bio)
                    Case "GOALSFILE"
                        cFile.ReadTextFile(GoalsFilename, Goals)
                End Select
            End If
        Next
PROC_EXIT:
        Exit Sub
' A raised error is logged and the next statement runs, so one failing line does not stop the
' parse.
PROC_ERR:
        cLog.AddAction(Err.Description & " (" & Err.Number & ")", System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        Resume Next
    End Sub
End Class
