' Typed list of checkbox items that also reports whether Find returns an item for a given text.
Partial Friend Class clsListOfCheckboxListItem
    Inherits System.Collections.Generic.List(Of clsCheckboxListItem)

    Public Overloads Function Contains(ByVal Text As String) As Boolean
        Return Not (Me.Find(Text) Is Nothing)
    End Function
End Class
