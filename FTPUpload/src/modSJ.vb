''' <summary>
''' Holds public module-level references to Lorbeto objects for the whole project; none is created
''' here, so each stays Nothing until assigned.
''' </summary>
Module modSJ
    Public cLog As Lorbeto.clsLog
    Public cSettings As Lorbeto.clsSettings
    Public cFile As Lorbeto.clsFile
    Public cText As Lorbeto.clsText
    Public cDelay As Lorbeto.clsDelay
    Public cSubs As Lorbeto.clsSubs
    Public App As Lorbeto.clsApp
    Public cHTML As Lorbeto.clsHtml
    Public cEncrypt As Lorbeto.clsEncrypt
    Public cDecrypt As Lorbeto.clsDecrypt
End Module
