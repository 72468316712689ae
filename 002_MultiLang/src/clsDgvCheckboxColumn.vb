' Installs clsDgvCheckboxCell as its cell template and holds the settings those cells read for hit
' testing and drawing: the checked and unchecked icons, the right-border switch, and the icon's
' horizontal span. Clone carries these fields over, so copies of the column behave the same.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class clsDgvCheckboxColumn
    Inherits DataGridViewColumn


#Region "Declarations"

    ''' <summary>
    ''' The default icons are loaded from resources, and the properties below can replace them.
    ''' </summary>
    Private mImageUnchecked As Icon = My.Resources.ImageResources.UnChecked
    Private mImageChecked As Icon = My.Resources.ImageResources.Checked
    Private mShowRightBorder As Boolean = False

#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()

        CellTemplate = New clsDgvCheckboxCell

    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' Browsable(False) keeps the icon out of the designer's property grid.
    ''' </summary>
    <Browsable(False)>
    Public Property ImageUnchecked As Icon
        Get
            Return mImageUnchecked
        End Get
        Set(value As Icon)
            mImageUnchecked = value
        End Set
    End Property

    <Browsable(False)>
    Public Property ImageChecked As Icon
        Get
            Return mImageChecked
        End Get
        Set(value As Icon)
            mImageChecked = value
        End Set
    End Property

    Public ReadOnly Property ImageWidth As Integer
        Get
            Return mImageChecked.Size.Width
        End Get
    End Property

    ''' <summary>
    ''' The checked icon is centred in the column width using integer division. For example, Width
    ''' 60 and an icon width of 16 give (60-16)\2 = 22.
    ''' </summary>
    Public ReadOnly Property ImageLeft As Integer
        Get
            Return (Width - mImageChecked.Size.Width) \ 2
        End Get
    End Property

    ''' <summary>
    ''' Continuing the example, 22+16 = 38. The cell accepts clicks with X from 22 through 37. Both
    ''' edges use the checked icon's width, even when the unchecked icon is drawn.
    ''' </summary>
    Public ReadOnly Property ImageRight As Integer
        Get
            Return ImageLeft + mImageChecked.Size.Width
        End Get
    End Property

    Public Property ShowRightBorder As Boolean
        Get
            Return mShowRightBorder
        End Get
        Set(value As Boolean)
            mShowRightBorder = value
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Dim dgvCol As clsDgvCheckboxColumn

        dgvCol = CType(MyBase.Clone, clsDgvCheckboxColumn)

        ' Only references are copied, so the original and the clone share the same Icon objects.
        dgvCol.mImageUnchecked = mImageUnchecked
        dgvCol.mImageChecked = mImageChecked
        dgvCol.mShowRightBorder = mShowRightBorder

        Return dgvCol

    End Function

#End Region

End Class
