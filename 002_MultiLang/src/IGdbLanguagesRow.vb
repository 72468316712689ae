''' <summary>
''' One language: ID, name, neutral ID, display column, preferred font and size, and IETF tag.
''' </summary>
Interface IGdbLanguagesRow
    Property LanguageID() As Integer
    Property LanguageName() As String
    Property NeutralID() As Integer
    Property ColumnNumber() As Integer
    Property PreferredFont() As String
    Property PreferredSize() As Integer
    Property IetfLanguageTag() As String
    ''' <summary>
    ''' Only ColumnNumber, PreferredFont and PreferredSize have null checks here.
    ''' </summary>
    Function IsColumnNumberNull() As Boolean
    Sub SetColumnNumberNull()
    Function IsPreferredFontNull() As Boolean
    Sub SetPreferredFontNull()
    Function IsPreferredSizeNull() As Boolean
    Sub SetPreferredSizeNull()
    ''' <summary>
    ''' Has no null check and no matching parameter in AddLanguagesRow.
    ''' </summary>
    Property Selected() As Boolean

End Interface
