''' <summary>
''' Tag strings for project notes and word-count log entries, each element tag paired with the tags
''' of its enclosing set.
''' </summary>
Friend Module modConstXML

    Public Const XMLOpenNoteTag As String = "<PROJECTNOTE>"
    Public Const XMLCloseNoteTag As String = "</PROJECTNOTE>"
    Public Const XMLOpenNoteSetTag As String = "<PROJECTNOTES>"
    Public Const XMLCloseNoteSetTag As String = "</PROJECTNOTES>"
    Public Const XMLOpenWCTag As String = "<WC>"
    Public Const XMLCloseWCTag As String = "</WC>"
    Public Const XMLOpenWCSetTag As String = "<WCLog>"
    Public Const XMLCloseWCSetTag As String = "</WCLog>"
End Module
