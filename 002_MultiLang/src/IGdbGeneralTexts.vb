''' <summary>
''' Collection of text rows, each holding one string's text in one language. Rows can be indexed,
''' enumerated, filtered by expression, cleared, added from parent rows, or found by TextID.
''' </summary>
Interface IGdbGeneralTexts
    Inherits IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IGdbGeneralTextsRow
    ReadOnly Property Rows() As Data.DataRowCollection
    Sub Clear()
    Function [Select](ByVal filterExpression As String) As IGdbGeneralTextsRow()
    ''' <summary>
    ''' The new row takes its string and language from the two parent rows passed in, not from
    ''' integer keys, and TextID is not a parameter.
    ''' </summary>
    Function AddGeneralTextsRow( _
                    ByVal parentGeneralIdsRow As IGdbGeneralIdsRow, _
                    ByVal parentLanguagesRow As IGdbLanguagesRow, _
                    ByVal LanguageText As String, _
                    ByVal AcceleratorPosition As Integer, _
                    ByVal PreferredTranslation As Boolean _
                ) As IGdbGeneralTextsRow
    Function FindByTextID(ByVal TextID As Integer) As IGdbGeneralTextsRow

    ''' <summary>
    ''' Read-only limit exposed beside the rows; callers can check LanguageText length against it.
    ''' </summary>
    ReadOnly Property MaxTextLength() As Integer

End Interface
