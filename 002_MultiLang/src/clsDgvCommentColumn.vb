' A text column whose cells come from a clsDgvCommentCell template; Clone adds nothing, because
' the column has no fields of its own.
Imports System
Imports System.Windows.Forms

Public Class clsDgvCommentColumn
    Inherits DataGridViewTextBoxColumn

    Public Sub New()
        Me.CellTemplate = New clsDgvCommentCell()
    End Sub

    Public Overrides Function Clone() As Object
        Dim lclsDgvCommentColumn As clsDgvCommentColumn

        lclsDgvCommentColumn = CType(MyBase.Clone, clsDgvCommentColumn)
        Return lclsDgvCommentColumn
    End Function

End Class
