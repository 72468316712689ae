''' <summary>
''' Text row carrying a NeutralID beside its language. Every column except TextID has an Is...Null
''' check and a Set...Null setter, so any of them may hold no value.
''' </summary>
Interface IGdbGeneralTextsNeutralRow
    Property TextID() As Integer
    Property StringID() As Integer
    Property LanguageID() As Integer
    Property LanguageText() As String
    Property AcceleratorPosition() As Integer
    Property PreferredTranslation() As Boolean
    Property NeutralID() As Integer
    ''' <summary>
    ''' Read-only, with no null check, unlike the columns it sits among.
    ''' </summary>
    ReadOnly Property TextWithAccelerator() As String
    ''' <summary>
    ''' Call the matching Is...Null function before reading a column that may hold no value.
    ''' </summary>
    Function IsStringIDNull() As Boolean
    Sub SetStringIDNull()
    Function IsLanguageIDNull() As Boolean
    Sub SetLanguageIDNull()
    Function IsLanguageTextNull() As Boolean
    Sub SetLanguageTextNull()
    Function IsAcceleratorPositionNull() As Boolean
    Sub SetAcceleratorPositionNull()
    Function IsPreferredTranslationNull() As Boolean
    Sub SetPreferredTranslationNull()
    Function IsNeutralIDNull() As Boolean
    Sub SetNeutralIDNull()
End Interface
