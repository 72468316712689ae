''' <summary>
''' Tree-grid node for one row comparing a language's global text with its project text, together
''' with the action chosen for that row. Both IDs and both accelerator positions start at -1, Action
''' starts at actionNull, and FontSize starts at 8.
''' </summary>
Friend Class clsGlobalSyncGridRow
    Inherits TreeGridViewVirtual.TreeGridNode

    Public GlobalLangID As Integer = -1
    Public IetfTag As String = ""
    Public GlobalTextID As Integer = -1
    Public ProjectAccelPos As Integer = -1
    Public GlobalAccelPos As Integer = -1
    Public Action As enumAction = enumAction.actionNull
    Public GlobalLangName As String = ""
    Public ProjectLangName As String = ""
    Public GlobalText As String = ""
    Public ProjectText As String = ""
    Public FontName As String = ""
    Public FontSize As Integer = 8

    Public Enum enumAction
        actionNone
        actionNotEqual
        actionToGlobal
        actionToProject
        actionAlternative
        actionNewAlternative
        actionNewDisabled
        actionSame
        actionNull
    End Enum
End Class
