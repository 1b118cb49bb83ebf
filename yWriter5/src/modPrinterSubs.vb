' Asks whether printouts should include scene summaries and other details; a Yes answer returns
' False, meaning not scene text only.
Option Strict Off
Option Explicit On
Imports SJVars.clsShared
Namespace yWriter5
Module modPrinterSubs

    'Generic functions
    Public Function AskIfSceneTextOnly() As Boolean
        If cLang.TransMsgBox("Do you want to include scene summaries and other details?@1@(This is ideal for editing)", MsgBoxStyle.YesNo, "", vbCrLf) = MsgBoxResult.Yes Then
            Return False
        Else
            Return True
        End If
    End Function

End Module
End Namespace
