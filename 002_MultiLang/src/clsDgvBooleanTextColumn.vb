' Column type for clsDgvBooleanTextCell. It installs that cell as its template and holds the true
' and false icons, which default to the small check mark and cross resources. ImageLeft and
' ImageRight give the horizontal span the cell keeps for its icon, computed from the column's
' inherited left padding and the true icon's width. Clone copies both icons to the new column.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class clsDgvBooleanTextColumn
    Inherits DataGridViewTextBoxColumn

    Dim mImageFalse As Icon = My.Resources.ImageResources.RedCrossSmall
    Dim mImageTrue As Icon = My.Resources.ImageResources.CheckMarkSmall

    Public Sub New()
        Me.CellTemplate = New clsDgvBooleanTextCell()
    End Sub

    <Browsable(False)> _
    Public Property ImageFalse() As Icon
        Get
            Return mImageFalse
        End Get
        Set(ByVal Value As Icon)
            mImageFalse = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property ImageTrue() As Icon
        Get
            Return mImageTrue
        End Get
        Set(ByVal Value As Icon)
            mImageTrue = Value
        End Set
    End Property

    Public ReadOnly Property ImageWidth() As Integer
        Get
            Return mImageTrue.Size.Width
        End Get
    End Property

    Public ReadOnly Property ImageLeft() As Integer
        Get
            ' Sits 3 pixels inside the inherited left padding; for example, padding 2 gives 5.
            Return Me.InheritedStyle.Padding.Left + 3
        End Get
    End Property

    Public ReadOnly Property ImageRight() As Integer
        Get
            ' Uses the true icon's width. For example, ImageLeft 5 and a 16-pixel icon give 21,
            ' which the cell uses as its text padding.
            Return ImageLeft + mImageTrue.Size.Width
        End Get
    End Property

    ''' <summary>
    ''' The base Clone builds a fresh column, so the icons are copied here to keep them on the copy.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim lclsDgvBooleanTextColumn As clsDgvBooleanTextColumn

        lclsDgvBooleanTextColumn = CType(MyBase.Clone, clsDgvBooleanTextColumn)
        lclsDgvBooleanTextColumn.mImageFalse = mImageFalse
        lclsDgvBooleanTextColumn.mImageTrue = mImageTrue
        Return lclsDgvBooleanTextColumn
    End Function
End Class
