' Provides a grid column whose cells hold an enumExtendedCheckboxValue and draw one of four icons
' for it instead of a check box. The column owns the icons, the click-behaviour flag and the icon
' geometry, and each cell reads these through OwningColumn when painting and when hit-testing a
' click. Clicking inside the icon span, or pressing Space, toggles the AlwaysTrue flag on selected
' rows whose value has the Unchecked flag set. When RaiseClickEvent is set, a click raises
' CellContentClick instead.
Option Explicit On
Option Compare Binary

#Region "Extended Checkbox Column"

Public Class clsDgvExtendedCheckboxColumn
    Inherits DataGridViewColumn

    Private mImageUnchecked As Icon = My.Resources.ImageResources.UnChecked
    Private mImageChecked As Icon = My.Resources.ImageResources.Checked
    Private mImageFalse As Icon = My.Resources.ImageResources.RedCrossSmall
    Private mImageTrue As Icon = My.Resources.ImageResources.CheckMarkSmall
    ''' <summary>
    ''' When True, a click on the icon raises CellContentClick and changes no value, so any change
    ''' is left to the handler of that event.
    ''' </summary>
    Private mRaiseClickEvent As Boolean = False

#Region "Construction"
    ' CLS: Cls checks pass.
    Public Sub New()
        CellTemplate = New clsDgvExtendedCheckboxCell
    End Sub
#End Region

#Region "Properties"
    ' CLS: Cls checks pass.
    Public Property RaiseClickEvent() As Boolean
        Get
            Return mRaiseClickEvent
        End Get
        Set(value As Boolean)
            mRaiseClickEvent = value
        End Set
    End Property

    ' CLS: Cls checks pass.
    Public Property ImageUnchecked As Icon
        Get
            Return mImageUnchecked
        End Get
        Set(value As Icon)
            mImageUnchecked = value
        End Set
    End Property

    ' CLS: Cls checks pass.
    Public Property ImageChecked As Icon
        Get
            Return mImageChecked
        End Get
        Set(value As Icon)
            mImageChecked = value
        End Set
    End Property

    ' CLS: Cls checks pass.
    Public Property ImageFalse As Icon
        Get
            Return mImageFalse
        End Get
        Set(value As Icon)
            mImageFalse = value
        End Set
    End Property

    Public Property ImageTrue As Icon
        Get
            Return mImageTrue
        End Get
        Set(value As Icon)
            mImageTrue = value
        End Set
    End Property

    ' CLS: Cls checks pass.
    Public ReadOnly Property ImageWidth As Integer
        Get
            ' The width, placement and clickable span of every icon come from the checked icon, so
            ' icons of other sizes are positioned by its width rather than their own.
            Return mImageChecked.Size.Width
        End Get
    End Property

    ' CLS: Cls checks pass.
    Public ReadOnly Property ImageLeft As Integer
        Get
            ' The left offset centres the checked icon in the column. With a Width of 40 and a
            ' 16-pixel icon, (40 - 16) \ 2 = 12, and ImageRight is 28. Integer division drops the
            ' half pixel when the difference is odd.
            Return (Width - mImageChecked.Size.Width) \ 2
        End Get
    End Property

    ' CLS: Cls checks pass.
    Public ReadOnly Property ImageRight As Integer
        Get
            Return ImageLeft + mImageChecked.Size.Width
        End Get
    End Property

#End Region

    ' CLS: Cls checks pass.
    Public Overrides Function Clone() As Object
        ' MyBase.Clone does not carry these custom fields, so the icons and click flag are copied
        ' by hand. Any field left out here would revert to its initializer value in the clone.
        Dim col As clsDgvExtendedCheckboxColumn = MyBase.Clone

        col.mImageUnchecked = mImageUnchecked
        col.mImageChecked = mImageChecked
        col.mImageFalse = mImageFalse
        col.mImageTrue = mImageTrue
        col.mRaiseClickEvent = mRaiseClickEvent

        Return col
    End Function

End Class

Friend Class clsDgvExtendedCheckboxCell
    Inherits DataGridViewCell

    ' CLS: Cls checks pass.
    Public Overrides ReadOnly Property FormattedValueType() As Type
        Get
            ' The formatted value is declared Boolean. GetFormattedValue returns False for a
            ' Nothing value, so a row without a value still formats.
            Return GetType(Boolean)
        End Get
    End Property

    ' CLS: Cls checks pass.
    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
        If value Is Nothing Then
            Return False
        Else
            Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter,
                                            formattedValueTypeConverter, context)
        End If
    End Function

    ' CLS: Cls checks pass.
    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Try
            MyBase.OnMouseClick(e)
            Dim col As clsDgvExtendedCheckboxColumn = OwningColumn

            ' Only values carrying the Unchecked flag can be edited. For any other value the click
            ' does nothing.
            Dim currentValue As enumExtendedCheckboxValue = GetValue(e.RowIndex)
            If (currentValue And enumExtendedCheckboxValue.Unchecked) <> 0 Then
                ' e.X is measured from the cell's left edge, so the hit test uses the column's
                ' icon span. In the 40-pixel example that is X from 12 up to 27.
                If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso
                   e.X >= col.ImageLeft AndAlso e.X < col.ImageRight Then

                    If col.RaiseClickEvent Then
                        RaiseCellContentClick(New DataGridViewCellEventArgs(Me.ColumnIndex, e.RowIndex))
                    Else
                        ' Change the value of the cell.
                        Dim newValue As enumExtendedCheckboxValue
                        ' Only the AlwaysTrue flag is toggled and the other bits are kept, so a
                        ' second click restores the original value.
                        If (currentValue And enumExtendedCheckboxValue.AlwaysTrue) <> 0 Then
                            newValue = currentValue And (Not enumExtendedCheckboxValue.AlwaysTrue)
                        Else
                            newValue = currentValue Or enumExtendedCheckboxValue.AlwaysTrue
                        End If

                        ' The new value should apply to all selected cells in the same column
                        ' as the current hot-tracked cell.

                        ' Another row selected - change all selected rows to have same value.
                        For Each selRow As DataGridViewRow In Me.DataGridView.SelectedRows
                            ' Every selected row whose own value has the Unchecked flag gets the
                            ' value computed from the clicked row, and is invalidated so it
                            ' repaints. The clicked row changes here only if it is among the
                            ' selected rows.
                            currentValue = GetValue(selRow.Index)
                            If (currentValue And enumExtendedCheckboxValue.Unchecked) <> 0 Then
                                SetValue(selRow.Index, newValue)
                                Me.DataGridView.InvalidateCell(ColumnIndex, selRow.Index)
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' An exception raised anywhere in the handler is shown in the error form instead of
            ' propagating out of the cell's mouse handling.
            Using frm As New frmError
                frm.ShowError(ex, "Error in Extended Checkbox cell")
            End Using
        End Try
    End Sub

    ' CLS: Cls checks pass.
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs, ByVal rowIndex As Integer)
        Try
            MyBase.OnKeyDown(e, rowIndex)

            If e.KeyCode = System.Windows.Forms.Keys.Space Then
                ' The new value is computed once, from the first selected row that has the
                ' Unchecked flag, and is then applied to every such row. A mixed selection
                ' therefore ends up uniform rather than each row flipping on its own.
                Dim isFirst As Boolean = True
                Dim newValue As enumExtendedCheckboxValue

                ' Change the value of the cell.
                For Each selectedRow As DataGridViewRow In Me.DataGridView.SelectedRows
                    Dim currentValue As enumExtendedCheckboxValue = GetValue(selectedRow.Index)
                    If (currentValue And enumExtendedCheckboxValue.Unchecked) <> 0 Then
                        If isFirst Then
                            If (currentValue And enumExtendedCheckboxValue.AlwaysTrue) <> 0 Then
                                newValue = currentValue And (Not enumExtendedCheckboxValue.AlwaysTrue)
                            Else
                                newValue = currentValue Or enumExtendedCheckboxValue.AlwaysTrue
                            End If
                            isFirst = False
                        End If

                        SetValue(selectedRow.Index, newValue)
                        Me.DataGridView.InvalidateCell(ColumnIndex, selectedRow.Index)
                    End If
                Next
            End If
        Catch ex As Exception
            Using frm As New frmError
                frm.ShowError(ex, "Error in Extended Checkbox cell")
            End Using
        End Try
    End Sub

    ' CLS: Cls checks pass.
    Protected Overrides Sub Paint(ByVal graphics As Graphics,
                                  ByVal clipBounds As Rectangle,
                                  ByVal cellBounds As Rectangle,
                                  ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates,
                                  ByVal value As Object, ByVal formattedValue As Object,
                                  ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle,
                                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle,
                                  ByVal paintParts As DataGridViewPaintParts)
        If rowIndex >= 0 Then
            Dim col As clsDgvExtendedCheckboxColumn = TryCast(OwningColumn, clsDgvExtendedCheckboxColumn)
            Dim theIcon As Icon = Nothing

            ' The container saves the graphics state, so the clip set to the cell bounds is undone
            ' by EndContainer and does not affect later painting.
            Dim cs As Drawing2D.GraphicsContainer = graphics.BeginContainer
            graphics.SetClip(cellBounds)

            'Paint the cell background.
            If (elementState And DataGridViewElementStates.Selected) <> 0 Then
                ' Clear fills the whole clip region, which is now the cell, so the background
                ' stays inside the cell bounds.
                graphics.Clear(cellStyle.SelectionBackColor)
            Else
                graphics.Clear(cellStyle.BackColor)
            End If

            ' Suppress the right border.
            advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None

            ' Paint the border.
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

            ' Select Case matches exact values only. AlwaysBlank, or any value equal to none of
            ' the five named members, leaves theIcon Nothing, and the cell shows only its
            ' background and border.
            Dim val As enumExtendedCheckboxValue = CType(value, enumExtendedCheckboxValue)
            Select Case val
                Case enumExtendedCheckboxValue.Unchecked
                    theIcon = col.ImageUnchecked
                Case enumExtendedCheckboxValue.Checked
                    theIcon = col.ImageChecked
                Case enumExtendedCheckboxValue.AlwaysFalse
                    theIcon = col.ImageFalse
                Case enumExtendedCheckboxValue.AlwaysTrue
                    theIcon = col.ImageTrue
                Case enumExtendedCheckboxValue.AlwaysBlank
                    theIcon = Nothing
            End Select

            If theIcon IsNot Nothing Then
                ' The vertical position (Y + Bottom - Height) / 2 centres the icon. A cell from Y
                ' 20 to 40 with a 16-pixel icon gives (20 + 40 - 16) / 2 = 22, and CInt rounds any
                ' half pixel.
                graphics.DrawIcon(theIcon, cellBounds.X + col.ImageLeft, CInt((cellBounds.Y + cellBounds.Bottom - theIcon.Height) / 2))
            End If

            graphics.EndContainer(cs)
        End If
    End Sub
End Class

#End Region
