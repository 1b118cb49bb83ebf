' Holds program-wide state read and set by other modules and forms: network host and client
' objects, collaboration and registration values, the UI font, and cVarsGlobal, whose values
' RTFWithParsedVars substitutes after project variables. It also keeps the scene status name and
' colour tables.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.IO

Imports yW5Lib

Namespace yWriter5
Module modVariables

    Public Server As WelvoTix.clsNetHost
    Public Client As WelvoTix.clsNetClient

    Public EnableCollab As Boolean = False
    Public DATAPATH As String = ""
    Public Username As String = ""
    Public Address As String = ""
    'Registration
    Public RegName As String = ""
    Public RegSerial As String = ""
    Public Registered As Boolean = False

    Public cServers As TaldeFen.clsServers

    Public DefaultUIFont As Font
    Public cVarsGlobal As New clsVars

    ''' <summary>
    ''' StatusNames and StatusColours pair by position; both have six entries, so StatusNames(2)
    ''' "Draft" goes with StatusColours(2), and entry 0 is the "Dummy" placeholder.
    ''' </summary>
    Public StatusNames As String() = {"Dummy", "Outline", "Draft", "1st Edit", "2nd Edit", "Done"}
    Public StatusColours As Color() = {Lorbeto.cColours.BlackInk, Lorbeto.cColours.DarkRedInk, Lorbeto.cColours.OrangeInk, Lorbeto.cColours.DarkYellowInk, Lorbeto.cColours.PurpleInk, Lorbeto.cColours.DarkGreenInk}

    Public KeyClickStream As Stream
    Public EditorLeft As Single
    Public EditorTop As Single
    Public Fonts As frmPickFont
End Module
End Namespace
