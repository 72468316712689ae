''' <summary>
''' Provides a text column whose cells show a CultureInfo's display name, or the column's
''' DefaultLanguage in grey when a cell holds no culture. The column stores the default, and each
''' cell reads it through OwningColumn each time it formats. Clone copies the default so that copies
''' of the column keep the same fallback.
''' </summary>
Public Class clsDgvCultureInfoColumn
    Inherits DataGridViewTextBoxColumn

    Private mDefaultLanguage As Globalization.CultureInfo = Nothing

    Public Sub New()
        CellTemplate = New clsDgvCultureInfoCell
    End Sub

    Public Overrides Function Clone() As Object
        Dim c As clsDgvCultureInfoColumn = MyBase.Clone
        c.DefaultLanguage = mDefaultLanguage
        Return c
    End Function

    Public Property DefaultLanguage As Globalization.CultureInfo
        Get
            Return mDefaultLanguage
        End Get
        Set(value As Globalization.CultureInfo)
            mDefaultLanguage = value
        End Set
    End Property

End Class

Public Class clsDgvCultureInfoCell
    Inherits DataGridViewTextBoxCell

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object

        ' A value that is not a CultureInfo, including Nothing, is treated like an empty cell and
        ' falls back to the column default.
        Dim ci As Globalization.CultureInfo = TryCast(value, Globalization.CultureInfo)

        If ci IsNot Nothing Then
            ' An explicit culture is drawn in black, so it stands apart from the grey inherited
            ' default.
            cellStyle.ForeColor = Color.Black
            cellStyle.SelectionForeColor = Color.Black
            Return ci.DisplayName
        Else
            Dim col As clsDgvCultureInfoColumn = TryCast(OwningColumn, clsDgvCultureInfoColumn)
            ci = col.DefaultLanguage
            If ci IsNot Nothing Then
                cellStyle.ForeColor = Color.DarkGray
                cellStyle.SelectionForeColor = Color.WhiteSmoke
                Return ci.DisplayName
            Else
                Return ""
            End If
        End If
    End Function

End Class
