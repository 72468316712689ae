''' <summary>
''' Node of the translation memory grid: on level 1 one or more words of the original text
''' (NumberOfWords of them), on level 2 a stored text containing them with its translation.
''' </summary>
Friend Class clsTransMemoryGridItem
    Inherits TreeGridViewVirtual.TreeGridNode

    Public Property OriginalText As String = ""
    Public Property Translation As String = ""
    Public Property NumberOfWords As Integer
    ''' <summary>TextID of the translation in the global database.</summary>
    Public Property TextIDInTargetLanguage As Integer = -1
    Public Property StringID As Integer = -1

    ''' <summary>
    ''' Sorts word nodes with the most words first; equal counts by original text.
    ''' </summary>
    Public Shared Function CompareNumberOfWordsDesc(ByVal x As TreeGridViewVirtual.TreeGridNode, ByVal y As TreeGridViewVirtual.TreeGridNode) As Integer
        Dim ix As clsTransMemoryGridItem = CType(x, clsTransMemoryGridItem)
        Dim iy As clsTransMemoryGridItem = CType(y, clsTransMemoryGridItem)
        Dim Result As Integer = iy.NumberOfWords.CompareTo(ix.NumberOfWords)
        If Result = 0 Then Result = String.Compare(ix.OriginalText, iy.OriginalText, StringComparison.CurrentCultureIgnoreCase)
        Return Result
    End Function

End Class
