Option Explicit On

Imports System.ComponentModel
Imports System.Drawing

''' <summary>
''' Grid column bound to one language row. Its cells read their text from the bound clsGdbRow using
''' this column's IETF tag.
''' </summary>
Public Class clsDgvGdbTextColumn
    Inherits DataGridViewTextBoxColumn

    '-----------------------------------------------------------------------
    ' Variables
    '-----------------------------------------------------------------------
    Private mCards As Icon
    Private mLanguageIetfTag As String = ""
    Private mFont As System.Drawing.Font
    Private mRow As IGdbLanguagesRow

    '--------------------------------------------------------------------------
    ' New (parameterless, used by the base Clone to create the copy)
    '--------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    '--------------------------------------------------------------------------
    ' New
    '--------------------------------------------------------------------------
    Friend Sub New(ByVal Row As IGdbLanguagesRow)

        MyBase.New()

        'Set the column to use a specialized cell
        CellTemplate = New clsDgvGdbTextCell

        ' Clone shares this icon reference instead of copying it.
        mCards = My.Resources.ImageResources.Alternative
        mRow = Row

        HeaderText = Row.LanguageName
        [ReadOnly] = False

        Resizable = DataGridViewTriState.True
        AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
        FillWeight = 100
        MinimumWidth = 75


        ' Header clicks do not sort automatically; any sorting has to be done in code.
        SortMode = DataGridViewColumnSortMode.Programmatic

        'The language settings are retrieved from the column's row
        mLanguageIetfTag = Row.IetfLanguageTag

        Dim FontName As String
        ' Without a preferred font or size the column falls back to Arial at 8 points.
        FontName = IIf(Row.IsPreferredFontNull, "Arial", Row.PreferredFont)
        Dim FontSize As Integer
        FontSize = IIf(Row.IsPreferredSizeNull, 8, Row.PreferredSize)
        ' Assigning through the Font property also sets DefaultCellStyle.Font, so every cell in
        ' the column uses it.
        Font = New Font(FontName, FontSize)

    End Sub

    '-----------------------------------------------------------------------
    ' Public access to the column's language row
    '-----------------------------------------------------------------------
    Friend ReadOnly Property Row() As IGdbLanguagesRow
        Get
            Return mRow
        End Get
    End Property

    ''-----------------------------------------------------------------------
    '' Providing the name of the language that is represented by the column
    ''-----------------------------------------------------------------------
    Public ReadOnly Property LanguageName() As String
        Get
            Return mRow.LanguageName
        End Get
    End Property

    ''-----------------------------------------------------------------------
    '' Providing/setting the language that is represented by the column
    ''-----------------------------------------------------------------------
    Public Property LanguageIetfTag() As String
        Get
            Return mLanguageIetfTag
        End Get
        Set(value As String)
            mLanguageIetfTag = value
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Providing/setting the font to be used in all text cells of the column
    '-----------------------------------------------------------------------
    Public Property Font() As Font
        Get
            Return mFont
        End Get
        Set(ByVal value As Font)
            ' Remember language settings
            mFont = value

            ' Set cell style to reflect new language settings
            DefaultCellStyle.Font = mFont
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Providing the flag icon for multiple texts, as may be required
    ' for the column
    '-----------------------------------------------------------------------
    Public ReadOnly Property ImageMultiple() As Icon
        Get
            Return mCards
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Providing the width of a multiple texts image
    '-----------------------------------------------------------------------
    Public ReadOnly Property ImageWidth As Integer
        Get
            ' The cell uses this width both to pad the text and to hit-test clicks on the icon.
            Return mCards.Size.Width
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Clone
    '-----------------------------------------------------------------------
    Public Overrides Function Clone() As Object

        'Create a new column based on the current one
        Dim theClone As clsDgvGdbTextColumn = CType(MyBase.Clone(), clsDgvGdbTextColumn)

        ' Remember language settings of this column
        theClone.mLanguageIetfTag = mLanguageIetfTag
        ' The base Clone copies only the standard column properties, so without these lines a
        ' cloned column would lose its language tag, row, font and icon.
        theClone.mRow = mRow
        theClone.mFont = mFont
        theClone.mCards = mCards

        'Return the new column
        Return theClone

    End Function

End Class
