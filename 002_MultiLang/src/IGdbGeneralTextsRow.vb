''' <summary>
''' One string's text in one language, with links to its string-ID, language and neutral-text rows.
''' Only AcceleratorPosition has a null check here, and DeleteMe removes the row itself.
''' </summary>
Interface IGdbGeneralTextsRow
    Property TextID() As Integer
    Property StringID() As Integer
    Property LanguageID() As Integer
    Property LanguageText() As String
    Property AcceleratorPosition() As Integer
    Property PreferredTranslation() As Boolean
    Property GeneralIdsRow() As IGdbGeneralIdsRow
    Property LanguagesRow() As IGdbLanguagesRow
    Property GeneralTextsNeutralRow() As IGdbGeneralTextsNeutralRow
    ''' <summary>
    ''' Read-only; the text and accelerator position are the members that can be set.
    ''' </summary>
    ReadOnly Property TextWithAccelerator() As String
    Function IsAcceleratorPositionNull() As Boolean
    Sub SetAcceleratorPositionNull()
    Sub DeleteMe()
End Interface
