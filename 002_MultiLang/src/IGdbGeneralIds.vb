''' <summary>
''' Enumerable, indexable collection of string-ID rows that can be cleared, filtered by expression,
''' reached through its raw Rows, or searched by StringID.
''' </summary>
Interface IGdbGeneralIds
    Inherits IEnumerable

    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As IGdbGeneralIdsRow
    ReadOnly Property Rows() As Data.DataRowCollection
    Sub Clear()
    Function [Select](ByVal filterExpression As String) As IGdbGeneralIdsRow()
    Function FindByStringID(ByVal StringID As Integer) As IGdbGeneralIdsRow

End Interface
