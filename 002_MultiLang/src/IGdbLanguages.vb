''' <summary>
''' Table of known languages, indexable and enumerable, with filtering, adding, and lookups by
''' numeric LanguageID or by IETF tag string.
''' </summary>
Interface IGdbLanguages
    Inherits IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IGdbLanguagesRow
    ReadOnly Property Rows() As Data.DataRowCollection
    Sub Clear()
    Function [Select](ByVal filterExpression As String) As IGdbLanguagesRow()
    ''' <summary>
    ''' Works as a pair with SaveSelected over the rows' Selected flags.
    ''' </summary>
    Sub RestoreSelected()
    Sub SaveSelected()
    ''' <summary>
    ''' Takes every stored column of a language row, including NeutralID and ColumnNumber, and
    ''' returns the new row; Selected is not among the parameters.
    ''' </summary>
    Function AddLanguagesRow( _
                    ByVal LanguageID As Integer, _
                    ByVal LanguageName As String, _
                    ByVal NeutralID As Integer, _
                    ByVal ColumnNumber As Integer, _
                    ByVal PreferredFont As String, _
                    ByVal PreferredSize As Integer, _
                    ByVal IetfLanguageTag As String _
                ) As IGdbLanguagesRow
    Function FindByLanguageID(ByVal LanguageID As Integer) As IGdbLanguagesRow
    ''' <summary>
    ''' Looks up by the string tag rather than the numeric LanguageID.
    ''' </summary>
    Function FindByIetfTag(ByVal IetfTag As String) As IGdbLanguagesRow

End Interface
