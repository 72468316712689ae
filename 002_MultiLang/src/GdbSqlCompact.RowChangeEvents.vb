Option Strict Off
Option Explicit On

Partial Public Class GdbSqlCompact
    Inherits Global.System.Data.DataSet

    Partial Public Class TranslationMemoryRow

        ''' <summary>
        ''' Implements the interface member directly as a public function, so callers holding the
        ''' row itself can use it too. DataRow.IsNull looks up the column object kept by the owning
        ''' table and returns True when the row's value there is DBNull.
        ''' </summary>
        Public Function IsOldLanguageNameNull() As Boolean Implements IGdbTranslationMemoryRow.IsOldLanguageNameNull
            Return Me.IsNull(Me.tableTranslationMemory.OldLanguageNameColumn)
        End Function

        ''' <summary>
        ''' Same pattern as IsOldLanguageNameNull. Callers reading OriginalText through the
        ''' interface can check this first, because the stored value may be DBNull instead of a
        ''' string.
        ''' </summary>
        Public Function IsOriginalTextNull() As Boolean Implements IGdbTranslationMemoryRow.IsOriginalTextNull
            Return Me.IsNull(Me.tableTranslationMemory.OriginalTextColumn)
        End Function

        ''' <summary>
        ''' Third and last check that is public on the row itself. The remaining checks further down
        ''' are private and can only be reached through the interface.
        ''' </summary>
        Public Function IsTargetTextNull() As Boolean Implements IGdbTranslationMemoryRow.IsTargetTextNull
            Return Me.IsNull(Me.tableTranslationMemory.TargetTextColumn)
        End Function

        ''' <summary>
        ''' This member is Private, so it can only be reached through an IGdbTranslationMemoryRow
        ''' reference. Its prefixed name differs from the row's own IsTextIDNull, which lets the
        ''' class keep its public member and satisfy the interface. The call on Me goes to that
        ''' public member, not back to this function.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsTextIDNull() As Boolean Implements IGdbTranslationMemoryRow.IsTextIDNull
            Return Me.IsTextIDNull()
        End Function

        ''' <summary>
        ''' Forwards to the row's own check so that the interface and the row always give the same
        ''' answer for the StringID column.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsStringIDNull() As Boolean Implements IGdbTranslationMemoryRow.IsStringIDNull
            Return Me.IsStringIDNull()
        End Function

        ''' <summary>
        ''' Same forwarding for WordID. The interface result changes only if the row's own
        ''' IsWordIDNull changes.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsWordIDNull() As Boolean Implements IGdbTranslationMemoryRow.IsWordIDNull
            Return Me.IsWordIDNull()
        End Function

        ''' <summary>
        ''' Forwards the WordText null check. Testing it before reading WordText through the
        ''' interface avoids handling a DBNull value.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsWordTextNull() As Boolean Implements IGdbTranslationMemoryRow.IsWordTextNull
            Return Me.IsWordTextNull()
        End Function

        ''' <summary>
        ''' Language ID null checks come in a pair, new and old. Each one forwards separately, so
        ''' either side can be null on its own.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsNewLanguageIDNull() As Boolean Implements IGdbTranslationMemoryRow.IsNewLanguageIDNull
            Return Me.IsNewLanguageIDNull()
        End Function

        ''' <summary>
        ''' Counterpart of the new-language check, answered by the row's own IsOldLanguageIDNull.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsOldLanguageIDNull() As Boolean Implements IGdbTranslationMemoryRow.IsOldLanguageIDNull
            Return Me.IsOldLanguageIDNull()
        End Function

        ''' <summary>
        ''' Only this language-name check is private. OldLanguageName's check is public and is
        ''' declared at the top of the class.
        ''' </summary>
        Private Function IGdbTranslationMemoryRow_IsNewLanguageNameNull() As Boolean Implements IGdbTranslationMemoryRow.IsNewLanguageNameNull
            Return Me.IsNewLanguageNameNull()
        End Function

        ''' <summary>
        ''' Read-only interface view of TextID. It exposes no setter, so code that holds only the
        ''' interface cannot change the row through it. It returns whatever the row's own TextID
        ''' getter yields.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_TextID() As Integer Implements IGdbTranslationMemoryRow.TextID
            Get
                Return Me.TextID
            End Get
        End Property

        ''' <summary>
        ''' StringID is exposed as Integer like the other IDs. Check IsStringIDNull through the
        ''' interface before reading it.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_StringID() As Integer Implements IGdbTranslationMemoryRow.StringID
            Get
                Return Me.StringID
            End Get
        End Property

        ''' <summary>
        ''' Forwards WordID unchanged. Its null state is reported separately by IsWordIDNull.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_WordID() As Integer Implements IGdbTranslationMemoryRow.WordID
            Get
                Return Me.WordID
            End Get
        End Property

        ''' <summary>
        ''' String-typed forwarder. Its null state is reported separately by IsWordTextNull, so
        ''' check that first.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_WordText() As String Implements IGdbTranslationMemoryRow.WordText
            Get
                Return Me.WordText
            End Get
        End Property

        ''' <summary>
        ''' New and old language IDs are forwarded independently. A row can carry one of them while
        ''' the other is null.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_NewLanguageID() As Integer Implements IGdbTranslationMemoryRow.NewLanguageID
            Get
                Return Me.NewLanguageID
            End Get
        End Property

        ''' <summary>
        ''' Returns the row's OldLanguageID. Its null check is IsOldLanguageIDNull.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_OldLanguageID() As Integer Implements IGdbTranslationMemoryRow.OldLanguageID
            Get
                Return Me.OldLanguageID
            End Get
        End Property

        ''' <summary>
        ''' Forwards the new language name. The matching null check is the private
        ''' IsNewLanguageNameNull above.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_NewLanguageName() As String Implements IGdbTranslationMemoryRow.NewLanguageName
            Get
                Return Me.NewLanguageName
            End Get
        End Property

        ''' <summary>
        ''' Its null check, IsOldLanguageNameNull, is public on the row, unlike the check for the
        ''' new-language name.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_OldLanguageName() As String Implements IGdbTranslationMemoryRow.OldLanguageName
            Get
                Return Me.OldLanguageName
            End Get
        End Property

        ''' <summary>
        ''' OriginalText and TargetText together form the text pair of a row. Both are read-only
        ''' through the interface.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_OriginalText() As String Implements IGdbTranslationMemoryRow.OriginalText
            Get
                Return Me.OriginalText
            End Get
        End Property

        ''' <summary>
        ''' Last interface member. Every property in the class forwards to the row's own member
        ''' without transforming the value.
        ''' </summary>
        Private ReadOnly Property IGdbTranslationMemoryRow_TargetText() As String Implements IGdbTranslationMemoryRow.TargetText
            Get
                Return Me.TargetText
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for GeneralAttributes row events. The sender is the raising object, and
    ''' the argument carries the affected row and the DataRowAction.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub GeneralAttributesRowChangeEventHandler(ByVal sender As Object, ByVal e As GeneralAttributesRowChangeEvent)

    ''' <summary>
    ''' Same shape as the other row-event delegates. Only the argument type differs, so a handler
    ''' cannot be attached to another table's event.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub GeneralIdsRowChangeEventHandler(ByVal sender As Object, ByVal e As GeneralIdsRowChangeEvent)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub GeneralTextsRowChangeEventHandler(ByVal sender As Object, ByVal e As GeneralTextsRowChangeEvent)

    ''' <summary>
    ''' Handler for Languages row events. Its argument gives typed access to the LanguagesRow
    ''' without a cast.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub LanguagesRowChangeEventHandler(ByVal sender As Object, ByVal e As LanguagesRowChangeEvent)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub WordMapRowChangeEventHandler(ByVal sender As Object, ByVal e As WordMapRowChangeEvent)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub WordsRowChangeEventHandler(ByVal sender As Object, ByVal e As WordsRowChangeEvent)

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub GeneralTextsNeutralRowChangeEventHandler(ByVal sender As Object, ByVal e As GeneralTextsNeutralRowChangeEvent)

    ''' <summary>
    ''' Handler for TranslationMemory row events. It receives a TranslationMemoryRowChangeEvent.
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Delegate Sub TranslationMemoryRowChangeEventHandler(ByVal sender As Object, ByVal e As TranslationMemoryRowChangeEvent)

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class GeneralAttributesRowChangeEvent
        Inherits Global.System.EventArgs

        ''' <summary>
        ''' Set only in the constructor, so the argument keeps referring to the same row. The row
        ''' object itself can still change.
        ''' </summary>
        Private eventRow As GeneralAttributesRow

        ''' <summary>
        ''' DataRowAction says what happened to the row, for example Add, Change or Delete.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Stores both values as given, with no null check on row. A handler may therefore receive
        ''' Nothing from Row if Nothing was passed in.
        ''' </summary>
        Public Sub New(ByVal row As GeneralAttributesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' No setter exists, so a handler cannot redirect the event to another row.
        ''' </summary>
        Public ReadOnly Property Row() As GeneralAttributesRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Returns the action captured at construction, even if the row changes afterwards.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class GeneralIdsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As GeneralIdsRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Same construction as the other row-event arguments. Only the row type is specific to
        ''' GeneralIds.
        ''' </summary>
        Public Sub New(ByVal row As GeneralIdsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Typed as GeneralIdsRow, so handlers can read its columns without casting.
        ''' </summary>
        Public ReadOnly Property Row() As GeneralIdsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class GeneralTextsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As GeneralTextsRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Captures the GeneralTexts row and its action once. Both are read-only from then on.
        ''' </summary>
        Public Sub New(ByVal row As GeneralTextsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As GeneralTextsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class LanguagesRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As LanguagesRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Captures a LanguagesRow and its action. Nothing in this class validates either argument.
        ''' </summary>
        Public Sub New(ByVal row As LanguagesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As LanguagesRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class WordMapRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As WordMapRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' The WordMap variant stores its pair the same way. Row and Action return exactly what was
        ''' passed here.
        ''' </summary>
        Public Sub New(ByVal row As WordMapRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As WordMapRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class WordsRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As WordsRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' The Words variant. Its fields are private and written only in this constructor.
        ''' </summary>
        Public Sub New(ByVal row As WordsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As WordsRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class GeneralTextsNeutralRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As GeneralTextsNeutralRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' The GeneralTextsNeutral variant keeps the same row-plus-action pair.
        ''' </summary>
        Public Sub New(ByVal row As GeneralTextsNeutralRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As GeneralTextsNeutralRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Class TranslationMemoryRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TranslationMemoryRow

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Captures the row whose members are forwarded through IGdbTranslationMemoryRow above,
        ''' together with its action.
        ''' </summary>
        Public Sub New(ByVal row As TranslationMemoryRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' Handlers get the concrete row type, which also implements IGdbTranslationMemoryRow. It
        ''' can be passed on as that interface.
        ''' </summary>
        Public ReadOnly Property Row() As TranslationMemoryRow
            Get
                Return Me.eventRow
            End Get
        End Property

        ''' <summary>
        ''' Lets a handler tell the kind of change apart, for example telling a deletion from a
        ''' change, before reading the row's values.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
