' A text cell that draws an icon in front of text for clsBooleanAndText and clsTristateAndText
' values. GetFormattedValue exposes only the Text part, so anything asking for the formatted value
' gets plain text. Paint sets the left padding to the owning column's ImageRight so the base text
' painting leaves room, then draws the true or false icon at ImageLeft, centered vertically. Any
' other value shows "Bad value" with the false icon, and an indeterminate tristate shows text with
' no icon. Nothing is painted when the owner is not a clsDgvBooleanTextColumn.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class clsDgvBooleanTextCell
    Inherits DataGridViewTextBoxCell

    Protected Overrides Function GetFormattedValue(ByVal value As Object, _
                                                   ByVal rowIndex As Integer, _
                                                   ByRef cellStyle As DataGridViewCellStyle, _
                                                   ByVal valueTypeConverter As TypeConverter, _
                                                   ByVal formattedValueTypeConverter As TypeConverter, _
                                                   ByVal context As DataGridViewDataErrorContexts) _
                                                   As Object

        Dim lclsBooleanAndText As clsBooleanAndText
        Dim lclsTristateAndText As clsTristateAndText
        Dim lstrDisplayedText As String

        ' Every branch below assigns the text, so this initial value is always replaced.
        lstrDisplayedText = ""
        lclsBooleanAndText = TryCast(value, clsBooleanAndText)
        If Not lclsBooleanAndText Is Nothing Then
            lstrDisplayedText = lclsBooleanAndText.Text
        Else
            lclsTristateAndText = TryCast(value, clsTristateAndText)
            If Not lclsTristateAndText Is Nothing Then
                lstrDisplayedText = lclsTristateAndText.Text
            Else
                ' Any other value type, including Nothing, displays this fixed text.
                lstrDisplayedText = "Bad value"
            End If
        End If

        Return lstrDisplayedText
    End Function

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
                                  ByVal clipBounds As System.Drawing.Rectangle, _
                                  ByVal cellBounds As System.Drawing.Rectangle, _
                                  ByVal rowIndex As Integer, _
                                  ByVal cellState As System.Windows.Forms.DataGridViewElementStates, _
                                  ByVal value As Object, _
                                  ByVal formattedValue As Object, _
                                  ByVal errorText As String, _
                                  ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, _
                                  ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, _
                                  ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)


        Dim lclsDgvBooleanTextColumn As clsDgvBooleanTextColumn
        Dim lclsBooleanAndText As clsBooleanAndText
        Dim lclsTristateAndText As clsTristateAndText
        Dim lImageToUse As Icon
        Dim lstrText As String
        Dim lGraphicsContainer As GraphicsContainer


        ' All painting depends on the column. With any other owner the cell draws nothing, not
        ' even its background.
        lclsDgvBooleanTextColumn = TryCast(OwningColumn, clsDgvBooleanTextColumn)
        If Not lclsDgvBooleanTextColumn Is Nothing Then
            ' The left padding is replaced, not added to, by ImageRight. For example, inherited
            ' padding 0 and a 16-pixel icon give 0+3+16 = 19, so the text starts after the icon.
            cellStyle.Padding = New Padding(lclsDgvBooleanTextColumn.ImageRight, _
                                               cellStyle.Padding.Top, _
                                               cellStyle.Padding.Right, _
                                               cellStyle.Padding.Bottom)

            lImageToUse = Nothing
            lclsBooleanAndText = TryCast(value, clsBooleanAndText)
            If Not lclsBooleanAndText Is Nothing Then
                lstrText = lclsBooleanAndText.Text
                If lclsBooleanAndText.BooleanValue Then
                    lImageToUse = lclsDgvBooleanTextColumn.ImageTrue
                Else
                    lImageToUse = lclsDgvBooleanTextColumn.ImageFalse
                End If
            Else
                lclsTristateAndText = TryCast(value, clsTristateAndText)
                If Not lclsTristateAndText Is Nothing Then
                    lstrText = lclsTristateAndText.Text
                    ' True and false pick the matching icon; indeterminate shows the text alone.
                    Select Case lclsTristateAndText.TristateValue
                        Case enumTristate.IsTrue
                            lImageToUse = lclsDgvBooleanTextColumn.ImageTrue
                        Case enumTristate.IsFalse
                            lImageToUse = lclsDgvBooleanTextColumn.ImageFalse
                        Case enumTristate.IsIndeterminate
                            lImageToUse = Nothing
                    End Select
                Else
                    lstrText = "Bad value"
                    ' An unrecognized value is flagged with the false icon next to the placeholder
                    ' text.
                    lImageToUse = lclsDgvBooleanTextColumn.ImageFalse
                End If
            End If

            ' lstrText is passed as both value and formatted value, so the base class paints
            ' exactly this text whatever formattedValue held.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, lstrText, lstrText, errorText, cellStyle, advancedBorderStyle, paintParts)

            ' The icon is drawn after the base painting so it sits on top of the background the
            ' base class filled.
            If Not lImageToUse Is Nothing AndAlso Not lImageToUse.Equals(Nothing) Then
                lGraphicsContainer = graphics.BeginContainer()
                graphics.SetClip(cellBounds)
                ' Vertical centering: for Y 20, Bottom 42 and a 16-pixel icon, (20+42-16)*0.5 =
                ' 23, which leaves 3 pixels above and below.
                graphics.DrawIcon(lImageToUse, _
                                  cellBounds.X + lclsDgvBooleanTextColumn.ImageLeft, _
                                  (cellBounds.Y + cellBounds.Bottom - lImageToUse.Height) * 0.5)
                graphics.EndContainer(lGraphicsContainer)
            End If
        End If
    End Sub

End Class
