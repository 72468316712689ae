''' <summary>
''' Holds one text and tests whether a checkbox item's Text equals it.
''' </summary>
Friend Class clsCheckboxListItemTextCompare

    Sub New(ByVal Pattern As String)
        mText = Pattern
    End Sub
    Function Matches(ByVal Item As clsCheckboxListItem) As Boolean
        Return Item.Text = mText
    End Function

    Private mText As String
End Class
