''' <summary>
''' The languages, string IDs and translations of a project (or of all projects of a solution that
''' share one store).
''' </summary>
Interface ITranslationStore
    Enum SortTranslations
        stNone
        stStringIDAscending
    End Enum

    ''' <summary>
    ''' Outcome of AddTranslation (and of clsProject.StoreText). Cancelled means the text was
    ''' refused and not stored.
    ''' </summary>
    Enum AddTranslationStatus
        Added
        Replaced
        IdenticalText
        Cancelled
    End Enum

    ''' <summary>
    ''' AdditionalInfo names the store (for a file store its path). Returns True when a new, empty
    ''' store was created.
    ''' </summary>
    Function InitForProject(ByVal Project As EnvDTE.Project, ByVal VisStudioDTE As EnvDTE.DTE, ByVal CreateNewStore As Boolean, ByVal AdditionalInfo As String) As Boolean
    Sub Dispose()
    Sub StoreContents(ByVal DestinationStore As ITranslationStore)

    Function AddLanguage(ByVal IetfTag As String, ByVal LCID As Integer, ByVal Name As String, ByVal ColumnNumber As Integer) As ILanguage
    Function GetLanguage(ByVal IetfTag As String) As ILanguage
    Function RemoveLanguage(ByVal Language As ILanguage) As Boolean
    ''' <summary>Moves every translation of Source over to Destination.</summary>
    Function Transfer(ByVal Destination As ILanguage, ByVal Source As ILanguage) As Boolean
    Sub SetColumnNumber(ByVal IetfTag As String, ByVal ColumnNumber As Integer)

    Function AddTranslation(ByVal ID As Integer, ByVal IetfTag As String, ByVal Text As String, ByVal TranslationStatus As ITranslation.enumTranslationStatus, ByRef OldText As String, ByRef Status As AddTranslationStatus, ByRef OldTranslationStatus As ITranslation.enumTranslationStatus) As ITranslation
    Sub SetTranslationStatus(ByVal Translation As ITranslation, ByVal Status As ITranslation.enumTranslationStatus)
    Function RemoveTranslation(ByVal Translation As ITranslation) As Boolean

    ''' <summary>Creates a string ID above every ID used so far and returns it.</summary>
    Function NewStringID(ByVal Comment As String) As Integer
    ''' <summary>Registers a given string ID (nothing happens when it exists).</summary>
    Sub NewStringID(ByVal StringID As Integer)
    Sub NewStringID(ByVal StringID As Integer, ByVal Comment As String, ByVal ResourceName As String)
    Function GetStringID(ByVal ID As Integer) As IStringID
    ''' <summary>Removes the string ID together with all of its translations.</summary>
    Function RemoveStringID(ByVal StringId As IStringID) As Boolean
    Function FindExistingStringId(ByVal Text As String, ByVal OriginalLangIetfTag As String) As IStringID
    ''' <summary>ID of a string whose text in the original language equals Text, or -1.</summary>
    Function FindExistingId(ByVal Text As String, ByVal OriginalLangIetfTag As String) As Integer
    Sub SetComment(ByVal Id As Integer, ByVal Comment As String)
    Sub SetComment(ByVal StringID As IStringID, ByVal Comment As String)
    Sub SetResourceName(ByVal Id As Integer, ByVal ResourceName As String)
    Sub SetResourceName(ByVal StringID As IStringID, ByVal ResourceName As String)

    ReadOnly Property AllLanguages() As IEnumerable
    ReadOnly Property ProjectLanguages() As ICollection(Of ILanguage)
    ReadOnly Property ProjectStringIDs() As ICollection(Of IStringID)
    ReadOnly Property ProjectTranslations() As ICollection(Of ITranslation)
    ReadOnly Property IsReadOnly() As Boolean
    ''' <summary>While True, changes are kept in memory; setting it back to False writes them.</summary>
    Property BulkUpdate() As Boolean

    Function CountForId(ByVal Id As Integer) As Integer
    Function CountForLang(ByVal IetfTag As String) As Integer
    Function CountForNotLang(ByVal IetfTag As String) As Integer
    Function CountForStatus(ByVal Status As ITranslation.enumTranslationStatus) As Integer
    Function CountForStatusAndNotLang(ByVal Status As ITranslation.enumTranslationStatus, ByVal IetfTag As String) As Integer

    Function TranslationForIDAndLang(ByVal Id As Integer, ByVal IetfTag As String) As ITranslation
    Function TranslationsForID(ByVal Id As Integer) As ICollection(Of ITranslation)
    Function TranslationsForLang(ByVal IetfTag As String, Optional ByVal Sort As SortTranslations = SortTranslations.stNone) As ICollection(Of ITranslation)
    ''' <summary>The translations of one ID keyed by IETF tag.</summary>
    Function TranslationsMapForID(ByVal Id As Integer) As Dictionary(Of String, ITranslation)
    ''' <summary>The translations of one language keyed by string ID.</summary>
    Function TranslationsMapForLang(ByVal IetfTag As String) As Dictionary(Of Integer, ITranslation)
End Interface
