' Sets clsDgvTransMemTreeCell as the cell template through MyBase.CellTemplate, so the tree column
' paints level-coloured rows. Clone only casts the base copy, because the column keeps no extra
' fields.
Imports TreeGridViewVirtual

Public Class clsDgvTransMemTreeColumn
    Inherits TreeGridViewVirtual.TreeGridColumn

#Region "Constructors"

    Public Sub New()
        MyBase.New()

        MyBase.CellTemplate = New clsDgvTransMemTreeCell
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Dim dcgvCol As clsDgvTransMemTreeColumn

        dcgvCol = CType(MyBase.Clone, clsDgvTransMemTreeColumn)

        Return dcgvCol

    End Function

#End Region

End Class
