' clsProgress: a progress holder; the tree only creates it (frmWordTarget), so it has no members yet.
Namespace Lorbeto

    Public Class clsProgress
    End Class

End Namespace
