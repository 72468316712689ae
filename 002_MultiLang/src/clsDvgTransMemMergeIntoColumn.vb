' Text grid column that gives its cells the translation memory merge painting. Clone only casts
' the base clone because the column keeps no fields of its own.
Imports System.Windows.Forms

Public Class clsDvgTransMemMergeIntoColumn
    Inherits DataGridViewTextBoxColumn

    Public Sub New()
        MyBase.CellTemplate = New clsDvgTransMemMergeIntoCell
    End Sub

    Public Overrides Function Clone() As Object
        Dim newColumn As clsDvgTransMemMergeIntoColumn
        newColumn = CType(MyBase.Clone(), clsDvgTransMemMergeIntoColumn)

        'Return a reference to the newly created column.
        Return newColumn
    End Function
End Class
