' Checkbox grid column whose cells are clsDgvTickOrNothingCell. It holds the icon those cells draw
' for a true value, which starts as a small check-mark resource.
Imports System.Windows.Forms

Public Class clsDgvTickOrNothingColumn
    Inherits DataGridViewCheckBoxColumn

    Private mImageTrue As Icon

    Public Sub New()
        MyBase.CellTemplate = New clsDgvTickOrNothingCell
        mImageTrue = My.Resources.ImageResources.CheckMarkSmall
    End Sub

    Public Property ImageTrue() As Icon
        Get
            Return mImageTrue
        End Get

        Set(ByVal Value As Icon)
            mImageTrue = Value
        End Set
    End Property

    Public Overrides Function Clone() As Object
        Dim newColumn As clsDgvTickOrNothingColumn
        newColumn = CType(MyBase.Clone(), clsDgvTickOrNothingColumn)

        ' Copied by hand so a cloned column keeps an icon that was replaced after construction.
        newColumn.mImageTrue = mImageTrue

        Return newColumn
    End Function

End Class
