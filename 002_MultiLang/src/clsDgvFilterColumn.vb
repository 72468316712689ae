' Provides a grid column of two-state filter toggles drawn as icons: ImageFilter for True and
' ImageUnfilter for False. The column holds the icons and whether the right cell border is drawn.
' Its geometry properties give the icon span, which cells use both to place the icon and to
' hit-test clicks. A left click inside that span, or the Space key, negates the Boolean value and
' applies one shared new value across the selected rows.
Option Explicit On
Option Compare Binary

Imports System.ComponentModel

Public Class clsDgvFilterColumn
    Inherits DataGridViewColumn

    Private mImageFilter As Icon = My.Resources.ImageResources.filter
    Private mImageUnfilter As Icon = My.Resources.ImageResources.filter_red_cross
    Private mShowRightBorder As Boolean = False

#Region "Construction"
    ' CLS: Cls checks pass.
    Public Sub New()
        CellTemplate = New clsDgvFilterCell
    End Sub
#End Region

#Region "Properties"
    ' CLS: Cls checks pass.
    <Browsable(False)>
    Public Property ImageFilter As Icon
        Get
            Return mImageFilter
        End Get
        Set(value As Icon)
            mImageFilter = value
        End Set
    End Property

    ' CLS: Cls checks pass.
    <Browsable(False)>
    Public Property ImageUnfilter As Icon
        Get
            Return mImageUnfilter
        End Get
        Set(value As Icon)
            mImageUnfilter = value
        End Set
    End Property

    ' CLS: Cls checks pass.
    Public ReadOnly Property ImageWidth As Integer
        Get
            ' Placement and the clickable span use the unfilter icon's width for both icons. With
            ' a 60-pixel column and a 16-pixel icon, ImageLeft is 22 and ImageRight is 38.
            Return mImageUnfilter.Size.Width
        End Get
    End Property

    ' CLS: Cls checks pass.
    Public ReadOnly Property ImageLeft As Integer
        Get
            Return (Width - mImageUnfilter.Size.Width) \ 2
        End Get
    End Property

    ' CLS: Cls checks pass.
    Public ReadOnly Property ImageRight As Integer
        Get
            Return ImageLeft + mImageUnfilter.Size.Width
        End Get
    End Property

    ' CLS: Cls checks pass.
    Public Property ShowRightBorder() As Boolean
        Get
            Return mShowRightBorder
        End Get
        Set(value As Boolean)
            mShowRightBorder = value
        End Set
    End Property
#End Region

    ' CLS: Cls checks pass.
    Public Overrides Function Clone() As Object
        ' MyBase.Clone does not carry these fields, so the icons and border flag are copied by
        ' hand to keep clones identical.
        Dim col As clsDgvFilterColumn = MyBase.Clone

        col.mImageFilter = mImageFilter
        col.mImageUnfilter = mImageUnfilter
        col.mShowRightBorder = mShowRightBorder

        Return col
    End Function

End Class

Class clsDgvFilterCell
    Inherits DataGridViewCell

    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            Return GetType(Boolean)
        End Get
    End Property

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
        If value Is Nothing Then
            ' Returning False for Nothing keeps the formatted value of the declared Boolean type
            ' when the cell has no value.
            Return False
        Else
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter,
                                            formattedValueTypeConverter, context)
        End If
    End Function

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            MyBase.OnMouseClick(e)
            Dim col As clsDgvFilterColumn = OwningColumn

            ' The new value is the negation of the clicked row's value. If the clicked row is
            ' selected, every selected row receives it; otherwise only the clicked row changes.
            If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso
               e.X >= col.ImageLeft AndAlso e.X < col.ImageRight Then

                ' Change the value of the cell.
                Dim newValue As Boolean = Not GetValue(e.RowIndex)

                ' The new value should apply to all selected cells in the same column
                ' as the current hot-tracked cell.
                If Me.DataGridView.Rows(e.RowIndex).Selected Then
                    ' Another row selected - change all selected rows to have same value.
                    For Each selRow As DataGridViewRow In Me.DataGridView.SelectedRows
                        ' All rows are given one shared value instead of each being negated, so a
                        ' mixed selection becomes uniform.
                        SetValue(selRow.Index, newValue)
                        Me.DataGridView.InvalidateCell(ColumnIndex, selRow.Index)
                    Next
                Else
                    ' No other rows selected - change only this row.
                    SetValue(e.RowIndex, newValue)
                End If
            End If
        Catch ex As Exception
            Using frm As New frmError
                frm.ShowError(ex, "Error in Checkbox cell")
            End Using
        End Try
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal rowIndex As Integer)
        Try
            MyBase.OnKeyDown(e, rowIndex)

            If e.KeyCode = System.Windows.Forms.Keys.Space Then
                Dim isFirst As Boolean = True
                Dim newValue As Boolean

                ' Change the value of the cell.
                For Each selectedRow As DataGridViewRow In Me.DataGridView.SelectedRows
                    ' Space takes its new value from the first selected row only. If the first row
                    ' is True and the second False, both become False.
                    If isFirst Then
                        newValue = Not GetValue(selectedRow.Index)
                        isFirst = False
                    End If

                    SetValue(selectedRow.Index, newValue)
                    Me.DataGridView.InvalidateCell(ColumnIndex, selectedRow.Index)
                Next
            End If
        Catch ex As Exception
            Using frm As New frmError
                frm.ShowError(ex, "Error in Checkbox cell")
            End Using
        End Try
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As Graphics,
                                  ByVal clipBounds As Rectangle,
                                  ByVal cellBounds As Rectangle,
                                  ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates,
                                  ByVal value As Object, ByVal formattedValue As Object,
                                  ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle,
                                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle,
                                  ByVal paintParts As DataGridViewPaintParts)
        If rowIndex >= 0 Then
            Dim col As clsDgvFilterColumn = TryCast(OwningColumn, clsDgvFilterColumn)
            Dim theIcon As Icon = Nothing

            ' BeginContainer saves the graphics state so the clip set to the cell bounds can be
            ' undone once the cell is drawn.
            Dim cs As Drawing2D.GraphicsContainer = graphics.BeginContainer
            graphics.SetClip(cellBounds)

            'Paint the cell background.
            If (elementState And DataGridViewElementStates.Selected) <> 0 Then
                graphics.Clear(cellStyle.SelectionBackColor)
            Else
                graphics.Clear(cellStyle.BackColor)
            End If

            ' Suppress the right border if wanted.
            If col IsNot Nothing AndAlso (Not col.ShowRightBorder) Then
                ' Unless ShowRightBorder is set, the right edge is removed from the border style
                ' passed to PaintBorder.
                advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            End If

            ' Paint the border.
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

            ' Without a clsDgvFilterColumn owner no icon is chosen, so only the background and
            ' border are drawn.
            If col IsNot Nothing Then
                ' CBool turns Nothing into False, so a cell with no value shows the unfilter icon.
                If CBool(value) Then
                    ' Ticked.
                    theIcon = col.ImageFilter
                Else
                    ' Unticked
                    theIcon = col.ImageUnfilter
                End If
            End If

            If theIcon IsNot Nothing Then
                ' The icon is centred vertically with (Y + Bottom - Height) / 2. A cell from Y 0
                ' to 21 with a 16-pixel icon gives 2.5, which Convert.ToInt32 rounds to the even
                ' value 2.
                graphics.DrawIcon(theIcon, cellBounds.X + col.ImageLeft, Convert.ToInt32((cellBounds.Y + cellBounds.Bottom - theIcon.Height) / 2))
            End If

            ' EndContainer restores the clip and any other state saved by BeginContainer, so later
            ' painting by the grid is not limited to this cell.
            graphics.EndContainer(cs)

        End If
    End Sub
End Class
