Imports System.Windows.Forms

''' <summary>
''' Check box cell that paints an icon in place of the check box glyph.
''' </summary>
Public Class clsDgvTickOrNothingCell
    Inherits DataGridViewCheckBoxCell

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
                                  ByVal clipBounds As System.Drawing.Rectangle, _
                                  ByVal cellBounds As System.Drawing.Rectangle, _
                                  ByVal rowIndex As Integer, ByVal _
                                  elementState As DataGridViewElementStates, _
                                  ByVal value As Object, _
                                  ByVal formattedValue As Object, _
                                  ByVal errorText As String, _
                                  ByVal cellStyle As DataGridViewCellStyle, _
                                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                                  ByVal paintParts As DataGridViewPaintParts)

        'NOTE we don't have to do much in the header because the default implementation is good enough

        If rowIndex >= 0 Then
            'Exclude ContentBackground and ContentForeground to avoid double painting with borders
            Dim adjPaintParts As DataGridViewPaintParts = paintParts And Not (DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ContentForeground)
            ' The base paints with the content parts masked off, so no check box glyph is drawn.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, adjPaintParts)

            Dim image As Icon = Nothing

            Dim col As clsDgvTickOrNothingColumn
            col = TryCast(OwningColumn, clsDgvTickOrNothingColumn)
            ' If the owning column is not a tick column, the image stays Nothing and only
            ' background and border are drawn.
            If col IsNot Nothing Then
                ' CBool(Nothing) is False in VB, so an empty cell shows no icon.
                If CBool(value) = True Then
                    image = col.ImageTrue
                Else
                    image = Nothing
                End If
            End If

            ' EndContainer undoes the clip set below, so the clip does not carry over into
            ' painting other cells.
            Dim state As System.Drawing.Drawing2D.GraphicsContainer = graphics.BeginContainer()
            graphics.SetClip(cellBounds)
            ' Clearing fills the whole clipped cell and wipes what the base drew inside it.
            If (elementState And DataGridViewElementStates.Selected) <> 0 Then
                graphics.Clear(cellStyle.SelectionBackColor)
            Else
                graphics.Clear(cellStyle.BackColor)
            End If

            'paintParts contains DataGridViewPaintParts.Background but we clean the area before calling the
            'base implementation. If we instead clean the area after calling MyBase.Paint it bleeds the side 
            'borders. If we don't clean the area at all, it gets painted over whether or not this cell is
            'selected, so we get black selected cells instead of GrayText.

            'Seems like a bug to me that ContentBackground is part of paintParts at all (because we 
            'specify Background here), so we mask that off above.

            advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None

            ' Borders are drawn after the clear so they survive it. The right edge was set to None
            ' just above.
            MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

            If Not image Is Nothing Then
                ' Centres the icon: Left 10, Right 40 and width 16 give x = 17. The division
                ' yields a Double, and CInt rounds halves to even.
                graphics.DrawIcon(image, CInt((cellBounds.Left + cellBounds.Right - image.Width) / 2), CInt((cellBounds.Top + cellBounds.Bottom - image.Height) / 2))
            End If

            graphics.EndContainer(state)


        End If
    End Sub
End Class
