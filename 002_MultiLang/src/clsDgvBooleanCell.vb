' A DataGridView check-box cell that paints an icon instead of a check box. The owning
' clsDgvBooleanColumn supplies the true and false icons and decides whether the right border is
' drawn. A value can be anything CBool accepts or a clsActionListItem.enumActionState. Nothing,
' cNothing or an owner of another column type leaves the cell with background and border only. The
' icon is centered in the cell.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class clsDgvBooleanCell
    Inherits DataGridViewCheckBoxCell

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
                          ByVal clipBounds As System.Drawing.Rectangle, _
                          ByVal cellBounds As System.Drawing.Rectangle, _
                          ByVal rowIndex As Integer, _
                          ByVal elementState As System.Windows.Forms.DataGridViewElementStates, _
                          ByVal value As Object, _
                          ByVal formattedValue As Object, _
                          ByVal errorText As String, _
                          ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, _
                          ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, _
                          ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

        Dim lclsDgvBooleanColumn As clsDgvBooleanColumn
        Dim lImageToUse As Icon
        Dim lGraphicsContainer As GraphicsContainer

        ' A negative row index paints nothing at all, not even background or border.
        If rowIndex >= 0 Then

            lclsDgvBooleanColumn = TryCast(OwningColumn, clsDgvBooleanColumn)

            lImageToUse = Nothing

            ' The container and clip keep the clearing and drawing inside cellBounds, and
            ' EndContainer restores the previous graphics state.
            lGraphicsContainer = graphics.BeginContainer()
            graphics.SetClip(cellBounds)

            ' The background uses the selection color when the cell is selected, because
            ' graphics.Clear replaces the base painting.
            If (elementState And DataGridViewElementStates.Selected) <> 0 Then
                graphics.Clear(cellStyle.SelectionBackColor)
            Else
                graphics.Clear(cellStyle.BackColor)
            End If
            ' Turning off the right border makes this column look joined to the next one.
            If lclsDgvBooleanColumn IsNot Nothing AndAlso Not lclsDgvBooleanColumn.ShowRightBorder Then
                advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            End If

            ' Only the border comes from the base class; the check box glyph is never drawn.
            PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

            Dim lImageToShow As Icon
            If Not lclsDgvBooleanColumn Is Nothing Then

                If value Is Nothing Then

                    lImageToShow = Nothing

                ElseIf TypeOf (value) Is clsActionListItem.enumActionState Then
                    Dim lActionState As clsActionListItem.enumActionState
                    lActionState = CType(value, clsActionListItem.enumActionState)
                    ' Disabled maps to the false icon, enabled to the true icon, and cNothing to
                    ' an empty cell.
                    Select Case lActionState
                        Case clsActionListItem.enumActionState.cNothing
                            lImageToShow = Nothing
                        Case clsActionListItem.enumActionState.cDisabled
                            lImageToShow = lclsDgvBooleanColumn.ImageFalse
                        Case clsActionListItem.enumActionState.cEnabled
                            lImageToShow = lclsDgvBooleanColumn.ImageTrue
                    End Select
                Else

                    ' Other values go through CBool, so True or 1 shows ImageTrue and False or 0
                    ' shows ImageFalse.
                    If CBool(value) Then
                        lImageToShow = lclsDgvBooleanColumn.ImageTrue
                    Else
                        lImageToShow = lclsDgvBooleanColumn.ImageFalse
                    End If

                End If
            Else
                lImageToShow = Nothing
            End If


            If lImageToShow IsNot Nothing Then
                ' Centers the icon. For example, Left 100, Right 140 and a 16-pixel icon give x =
                ' (100+140-16)/2 = 112, which leaves 12 pixels on each side.
                graphics.DrawIcon(lImageToShow, _
                                  (cellBounds.Left + cellBounds.Right - lImageToShow.Width) / 2, _
                                  (cellBounds.Top + cellBounds.Bottom - lImageToShow.Height) / 2)
            End If

            graphics.EndContainer(lGraphicsContainer)

        End If

    End Sub


End Class
