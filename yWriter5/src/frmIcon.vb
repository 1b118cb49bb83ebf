' Declares a Windows Forms form class, visible only within its assembly, that adds no members of
' its own.
Option Strict Off
Option Explicit On
Namespace yWriter5
Friend Class frmIcon
    Inherits System.Windows.Forms.Form
End Class
End Namespace
