' Describes one language column, identified by display name and IETF tag, and installs
' clsDgvLanguageTextCell, whose painting checks that tag against the row's project. Setting Font
' also writes it into the column's DefaultCellStyle, so cells render in that font.
Imports System.Windows.Forms

Public Class clsDgvLanguageTextColumn
    Inherits DataGridViewTextBoxColumn

#Region "Declarations"
    Private mLanguageName As String
    Private mLanguageIetfTag As String
    Private mFont As Font

#End Region


#Region "Constructors"

    Public Sub New()
        ' Name and tag start as empty strings rather than Nothing.
        Me.mLanguageName = ""
        Me.mLanguageIetfTag = ""
        CellTemplate = New clsDgvLanguageTextCell
    End Sub

#End Region

#Region "Properties"

    Public Property LanguageName As String
        Get
            Return mLanguageName
        End Get
        Set(value As String)
            mLanguageName = value
        End Set
    End Property

    Public Property LanguageIetfTag As String
        Get
            Return mLanguageIetfTag
        End Get
        Set(value As String)
            mLanguageIetfTag = value
        End Set
    End Property

    Public Shadows Property Font As Font
        Get
            Return mFont
        End Get
        Set(value As Font)
            mFont = value
            ' Setting Nothing clears the column style's font, so cells fall back to the inherited
            ' font.
            DefaultCellStyle.Font = mFont
        End Set
    End Property

#End Region

#Region "Methods"

    Public Overrides Function Clone() As Object
        Dim dgvCol As clsDgvLanguageTextColumn

        dgvCol = CType(MyBase.Clone, clsDgvLanguageTextColumn)

        ' The font is copied by reference, so the original and the clone share one Font object.
        dgvCol.mLanguageIetfTag = mLanguageIetfTag
        dgvCol.mLanguageName = mLanguageName
        dgvCol.mFont = mFont

        Return dgvCol

    End Function

#End Region

End Class
