''' <summary>
''' A string ID of a translation store, with its comment and its resource name (empty when the
''' string is not a named resource).
''' </summary>
Interface IStringID
    ReadOnly Property ID() As Integer
    ReadOnly Property Comment() As String
    ReadOnly Property ResourceName() As String
End Interface
