''' <summary>
''' One word in one neutral language, with an Ignored flag.
''' </summary>
Interface IGdbWordsRow
    Property WordID() As Integer
    Property NeutralLanguageID() As Integer
    Property WordText() As String
    Property Ignored() As Boolean
End Interface
