' Colours translation memory tree rows by level before TreeGridCell draws them. Level-1 nodes get
' a khaki background and nearly the full grid width; all other levels get light blue.
Imports System.Drawing.Drawing2D
Imports TreeGridViewVirtual

Public Class clsDgvTransMemTreeCell
    Inherits TreeGridViewVirtual.TreeGridCell

#Region "Methods"

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        Dim itemg As clsTransMemoryGridItem

        If rowIndex >= 0 Then
            itemg = CType(GetVirtualNode(DataGridView, rowIndex), clsTransMemoryGridItem)

            If itemg.Level = 1 Then
                cellStyle.BackColor = Color.Khaki
                ' The width is widened to the grid width minus 2, so a level-1 row's content can
                ' run across the following columns.
                cellBounds.Width = DataGridView.Width - 2
            Else
                cellStyle.BackColor = Color.LightBlue
            End If
        End If

        ' The header row skips the colouring and is painted by the base unchanged.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

    End Sub


#End Region

End Class
