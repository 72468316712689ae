Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Windows.Forms
Imports Wintellect

Partial Public Class GdbSqlCompact
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase

    Private ReadOnly Property IGlobalDatabase_GeneralTextsNeutral As IGdbGeneralTextsNeutral Implements IGlobalDatabase.GeneralTextsNeutral
        Get
            Return GeneralTextsNeutral
        End Get
    End Property

    Private ReadOnly Property IGlobalDatabase_Languages As IGdbLanguages Implements IGlobalDatabase.Languages
        Get
            Return Languages
        End Get
    End Property

    Private ReadOnly Property IGlobalDatabase_Words As IGdbWords Implements IGlobalDatabase.Words
        Get
            Return Words
        End Get
    End Property

    Private ReadOnly Property IGlobalDatabase_TranslationMemory As IGdbTranslationMemory Implements IGlobalDatabase.TranslationMemory
        Get
            Return TranslationMemory
        End Get
    End Property

    ''' <summary>
    ''' Opens an SQL Server CE database given the connection string
    ''' </summary>
    Private Sub IGlobalDatabase_Open(ConnectionString As String) Implements IGlobalDatabase.Open

        mConnectionString = ConnectionString

        ' remove the password from the connection string for logging
        Dim x = mConnectionString
        ' The match is lazy and stops at the first ";" or at the end, so only the value is masked.
        ' A trailing ";" is always appended: "Data Source=a.sdf;Password=abc" is logged as "Data
        ' Source=a.sdf;Password=XXXX;".
        x = Text.RegularExpressions.Regex.Replace(x, "pwd=.*?(?:;|$)", "pwd=XXXX;", Text.RegularExpressions.RegexOptions.IgnoreCase)
        x = Text.RegularExpressions.Regex.Replace(x, "Password=.*?(?:;|$)", "Password=XXXX;", Text.RegularExpressions.RegexOptions.IgnoreCase)
        Log("Opening GDB (SQL Compact) with connection string {0}", x)

        ' open the GDB
        mConnection = New System.Data.SqlServerCe.SqlCeConnection(mConnectionString)
        mConnection.Open()

        ' Fill DataTables
        If mConnection.State = ConnectionState.Open Then
            Log("GDB open (SqlCeConnection)")

            ' The repair runs before the adapters are created and the tables are filled, so every
            ' later fill sees the repaired PreferredTranslation values.
            GlobalDatabaseDoctor()

            InitGdb(mConnection)

        Else
            mConnection.Dispose()
            mConnection = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Tries repairing things in a messed up GDB file
    ''' </summary>
    Private Sub GlobalDatabaseDoctor()

        ' Any repair error is only logged, and the open carries on with the file as it is.
        Try

            ' 3.20.7: replace all texts with preferredtranslation=0 by the only existing one, in case of a broken GDB
            Dim cmd As New SqlServerCe.SqlCeCommand("SELECT TextID, PreferredTranslation, LanguageText FROM GeneralTexts G JOIN (select StringID, LanguageID from generaltexts                         Group by StringID, LanguageID having COUNT(*) = 1) O            ON " &
                             " ( G.StringID = O.StringID AND G.LanguageID = O.LanguageID )       WHERE PreferredTranslation = 0", mConnection)
            ' This selects texts that are the only row for their StringID and LanguageID pair but
            ' are not preferred. For example, one text for string 5 in language 7 with
            ' PreferredTranslation 0 becomes 1. Pairs with two or more rows are left alone.
            Using rd = cmd.ExecuteReader
                While rd.Read
                    ' Each update runs on the same connection while the reader is still open.
                    Dim cmdu As New SqlServerCe.SqlCeCommand("UPDATE GeneralTexts SET PreferredTranslation=1 WHERE TextID = @TextID", mConnection)
                    cmdu.Parameters.AddWithValue("@TextID", rd("TextID"))
                    cmdu.ExecuteNonQuery()
                End While
            End Using

        Catch ex As Exception
            Log("Error in GlobalDatabaseDoctor")
        End Try

    End Sub

    ''' <summary>
    ''' Closes the global database
    ''' </summary>
    Private Sub IGlobalDatabase_Close() Implements IGlobalDatabase.Close
        ' This does nothing when the database was never opened or is already closed.
        If Not mConnection Is Nothing Then
            If Not mConnection.State = ConnectionState.Closed Then
                mConnection.Close()
            End If
            mConnection.Dispose()
            mConnection = Nothing
        End If
    End Sub

    Private ReadOnly Property IGlobalDatabase_State As ConnectionState Implements IGlobalDatabase.State
        Get
            ' Closed is also reported when the database was never opened.
            If mConnection Is Nothing Then
                Return ConnectionState.Closed
            End If
            Return mConnection.State
        End Get
    End Property

    Private ReadOnly Property IGlobalDatabase_ConnectionString As String Implements IGlobalDatabase.ConnectionString
        Get
            Return mConnectionString
        End Get
    End Property


    'GeneralIds
    Private Function IGlobalDatabase_GeneralIds_Fill() As Integer Implements IGlobalDatabase.GeneralIds_Fill
        ' The adapters exist only after InitGdb. Before a successful Open, these calls fail with a
        ' NullReferenceException.
        Return AdapterGeneralIds.Fill(GeneralIds)
    End Function
    Private Function IGlobalDatabase_GeneralIds_FillByStringID(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralIds_FillByStringID
        Return AdapterGeneralIds.FillByStringID(GeneralIds, StringID)
    End Function
    Private Function IGlobalDatabase_GeneralIds_GetDataByStringID(StringID As Integer) As IGdbGeneralIds Implements IGlobalDatabase.GeneralIds_GetDataByStringID
        Return AdapterGeneralIds.GetDataByStringID(StringID)
    End Function

    'Languages
    Private Function IGlobalDatabase_Languages_Fill() As Integer Implements IGlobalDatabase.Languages_Fill
        Return AdapterLanguages.Fill(Languages)
    End Function
    Private Function IGlobalDatabase_Languages_Update(LangRow As IGdbLanguagesRow) As Integer Implements IGlobalDatabase.Languages_Update
        ' The cast fails unless the row comes from this dataset's LanguagesRow type.
        Return AdapterLanguages.Update(CType(LangRow, LanguagesRow))
    End Function

    'GeneralTexts
    Private Function IGlobalDatabase_GeneralTexts_Fill() As Integer Implements IGlobalDatabase.GeneralTexts_Fill
        Return AdapterGeneralTexts.Fill(GeneralTexts)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByLanguageIDAndText(ByVal LanguageID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTexts_FillByLanguageIDAndText
        Return AdapterGeneralTexts.FillByLanguageIDAndText(GeneralTexts, LanguageID, LanguageText)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByStringIDAndLanguageID(ByVal StringID As Integer, ByVal LanguageID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringIDAndLanguageID
        Return AdapterGeneralTexts.FillByStringIDAndLanguageID(GeneralTexts, StringID, LanguageID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByStringIDAndLanguageIDAndText(ByVal StringID As Integer, ByVal LanguageID As Integer, LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringIDAndLanguageIDAndText
        ' The adapter takes the text before the IDs, unlike this interface.
        Return AdapterGeneralTexts.FillByStringIDAndLanguageIDAndText(GeneralTexts, LanguageText, StringID, LanguageID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByLanguageIDPreferredOnlyOrdered(ByVal LanguageID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByLanguageIDPreferredOnlyOrdered
        Return AdapterGeneralTexts.FillByLanguageIDPreferredOnlyOrdered(GeneralTexts, LanguageID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTexts_FillByNeutralIDAndText
        Return AdapterGeneralTexts.FillByNeutralIDAndText(GeneralTexts, NeutralID, LanguageText)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByStringID(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringID
        Return AdapterGeneralTexts.FillByStringID(GeneralTexts, StringID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByLanguageID(LanguageID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByLanguageID
        Return AdapterGeneralTexts.FillByLanguageID(GeneralTexts, LanguageID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByStringIDOrdered(StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringIDOrdered
        Return AdapterGeneralTexts.FillByStringIDOrdered(GeneralTexts, StringID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByTextID(ByVal TextID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByTextID
        Return AdapterGeneralTexts.FillByTextID(GeneralTexts, TextID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_GetDataByStringIDAndLanguageIDAndText(StringID As Integer, LanguageID As Integer, LanguageText As String) As IGdbGeneralTexts Implements IGlobalDatabase.GeneralTexts_GetDataByStringIDAndLanguageIDAndText
        Return AdapterGeneralTexts.GetDataByStringIDAndLanguageIDAndText(LanguageText, StringID, LanguageID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_GetDataByNeutralIDAndText(NeutralID As Integer, LanguageText As String) As IGdbGeneralTexts Implements IGlobalDatabase.GeneralTexts_GetDataByNeutralIDAndText
        Return AdapterGeneralTexts.GetDataByNeutralIDAndText(NeutralID, LanguageText)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_GetCountForStringIDAndLanguageID(LanguageID As Integer, StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_GetCountForStringIDAndLanguageID
        ' The interface passes LanguageID first, the same order the adapter expects.
        Return AdapterGeneralTexts.GetCountForStringIDAndLanguageID(LanguageID, StringID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_Update(TextRow As IGdbGeneralTextsRow) As Integer Implements IGlobalDatabase.GeneralTexts_Update
        Return AdapterGeneralTexts.Update(CType(TextRow, GeneralTextsRow))
    End Function
    Private Function IGlobalDatabase_GeneralTexts_Update(TextTab As IGdbGeneralTexts) As Integer Implements IGlobalDatabase.GeneralTexts_Update
        Return AdapterGeneralTexts.Update(CType(TextTab, GeneralTextsDataTable))
    End Function
    Private Function IGlobalDatabase_GeneralTexts_Update() As Integer Implements IGlobalDatabase.GeneralTexts_Update
        Return AdapterGeneralTexts.Update(GeneralTexts)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_GetMaxTextID() As Integer Implements IGlobalDatabase.GeneralTexts_GetMaxTextID
        Return AdapterGeneralTexts.GetMaxTextID
    End Function

    ''' <summary>
    ''' GeneralTextNeutral: filled with neutral translation texts
    ''' </summary>
    Private Function IGlobalDatabase_GeneralTextsNeutral_FillByStringID(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTextsNeutral_FillByStringID
        Return AdapterGeneralTextsNeutral.FillByStringID(GeneralTextsNeutral, StringID)
    End Function
    Private Function IGlobalDatabase_GeneralTextsNeutral_FillByStringIDPreferredOnly(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTextsNeutral_FillByStringIDPreferredOnly
        Return AdapterGeneralTextsNeutral.FillByStringIDPreferredOnly(GeneralTextsNeutral, StringID)
    End Function
    Private Function IGlobalDatabase_GeneralTextsNeutral_FillByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTextsNeutral_FillByNeutralIDAndText
        Return AdapterGeneralTextsNeutral.FillByNeutralIDAndText(GeneralTextsNeutral, NeutralID, LanguageText)
    End Function

    'Words
    Private Function IGlobalDatabase_Words_FillByNeutralIdAndWordList(NeutralId As Integer, WordList As PowerCollections.Set(Of String)) As Integer Implements IGlobalDatabase.Words_FillByNeutralIdAndWordList
        Dim FillCommand As String
        Dim WordListString As String
        Dim Cmd As New SqlServerCe.SqlCeCommand()

        ' build the query: SELECT WordID, WordText FROM Words WHERE NeutralLanguageID = @NeutralId AND WordText IN (@w0, @w1, @w2) ORDER BY WordText

        WordListString = ""
        Dim Added As Integer = 0

        ' add all items from the word list to the query
        For Each Entry In WordList
            If WordListString.Length > 0 Then WordListString += ","
            ' @NeutralId is added after the loop, so Parameters.Count numbers the words @w0, @w1,
            ' and so on.
            Dim ParamName As String = "@w" & Cmd.Parameters.Count
            Cmd.Parameters.AddWithValue(ParamName, Entry)
            WordListString += ParamName
        Next

        FillCommand = "SELECT WordID, NeutralLanguageID, WordText, Ignored " &
                  "  FROM Words WHERE NeutralLanguageID = @NeutralId" &
                  "   AND WordText IN ( " & WordListString & " ) " &
                  "ORDER BY WordText"
        Cmd.Parameters.AddWithValue("@NeutralId", NeutralId)
        Cmd.CommandText = FillCommand
        Cmd.Connection = mConnection

        ' The adapter's select command stays replaced after this call.
        AdapterWords.Adapter.SelectCommand = Cmd

        ' Only the matching words remain. The return value is the number of rows added.
        Words.Clear()
        Added = AdapterWords.Adapter.Fill(Words)
        Return Added
    End Function
    Private Function IGlobalDatabase_Words_Update() As Integer Implements IGlobalDatabase.Words_Update
        Return AdapterWords.Update(Words)
    End Function

    'TranslationMemory
    Private Function IGlobalDatabase_TranslationMemory_FillByNeutralIDsAndWordList(OldNeutralId As Integer, NewNeutralId As Integer, WordIdList As PowerCollections.Set(Of Integer)) As Integer Implements IGlobalDatabase.TranslationMemory_FillByNeutralIDsAndWordList
        ' A fresh adapter per call keeps this changed select command from leaking into other
        ' fills.
        Dim Adapter As New GdbSqlCompactTableAdapters.TranslationMemoryTableAdapter
        ' The filter is appended to this text, so it must end where a WHERE clause can follow.
        Dim FillCommand As String = Adapter.SelectSqlString()
        Dim Cmd As SqlServerCe.SqlCeCommand = Adapter.Adapter.SelectCommand

        Dim Added As Integer = 0
        Dim SelectFilter As String = " WHERE NL.NeutralID = @NewNeutralId" &
                                   " AND OL.NeutralID = @OldNeutralId AND W.WordID IN ("
        Cmd.Parameters.AddWithValue("@NewNeutralId", NewNeutralId)
        Cmd.Parameters.AddWithValue("@OldNeutralId", OldNeutralId)

        Dim First As Boolean = True
        For Each WordId In WordIdList
            If First Then
                First = False
            Else
                SelectFilter += ","
            End If
            ' The two neutral ID parameters come first, so with three words the names are @w2, @w3
            ' and @w4.
            Dim ParamName As String = "@w" & Cmd.Parameters.Count
            Cmd.Parameters.AddWithValue(ParamName, WordId)
            SelectFilter += ParamName
        Next
        SelectFilter += ") ORDER BY W.WordText"

        Cmd.CommandText = FillCommand & SelectFilter

        TranslationMemory.Clear()
        ' The connection is set only after the command text is final and before the fill runs.
        Adapter.Connection = mConnection
        Added = Adapter.Adapter.Fill(TranslationMemory)
        Return Added
    End Function

    ''' <summary>
    ''' Adds the given culture info to the global database
    ''' Or returns the matching existing language
    ''' </summary>
    Private Function IGlobalDatabase_AddCultureInfoToGlobalDb(ByVal NewCi As System.Globalization.CultureInfo) As IGdbLanguagesRow Implements IGlobalDatabase.AddCultureInfoToGlobalDb
        Return AddCultureInfoToGlobalDb(NewCi)
    End Function

    ''' <summary>
    ''' request a new string ID to add a new string
    ''' Called by MlDataRow when saving a new string or text item
    ''' </summary>
    ''' <returns>new string ID</returns>
    Private Function IGlobalDatabase_NewStringId(OriginalLanguageID As Integer) As Integer Implements IGlobalDatabase.NewStringId
        Return NewStringId(OriginalLanguageID)
    End Function

    ''' <summary>
    ''' Called by MlDataRow when saving a string or when updating text: add word index entry for the given text
    ''' the text is split into words which are then stored (if not already present) together with a wordmap entry for the given text
    ''' </summary>
    Private Sub IGlobalDatabase_AddWordIndex(ByVal LanguageText As String, ByVal GdbNeutralId As Integer, ByVal ci As System.Globalization.CultureInfo, ByVal TextID As Integer) Implements IGlobalDatabase.AddWordIndex
        AddWordIndex(LanguageText, GdbNeutralId, ci, TextID)
    End Sub

    ''' <summary>
    ''' Called by MlDataRow when deleting a string
    ''' </summary>
    Private Function IGlobalDatabase_RemoveString(ByVal StringID As Integer) As System.Windows.Forms.DialogResult Implements IGlobalDatabase.RemoveString
        Return RemoveString(StringID)
    End Function

    ''' <summary>
    ''' called from GdbWinRows only - see comment there
    ''' </summary>
    Private Sub IGlobalDatabase_SaveString(ByRef StringID As Integer, ByRef TextID As Integer, LangRow As IGdbLanguagesRow, NewText As String) Implements IGlobalDatabase.SaveString
        SaveString(StringID, TextID, CType(LangRow, LanguagesRow), NewText)
    End Sub

    ''' <summary>
    ''' Removes the given language from the database
    ''' </summary>
    Private Sub IGlobalDatabase_RemoveLanguage(lr As IGdbLanguagesRow) Implements IGlobalDatabase.RemoveLanguage
        RemoveLanguage(CType(lr, LanguagesRow))
    End Sub

    ''' <summary>
    ''' Returns a list of used string IDs
    ''' </summary>
    Private Function IGlobalDatabase_GetUsedStringIDs() As List(Of Integer) Implements IGlobalDatabase.GetUsedStringIDs
        Dim ids As New List(Of Integer)
        ' The IDs come back ascending, each StringID once.
        Using cmd As New SqlServerCe.SqlCeCommand("SELECT DISTINCT StringID FROM GeneralTexts ORDER BY StringID", mConnection)
            Using rd As SqlServerCe.SqlCeDataReader = cmd.ExecuteReader
                While rd.Read
                    ids.Add(CInt(rd("StringId")))
                End While
            End Using
        End Using
        Return ids
    End Function


    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------

    Public Function InitGdb(gdbnet As System.Data.SqlServerCe.SqlCeConnection) As Boolean

        ' The passed connection replaces the current one. All adapters are rebuilt on it.
        mConnection = gdbnet

        mAdapterLanguages = New GdbSqlCompactTableAdapters.LanguagesTableAdapter
        Me.mAdapterLanguages.Connection = Me.mConnection
        ' Only Languages and GeneralAttributes are loaded at open. The other tables are filled on
        ' demand through the Fill methods.
        mAdapterLanguages.Fill(Languages)

        mAdapterGeneralTexts = New GdbSqlCompactTableAdapters.GeneralTextsTableAdapter
        mAdapterGeneralTexts.Connection = Me.mConnection
        mAdapterGeneralTextsNeutral = New GdbSqlCompactTableAdapters.GeneralTextsNeutralTableAdapter
        mAdapterGeneralTextsNeutral.Connection = Me.mConnection

        mAdapterGeneralIds = New GdbSqlCompactTableAdapters.GeneralIdsTableAdapter
        mAdapterGeneralIds.Connection = Me.mConnection

        mAdapterWords = New GdbSqlCompactTableAdapters.WordsTableAdapter
        mAdapterWords.Connection = Me.mConnection
        mAdapterWordMap = New GdbSqlCompactTableAdapters.WordMapTableAdapter
        mAdapterWordMap.Connection = Me.mConnection

        mAdapterGeneralAttributes = New GdbSqlCompactTableAdapters.GeneralAttributesTableAdapter
        mAdapterGeneralAttributes.Connection = Me.mConnection
        mAdapterGeneralAttributes.Fill(GeneralAttributes)

        ' This needs the filled Languages table, so it runs after Fill.
        Languages.RestoreSelected()

        Return True

    End Function

    ''' <summary>
    ''' Direct access to the DataAdapter
    ''' </summary>
    Public ReadOnly Property AdapterLanguages As GdbSqlCompactTableAdapters.LanguagesTableAdapter
        Get
            Return mAdapterLanguages
        End Get
    End Property

    ''' <summary>
    ''' Direct access to the DataAdapter
    ''' </summary>
    Public ReadOnly Property AdapterGeneralTexts As GdbSqlCompactTableAdapters.GeneralTextsTableAdapter
        Get
            Return mAdapterGeneralTexts
        End Get
    End Property

    ''' <summary>
    ''' Direct access to the DataAdapter
    ''' </summary>
    Public ReadOnly Property AdapterGeneralTextsNeutral As GdbSqlCompactTableAdapters.GeneralTextsNeutralTableAdapter
        Get
            Return mAdapterGeneralTextsNeutral
        End Get
    End Property

    ''' <summary>
    ''' Direct access to the DataAdapter
    ''' </summary>
    Public ReadOnly Property AdapterGeneralIds As GdbSqlCompactTableAdapters.GeneralIdsTableAdapter
        Get
            Return mAdapterGeneralIds
        End Get
    End Property

    ''' <summary>
    ''' Direct access to the DataAdapter
    ''' </summary>
    Public ReadOnly Property AdapterWords As GdbSqlCompactTableAdapters.WordsTableAdapter
        Get
            Return mAdapterWords
        End Get
    End Property

    ''' <summary>
    ''' WordMap direct access
    ''' </summary>
    Public ReadOnly Property AdapterWordMap As GdbSqlCompactTableAdapters.WordMapTableAdapter
        Get
            Return mAdapterWordMap
        End Get
    End Property

    ''' <summary>
    ''' access for database adapter
    ''' </summary>
    Public ReadOnly Property AdapterGeneralAttributes As GdbSqlCompactTableAdapters.GeneralAttributesTableAdapter
        Get
            Return mAdapterGeneralAttributes
        End Get
    End Property

    ''' <summary>
    ''' request a new string ID to add a new string
    ''' Called by MlDataRow when saving a new string or text item
    ''' </summary>
    ''' <returns>new string ID</returns>
    Public Function NewStringId(OriginalLanguageID As Integer) As Integer
        ' The returned ID is the highest StringID after the insert. It equals the new record only
        ' while no other insert happens between these two calls.
        mAdapterGeneralIds.InsertNewRecord(OriginalLanguageID)
        Return mAdapterGeneralIds.GetMaxStringID
    End Function

    ''' <summary>
    ''' called from GdbWinRows only - see comment there
    ''' </summary>
    Public Sub SaveString(ByRef StringID As Integer, ByRef TextID As Integer, LangRow As LanguagesRow, NewText As String)
        ' An empty text deletes the stored text instead of saving it. StringID is left unchanged.
        If NewText.Length = 0 Then

            ' this is an empty string! - remove it instead of saving it

            ' delete all actual translation texts
            If (TextID <> -1) Then
                mAdapterWordMap.DeleteByTextID(TextID)
                mAdapterGeneralTexts.DeleteByTextID(TextID)
            End If

        ElseIf NewText.Length <= GeneralTexts.LanguageTextColumn.MaxLength Then

            ' -1 marks a new string. The new ID is passed back to the caller through the ByRef
            ' parameter.
            If StringID = -1 Then
                ' must create a new StringID for the new translation
                StringID = NewStringId(LangRow.LanguageID)
            End If

            ' prepare a text where the accelerator (&) is filtered out
            Dim newAccPos As Integer
            Dim RawText As String
            newAccPos = NewText.IndexOf("&"c)
            If newAccPos < 0 Then
                RawText = NewText
            Else
                ' Only the first "&" is removed, and its index is kept. "Save &As" gives "Save As"
                ' at position 5. "Save && Exit" gives "Save & Exit", also at position 5.
                RawText = Replace(NewText, "&", "", 1, 1)
            End If

            ' Text could be reused and could have a different accelerator 
            Dim t = mAdapterGeneralTexts.GetDataByTextID(TextID)
            Dim isNewTextID As Boolean = False
            Dim isChanged As Boolean = True

            Dim newPrefCount As Integer

            Dim gtr As GeneralTextsRow

            ' 3.20.6 Changes in alternative translations
            ' but careful: we do not want to have a NONpreferred text as preferred - therefore use newPrefCount
            If t.Rows.Count = 0 Then
                ' no entry yet: create one! Mark it as preferred if there is no other preferred
                Dim s = mAdapterGeneralIds.GetDataByStringID(StringID)
                ' The new row becomes preferred only when no text exists yet for this string and
                ' language. With two existing texts, it is added as non-preferred.
                newPrefCount = mAdapterGeneralTexts.GetCountForStringIDAndLanguageID(LangRow.LanguageID, StringID)
                ' Rows(0) requires a GeneralIds row for StringID. NewStringId above guarantees
                ' this for new strings.
                gtr = t.AddGeneralTextsRow(s.Rows(0), LangRow, RawText, newAccPos, newPrefCount = 0)
                isNewTextID = True
            Else
                gtr = t.Rows(0)
                ' The text without the accelerator and the accelerator position are compared.
                ' "&Open" and "O&pen" both give "Open", but their positions differ, so the text is saved.
                If gtr.LanguageText = RawText AndAlso If(gtr.IsAcceleratorPositionNull, -1, gtr.AcceleratorPosition) = newAccPos Then
                    isChanged = False
                Else
                    gtr.LanguageText = RawText
                    gtr.AcceleratorPosition = newAccPos
                End If
            End If

            If isChanged Then
                If newAccPos < 0 Then
                    ' Without an "&", the position is stored as NULL rather than -1.
                    gtr.SetAcceleratorPositionNull()
                End If
                mAdapterGeneralTexts.Update(gtr)
                ' The new TextID is read as the highest TextID right after the insert, and it is
                ' passed back ByRef.
                If isNewTextID Then TextID = AdapterGeneralTexts.GetMaxTextID()
                Dim ci As System.Globalization.CultureInfo
                ' An unknown or invalid IETF tag makes CultureInfo throw. Nothing is then passed
                ' on to the word index instead.
                Try
                    ci = New Globalization.CultureInfo(LangRow.IetfLanguageTag)
                Catch ex As Exception
                    ci = Nothing
                End Try
                ' The word index is rebuilt only when the text actually changed.
                Me.AddWordIndex(RawText, LangRow.NeutralID, ci, TextID)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Called by MlDataRow when saving a string or when updating text: add word index entry for the given text
    ''' the text is split into words which are then stored (if not already present) together with a wordmap entry for the given text
    ''' </summary>
    Friend Sub AddWordIndex(ByVal LanguageText As String, ByVal GdbNeutralId As Integer, ByVal ci As Globalization.CultureInfo, ByVal TextID As Integer)
        Dim WordID As Integer
        Dim MappedWordIDs As New List(Of Integer)
        Dim Cmd As SqlServerCe.SqlCeCommand

        ' remove old map entries (important in case of update)
        mAdapterWordMap.DeleteByTextID(TextID)

        ' clean up double space
        LanguageText = modGlobalDbUtil.TrimAndRemoveDoubleSpaces(LanguageText, ci)

        ' Split the source into words
        Dim c As New PowerCollections.Set(Of String)(Split(LanguageText))
        For Each Entry As String In c
            'get rid of punctuation characters which are not meant to be part of the word
            Entry = RemoveLeadingAndTrailingPunctuation(Entry)

            ' Tokens made only of punctuation, such as "--", become empty here and are skipped.
            If Entry.Length > 0 Then
                ' numbers should not be indexed...
                If Not IsNumeric(Entry) Then
                    ' enter new item in word index (or get existing item) ...
                    Dim WordData As WordsDataTable = mAdapterWords.GetDataByWord(Entry, GdbNeutralId)
                    If WordData.Rows.Count = 0 Then
                        'store Entry in WordIndex
                        If Entry.Length > WordData.WordTextColumn.MaxLength Then
                            WordID = -1
                        Else
                            Dim WordRow As WordsRow = WordData.AddWordsRow(GdbNeutralId, Entry, False)
                            mAdapterWords.Update(WordRow)

                            ' @@IDENTITY on this connection gives the WordID of the row just
                            ' inserted by the adapter.
                            Cmd = New SqlServerCe.SqlCeCommand("SELECT @@IDENTITY", Me.mConnection)
                            WordID = Cmd.ExecuteScalar
                        End If

                    Else
                        Dim WordRow As WordsRow = WordData.Rows(0)
                        WordID = WordRow.WordID
                    End If
                    ' now enter the word list in the map
                    ' add the given text to the map
                    If WordID <> -1 AndAlso Not MappedWordIDs.Contains(WordID) Then
                        MappedWordIDs.Add(WordID)
                        mAdapterWordMap.AddMapEntry(WordID, TextID)
                    End If

                End If ' If Not IsNumeric(Entry) Then
            End If ' If Entry.Length > 0
        Next Entry

    End Sub

    ''' <summary>
    ''' removes preceding and trailing punctuation characters from the given word
    ''' </summary>
    Public Function RemoveLeadingAndTrailingPunctuation(ByVal Word As String) As String
        Dim BeginPos As Integer
        Dim EndPos As Integer
        BeginPos = 0
        EndPos = Word.Length
        ' Only the ends are trimmed, so inner marks stay: "(don't!)" becomes "don't". A word made
        ' only of punctuation, or an empty input, returns "".
        While BeginPos < EndPos AndAlso (Char.IsWhiteSpace(Word(BeginPos)) OrElse Char.IsPunctuation(Word(BeginPos)))
            BeginPos += 1
        End While

        While BeginPos < EndPos AndAlso (Char.IsWhiteSpace(Word(EndPos - 1)) OrElse Char.IsPunctuation(Word(EndPos - 1)))
            EndPos -= 1
        End While
        Return Word.Substring(BeginPos, EndPos - BeginPos)
    End Function

    ''' <summary>
    ''' Called by MlDataRow when deleting a string
    ''' </summary>
    Public Function RemoveString(ByVal StringID As Integer) As System.Windows.Forms.DialogResult
        Dim Cmd As SqlServerCe.SqlCeCommand
        ' OK is returned without deleting anything when StringID is -1 or no GeneralIds row
        ' exists. When no texts exist, no question is asked and the delete goes ahead.
        Dim Ans As DialogResult = System.Windows.Forms.DialogResult.OK
        If StringID <> -1 Then
            mAdapterGeneralIds.FillByStringID(GeneralIds, StringID)
            If GeneralIds.Count > 0 Then
                Dim gidr As GeneralIdsRow = GeneralIds.Rows(0)
                ' -1 stays when the original language is NULL. The Select calls then match
                ' nothing, and the first text is shown.
                Dim olid As Integer = -1
                Dim ol As String = MLString.ml_string(859, "<unknown>")
                If Not gidr.IsOriginalLanguageNull Then
                    olid = gidr.OriginalLanguage
                    Dim lr As LanguagesRow = Languages.FindByLanguageID(olid)
                    If Not lr Is Nothing Then ol = lr.LanguageName
                End If

                Dim gtd As GeneralTextsDataTable = mAdapterGeneralTexts.GetDataByStringID(StringID)
                If gtd.Count > 0 Then
                    Dim gtrs() As GeneralTextsRow
                    ' The text to show is chosen in this order: the preferred text in the original
                    ' language, then any text in that language, then any text at all.
                    gtrs = gtd.Select(String.Format("LanguageID = {0} AND PreferredTranslation=1", olid))
                    If gtrs.Length = 0 Then
                        gtrs = gtd.Select(String.Format("LanguageID = {0}", olid))
                    End If
                    Dim gtr As GeneralTextsRow
                    If gtrs.Length = 0 Then
                        gtr = gtd.Rows(0)
                    Else
                        gtr = gtrs(0)
                    End If
                    Dim ot As String = gtr.LanguageText

                    Ans = clsMessage.ShowMessage(
                        MLString.ml_string(860, "Do you really want to delete the selected text?") + vbCrLf +
                        MLString.ml_string(861, "Original Language: ") + vbCrLf + ol + vbCrLf +
                        MLString.ml_string(862, "Text: ") + vbCrLf + ot,
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                End If ' gtd.Count > 0

                ' WordMap must be emptied first because its delete finds TextIDs through
                ' GeneralTexts. GeneralIds goes last.
                If Ans = System.Windows.Forms.DialogResult.OK Then

                    ' 20120921: remove associated wordmap (not deleted otherwise)
                    Cmd = New SqlServerCe.SqlCeCommand("DELETE FROM WordMap      WHERE TextID IN ( SELECT TextID FROM GeneralTexts WHERE StringID = @StringID )", mConnection)
                    Cmd.Parameters.AddWithValue("@StringID", StringID)
                    Cmd.ExecuteNonQuery()

                    ' now delete all translations for this StringID
                    Cmd = New SqlServerCe.SqlCeCommand("DELETE FROM GeneralTexts WHERE StringID = @StringID", mConnection)
                    Cmd.Parameters.AddWithValue("@StringID", StringID)
                    Cmd.ExecuteNonQuery()
                    ' and delete the IDs
                    Cmd = New SqlServerCe.SqlCeCommand("DELETE FROM GeneralIds   WHERE StringID = @StringID", mConnection)
                    Cmd.Parameters.AddWithValue("@StringID", StringID)
                    Cmd.ExecuteNonQuery()
                End If
            End If
        End If
        Return Ans
    End Function

    ''' <summary>
    ''' Adds the given culture info to the global database
    ''' Or returns the matching existing language
    ''' </summary>
    Friend Function AddCultureInfoToGlobalDb(ByVal NewCi As System.Globalization.CultureInfo) As LanguagesRow

        Dim tag As String = NewCi.Name
        If String.IsNullOrEmpty(tag) Then
            ' "xx" is the tag stored for the invariant culture.
            tag = "xx"  ' the invariant culture has no name
        End If
        ' rule 1: not if language already in GDB
        Dim NewLangRow As LanguagesRow = Languages.FindByIetfTag(tag)
        ' rule 2: LCID 4096 (RFC 1766 and higher) is not included
        If Not NewLangRow Is Nothing OrElse NewCi.LCID = 4096 Then
        Else
            ' Lookup is by IETF tag first and falls back to the LCID only for cultures whose LCID
            ' is not 4096.
            NewLangRow = Languages.FindByLanguageID(NewCi.LCID)
        End If
        If NewLangRow Is Nothing Then
            ' The new language is ranked after all languages already loaded.
            Dim NewLangRank As Integer = Languages.Count

            Dim NewLanguageName As String = NewCi.DisplayName
            Dim NewLCID As Integer = NewCi.LCID
            Dim NewNeutralID As Integer
            If NewLCID = 4096 Then
                Dim MaxID As Integer = mAdapterLanguages.GetMaxLanguageID()
                ' Cultures with LCID 4096 get IDs from 131072 upward. MaxID 131075 gives 131076,
                ' and MaxID 2057 gives 131072.
                If MaxID >= 131072 Then
                    NewLCID = MaxID + 1
                Else
                    NewLCID = 131072
                End If
                ' A neutral culture, or one whose parent is invariant or also has LCID 4096,
                ' becomes its own neutral ID. Otherwise the parent's LCID is used.
                If NewCi.IsNeutralCulture OrElse NewCi.Parent Is Globalization.CultureInfo.InvariantCulture OrElse NewCi.Parent.LCID = 4096 Then
                    NewNeutralID = NewLCID
                Else
                    NewNeutralID = NewCi.Parent.LCID
                End If
            Else
                ' Only the low 10 bits are kept: 1031 And 1023 = 7, and 2057 And 1023 = 9.
                NewNeutralID = NewLCID And 1023
            End If
            Log("Add language to global database, ID={0}, IetfTag={1}, Name={2}, NeutralID={3}", NewLCID, tag, NewLanguageName, NewNeutralID)
            NewLangRow = Languages.AddLanguagesRow(NewLCID,
                                                   NewLanguageName,
                                                   NewNeutralID,
                                                   NewLangRank,
                                                   "Arial", 8, tag)
            ' The row is written at once, so the new LanguageID is stored before it is returned.
            mAdapterLanguages.Update(NewLangRow)
        End If
        Return NewLangRow

    End Function

    ''' <summary>
    ''' Removes the given language from the database
    ''' </summary>
    Public Sub RemoveLanguage(lr As LanguagesRow)
        ' Nothing is ignored.
        If Not lr Is Nothing Then
            Dim Cmd As SqlServerCe.SqlCeCommand

            ' delete all map entries
            Cmd = New SqlServerCe.SqlCeCommand("DELETE FROM WordMap WHERE TextID IN ( SELECT TextID FROM GeneralTexts WHERE LanguageID = @LanguageID )", mConnection)
            Cmd.Parameters.AddWithValue("@LanguageID", lr.LanguageID)
            Cmd.ExecuteNonQuery()
            ' now delete all translations in this language
            Cmd = New SqlServerCe.SqlCeCommand("DELETE FROM GeneralTexts WHERE LanguageID = @LanguageID", mConnection)
            Cmd.Parameters.AddWithValue("@LanguageID", lr.LanguageID)
            Cmd.ExecuteNonQuery()

            ' set all original language entries to NULL
            Cmd = New SqlServerCe.SqlCeCommand("UPDATE GeneralIds SET OriginalLanguage = NULL WHERE OriginalLanguage = @LanguageID", mConnection)
            Cmd.Parameters.AddWithValue("@LanguageID", lr.LanguageID)
            Cmd.ExecuteNonQuery()

            ' remove the language itself
            lr.Delete()
            ' Update on the whole table writes every pending change in Languages, not only this
            ' deletion.
            mAdapterLanguages.Update(Languages)
        End If
    End Sub

    ''' <summary>
    ''' Table to store less referred attributes
    ''' </summary>
    <Global.System.Serializable(),
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>
    Partial Public Class GeneralAttributesDataTable
        Inherits Global.System.Data.TypedTableBase(Of GeneralAttributesRow)

    End Class

End Class
