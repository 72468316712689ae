Option Explicit On

''' <summary>
''' One row per text ID. The row holds at most one cell per language tag, because AddTranslation
''' reuses an existing cell. Every lookup below is a linear scan that stops at the first
''' matching tag.
''' </summary>
Friend Class clsGdbRow

    '-----------------------------------------------------------------------
    ' Variables
    '-----------------------------------------------------------------------
    Private mStringID As Integer
    Private mCells As List(Of clsGdbCell)

    '-----------------------------------------------------------------------
    ' Construction
    '-----------------------------------------------------------------------
    ''' <summary>
    ''' Creates a new instance of a row for a text in the database.
    ''' </summary>
    ''' <param name="StringID">The ID of the text in the database.</param>
    Public Sub New(ByVal StringID As Integer)
        mStringID = StringID
        mCells = New List(Of clsGdbCell)
    End Sub

    '-----------------------------------------------------------------------
    ' Adding a translation
    '-----------------------------------------------------------------------
    ''' <summary>
    ''' Filters multiple translations into the row by creating
    ''' individual cells in the row.
    ''' </summary>
    ''' <param name="IetfTag">The IETF tag for the language of the translation.</param>
    ''' <param name="Translation">The translated text.</param>
    ''' <param name="Preferred">Whether the given translation is the preferred one.</param>
    ''' <param name="TextId">The ID of the translated text.</param>
    Public Sub AddTranslation(ByVal IetfTag As String, ByVal Translation As String, ByVal Preferred As Boolean, ByVal TextId As Integer)

        'Find the cell referring to the given language
        Dim Cell As clsGdbCell = Nothing
        ' Reusing the first match keeps the one-cell-per-tag rule, which RemoveIetfTag relies
        ' on.
        For Each c As clsGdbCell In mCells
            If c.IetfTag = IetfTag Then
                Cell = c
                Exit For
            End If
        Next

        'If no cell exists for the given language yet, create a new one
        If Cell Is Nothing Then
            ' Cells are created only when a language gets its first translation. A language
            ' with no translations has no cell, and the lookups below then fall back to their
            ' defaults.
            Cell = New clsGdbCell(IetfTag)
            mCells.Add(Cell)
        End If

        'Add the translation
        Cell.AddTranslation(Translation, Preferred, TextId)

    End Sub

    '-----------------------------------------------------------------------
    ' Column-based indexed access to the preferred translation in a language
    ' given by IetfTag.
    '-----------------------------------------------------------------------
    Default Public Property PreferredText(ByVal IetfTag As String) As String
        Get
            For Each c As clsGdbCell In mCells
                If c.IetfTag = IetfTag Then
                    Return c.Translation
                End If
            Next
            ' With no cell for the language this returns Nothing, not an empty string.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' The setter never creates a cell, so assigning a text for a language with no cell
            ' does nothing.
            For Each c As clsGdbCell In mCells
                If c.IetfTag = IetfTag Then
                    c.Translation = value
                    Exit For
                End If
            Next
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Column-based number of translations available for a language
    ' given by IetfTag.
    '-----------------------------------------------------------------------
    Public ReadOnly Property TranslationCount(ByVal IetfTag As String) As Integer
        Get
            For Each c As clsGdbCell In mCells
                If c.IetfTag = IetfTag Then
                    Return c.Count
                End If
            Next
            ' A language without a cell reports 0, the same as a cell with no translations.
            Return 0
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Column-based test as to whether multiple translations are available
    ' for a language given by IetfTag.
    '-----------------------------------------------------------------------
    Public ReadOnly Property MultipleTexts(ByVal IetfTag As String) As Boolean
        Get
            For Each c As clsGdbCell In mCells
                If c.IetfTag = IetfTag Then
                    Return (c.Count > 1)
                End If
            Next
            Return False
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Column-based access to the cell for a language given by IetfTag.
    '-----------------------------------------------------------------------
    Public Function Cell(ByVal IetfTag As String) As clsGdbCell
        For Each c As clsGdbCell In mCells
            If c.IetfTag = IetfTag Then
                Return c
            End If
        Next
        ' Nothing when the language has no cell; callers must check unless MultipleTexts has
        ' already returned True.
        Return Nothing
    End Function

    '-----------------------------------------------------------------------
    ' Returns the number of cells
    '-----------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer
        Get
            Return mCells.Count
        End Get
    End Property

    '-----------------------------------------------------------------------
    ' Getting/setting the ID of the text
    '-----------------------------------------------------------------------
    Public Property StringID() As Integer
        Get
            Return mStringID
        End Get
        Set(ByVal value As Integer)
            mStringID = value
        End Set
    End Property

    '-----------------------------------------------------------------------
    ' Removes all translations for a language with a given IetfTag.
    '-----------------------------------------------------------------------

    Public Sub RemoveIetfTag(ByVal IetfTag As String)

        'Find the cell for the language and remove it
        For i As Integer = mCells.Count - 1 To 0 Step -1
            ' Stopping at the first match is enough only because AddTranslation never creates
            ' two cells for one tag.
            If mCells(i).IetfTag = IetfTag Then
                mCells.RemoveAt(i)
                Exit For
            End If
        Next

    End Sub

    '-----------------------------------------------------------------------
    ' Tests whether all text entries in the row's cells have empty strings.
    '-----------------------------------------------------------------------
    Public Function AllTextsEmpty() As Boolean
        ' A row with no cells counts as empty. The test uses translation counts, not string
        ' contents, so a cell holding an empty translation counts as not empty.
        AllTextsEmpty = True
        For Each c As clsGdbCell In mCells
            If c.Count > 0 Then
                AllTextsEmpty = False
                Exit For
            End If
        Next
    End Function

    '-----------------------------------------------------------------------
    ' Removes all texts in all cols.
    '-----------------------------------------------------------------------

    Public Sub RemoveAllTexts()

        ' This removes the cells themselves, not just their texts, while StringID is kept.
        ' Until AddTranslation refills the row, lookups return Nothing, 0 or False.
        mCells.Clear()

    End Sub

End Class
