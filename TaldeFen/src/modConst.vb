''' <summary>
''' Mail header names: custom X- headers for replied, read, tags, priority and receive date, plus
''' In-Reply-To.
''' </summary>
Module modConst
    Public Const YMAILREPLIEDHEADER = "X-Message-Replied"
    Public Const YMAILREADHEADER = "X-Message-Read"
    Public Const YMAILTAGSHEADER = "X-Message-Tags"
    Public Const YMAILPRIORITYHEADER = "X-Message-HighPriority"
    Public Const YMAILRCVDATEHEADER = "X-Receive-Date"
    Public Const INREPLYTOHEADER = "In-Reply-To"
End Module
