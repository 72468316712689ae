''' <summary>
''' The texts of one global string in one language (one cell of a clsGdbRow): the preferred
''' translation and its alternatives.
''' </summary>
Friend Class clsGdbCell

    Private Class TextEntry
        Public Text As String
        Public Preferred As Boolean
        Public TextId As Integer
    End Class

    Private mIetfTag As String
    Private mTexts As New List(Of TextEntry)

    Public Sub New(ByVal IetfTag As String)
        mIetfTag = IetfTag
    End Sub

    Public ReadOnly Property IetfTag() As String
        Get
            Return mIetfTag
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mTexts.Count
        End Get
    End Property

    Public Sub AddTranslation(ByVal Text As String, ByVal Preferred As Boolean, ByVal TextId As Integer)
        Dim Entry As New TextEntry
        Entry.Text = Text
        Entry.Preferred = Preferred
        Entry.TextId = TextId
        mTexts.Add(Entry)
    End Sub

    ''' <summary>
    ''' The entry shown in the cell: the preferred text, else the first one; Nothing when empty.
    ''' </summary>
    Private Function Shown() As TextEntry
        For Each Entry As TextEntry In mTexts
            If Entry.Preferred Then Return Entry
        Next
        Return If(mTexts.Count > 0, mTexts(0), Nothing)
    End Function

    ''' <summary>
    ''' The preferred text ("" with none). Setting it replaces the shown text in memory, or adds it
    ''' as the preferred one (TextId -1) to an empty cell.
    ''' </summary>
    Public Property Translation() As String
        Get
            Dim Entry As TextEntry = Shown()
            Return If(Entry Is Nothing, "", Entry.Text)
        End Get
        Set(ByVal value As String)
            Dim Entry As TextEntry = Shown()
            If Entry Is Nothing Then
                AddTranslation(value, True, -1)
            Else
                Entry.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' TextID of the text shown in the cell, -1 when there is none.
    ''' </summary>
    Public ReadOnly Property TextID() As Integer
        Get
            Dim Entry As TextEntry = Shown()
            Return If(Entry Is Nothing, -1, Entry.TextId)
        End Get
    End Property

    ''' <summary>
    ''' All texts one per line, the preferred one first.
    ''' </summary>
    Public ReadOnly Property TranslationsToolTip() As String
        Get
            Dim First As TextEntry = Shown()
            Dim s As New System.Text.StringBuilder
            If First IsNot Nothing Then s.Append(First.Text)
            For Each Entry As TextEntry In mTexts
                If Entry IsNot First Then s.AppendLine().Append(Entry.Text)
            Next
            Return s.ToString
        End Get
    End Property

End Class
