''' <summary>
''' Minimal shape shared by project elements: a numeric ID and a title.
''' </summary>
Public Interface clsGenericYW4Iface
    Property ID() As Integer
    Property Title() As String
End Interface
