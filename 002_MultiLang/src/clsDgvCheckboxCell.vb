' Draws a checkbox as an icon instead of the standard glyph, and flips a Boolean value when the
' user left-clicks inside the icon's horizontal span or presses Space. A click on a selected row,
' or a Space press, changes every selected row to one common new state; a click on an unselected
' row changes only that row. The icons and the icon's left and right edges come from the owning
' clsDgvCheckboxColumn. Clicks therefore work only under that column type, and painting draws no
' icon under any other column. Exceptions raised while handling input are caught and shown through
' frmError.
Imports System.ComponentModel
Imports System.Windows.Forms

Friend Class clsDgvCheckboxCell
    Inherits DataGridViewCell

#Region "Properties"

    ''' <summary>
    ''' Base formatting converts stored values to Boolean because of this type.
    ''' </summary>
    Public Overrides ReadOnly Property FormattedValueType As Type
        Get
            Return GetType(Boolean)
        End Get
    End Property


#End Region

#Region "Methods"

    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object

        ' An unset cell formats as False, so it reads as unchecked.
        If value Is Nothing Then
            Return False
        End If

        Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)

    End Function

    Protected Overrides Sub OnMouseClick(e As DataGridViewCellMouseEventArgs)
        Dim dgvCol As clsDgvCheckboxColumn
        Dim checked As Boolean
        Dim formError As frmError

        Try
            MyBase.OnMouseClick(e)

            ' CType throws if the owning column is not a clsDgvCheckboxColumn, and the Catch below
            ' reports that error.
            dgvCol = CType(OwningColumn, clsDgvCheckboxColumn)

            ' Is mouse within image ?
            If e.Button = System.Windows.Forms.MouseButtons.Left AndAlso e.X >= dgvCol.ImageLeft AndAlso e.X < dgvCol.ImageRight Then
                ' The new state is worked out once, from the clicked row. It is then written to
                ' every target row, so a mixed selection ends up uniform.
                checked = CBool(Not GetValue(e.RowIndex))

                ' Example: three rows are selected and the clicked one is unchecked, so all three
                ' become checked.
                If DataGridView.Rows(e.RowIndex).Selected Then
                    ' Clicked row was selected.
                    ' If multi selection is active then perform action for all selected rows, else return to single row
                    For Each row As DataGridViewRow In DataGridView.SelectedRows
                        SetValue(row.Index, checked)
                        ' Each changed row is invalidated so its icon is repainted.
                        DataGridView.InvalidateCell(ColumnIndex, row.Index)
                    Next
                Else
                    ' Clicked row wasn't selected. Return to single row
                    SetValue(e.RowIndex, checked)
                End If

            End If


        Catch ex As Exception

            ' frmError is disposed in the Finally block, even if ShowError itself throws.
            formError = New frmError
            Try
                formError.ShowError(ex, "Error in Checkbox cell")
            Finally
                If formError IsNot Nothing Then formError.Dispose()
            End Try

        End Try

    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs, rowIndex As Integer)
        Dim checked As Boolean
        Dim first As Boolean
        Dim formError As frmError

        Try
            MyBase.OnKeyDown(e, rowIndex)

            ' Only selected rows change, so nothing happens if no row is selected.
            If e.KeyCode = Keys.Space Then
                first = True
                For Each row As DataGridViewRow In DataGridView.SelectedRows
                    ' The state is taken from the first row enumerated and then applied to all
                    ' selected rows, as with a mouse click.
                    If first Then
                        checked = CBool(Not GetValue(row.Index))
                        first = False
                    End If

                    SetValue(row.Index, checked)
                    DataGridView.InvalidateCell(ColumnIndex, row.Index)
                Next
            End If


        Catch ex As Exception

            formError = New frmError
            Try
                formError.ShowError(ex, "Error in Checkbox cell")
            Finally
                If formError IsNot Nothing Then formError.Dispose()
            End Try

        End Try

    End Sub

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, elementState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        Dim dgvCol As clsDgvCheckboxColumn
        Dim cellIcon As Icon
        Dim container As Drawing2D.GraphicsContainer

        ' For the header row (index -1) this method draws nothing.
        If rowIndex >= 0 Then
            dgvCol = TryCast(OwningColumn, clsDgvCheckboxColumn)

            cellIcon = Nothing

            ' The container scopes the clip set below, and EndContainer restores the previous
            ' clip.
            container = graphics.BeginContainer

            ' Use a clip area so there are no drawing artifacts
            graphics.SetClip(cellBounds)

            ' Depending on state, clear rectancle with appropriate color
            If (elementState And DataGridViewElementStates.Selected) <> 0 Then
                ' Clear fills only the clipped area, which is the cell's own rectangle.
                graphics.Clear(cellStyle.SelectionBackColor)
            Else
                graphics.Clear(cellStyle.BackColor)
            End If

            ' Draw the cell's border
            If dgvCol IsNot Nothing AndAlso Not dgvCol.ShowRightBorder Then
                ' The border style is changed before PaintBorder, so with ShowRightBorder False
                ' neighbouring cells look joined.
                advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            End If
            MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

            ' Which icon should we show
            If dgvCol IsNot Nothing Then
                ' Paint uses the raw value rather than formattedValue, and CBool(Nothing) yields
                ' False.
                If CBool(value) Then
                    cellIcon = dgvCol.ImageChecked
                Else
                    cellIcon = dgvCol.ImageUnchecked
                End If
            End If

            ' Paint the icons
            If cellIcon IsNot Nothing Then
                ' The icon's y position is the midpoint formula. For example, with Y=40, Bottom=60
                ' and an icon height of 16, (40+60-16)/2 = 42, which centres the icon in the
                ' 20-pixel row.
                graphics.DrawIcon(cellIcon, cellBounds.X + dgvCol.ImageLeft, CInt((cellBounds.Y + cellBounds.Bottom - cellIcon.Height) / 2))
            End If

            graphics.EndContainer(container)
        End If

    End Sub

#End Region


End Class
