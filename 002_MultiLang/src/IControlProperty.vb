''' <summary>
''' Read-only description of one control property: component, name, string ID, resource name, and
''' selected and hidden flags.
''' </summary>
Interface IControlProperty
    ReadOnly Property Component() As String
    ReadOnly Property Name() As String
    ReadOnly Property StringID() As Integer
    ReadOnly Property Selected() As Boolean
    ReadOnly Property ResourceName() As String
    ReadOnly Property Hidden() As Boolean
End Interface
