''' <summary>
''' Enumerable, indexable collection of word rows with clearing and expression filtering only.
''' </summary>
Interface IGdbWords
    Inherits IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IGdbWordsRow
    ReadOnly Property Rows() As Data.DataRowCollection
    Sub Clear()
    Function [Select](ByVal filterExpression As String) As IGdbWordsRow()

End Interface
