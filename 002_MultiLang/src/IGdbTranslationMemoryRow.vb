''' <summary>
''' Read-only row pairing a word with an original text in one language and a target text in another,
''' giving IDs and names for both the old and the new language.
''' </summary>
Interface IGdbTranslationMemoryRow
    ReadOnly Property TextID() As Integer
    ReadOnly Property StringID() As Integer
    ReadOnly Property WordID() As Integer
    ReadOnly Property WordText() As String
    ReadOnly Property NewLanguageID() As Integer
    ReadOnly Property OldLanguageID() As Integer
    ReadOnly Property NewLanguageName() As String
    ReadOnly Property OldLanguageName() As String
    ReadOnly Property OriginalText() As String
    ReadOnly Property TargetText() As String
    ''' <summary>
    ''' Each of the ten columns has its own null check, so any of them may be absent and should be
    ''' checked before reading.
    ''' </summary>
    Function IsTextIDNull() As Boolean
    Function IsStringIDNull() As Boolean
    Function IsWordIDNull() As Boolean
    Function IsWordTextNull() As Boolean
    Function IsNewLanguageIDNull() As Boolean
    Function IsOldLanguageIDNull() As Boolean
    Function IsNewLanguageNameNull() As Boolean
    Function IsOldLanguageNameNull() As Boolean
    Function IsOriginalTextNull() As Boolean
    Function IsTargetTextNull() As Boolean
End Interface
