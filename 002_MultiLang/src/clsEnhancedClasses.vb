Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports TreeGridViewVirtual

''' <summary>
''' Enhanced version of a <see cref="T:DataGridViewImageColumn"/> that
''' displays small images ("flag icons") in the cell. 
''' </summary>
''' <remarks></remarks>
Public Class clsDvgFlagIconsColumn
    Inherits DataGridViewImageColumn
    ''' <summary>
    ''' The image to be displayed if the text contains a verbatim marker
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageVerbatim As System.Drawing.Icon

    ''' <summary>
    ''' The image to be displayed if the text contains escape sequences
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageEscape As System.Drawing.Icon

    ''' <summary>
    ''' The image to be displayed if the text contains line breaks
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageLineBreak As System.Drawing.Icon

    ''' <summary>
    ''' The image to be displayed if the text is a parameter of an attribute
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageAttribute As System.Drawing.Icon


    ''' <summary>
    ''' Create a column
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        Me.CellTemplate = New clsDvgFlagIconsCell
        mImageVerbatim = My.Resources.ImageResources.Verbatim
        mImageEscape = My.Resources.ImageResources.Escape
        mImageLineBreak = My.Resources.ImageResources.WrapText
        mImageAttribute = My.Resources.ImageResources.Attribute
    End Sub


    ''' <summary>
    ''' Icon for Verbatim
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageVerbatim() As System.Drawing.Icon
        Get
            Return mImageVerbatim
        End Get
    End Property


    ''' <summary>
    ''' Icon for Escape Sequences
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageEscape() As System.Drawing.Icon
        Get
            Return mImageEscape
        End Get
    End Property

    ''' <summary>
    ''' Icon for Line Breaks
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageLineBreak() As System.Drawing.Icon
        Get
            Return mImageLineBreak
        End Get
    End Property

    ''' <summary>
    ''' Icon for attribute
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageAttribute() As System.Drawing.Icon
        Get
            Return mImageAttribute
        End Get
    End Property

    ''' <summary>
    ''' Left border of icon inside cell
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageLeft() As Integer
        Get
            ' The icon starts 3 px inside the left padding; with padding 2 it is drawn 5 px
            ' from the cell's left edge.
            Return Me.InheritedStyle.Padding.Left + 3
        End Get
    End Property

    ''' <summary>
    ''' Right border of icon inside cell
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageRight() As Integer
        Get
            ' The verbatim icon's width is used for all four icons, so they are taken to be
            ' equal in width. With a 16 px icon and ImageLeft 5 this gives 21.
            Return (ImageLeft + mImageVerbatim.Size.Width)
        End Get
    End Property

    ''' <summary>
    ''' Implementation of <see cref="M:Clone">Clone</see>:
    ''' also assign properties of new class
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Object
        Dim newColumn As clsDvgFlagIconsColumn

        ' The base Clone creates an instance of the runtime type, so the cast holds. The base
        ' does not know these fields, so they are copied here, and the clone shares the same
        ' Icon objects.
        newColumn = DirectCast(MyBase.Clone(), clsDvgFlagIconsColumn)
        newColumn.mImageVerbatim = mImageVerbatim
        newColumn.mImageEscape = mImageEscape
        newColumn.mImageLineBreak = mImageLineBreak
        newColumn.mImageAttribute = mImageAttribute
        Return newColumn
    End Function 'Clone
End Class

''' <summary>
''' Cell of enhanced class clsDgvFlagIconsColumn
''' </summary>
''' <remarks></remarks>
Public Class clsDvgFlagIconsCell
    Inherits DataGridViewImageCell

    ''' <summary>
    ''' Paint a cell
    ''' </summary>
    ''' <param name="graphics"></param>
    ''' <param name="clipBounds"></param>
    ''' <param name="cellBounds"></param>
    ''' <param name="rowIndex"></param>
    ''' <param name="elementState"></param>
    ''' <param name="value"></param>
    ''' <param name="formattedValue"></param>
    ''' <param name="errorText"></param>
    ''' <param name="cellStyle"></param>
    ''' <param name="advancedBorderStyle"></param>
    ''' <param name="paintParts"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
        ByVal clipBounds As System.Drawing.Rectangle, _
        ByVal cellBounds As System.Drawing.Rectangle, _
        ByVal rowIndex As Integer, _
        ByVal elementState As DataGridViewElementStates, _
        ByVal value As Object, _
        ByVal formattedValue As Object, _
        ByVal errorText As String, _
        ByVal cellStyle As DataGridViewCellStyle, _
        ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
        ByVal paintParts As DataGridViewPaintParts)

        If rowIndex < 0 Then
            'Not a grid cell
            Return
        End If

        ' The cell must sit in a clsDvgFlagIconsColumn, because ownerColumn is used below
        ' without a check.
        Dim ownerColumn As clsDvgFlagIconsColumn = TryCast(Me.OwningColumn, clsDvgFlagIconsColumn)
        Dim imageToDraw As System.Drawing.Icon = Nothing
        ' The container saves the clip, and EndContainer restores it, so the SetClip below
        ' does not carry over into the painting of later cells.
        Dim currentContainer As GraphicsContainer = graphics.BeginContainer()

        ' The clip must be set before Clear, because Clear fills only the current clip region.
        ' Without it, the clear would wipe the grid beyond this cell.
        graphics.SetClip(cellBounds)

        If (elementState And DataGridViewElementStates.Selected) <> 0 Then
            graphics.Clear(cellStyle.SelectionBackColor)
        Else
            graphics.Clear(cellStyle.BackColor)
        End If

        ' The border comes after Clear so that the clear does not erase it.
        Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

        ' DirectCast throws for a node of any other type. A missing node gives Nothing, and
        ' then only the cleared background and the border are painted.
        Dim data As clsLanguageGridRow = DirectCast(GetVirtualNode(Me.DataGridView, rowIndex), clsLanguageGridRow)

        If data IsNot Nothing Then

            If (data.MLProject IsNot Nothing) AndAlso (data.MLProject.TranslationStore IsNot Nothing) Then
                ' Only one icon shows: a line break wins over verbatim, and verbatim wins over
                ' attribute. The tooltip is set during painting, so it reflects the last paint
                ' of this cell.
                If IsTranslatable(data.NodeType) Then
                    If data.ContainsLineBreak Then
                        imageToDraw = ownerColumn.ImageLineBreak
                        Me.ToolTipText = MLString.ml_string(1104, "Text contains a line break.")
                    ElseIf data.IsVerbatim Then
                        imageToDraw = ownerColumn.ImageVerbatim
                        Me.ToolTipText = MLString.ml_string(1232, "Verbatim text")
                    ElseIf IsAttributes(data.NodeType) Then
                        imageToDraw = ownerColumn.ImageAttribute
                        Me.ToolTipText = MLString.ml_string(1362, "Text is the parameter of an attribute")
                    Else
                        imageToDraw = Nothing
                        Me.ToolTipText = String.Empty
                    End If
                End If
                If imageToDraw IsNot Nothing Then

                    ' Centres the icon vertically: (Y + Bottom - h) / 2 equals Y + (Height -
                    ' h) / 2. With Y = 40, Height = 20 and a 16 px icon this is (40 + 60 - 16)
                    ' / 2 = 42, which leaves 2 px above and below. CInt rounds halves to even,
                    ' so an odd gap of 5 gives 42.5, which becomes 42.
                    graphics.DrawIcon(imageToDraw, cellBounds.X + ownerColumn.ImageLeft, CInt((cellBounds.Y + cellBounds.Bottom - imageToDraw.Height) / 2))
                End If
            End If

        End If

        graphics.EndContainer(currentContainer)

    End Sub

End Class

''' <summary>
''' Column whose cells are clsDgvMergingTextCell.
''' </summary>
Public Class clsDgvMergingTextColumn
    Inherits DataGridViewTextBoxColumn
    Public Sub New()
        MyBase.New()
        CellTemplate = New clsDgvMergingTextCell
    End Sub

    Public Overrides Function Clone() As Object
        Dim newColumn As clsDgvMergingTextColumn

        newColumn = DirectCast(MyBase.Clone(), clsDgvMergingTextColumn)
        Return newColumn
    End Function 'Clone

End Class

''' <summary>
''' Text cell that, for not-applicable action rows, paints across the rest of the grid on a pale
''' background.
''' </summary>
Public Class clsDgvMergingTextCell
    Inherits DataGridViewTextBoxCell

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

        If rowIndex < 0 Then
            'Not a grid cell
            Exit Sub
        End If


        ' Rows bound to anything other than a clsActionListItem paint as a normal text cell.
        Dim data As clsActionListItem = TryCast(DataGridView.Rows(rowIndex).DataBoundItem, clsActionListItem)
        If (data Is Nothing) Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        ElseIf (data.InitialState = clsActionListItem.enumActionState.asNotApplicable) Then
            ' The cell is widened to the whole grid width less 2, whatever its own X, so the
            ' text of a not-applicable row runs across the columns to its right. A grid 800 px
            ' wide gives 798. clipBounds still limits what is drawn.
            cellBounds.Width = (Me.DataGridView.Width) - 2
            cellStyle.BackColor = System.Drawing.Color.LightGoldenrodYellow
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        Else
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        End If


    End Sub
End Class

''' <summary>
''' Tree column whose cells take their text from the virtual node.
''' </summary>
Public Class clsDgvMultiLangTreeColumn
    Inherits TreeGridColumn

    Public Sub New()
        MyBase.New()
        Me.CellTemplate = New clsDgvMultiLangTreeCell
    End Sub
    Public Overrides Function Clone() As Object
        Dim newColumn As clsDgvMultiLangTreeColumn
        newColumn = DirectCast(MyBase.Clone(), clsDgvMultiLangTreeColumn)
        Return newColumn
    End Function
End Class

''' <summary>
''' Tree cell whose text comes from the virtual node rather than from a stored value.
''' </summary>
Public Class clsDgvMultiLangTreeCell
    Inherits TreeGridCell

    ''' <summary>
    ''' The bound value is ignored and the node's Name is shown. Header rows and missing nodes
    ''' show an empty string.
    ''' </summary>
    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
        Dim returnValue As String = ""
        If rowIndex >= 0 Then
            Dim temp As clsLanguageGridRow = DirectCast(GetVirtualNode(Me.DataGridView, rowIndex), clsLanguageGridRow)
            If temp IsNot Nothing Then
                returnValue = temp.Name
            End If
        End If
        Return returnValue
    End Function
End Class

''' <summary>
''' Column whose cells show the node's original text, optionally with escape sequences.
''' </summary>
Public Class clsDgvOriginalTextColumn
    Inherits DataGridViewTextBoxColumn
    Public Sub New()
        MyBase.New()
        CellTemplate = New clsDgvOriginalTextCell
    End Sub

    Public Overrides Function Clone() As Object
        Dim newColumn As clsDgvOriginalTextColumn

        newColumn = DirectCast(MyBase.Clone(), clsDgvOriginalTextColumn)
        Return newColumn
    End Function 'Clone

End Class

''' <summary>
''' Text cell that rebuilds its original text from the virtual node each time it is formatted.
''' It stores that text as the cell value and makes the cell read-only for non-translatable
''' rows.
''' </summary>
Public Class clsDgvOriginalTextCell
    Inherits DataGridViewTextBoxCell
    ''' <summary>
    ''' True while internal updating is in progress
    ''' </summary>
    ''' <remarks></remarks>
    Private mInternalUpdate As Boolean = False

    ''' <summary>
    ''' The formatted value is always a string, which matches what GetFormattedValue returns.
    ''' </summary>
    Public Overrides ReadOnly Property FormattedValueType() As System.Type
        Get
            Return GetType(String)
        End Get
    End Property


    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
        Dim tempValue As String = ""
        If rowIndex < 0 Then
            'Not a grid cell
            Return tempValue
        End If

        Dim data As clsLanguageGridRow = DirectCast(GetVirtualNode(Me.DataGridView, rowIndex), clsLanguageGridRow)


        ' Read-only by default. Rows without a node, or with a non-translatable node, show
        ' empty text and cannot be edited. Only translatable rows become editable.
        Dim readonlyStatus As Boolean = True


        ' The flag is set while this method writes the value and the read-only state. A nested
        ' call during that work returns the stored value instead of recomputing and writing
        ' again.
        If mInternalUpdate = True Then
            ' Called within this procedure.
            tempValue = Me.Value.ToString
        Else
            Try
                mInternalUpdate = True

                If data IsNot Nothing AndAlso IsTranslatable(data.NodeType) Then
                    tempValue = data.OriginalText
                    readonlyStatus = False


                    ' Escape sequences are shown only for source-code nodes, or for any
                    ' translatable node when the project is not managed code. They are shown
                    ' only when ReallyShowEscapeSequences is set. The verbatim flag is passed
                    ' on to Escape.
                    If data.MLProject IsNot Nothing AndAlso (IsSourceCode(data.NodeType) OrElse Not data.MLProject.ManagedCode) Then

                        If data.MLProject.ReallyShowEscapeSequences Then
                            tempValue = Escape(tempValue, data.MLProject.ProgrammingLanguage, data.IsVerbatim)
                        End If
                    End If

                End If


                ' The value is written only when the text changed, so repeated formatting does
                ' not write it every time the cell is shown.
                If Me.Value <> tempValue Then
                    Me.SetValue(rowIndex, tempValue)
                End If

                If Me.ReadOnly <> readonlyStatus Then
                    Me.ReadOnly = readonlyStatus
                End If

            Finally
                ' The flag is reset in Finally so that an exception in Escape or SetValue does
                ' not leave the cell stuck in its re-entry branch.
                mInternalUpdate = False
            End Try
        End If


        Return tempValue
    End Function
End Class

''' <summary>
''' Enhanced version of an ImageColumn that
''' displays small images ("Sun/Moon/Stars icons") in the cell. 
''' Column is used to indicate whether text is to be translated,
''' to be hidden, or hidden due to a hidden block.
''' The Clicked status of the Cell is the "hidden" status
''' </summary>
''' <remarks></remarks>
Public Class clsDgvSunMoonStarsColumn
    Inherits DataGridViewColumn
    ''' <summary>
    ''' The image to be displayed if the line is enabled
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageSun As System.Drawing.Icon

    ''' <summary>
    ''' The image to be displayed if the text is hidden
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageMoon As System.Drawing.Icon

    ''' <summary>
    ''' The image to be displayed if the node is part of a hidden block
    ''' </summary>
    ''' <remarks></remarks>
    Private mImageStars As System.Drawing.Icon

    ''' <summary>
    ''' Create a column
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        Me.CellTemplate = New clsDgvSunMoonStarsCell
        mImageSun = My.Resources.ImageResources.SunSmall
        mImageMoon = My.Resources.ImageResources.MoonSmall
        mImageStars = My.Resources.ImageResources.StarsSmall
    End Sub


    ''' <summary>
    ''' Icon for Sun (to be shown)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageSun() As System.Drawing.Icon
        Get
            Return mImageSun
        End Get
    End Property

    ''' <summary>
    ''' Icon for Moon (translation item folded)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageMoon() As System.Drawing.Icon
        Get
            Return mImageMoon
        End Get
    End Property

    ''' <summary>
    ''' Icon for Stars (hidden tag)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageStars() As System.Drawing.Icon
        Get
            Return mImageStars
        End Get
    End Property

    ''' <summary>
    ''' Width of icon
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageWidth() As Integer
        Get
            Return mImageSun.Size.Width
        End Get
    End Property

    ''' <summary>
    ''' Left border of icon inside cell
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageLeft() As Integer
        Get
            Return Me.InheritedStyle.Padding.Left + 3
        End Get
    End Property

    ''' <summary>
    ''' Right border of icon inside cell
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageRight() As Integer
        Get
            ' The sun icon's width stands for all three icons. With padding 0 and a 16 px icon
            ' this gives 19, the exclusive end of the click band.
            Return (ImageLeft + mImageSun.Size.Width)
        End Get
    End Property

    ''' <summary>
    ''' Implementation of <see cref="M:Clone">Clone</see>:
    ''' also assign properties of new class
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Object
        Dim newColumn As clsDgvSunMoonStarsColumn

        ' The base Clone creates an instance of the runtime type, so the cast holds. The icon
        ' fields are copied here, and the clone shares the same Icon objects.
        newColumn = DirectCast(MyBase.Clone(), clsDgvSunMoonStarsColumn)
        newColumn.mImageSun = mImageSun
        newColumn.mImageMoon = mImageMoon
        newColumn.mImageStars = mImageStars
        Return newColumn
    End Function 'Clone
End Class

''' <summary>
''' Cell of enhanced class clsDgvSunMoonStarsColumn
''' </summary>
''' <remarks></remarks>
Friend Class clsDgvSunMoonStarsCell
    Inherits DataGridViewCell

    ''' <summary>
    ''' Indicates whether the cell should be displayed.
    ''' Translate if flag is set, when row is not a "hidden block",
    ''' Do not translate when flag is hidden, unless flag is itself hidden
    ''' Translate flag is not changed whrn a line is part of a hidden block.
    ''' </summary>
    ''' <param name="rowIndex">The row that contains the cell</param>
    ''' <value>Cell content</value>
    ''' <returns>"True" for "Clicked", "False" initially.</returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
        Dim row As clsLanguageGridRow
        Dim returnValue As Boolean = False

        If rowIndex >= 0 Then
            row = DirectCast(GetVirtualNode(Me.DataGridView, rowIndex), clsLanguageGridRow)
            If row IsNot Nothing Then
                If row.MLProject IsNot Nothing AndAlso row.MLProject.TranslationStore IsNot Nothing Then
                    ' True means hidden, the "clicked" state: either a hidden block or a
                    ' hidden row. Enabled node types, non-translatable rows, missing nodes and
                    ' projects without a TranslationStore all give False.
                    If IsTranslatable(row.NodeType) Then
                        If IsEnabled(row.NodeType) Then
                            returnValue = False
                        ElseIf row.IsHiddenBlock Then
                            returnValue = True
                        ElseIf row.IsHidden Then
                            returnValue = True
                        Else
                            returnValue = False
                        End If
                    End If
                End If
            End If
        End If

        Return returnValue
    End Function 'GetValue

    ''' <summary>
    ''' Changes the value of a cell
    ''' </summary>
    ''' <param name="rowIndex"></param>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
        Dim row As clsLanguageGridRow
        Dim returnValue As Boolean = False

        If rowIndex >= 0 Then
            row = DirectCast(GetVirtualNode(Me.DataGridView, rowIndex), clsLanguageGridRow)
            If row IsNot Nothing Then
                If row.MLProject IsNot Nothing AndAlso row.MLProject.TranslationStore IsNot Nothing Then
                    If IsTranslatable(row.NodeType) Then
                        ' Rows inside a hidden block keep their own IsHidden flag. The write
                        ' is refused and False is returned, so clicking such a row changes
                        ' nothing.
                        If Not row.IsHiddenBlock Then
                            row.IsHidden = CBool(value)
                            returnValue = True
                        End If
                    End If
                End If
            End If
        End If

        Return returnValue
    End Function 'SetValue

    ''' <summary>
    ''' Formatted values are Boolean, which matches the hidden flag from GetValue.
    ''' </summary>
    Public Overrides ReadOnly Property FormattedValueType() As System.Type
        Get
            Return GetType(Boolean)
        End Get
    End Property

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As System.Windows.Forms.DataGridViewCellStyle, ByVal valueTypeConverter As System.ComponentModel.TypeConverter, ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object
        ' A missing value is shown as False (not hidden) instead of going through the base
        ' conversion.
        If value Is Nothing Then
            Return False
        End If
        GetFormattedValue = MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' Errors are shown in an error dialog instead of escaping from the grid's mouse
        ' handling. This also covers the DirectCast when the cell is not in a
        ' clsDgvSunMoonStarsColumn.
        Try
            MyBase.OnMouseClick(e)
            Dim ownerColumn As clsDgvSunMoonStarsColumn = DirectCast(Me.OwningColumn, clsDgvSunMoonStarsColumn)
            ' Only a left click inside the icon's horizontal band counts as a content click,
            ' and e.X is relative to the cell. With a left padding of 0 and a 16 px icon the
            ' band is 3 ≤ X < 19. A click elsewhere in the cell raises no CellContentClick.
            If e.Button = MouseButtons.Left _
                AndAlso e.X >= ownerColumn.ImageLeft _
                AndAlso e.X < ownerColumn.ImageRight Then
                Me.RaiseCellContentClick(New DataGridViewCellEventArgs(Me.ColumnIndex, e.RowIndex))
            End If

        Catch ex As Exception
            Using dlg As New frmError
                dlg.ShowError(ex, "Error in SunMoonStars cell")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Paint a cell
    ''' </summary>
    ''' <param name="graphics"></param>
    ''' <param name="clipBounds"></param>
    ''' <param name="cellBounds"></param>
    ''' <param name="rowIndex"></param>
    ''' <param name="elementState"></param>
    ''' <param name="value"></param>
    ''' <param name="formattedValue"></param>
    ''' <param name="errorText"></param>
    ''' <param name="cellStyle"></param>
    ''' <param name="advancedBorderStyle"></param>
    ''' <param name="paintParts"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
        ByVal clipBounds As System.Drawing.Rectangle, _
        ByVal cellBounds As System.Drawing.Rectangle, _
        ByVal rowIndex As Integer, _
        ByVal elementState As DataGridViewElementStates, _
        ByVal value As Object, _
        ByVal formattedValue As Object, _
        ByVal errorText As String, _
        ByVal cellStyle As DataGridViewCellStyle, _
        ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
        ByVal paintParts As DataGridViewPaintParts)

        If rowIndex < 0 Then
            'Not a grid cell
            Return
        End If

        ' The cell must sit in a clsDgvSunMoonStarsColumn, because ownerColumn is used below
        ' without a check.
        Dim ownerColumn As clsDgvSunMoonStarsColumn = TryCast(Me.OwningColumn, clsDgvSunMoonStarsColumn)
        Dim imageToDraw As System.Drawing.Icon = Nothing
        Dim currentContainer As GraphicsContainer = graphics.BeginContainer()

        graphics.SetClip(cellBounds)

        If (elementState And DataGridViewElementStates.Selected) <> 0 Then
            graphics.Clear(cellStyle.SelectionBackColor)
        Else
            graphics.Clear(cellStyle.BackColor)
        End If

        ' No right border is drawn, so this icon cell runs visually into the column to its
        ' right.
        advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
        Me.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

        Dim data As clsLanguageGridRow = DirectCast(GetVirtualNode(Me.DataGridView, rowIndex), clsLanguageGridRow)

        If data IsNot Nothing Then

            If (data.MLProject IsNot Nothing) AndAlso (data.MLProject.TranslationStore IsNot Nothing) Then
                If IsTranslatable(data.NodeType) Then
                    ' Enabled node types get no icon. Otherwise a hidden block shows stars
                    ' ahead of a hidden row showing the moon, the same order GetValue uses,
                    ' and anything else shows the sun.
                    If IsEnabled(data.NodeType) Then
                        'Nothing
                    Else
                        If IsEnabled(data.NodeType) Then
                            imageToDraw = ownerColumn.ImageSun
                        ElseIf data.IsHiddenBlock Then
                            imageToDraw = ownerColumn.ImageStars
                        ElseIf data.IsHidden Then
                            imageToDraw = ownerColumn.ImageMoon
                        Else
                            imageToDraw = ownerColumn.ImageSun
                        End If
                        graphics.DrawIcon(imageToDraw, cellBounds.X + ownerColumn.ImageLeft, CInt((cellBounds.Y + cellBounds.Bottom - imageToDraw.Height) / 2))
                    End If
                End If
            End If

        End If

        graphics.EndContainer(currentContainer)

    End Sub

End Class

''' <summary>
''' Immutable pair of action status and text, used as the value of a clsDgvTextImageCell.
''' </summary>
Friend Class clsStatusAndText
    Private mStatus As clsActionListItem.enumActionState
    Private mText As String
    Public Sub New(ByVal Status As clsActionListItem.enumActionState, ByVal Text As String)
        mStatus = Status
        mText = Text
    End Sub

    Public ReadOnly Property Status() As clsActionListItem.enumActionState
        Get
            Return mStatus
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property
End Class

''' <summary>
''' Enhanced version of a <see cref="T:DataGridViewTextBoxColumn"/> that
''' displays small images in the cell. 
''' </summary>
''' <remarks></remarks>
Public Class clsDgvTextImageColumn
    Inherits DataGridViewTextBoxColumn
    Private mImageFalse As System.Drawing.Icon

    Private mImageTrue As System.Drawing.Icon

    Public Sub New()
        MyBase.New()
        CellTemplate = New clsDgvTextImageCell
        mImageFalse = My.Resources.ImageResources.RedCrossSmall
        mImageTrue = My.Resources.ImageResources.CheckMarkSmall
    End Sub

    ''' <summary>
    ''' Icon for False
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageFalse() As System.Drawing.Icon
        Get
            Return mImageFalse
        End Get
    End Property


    ''' <summary>
    ''' Icon for True
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImageTrue() As System.Drawing.Icon
        Get
            Return mImageTrue
        End Get
    End Property

    Public ReadOnly Property ImageWidth() As Integer
        Get
            ' The check-mark icon's width serves for both icons.
            Return mImageTrue.Size.Width
        End Get
    End Property

    Public Overrides Function Clone() As Object
        Dim newColumn As clsDgvTextImageColumn
        newColumn = DirectCast(MyBase.Clone(), clsDgvTextImageColumn)
        newColumn.mImageTrue = mImageTrue
        newColumn.mImageFalse = mImageFalse
        Return newColumn
    End Function
End Class

''' <summary>
''' Text cell that draws a status icon to the left of its text. Its value must be a
''' clsStatusAndText.
''' </summary>
Friend Class clsDgvTextImageCell
    Inherits DataGridViewTextBoxCell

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

        If rowIndex < 0 Then
            'Not a grid cell
            Exit Sub
        End If

        Dim data As clsActionListItem = TryCast(DataGridView.Rows(rowIndex).DataBoundItem, clsActionListItem)
        ' Nothing at all is painted for not-applicable rows, not even background or border.
        ' This keeps the widened text of a clsDgvMergingTextCell in the same row from being
        ' overdrawn.
        If data IsNot Nothing AndAlso data.InitialState = clsActionListItem.enumActionState.asNotApplicable Then
            'Skip drawing, as this line is not translatable
            Exit Sub
        End If

        ' If the value is not a clsStatusAndText, or the cell is not in a
        ' clsDgvTextImageColumn, the cell is left unpainted.
        Dim st As clsStatusAndText = TryCast(value, clsStatusAndText)
        Dim ownerColumn As clsDgvTextImageColumn = TryCast(Me.OwningColumn, clsDgvTextImageColumn)
        Dim image As Drawing.Icon = Nothing
        If st IsNot Nothing AndAlso ownerColumn IsNot Nothing Then
            ' The left padding grows by the icon width so the text starts to the right of the
            ' icon; padding 2 and a 16 px icon give 18. The text is indented even when no icon
            ' is drawn.
            cellStyle.Padding = New Padding(cellStyle.Padding.Left + ownerColumn.ImageWidth, cellStyle.Padding.Top, cellStyle.Padding.Right, cellStyle.Padding.Bottom)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, st.Text, st.Text, errorText, cellStyle, advancedBorderStyle, paintParts)

            ' Any status not listed here draws no icon.
            Select Case st.Status
                Case clsActionListItem.enumActionState.asNotProcessed
                    image = Nothing
                Case clsActionListItem.enumActionState.asNoChangeNeeded
                    image = ownerColumn.ImageFalse
                Case clsActionListItem.enumActionState.asChangeImplemented
                    image = ownerColumn.ImageTrue
            End Select
            If image IsNot Nothing Then
                ' The base paint has already run, so the icon gets its own clip to stay inside
                ' this cell, and the container restores the clip afterwards.
                Dim currentContainer As GraphicsContainer = graphics.BeginContainer()
                graphics.SetClip(cellBounds)
                ' The icon sits at the cell's left edge, inside the widened padding.
                graphics.DrawIcon(image, (cellBounds.X), CInt((cellBounds.Y + cellBounds.Bottom - image.Height) / 2))
                graphics.EndContainer(currentContainer)
            End If
        End If

    End Sub
End Class
