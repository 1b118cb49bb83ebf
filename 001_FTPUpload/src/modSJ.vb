''' <summary>
''' Each field is declared without New, so it stays Nothing until something assigns it.
''' </summary>
Module modSJ
    Public cLog As Spacejock.clsLog
    Public cSettings As Spacejock.clsSettings
    Public cFile As Spacejock.clsFile
    Public cText As Spacejock.clsText
    Public cDelay As Spacejock.clsDelay
    Public cSubs As Spacejock.clsSubs
    Public App As Spacejock.clsApp
    Public cHTML As Spacejock.clsHtml
    Public cEncrypt As Spacejock.clsEncrypt
    Public cDecrypt As Spacejock.clsDecrypt
End Module
