''' <summary>
''' Shared site list and path settings used across the uploader.
''' </summary>
Module modGlobals

    ' General globals
    Public cSites As New clsSites

    Public SETTINGS_FILE As String
    Public DATAPATH As String
    Public SITESFILE As String

End Module
