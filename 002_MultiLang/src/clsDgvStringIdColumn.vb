''' <summary>
''' Uses clsDgvStringIdCell as its cell template. Clone only casts the base copy, because the column
''' holds no fields of its own.
''' </summary>
Public Class clsDgvStringIdColumn
    Inherits DataGridViewTextBoxColumn

#Region "Constructors"

    Public Sub New()
        CellTemplate = New clsDgvStringIdCell
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Dim dgvCol As clsDgvStringIdColumn

        dgvCol = CType(MyBase.Clone, clsDgvStringIdColumn)

        Return dgvCol

    End Function

#End Region

End Class
