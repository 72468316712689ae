Partial Friend Class clsListOfCheckboxListItem

    ''' <summary>
    ''' The item whose Text equals the given text, or Nothing.
    ''' </summary>
    Public Overloads Function Find(ByVal Text As String) As clsCheckboxListItem
        Return MyBase.Find(AddressOf New clsCheckboxListItemTextCompare(Text).Matches)
    End Function
End Class
