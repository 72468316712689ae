''' <summary>
''' Orders strings ignoring case by handing each comparison to the default CaseInsensitiveComparer.
''' </summary>
Friend Class clsCaseInsensitive
    Implements IComparer(Of String)

    ' Compares two strings ignoring case
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements IComparer(Of String).Compare
        Return CaseInsensitiveComparer.Default.Compare(x, y)
    End Function
End Class
