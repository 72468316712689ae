''' <summary>
''' Language identity given by IETF tag, LCID and name; only ColumnNumber is writable.
''' </summary>
Interface ILanguage
    ReadOnly Property IetfTag() As String
    ReadOnly Property LCID() As Integer
    ReadOnly Property Name() As String
    Property ColumnNumber() As Integer
End Interface
