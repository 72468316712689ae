Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataGridView
Imports System.ComponentModel

''' <summary>
''' The cell stores no data of its own. Its text always comes from the bound clsGdbRow, looked up by
''' the owning column's language tag.
''' </summary>
Public Class clsDgvGdbTextCell
    Inherits DataGridViewTextBoxCell

    '--------------------------------------------------------------------------
    ' Get formatted value of a cell
    '
    ' This happens both when setting the cell format
    ' as well as when getting its current value for display
    '--------------------------------------------------------------------------
    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, _
         ByRef cellStyle As DataGridViewCellStyle, _
         ByVal valueTypeConverter As TypeConverter, _
         ByVal formattedValueTypeConverter As TypeConverter, _
         ByVal context As DataGridViewDataErrorContexts) As Object

        'Fetch the text from the row (using the column's language tag)
        ' and store it in the cell's value
        '-------------------------------------------------------
        Dim theText As String = ""
        ' A negative row index has no bound row to read from, so the cell returns an empty string.
        If rowIndex >= 0 Then
            Dim theRow As DataGridViewRow = DataGridView.Rows(rowIndex)
            Dim rowBoundItem As Object = theRow.DataBoundItem
            Dim theTextRow As clsGdbRow = TryCast(rowBoundItem, clsGdbRow)
            Dim theTextColumn As clsDgvGdbTextColumn = TryCast(OwningColumn, clsDgvGdbTextColumn)
            If (Not (theTextRow Is Nothing)) AndAlso (Not (theTextColumn Is Nothing)) Then
                ' If the row has no cell for this language, theText becomes Nothing.
                theText = theTextRow(theTextColumn.LanguageIetfTag)
            End If
            ' Storing the fetched text as the cell value keeps it in step with the bound row every
            ' time it is formatted.
            SetValue(rowIndex, theText)
        End If

        'Return the text
        Return theText

    End Function

    '--------------------------------------------------------------------------
    'Paint cell
    '--------------------------------------------------------------------------
    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
                ByVal clipBounds As System.Drawing.Rectangle, _
                  ByVal cellBounds As System.Drawing.Rectangle, _
                  ByVal rowIndex As Integer, _
                  ByVal cellState As DataGridViewElementStates, _
                  ByVal value As Object, _
                  ByVal formattedValue As Object, _
                  ByVal errorText As String, _
                  ByVal cellStyle As DataGridViewCellStyle, _
                  ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                  ByVal paintParts As DataGridViewPaintParts)

        'Paint the cell with the standard routine
        '--------------------------------------------------------------------------------

        If rowIndex >= 0 Then
            Dim theRow As DataGridViewRow = DataGridView.Rows(rowIndex)
            Dim rowBoundItem As Object = theRow.DataBoundItem
            Dim theTextRow As clsGdbRow = TryCast(rowBoundItem, clsGdbRow)
            Dim theTextColumn As clsDgvGdbTextColumn = TryCast(OwningColumn, clsDgvGdbTextColumn)
            If (Not (theTextRow Is Nothing)) AndAlso (Not (theTextColumn Is Nothing)) Then

                ' Check for multiple translations and if so, move the display
                ' of the text to the right by the width of the card image

                Dim theMultiple As Boolean = theTextRow.MultipleTexts(theTextColumn.LanguageIetfTag)
                If theMultiple Then
                    ' The left padding grows by the icon width. With a 16-pixel icon and 2 pixels
                    ' of padding, the text starts 18 pixels in, leaving the icon area free.
                    cellStyle.Padding = New Padding(cellStyle.Padding.Left _
                                                    + theTextColumn.ImageWidth, cellStyle.Padding.Top, cellStyle.Padding.Right, cellStyle.Padding.Bottom)
                End If

                ' With the text moved to the right, the standard
                ' cell paint routine leaves an empty space in the left part of
                ' the cell.
                ' In this we write the card button image.
                ' --------------------------------------------------------------

                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, _
                             errorText, cellStyle, advancedBorderStyle, paintParts)

                If theMultiple Then

                    ' The card button image; we place it on the left side of the cell
                    ' at the left border and vertically centered

                    Dim theImage As Icon = theTextColumn.ImageMultiple

                    ' Clip the drawing to the cell
                    '-------------------------------------------------------------------------
                    Dim oldState As GraphicsContainer = graphics.BeginContainer
                    ' The clip is set inside the container, so EndContainer restores the previous
                    ' clip.
                    graphics.SetClip(cellBounds)
                    graphics.DrawIcon(theImage, _
                                      cellBounds.X, _
                                      CInt((cellBounds.Y + cellBounds.Bottom - theImage.Height) / 2))
                    graphics.EndContainer(oldState)
                    '-------------------------------------------------------------------------
                End If

                ' The tooltip text shows all translations, including preferred and alternative

                If theMultiple Then
                    ' Cell() cannot return Nothing here, because MultipleTexts is True only when a
                    ' cell exists for the tag.
                    ToolTipText = theTextRow.Cell(theTextColumn.LanguageIetfTag).TranslationsToolTip
                Else
                    ' Clearing the tooltip stops an old list from lingering once the text has only
                    ' one translation.
                    ToolTipText = String.Empty
                End If

            End If
        End If

    End Sub

    '--------------------------------------------------------------------------
    'MouseDown
    '--------------------------------------------------------------------------
    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.DataGridViewCellMouseEventArgs)

        ' Any exception, including one from the reload, is shown in the error dialog. In that case
        ' the base OnMouseDown is skipped.
        Try
            Dim theRow As DataGridViewRow = DataGridView.Rows(RowIndex)
            Dim rowBoundItem As Object = theRow.DataBoundItem
            Dim theTextRow As clsGdbRow = TryCast(rowBoundItem, clsGdbRow)
            Dim theTextColumn As clsDgvGdbTextColumn = TryCast(OwningColumn, clsDgvGdbTextColumn)
            If (Not (theTextRow Is Nothing)) AndAlso (Not (theTextColumn Is Nothing)) Then

                'See whether
                ' (a) the text in the cell has really got multiple translations
                ' (b) the click happened in the part of the cell where the image is, otherwise exit
                '---------------------------------------------------------------

                If theTextRow.MultipleTexts(theTextColumn.LanguageIetfTag) Then
                    ' e.Location is relative to the cell, and the icon is drawn at the cell's left
                    ' edge. So only clicks within the icon's width open the dialog.
                    If e.Location.X < theTextColumn.ImageWidth Then
                    Else
                        ' Clicks outside the icon still reach the base handler, so normal
                        ' selection and editing continue to work.
                        GoTo ExitGracefully
                    End If
                Else
                    GoTo ExitGracefully
                End If

                'This is where we do the thing that has to happen in such a case.

                DataGridView.CancelEdit()
                ' Any edit in progress is discarded rather than committed before the dialog opens.
                DataGridView.EndEdit()

                ' Show the dialog with the alternative translations 
                '
                Using theDialog As New frmGlobalAlternatives
                    Dim theResult As DialogResult = theDialog.ShowAlternativeTranslations(theTextRow.StringID)

                    If theResult = DialogResult.OK Then

                        ' The row is emptied and then rebuilt from the database. Translations
                        ' removed in the dialog therefore disappear, and languages with no stored
                        ' text end up with no cell.
                        theTextRow.RemoveAllTexts()
                        modGlobal.gdb.GeneralTexts_FillByStringID(theTextRow.StringID)
                        ' This reads the GeneralTexts table just filled for this string ID.
                        For Each x As IGdbGeneralTextsRow In modGlobal.gdb.GeneralTexts
                            Dim theString As String = x.TextWithAccelerator
                            Dim theLanguageRow As IGdbLanguagesRow = modGlobal.gdb.Languages.FindByLanguageID(x.LanguageID)
                            theTextRow.AddTranslation(theLanguageRow.IetfLanguageTag, theString, x.PreferredTranslation, x.TextID)
                        Next

                        ' Repainting updates the text, the icon and the tooltip to match the new
                        ' translation count.
                        DataGridView.InvalidateRow(theRow.Index)

                    End If
                End Using

            End If

ExitGracefully:
            ' The base handler runs on every path that does not throw, including after the dialog.
            MyBase.OnMouseDown(e)

        Catch ex As Exception
            Using theError As New frmError
                theError.ShowError(ex, "Error in GDB Text cell")
            End Using
        End Try

    End Sub

End Class
