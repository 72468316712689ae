' Edits a clsBooleanAndText value, shown as a checked or unchecked icon at the left with the text
' placed to its right. A click within the icon's span toggles only the clicked row, whether or not
' it is selected, and any mouse button counts. Space toggles each selected row on its own. Every
' toggled cell then raises CellValueChanged. The icon's position and images come from
' clsDgvCheckboxTextColumn, and errors during input are shown through frmError.
Imports System.ComponentModel
Imports System.Windows.Forms

Friend Class clsDgvCheckboxTextCell
    Inherits DataGridViewTextBoxCell

#Region "Methods"

    Protected Overrides Sub OnMouseClick(e As DataGridViewCellMouseEventArgs)
        Dim dgvCol As clsDgvCheckboxTextColumn
        Dim bAt As clsBooleanAndText
        Dim formError As frmError

        Try
            MyBase.OnMouseClick(e)

            ' CType throws for any other owning column type, and the Catch reports it.
            dgvCol = CType(OwningColumn, clsDgvCheckboxTextColumn)

            ' Is mouse within image ?
            If e.X >= dgvCol.ImageLeft AndAlso e.X < dgvCol.ImageRight Then
                ' A cell holding Nothing leaves bAt as Nothing, so Toggle throws, and the Catch
                ' reports that.
                bAt = CType(GetValue(e.RowIndex), clsBooleanAndText)
                bAt.Toggle()
                ' Toggle changes the object in place, and SetValue stores it back into the cell.
                SetValue(e.RowIndex, bAt)
                DataGridView.InvalidateCell(e.ColumnIndex, e.RowIndex)

                ' CellValueChanged is raised explicitly for the toggled cell.
                RaiseCellValueChanged(New DataGridViewCellEventArgs(e.ColumnIndex, e.RowIndex))
            End If


        Catch ex As Exception
            formError = New frmError
            Try
                formError.ShowError(ex, "Error in Checkbox-Text cell")
            Finally
                If formError IsNot Nothing Then formError.Dispose()
            End Try
        End Try

    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs, rowIndex As Integer)
        Dim bAt As clsBooleanAndText
        Dim formError As frmError

        Try
            MyBase.OnKeyDown(e, rowIndex)

            If e.KeyCode = Keys.Space Then
                ' Each row is flipped from its own state, so a mixed selection swaps rather than
                ' aligns. For example, a checked row and an unchecked row become unchecked and
                ' checked.
                For Each row As DataGridViewRow In DataGridView.SelectedRows
                    bAt = CType(GetValue(row.Index), clsBooleanAndText)
                    bAt.Toggle()
                    SetValue(row.Index, bAt)
                    DataGridView.InvalidateCell(ColumnIndex, row.Index)

                    RaiseCellValueChanged(New DataGridViewCellEventArgs(ColumnIndex, row.Index))
                Next
            End If


        Catch ex As Exception
            formError = New frmError
            Try
                formError.ShowError(ex, "Error in Checkbox-Text cell")
            Finally
                If formError IsNot Nothing Then formError.Dispose()
            End Try
        End Try

    End Sub


    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        Dim bAt As clsBooleanAndText
        Dim dgvCol As clsDgvCheckboxTextColumn
        Dim cellIcon As Icon
        Dim container As Drawing2D.GraphicsContainer

        ' If the value is not a clsBooleanAndText, or the column type differs, nothing at all is
        ' painted.
        bAt = TryCast(value, clsBooleanAndText)
        dgvCol = TryCast(OwningColumn, clsDgvCheckboxTextColumn)

        cellIcon = Nothing

        If bAt IsNot Nothing AndAlso dgvCol IsNot Nothing Then
            ' Shift text of the column to the right of the icon
            cellStyle.Padding = New Padding(dgvCol.ImageRight, cellStyle.Padding.Top, cellStyle.Padding.Right, cellStyle.Padding.Bottom)

            ' Paint text area
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, bAt.Text, bAt.Text, errorText, cellStyle, advancedBorderStyle, paintParts)

            ' Paint the icon
            If bAt.BooleanValue Then
                cellIcon = dgvCol.ImageChecked
            Else
                cellIcon = dgvCol.ImageUnchecked
            End If

            ' The icon is drawn after the text, so it sits on top.
            If cellIcon IsNot Nothing Then
                container = graphics.BeginContainer

                ' Use a clip area so there are no drawing artifacts
                graphics.SetClip(cellBounds)

                ' This uses the same vertical centring as clsDgvCheckboxCell: (Y + Bottom - icon
                ' height) / 2.
                graphics.DrawIcon(cellIcon, cellBounds.X + dgvCol.ImageLeft, CInt((cellBounds.Y + cellBounds.Bottom - cellIcon.Height) / 2))

                graphics.EndContainer(container)
            End If
        End If

    End Sub


#End Region


End Class
