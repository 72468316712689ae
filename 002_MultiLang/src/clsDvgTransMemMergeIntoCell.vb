' Text grid cell for the translation memory grid. Rows whose node sits at tree level 1 are painted
' as a bare border with left, top and bottom turned off and no value or background, so they join
' up with the cells above and below. Every other data row uses the default painting.
Imports System.Windows.Forms

Public Class clsDvgTransMemMergeIntoCell
    Inherits DataGridViewTextBoxCell

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
                                  ByVal clipBounds As System.Drawing.Rectangle, _
                                  ByVal cellBounds As System.Drawing.Rectangle, _
                                  ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, _
                                  ByVal value As Object, _
                                  ByVal formattedValue As Object, _
                                  ByVal errorText As String, _
                                  ByVal cellStyle As DataGridViewCellStyle, _
                                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                                  ByVal paintParts As DataGridViewPaintParts)

        'NOTE we don't have to do much in the header because the default implementation is good enough

        If rowIndex >= 0 Then

            ' The row's node must be a clsTransMemoryGridItem; CType throws for any other node
            ' type.
            Dim nd = CType(GetVirtualNode(MyBase.DataGridView, rowIndex), clsTransMemoryGridItem)

            If nd.Level = 1 Then
                With advancedBorderStyle
                    'Draw top part of indicator information
                    .Left = DataGridViewAdvancedCellBorderStyle.None
                    .Top = DataGridViewAdvancedCellBorderStyle.None
                    .Bottom = DataGridViewAdvancedCellBorderStyle.None
                End With
                ' Only the border is drawn, and the right edge keeps whatever style the grid
                ' passed in, so the cell's value and background are not painted at this level.
                MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
            Else
                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            End If

        End If

    End Sub

End Class
