Namespace SJVars

    ''' <summary>The shared instances that every part uses, each created here so that it is ready at first use.</summary>
    Public Module clsShared
        ''' <summary>
        ''' Module field initializers run in declaration order the first time any member of the
        ''' module is used, so cLog must stay first: the instances below that take it would
        ''' otherwise receive Nothing.
        ''' </summary>
        Public cLog As New Lorbeto.clsLog
        Public cFile As New Lorbeto.clsFile(cLog)
        Public cHtml As New Lorbeto.clsHtml(cLog)
        ''' <summary>
        ''' clsTalker reads the SpeechVoice setting from this instance when it is built, and
        ''' frmConfig writes it here, so both use one settings store.
        ''' </summary>
        Public cSettings As New Lorbeto.clsSettings(cLog)
        Public cText As New Lorbeto.clsText(cLog)
        Public cSubs As New Lorbeto.clsSubs
        Public cLang As New Lorbeto.clsLang
        Public cShowError As New Lorbeto.clsShowError
        Public cCol As New Lorbeto.clsCollections(cLog)
        Public cEncrypt As New Lorbeto.clsEncrypt
        Public cDecrypt As New Lorbeto.clsDecrypt
        Public cSpecialFolders As New Lorbeto.clsSpecialFolders
        Public cOSInfo As New Lorbeto.clsOSInfo
        Public cDateSubs As New Lorbeto.clsDateSubs
        Public cFileSel As New Lorbeto.clsFileSel
        Public cFormFont As New Lorbeto.clsFormFont
        Public cMenuSubs As New Lorbeto.clsMenuSubs
        Public cWWW As New Lorbeto.clsWWW
        Public cGetDate As New Lorbeto.clsGetDate
        Public cGetTime As New Lorbeto.clsGetTime
        Public cCombo As New Lorbeto.clsCombo
        Public cHelp As New Lorbeto.clsHelp
        Public cSounds As New Lorbeto.clsSounds
        Public cFonts As New Lorbeto.clsFonts
        Public cInternet As New Lorbeto.clsInternet
        Public cReg As New Lorbeto.clsReg
    End Module

End Namespace
