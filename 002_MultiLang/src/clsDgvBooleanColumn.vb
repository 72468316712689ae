' Column type for clsDgvBooleanCell. It installs that cell as its template and holds the settings
' the cell reads while painting: the false and true icons, which default to small cross and check
' mark resources, and whether the right border is drawn. Clone carries these settings over to
' copies.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class clsDgvBooleanColumn
    Inherits DataGridViewCheckBoxColumn

    Dim mImageFalse As Icon = My.Resources.ImageResources.RedCrossSmall
    Dim mImageTrue As Icon = My.Resources.ImageResources.CheckMarkSmall
    ''' <summary>
    ''' True by default, so the right border is drawn unless turned off.
    ''' </summary>
    Dim mShowRightBorder As Boolean = True

    Public Sub New()
        Me.CellTemplate = New clsDgvBooleanCell()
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

    Public Property ShowRightBorder() As Boolean
        Get
            Return mShowRightBorder
        End Get
        Set(ByVal Value As Boolean)
            mShowRightBorder = Value
        End Set
    End Property

    ''' <summary>
    ''' The base Clone builds a fresh column, so without these assignments a copy would fall back to
    ''' the default icons and border setting.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim lclsDgvBooleanColumn As clsDgvBooleanColumn

        lclsDgvBooleanColumn = CType(MyBase.Clone, clsDgvBooleanColumn)
        lclsDgvBooleanColumn.mImageFalse = mImageFalse
        lclsDgvBooleanColumn.mImageTrue = mImageTrue
        lclsDgvBooleanColumn.mShowRightBorder = mShowRightBorder
        Return lclsDgvBooleanColumn
    End Function

End Class
