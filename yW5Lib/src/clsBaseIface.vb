''' <summary>
''' Declares what an implementer exposes (fields as properties, tag and alias splitting, note and
''' tag-filter tests, save notification, and XML write, read and reset) so clsGenericBase can hold
''' any implementer by ID.
''' </summary>
Public Interface clsBaseIface
    Property ID() As Integer
    Property Title() As String
    Property Unused() As Boolean
    Property Tags() As String
    Property SortOrder() As Integer
    Property AKA() As String
    Property ImageFile() As String
    Property DescText() As String
    Property Notes() As String

    ReadOnly Property AKAArray() As String()
    ReadOnly Property SplitTags() As String()

    Function HasNote() As Boolean
    Function PassesTagFilter(ByVal TagFilter As String) As Boolean

    Sub TriggerSaveEvent()
    Sub Save()

    Function BaseDataAsXML() As String
    Function BaseCreateFromXML(ByVal XMLData As String) As Boolean
    Sub BaseClear()
End Interface
