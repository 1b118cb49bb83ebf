''' <summary>
''' One part of a message. Text fields start as "" rather than Nothing, and Size starts at 0.
''' </summary>
Public Class clsMimeType
    Private Const Modulename As String = "clsMimeType"

    Public ContentType As String = ""       'Contains the MIME content of this part, "text", "image", etc
    Public Content As String = ""           'Contains the content of this part; base64 encoded, for example
    Public Filename As String = ""          'Contains "filename" this part, if available. Or "" if not available.
    Public SectionName As String = ""       'Contains "name" of this part, if available. Or "" if not available
    Public Encoding As String = ""          'Contains how content is encoded
    Public Charset As String = ""           'Contains charset of content
    Public Format As String = ""            'Contains text format
    Public Size As Integer 'For a single item, size

End Class
