''' <summary>
''' Row for one string ID, linking it to its original language row and a neutral text row; only
''' OriginalLanguage has a null check.
''' </summary>
Interface IGdbGeneralIdsRow
    Property StringID() As Integer
    Property OriginalLanguage() As Integer
    Property LanguagesRow() As IGdbLanguagesRow
    Property GeneralTextsNeutralRow() As IGdbGeneralTextsNeutralRow
    Function IsOriginalLanguageNull() As Boolean
    Sub SetOriginalLanguageNull()
End Interface
