''' <summary>
''' Enumerable, indexable collection of translation-memory rows with clearing and expression
''' filtering; no add or find methods.
''' </summary>
Interface IGdbTranslationMemory
    Inherits IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IGdbTranslationMemoryRow
    ReadOnly Property Rows() As Data.DataRowCollection
    Sub Clear()
    Function [Select](ByVal filterExpression As String) As IGdbTranslationMemoryRow()
End Interface
