' clsProgress: a progress holder; frmWordTarget only creates it, so it has no members.
Namespace Lorbeto

    Public Class clsProgress
    End Class

End Namespace
