''' <summary>
''' Enumerable, indexable collection of text rows that carry a neutral language ID, with clearing
''' and expression filtering only.
''' </summary>
Interface IGdbGeneralTextsNeutral
    Inherits IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IGdbGeneralTextsNeutralRow
    ReadOnly Property Rows() As Data.DataRowCollection
    Sub Clear()
    Function [Select](ByVal filterExpression As String) As IGdbGeneralTextsNeutralRow()

End Interface
