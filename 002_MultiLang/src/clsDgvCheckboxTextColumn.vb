' Installs clsDgvCheckboxTextCell as its cell template and supplies its icons through read-only
' properties. It also supplies the icon's horizontal span, measured from the column's inherited
' left padding, which cells use both to hit-test clicks and to indent their text.
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class clsDgvCheckboxTextColumn
    Inherits DataGridViewTextBoxColumn

#Region "Declarations"

    Private mImageUnchecked As Icon = My.Resources.ImageResources.UnChecked
    Private mImageChecked As Icon = My.Resources.ImageResources.Checked

#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()

        CellTemplate = New clsDgvCheckboxTextCell

    End Sub

#End Region


#Region "Properties"

    Public ReadOnly Property ImageUnchecked As Icon
        Get
            Return mImageUnchecked
        End Get
    End Property

    Public ReadOnly Property ImageChecked As Icon
        Get
            Return mImageChecked
        End Get
    End Property

    Public ReadOnly Property ImageWidth As Integer
        Get
            Return mImageChecked.Size.Width
        End Get
    End Property

    ''' <summary>
    ''' The icon starts 3 pixels inside the left padding. For example, padding 2 gives ImageLeft 5,
    ''' and with a 16-pixel icon ImageRight is 21.
    ''' </summary>
    Public ReadOnly Property ImageLeft As Integer
        Get
            Return InheritedStyle.Padding.Left + 3
        End Get
    End Property

    Public ReadOnly Property ImageRight As Integer
        Get
            ' The cell uses this value as its text padding, so the text begins right after the
            ' icon.
            Return ImageLeft + mImageChecked.Size.Width
        End Get
    End Property

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Dim dgvCol As clsDgvCheckboxTextColumn

        dgvCol = CType(MyBase.Clone, clsDgvCheckboxTextColumn)

        ' Clone copies the icon references, so copies share the same Icon objects.
        dgvCol.mImageUnchecked = mImageUnchecked
        dgvCol.mImageChecked = mImageChecked

        Return dgvCol

    End Function

#End Region

End Class
