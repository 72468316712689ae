''' <summary>
''' Facade over the multilingual string database, exposing six tables and the connection with its
''' state and connection string. Fill methods load rows that match their parameters into the exposed
''' tables and return an Integer, while GetData methods return a table object. Update methods write
''' rows back, and the higher-level members add cultures, create string IDs, index words, and save
''' or remove strings and languages. Open and Close manage the connection that these members use.
''' </summary>
Interface IGlobalDatabase
    ReadOnly Property Languages() As IGdbLanguages
    ReadOnly Property GeneralIds() As IGdbGeneralIds
    ReadOnly Property GeneralTexts() As IGdbGeneralTexts
    ReadOnly Property Words() As IGdbWords
    ReadOnly Property GeneralTextsNeutral() As IGdbGeneralTextsNeutral
    ReadOnly Property TranslationMemory() As IGdbTranslationMemory

    Sub Open(ByVal ConnectionString As String)
    Sub Close()
    ReadOnly Property State() As Data.ConnectionState
    ReadOnly Property ConnectionString() As String

    Function GeneralIds_Fill() As Integer
    Function GeneralIds_FillByStringID(ByVal StringID As Integer) As Integer
    ''' <summary>
    ''' Returns a table object, whereas the Fill variants return an Integer.
    ''' </summary>
    Function GeneralIds_GetDataByStringID(ByVal StringID As Integer) As IGdbGeneralIds

    Function Languages_Fill() As Integer
    ''' <summary>
    ''' Takes a single language row, not the whole table.
    ''' </summary>
    Function Languages_Update(ByVal LanguagesRow As IGdbLanguagesRow) As Integer

    Function GeneralTexts_Fill() As Integer
    Function GeneralTexts_FillByLanguageIDAndText(ByVal LanguageID As Integer, ByVal LanguageText As String) As Integer
    Function GeneralTexts_FillByStringIDAndLanguageID(ByVal StringID As Integer, ByVal LanguageID As Integer) As Integer
    Function GeneralTexts_FillByStringIDAndLanguageIDAndText(ByVal StringID As Integer, ByVal LanguageID As Integer, ByVal LanguageText As String) As Integer
    ''' <summary>
    ''' Loads only preferred translations for one language, in a defined order.
    ''' </summary>
    Function GeneralTexts_FillByLanguageIDPreferredOnlyOrdered(ByVal LanguageID As Integer) As Integer
    Function GeneralTexts_FillByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As Integer
    Function GeneralTexts_FillByStringID(ByVal StringID As Integer) As Integer
    Function GeneralTexts_FillByLanguageID(ByVal LanguageID As Integer) As Integer
    Function GeneralTexts_FillByStringIDOrdered(ByVal StringID As Integer) As Integer
    Function GeneralTexts_FillByTextID(ByVal TextID As Integer) As Integer
    Function GeneralTexts_GetDataByStringIDAndLanguageIDAndText(ByVal StringID As Integer, ByVal LanguageID As Integer, ByVal LanguageText As String) As IGdbGeneralTexts
    Function GeneralTexts_GetDataByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As IGdbGeneralTexts
    ''' <summary>
    ''' The parameter order is LanguageID then StringID, the reverse of the
    ''' FillByStringIDAndLanguageID methods, so check argument order at call sites.
    ''' </summary>
    Function GeneralTexts_GetCountForStringIDAndLanguageID(ByVal LanguageID As Integer, ByVal StringID As Integer) As Integer
    ''' <summary>
    ''' There are three overloads: one row, a whole text table, or no argument.
    ''' </summary>
    Function GeneralTexts_Update(ByVal TextRow As IGdbGeneralTextsRow) As Integer
    Function GeneralTexts_Update(ByVal TextTab As IGdbGeneralTexts) As Integer
    Function GeneralTexts_Update() As Integer
    Function GeneralTexts_GetMaxTextID() As Integer

    Function GeneralTextsNeutral_FillByStringID(ByVal StringID As Integer) As Integer
    Function GeneralTextsNeutral_FillByStringIDPreferredOnly(ByVal StringID As Integer) As Integer
    Function GeneralTextsNeutral_FillByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As Integer

    ''' <summary>
    ''' WordList is a PowerCollections Set, so duplicate words are already collapsed before the
    ''' call.
    ''' </summary>
    Function Words_FillByNeutralIdAndWordList(ByVal NeutralId As Integer, ByVal WordList As Wintellect.PowerCollections.Set(Of String)) As Integer
    Function Words_Update() As Integer

    ''' <summary>
    ''' Takes old and new neutral IDs plus a set of word IDs, matching the Old and New columns of
    ''' IGdbTranslationMemoryRow.
    ''' </summary>
    Function TranslationMemory_FillByNeutralIDsAndWordList(ByVal OldNeutralId As Integer, ByVal NewNeutralId As Integer, ByVal WordIdList As Wintellect.PowerCollections.Set(Of Integer)) As Integer

    ''' <summary>
    ''' Returns the language row for the given culture.
    ''' </summary>
    Function AddCultureInfoToGlobalDb(ByVal NewCi As System.Globalization.CultureInfo) As IGdbLanguagesRow
    ''' <summary>
    ''' Takes the original language, matching the OriginalLanguage column of the string-ID rows, and
    ''' returns an Integer ID.
    ''' </summary>
    Function NewStringId(ByVal OriginalLanguageID As Integer) As Integer
    Sub AddWordIndex(ByVal LanguageText As String, ByVal GdbNeutralId As Integer, ByVal ci As System.Globalization.CultureInfo, ByVal TextID As Integer)
    ''' <summary>
    ''' Returns a Windows Forms DialogResult rather than a Boolean, so callers compare it against
    ''' DialogResult values.
    ''' </summary>
    Function RemoveString(ByVal StringID As Integer) As System.Windows.Forms.DialogResult
    ''' <summary>
    ''' StringID and TextID are ByRef, so the method can replace the caller's values; pass
    ''' variables, not expressions, to receive them.
    ''' </summary>
    Sub SaveString(ByRef StringID As Integer, ByRef TextID As Integer, ByVal LangRow As IGdbLanguagesRow, ByVal NewText As String)
    Sub RemoveLanguage(ByVal lr As IGdbLanguagesRow)
    ''' <summary>
    ''' Returns the string IDs as a generic list of integers.
    ''' </summary>
    Function GetUsedStringIDs() As Generic.List(Of Integer)

End Interface
