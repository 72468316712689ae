' Edits text through cldDgvLanguageTextBoxEditingControl and carries translation status values
' that other code can set. Painting first looks up the row's clsLanguageGridRow via
' GetVirtualNode. It draws the text normally only when that row's project contains the language
' whose IETF tag the owning clsDgvLanguageTextColumn holds. Otherwise the cell is hatched and
' shows only its border, with no text.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class clsDgvLanguageTextCell
    Inherits DataGridViewTextBoxCell

#Region "Declarations"

    Private mIsFallBack As Boolean = False
    Private mLanguageInProject As Boolean = False
    Private mInternalUpdate As Boolean = False
    ''' <summary>
    ''' Both status fields start as tsUnknown until they are set through the properties below.
    ''' </summary>
    Private mEditStatus As ITranslation.enumTranslationStatus = ITranslation.enumTranslationStatus.tsUnknown
    Private mNewEditStatus As ITranslation.enumTranslationStatus = ITranslation.enumTranslationStatus.tsUnknown

#End Region

#Region "Properties"

    ''' <summary>
    ''' The grid instantiates this editing control type when editing starts in this cell.
    ''' </summary>
    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(cldDgvLanguageTextBoxEditingControl)
        End Get
    End Property

    Friend Property LanguageInProject As Boolean
        Get
            Return mLanguageInProject
        End Get
        Set(value As Boolean)
            mLanguageInProject = value
        End Set
    End Property

    Friend Property EditStatus As ITranslation.enumTranslationStatus
        Get
            Return mEditStatus
        End Get
        Set(value As ITranslation.enumTranslationStatus)
            mEditStatus = value
        End Set
    End Property

    Friend Property NewEditStatus As ITranslation.enumTranslationStatus
        Get
            Return mNewEditStatus
        End Get
        Set(value As ITranslation.enumTranslationStatus)
            mNewEditStatus = value
        End Set
    End Property

#End Region

#Region "Methods"

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer, cellState As DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As DataGridViewCellStyle, advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        Dim fontVisible As Boolean = False
        Dim dgvLanguageTextColumn As clsDgvLanguageTextColumn
        Dim dgvLanguageGridRow As clsLanguageGridRow

        dgvLanguageTextColumn = TryCast(OwningColumn, clsDgvLanguageTextColumn)
        ' The column is looked up with TryCast, but the row uses CType, so a node of another type
        ' throws here.
        dgvLanguageGridRow = CType(GetVirtualNode(DataGridView, rowIndex), clsLanguageGridRow)

        If dgvLanguageTextColumn IsNot Nothing AndAlso dgvLanguageGridRow IsNot Nothing Then
            ' This is False by default, so a missing row or a non-language column also gets the
            ' hatched look.
            fontVisible = dgvLanguageGridRow.MLProject.Languages.ExistsByIetfTag(dgvLanguageTextColumn.LanguageIetfTag)
        End If

        If fontVisible Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
        Else
            ' The hatch is drawn in ControlDark on white, and the Using block disposes the brush
            ' after filling.
            Using brush As New HatchBrush(HatchStyle.ForwardDiagonal, SystemColors.ControlDark, Color.White)
                graphics.FillRectangle(brush, cellBounds)
            End Using
            MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        End If

    End Sub

#End Region

End Class
