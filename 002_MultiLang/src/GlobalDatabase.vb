' Implements IGlobalDatabase over one OleDb connection held in mConnection, using the DataSet's
' own tables as the in-memory copy. Open stores and logs the connection string with passwords
' masked, opens the connection, upgrades older database formats and then calls InitGdb. InitGdb
' creates one table adapter per table, binds each to that connection, and loads Languages and
' GeneralAttributes. Most interface members hand straight off to those adapters. SaveString,
' AddWordIndex, RemoveString and RemoveLanguage keep GeneralIds, GeneralTexts, Words and WordMap
' in step: a string ID owns one or more texts per language, and each text maps to the word rows
' used for lookups.
Imports System.Text.RegularExpressions
Imports System.Globalization

Imports Wintellect.PowerCollections

Partial Public Class GlobalDatabase
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase

    '**************************************************************************************************
    '* Implementation of IGlobalDatabase interface                                                    *
    '**************************************************************************************************

    Private ReadOnly Property IGlobalDatabase_TranslationMemory() As IGdbTranslationMemory Implements IGlobalDatabase.TranslationMemory
        Get
            ' Hands out the dataset's own TranslationMemory table under the interface type; its
            ' rows come from TranslationMemory_FillByNeutralIDsAndWordList.
            Return TranslationMemory
        End Get
    End Property

    ''' <summary>
    ''' After the connection opens, the steps run in a fixed order: version check (which may convert
    ''' the schema), GlobalDatabaseDoctor, InitGdb, then the word-index dialog. The dialog comes
    ''' last so it finds the adapters created and Languages loaded.
    ''' </summary>
    Private Sub IGlobalDatabase_Open(ByVal ConnectionString As String) Implements IGlobalDatabase.Open

        ' Stored before the connection is opened, so ConnectionString returns it even when Open
        ' throws.
        mConnectionString = ConnectionString

        Dim logConnectionString As String = mConnectionString
        ' Masks the password for the log. The lazy .*? stops at the first semicolon or the end, so
        ' "a=1;pwd=x;b=2" becomes "a=1;pwd=XXXX;b=2". A trailing "pwd=x" also gains a semicolon.
        logConnectionString = Regex.Replace(logConnectionString, "pwd=.*?(?:;|$)", "pwd=XXXX;", RegexOptions.IgnoreCase)
        ' Same masking for the longer "Password=" key, matched without regard to case.
        logConnectionString = Regex.Replace(logConnectionString, "Password=.*?(?:;|$)", "Password=XXXX;", RegexOptions.IgnoreCase)
        Log("Opening GDB with connection string {0}", logConnectionString)

        mConnection = New System.Data.OleDb.OleDbConnection(mConnectionString)

        ' A failed open throws here, so the Else branch below runs only when Open returns without
        ' reaching the Open state.
        mConnection.Open()
        If mConnection.State = ConnectionState.Open Then
            Log("GDB open (OleDbConnection)")

            Dim GenerateWordIndex As Boolean = False
            ' The flag comes back True only when the stored version was below 3, meaning the word
            ' index has to be built from scratch.
            CheckGlobalDatabaseVersion(mConnection, GenerateWordIndex)

            GlobalDatabaseDoctor()

            InitGdb(mConnection)

            ' Runs the index build after InitGdb so it can use the word and word-map adapters.
            If GenerateWordIndex Then
                Using dlg As New frmMakeWordIndex()
                    dlg.ShowDialog()
                End Using
            End If

        Else
            ' Disposing and clearing the field makes State report Closed and keeps later Close
            ' calls harmless.
            mConnection.Dispose()
            mConnection = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Closes only if not already closed, then disposes and clears the field, so calling Close
    ''' twice does nothing the second time.
    ''' </summary>
    Private Sub IGlobalDatabase_Close() Implements IGlobalDatabase.Close
        If mConnection IsNot Nothing Then
            If mConnection.State <> ConnectionState.Closed Then
                mConnection.Close()
            End If
            mConnection.Dispose()
            mConnection = Nothing
        End If
    End Sub

    Private ReadOnly Property IGlobalDatabase_State() As ConnectionState Implements IGlobalDatabase.State
        Get
            ' With no connection the state is Closed, so callers can query State before Open
            ' without a null check.
            If mConnection Is Nothing Then
                Return ConnectionState.Closed
            Else
                Return mConnection.State
            End If
        End Get
    End Property

    Private ReadOnly Property IGlobalDatabase_ConnectionString() As String Implements IGlobalDatabase.ConnectionString
        Get
            Return mConnectionString
        End Get
    End Property

    Private Function IGlobalDatabase_GeneralIds_Fill() As Integer Implements IGlobalDatabase.GeneralIds_Fill
        ' The adapter fields are set only by InitGdb, so these members need a prior Open.
        Return mAdapterGeneralIds.Fill(GeneralIds)
    End Function

    Private Function IGlobalDatabase_GeneralIds_FillByStringID(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralIds_FillByStringID
        Return mAdapterGeneralIds.FillByStringID(GeneralIds, StringID)
    End Function

    Private Function IGlobalDatabase_GeneralIds_GetDataByStringID(ByVal StringID As Integer) As IGdbGeneralIds Implements IGlobalDatabase.GeneralIds_GetDataByStringID
        Return mAdapterGeneralIds.GetDataByStringID(StringID)
    End Function

    Private Function IGlobalDatabase_Languages_Fill() As Integer Implements IGlobalDatabase.Languages_Fill
        Return mAdapterLanguages.Fill(Languages)
    End Function

    Private Function IGlobalDatabase_Languages_Update(ByVal LangRow As IGdbLanguagesRow) As Integer Implements IGlobalDatabase.Languages_Update
        ' DirectCast throws InvalidCastException if the interface row is not a LanguagesRow of
        ' this dataset.
        Return mAdapterLanguages.Update(DirectCast(LangRow, LanguagesRow))
    End Function

    Private Function IGlobalDatabase_GeneralTexts_Fill() As Integer Implements IGlobalDatabase.GeneralTexts_Fill
        Return mAdapterGeneralTexts.Fill(GeneralTexts)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByLanguageIDAndText(ByVal LanguageID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTexts_FillByLanguageIDAndText
        Return mAdapterGeneralTexts.FillByLanguageIDAndText(GeneralTexts, LanguageID, LanguageText)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByStringIDAndLanguageID(ByVal StringID As Integer, ByVal LanguageID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringIDAndLanguageID
        Return mAdapterGeneralTexts.FillByStringIDAndLanguageID(GeneralTexts, StringID, LanguageID)
    End Function
    Private Function IGlobalDatabase_GeneralTexts_FillByStringIDAndLanguageIDAndText(ByVal StringID As Integer, ByVal LanguageID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringIDAndLanguageIDAndText
        Return mAdapterGeneralTexts.FillByStringIDAndLanguageIDAndText(GeneralTexts, StringID, LanguageID, LanguageText)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByLanguageIDPreferredOnlyOrdered(ByVal LanguageID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByLanguageIDPreferredOnlyOrdered
        Return mAdapterGeneralTexts.FillByLanguageIDPreferredOnlyOrdered(GeneralTexts, LanguageID)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTexts_FillByNeutralIDAndText
        ' Turns each "[" into "[[]", which a Jet/Access LIKE pattern reads as one literal bracket;
        ' for example "a[b" is sent as "a[[]b". GeneralTexts_GetDataByNeutralIDAndText and
        ' GeneralTextsNeutral_FillByNeutralIDAndText pass the text unchanged.
        LanguageText = Replace(LanguageText, "[", "[[]") ' encoding of data as parameter in query
        Return mAdapterGeneralTexts.FillByNeutralIDAndText(GeneralTexts, NeutralID, LanguageText)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByStringID(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringID
        Return mAdapterGeneralTexts.FillByStringID(GeneralTexts, StringID)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByLanguageID(ByVal LanguageID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByLanguageID
        Return mAdapterGeneralTexts.FillByLanguageID(GeneralTexts, LanguageID)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByStringIDOrdered(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByStringIDOrdered
        Return mAdapterGeneralTexts.FillByStringIDOrdered(GeneralTexts, StringID)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_FillByTextID(ByVal TextID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_FillByTextID
        Return mAdapterGeneralTexts.FillByTextID(GeneralTexts, TextID)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_GetDataByStringIDAndLanguageIDAndText(ByVal StringID As Integer, ByVal LanguageID As Integer, ByVal LanguageText As String) As IGdbGeneralTexts Implements IGlobalDatabase.GeneralTexts_GetDataByStringIDAndLanguageIDAndText
        Return mAdapterGeneralTexts.GetDataByStringIDAndLanguageIDAndText(StringID, LanguageID, LanguageText)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_GetDataByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As IGdbGeneralTexts Implements IGlobalDatabase.GeneralTexts_GetDataByNeutralIDAndText
        Return mAdapterGeneralTexts.GetDataByNeutralIDAndText(NeutralID, LanguageText)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_GetCountForStringIDAndLanguageID(ByVal LanguageID As Integer, ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTexts_GetCountForStringIDAndLanguageID
        ' Arguments go in the order LanguageID, StringID, the reverse of the member name; the
        ' interface signature uses that same order.
        Return mAdapterGeneralTexts.GetCountForStringIDAndLanguageID(LanguageID, StringID)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_Update(ByVal TextRow As IGdbGeneralTextsRow) As Integer Implements IGlobalDatabase.GeneralTexts_Update
        ' Writes back only this one row's pending change.
        Return mAdapterGeneralTexts.Update(DirectCast(TextRow, GeneralTextsRow))
    End Function

    Private Function IGlobalDatabase_GeneralTexts_Update(ByVal TextTab As IGdbGeneralTexts) As Integer Implements IGlobalDatabase.GeneralTexts_Update
        ' Writes every pending change in the given table, which need not be the dataset's own
        ' GeneralTexts.
        Return mAdapterGeneralTexts.Update(DirectCast(TextTab, GeneralTextsDataTable))
    End Function

    Private Function IGlobalDatabase_GeneralTexts_Update() As Integer Implements IGlobalDatabase.GeneralTexts_Update
        ' Writes every pending change in the dataset's GeneralTexts table.
        Return mAdapterGeneralTexts.Update(GeneralTexts)
    End Function

    Private Function IGlobalDatabase_GeneralTexts_GetMaxTextID() As Integer Implements IGlobalDatabase.GeneralTexts_GetMaxTextID
        Return mAdapterGeneralTexts.GetMaxTextID()
    End Function

    Private Function IGlobalDatabase_GeneralTextsNeutral_FillByStringID(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTextsNeutral_FillByStringID
        Return mAdapterGeneralTextsNeutral.FillByStringID(GeneralTextsNeutral, StringID)
    End Function

    Private Function IGlobalDatabase_GeneralTextsNeutral_FillByStringIDPreferredOnly(ByVal StringID As Integer) As Integer Implements IGlobalDatabase.GeneralTextsNeutral_FillByStringIDPreferredOnly
        Return mAdapterGeneralTextsNeutral.FillByStringIDPreferredOnly(GeneralTextsNeutral, StringID)
    End Function

    Private Function IGlobalDatabase_GeneralTextsNeutral_FillByNeutralIDAndText(ByVal NeutralID As Integer, ByVal LanguageText As String) As Integer Implements IGlobalDatabase.GeneralTextsNeutral_FillByNeutralIDAndText
        Return mAdapterGeneralTextsNeutral.FillByNeutralIDAndText(GeneralTextsNeutral, NeutralID, LanguageText)
    End Function

    ''' <summary>
    ''' Builds the IN list with each word single-quoted and inner quotes doubled. For the set
    ''' {"it's","go"} the list is 'it''s','go', in the set's enumeration order.
    ''' </summary>
    Private Function IGlobalDatabase_Words_FillByNeutralIdAndWordList(ByVal NeutralId As Integer, ByVal WordList As Wintellect.PowerCollections.Set(Of String)) As Integer Implements IGlobalDatabase.Words_FillByNeutralIdAndWordList
        ' quote words for use in IN-clause of SQL
        Dim WordsList As String = ""
        ' Count starts at 0 but is always replaced by the result of Fill.
        Dim Count As Integer = 0
        For Each Word As String In WordList
            If WordsList.Length > 0 Then WordsList += ","
            Dim qWord As String = Replace(Word, "'", "''")
            WordsList += "'" + qWord + "'"
        Next

        ' Set Adapter command
        Dim SelectCmd As String = "SELECT WordID, NeutralLanguageID, WordText, Ignored " + _
                 "  FROM Words WHERE NeutralLanguageID = " + CType(NeutralId, String) + _
                 "   AND WordText IN ( " + WordsList + " ) ORDER BY WordText"

        ' Replaces the select command on the shared Words adapter, so later selects through
        ' AdapterWords.Adapter run this query until something replaces it again.
        AdapterWords.Adapter.SelectCommand = New System.Data.OleDb.OleDbCommand(SelectCmd, mConnection)

        ' Clearing first leaves Words holding only the rows of this query, and Count is exactly
        ' those rows.
        Words.Clear()
        Count = AdapterWords.Adapter.Fill(Words)
        Return Count
    End Function

    Private Function IGlobalDatabase_Words_Update() As Integer Implements IGlobalDatabase.Words_Update
        Return AdapterWords.Update(Words)
    End Function

    ''' <summary>
    ''' Uses a fresh adapter and adds a WHERE clause built here to the end of its SelectSqlString.
    ''' That base query must define the aliases NL, OL and W.
    ''' </summary>
    Private Function IGlobalDatabase_TranslationMemory_FillByNeutralIDsAndWordList(ByVal OldNeutralId As Integer, ByVal NewNeutralId As Integer, ByVal WordIdList As Wintellect.PowerCollections.Set(Of Integer)) As Integer Implements IGlobalDatabase.TranslationMemory_FillByNeutralIDsAndWordList
        Dim Adapter As New GlobalDatabaseTableAdapters.TranslationMemoryTableAdapter()
        Dim SelectString As String = Adapter.SelectSqlString
        Dim First As Boolean = True
        Dim WordsList As String
        Dim Count As Integer = 0

        ' With new 7, old 9 and word IDs {3,5}, the tail becomes " WHERE NL.NeutralID = 7 AND
        ' OL.NeutralID = 9 AND W.WordID IN (3,5) ORDER BY W.WordText".
        Dim ConstraintsConstrain As String = " WHERE NL.NeutralID = " + CType(NewNeutralId, String) + _
                                             " AND OL.NeutralID = " + CType(OldNeutralId, String) + _
                                             " AND W.WordID IN ("

        WordsList = ConstraintsConstrain
        For Each WordId As Integer In WordIdList
            If First Then
                First = False
            Else
                WordsList += ","
            End If
            WordsList += WordId.ToString()
        Next
        WordsList += ") ORDER BY W.WordText"

        Dim SelectCmd As String = SelectString + WordsList
        Adapter.Adapter.SelectCommand.CommandText = SelectCmd
        TranslationMemory.Clear()
        ' Binds the new adapter to the already open connection instead of its default one.
        Adapter.Connection = mConnection
        Try
            ' If the fill throws, the error and the full SQL are shown in a dialog and the method
            ' returns 0.
            Count = Adapter.Adapter.Fill(TranslationMemory)
        Catch ex As Exception
            Using dlg As New frmError()
                dlg.ShowError(ex, SelectCmd)
            End Using
        End Try
        Return Count
    End Function

    Private Function IGlobalDatabase_AddCultureInfoToGlobalDb(ByVal NewCi As Globalization.CultureInfo) As IGdbLanguagesRow Implements IGlobalDatabase.AddCultureInfoToGlobalDb
        Return AddCultureInfoToGlobalDb(NewCi)
    End Function

    Private Function IGlobalDatabase_NewStringId(ByVal OriginalLanguageID As Integer) As Integer Implements IGlobalDatabase.NewStringId
        Return NewStringId(OriginalLanguageID)
    End Function

    Private Sub IGlobalDatabase_AddWordIndex(ByVal LanguageText As String, ByVal GdbNeutralId As Integer, ByVal ci As System.Globalization.CultureInfo, ByVal TextID As Integer) Implements IGlobalDatabase.AddWordIndex
        AddWordIndex(LanguageText, GdbNeutralId, ci, TextID)
    End Sub

    Private Function IGlobalDatabase_RemoveString(ByVal StringID As Integer) As DialogResult Implements IGlobalDatabase.RemoveString
        Return RemoveString(StringID)
    End Function

    ''' <summary>
    ''' StringID and TextID are ByRef so IDs created inside SaveString reach the caller.
    ''' </summary>
    Private Sub IGlobalDatabase_SaveString(ByRef StringID As Integer, ByRef TextID As Integer, ByVal LangRow As IGdbLanguagesRow, ByVal NewText As String) Implements IGlobalDatabase.SaveString
        SaveString(StringID, TextID, DirectCast(LangRow, LanguagesRow), NewText)
    End Sub

    Private Sub IGlobalDatabase_RemoveLanguage(ByVal lr As IGdbLanguagesRow) Implements IGlobalDatabase.RemoveLanguage
        RemoveLanguage(DirectCast(lr, LanguagesRow))
    End Sub

    Private Function IGlobalDatabase_GetUsedStringIDs() As List(Of Integer) Implements IGlobalDatabase.GetUsedStringIDs
        Dim List As New List(Of Integer)
        ' Reads straight from the database with a data reader, bypassing the dataset. The result
        ' is distinct and in ascending StringID order.
        Dim cmd As New Data.OleDb.OleDbCommand("SELECT DISTINCT StringID FROM GeneralTexts ORDER BY StringID", mConnection)
        Using Reader As Data.OleDb.OleDbDataReader = cmd.ExecuteReader()
            While Reader.Read()
                List.Add(CInt(Reader("StringId")))
            End While
        End Using
        Return List
    End Function

    ''' <summary>
    ''' Takes over the given connection and creates every adapter on it. Only Languages and
    ''' GeneralAttributes are filled here; the other tables stay empty until a Fill member is
    ''' called. RestoreSelected runs after the Languages fill so it sees the loaded rows. Always
    ''' returns True.
    ''' </summary>
    Public Function InitGdb(ByVal gdbnet As Data.OleDb.OleDbConnection) As Boolean

        mConnection = gdbnet

        mAdapterLanguages = New GlobalDatabaseTableAdapters.LanguagesTableAdapter()
        mAdapterLanguages.Connection = mConnection
        mAdapterLanguages.Fill(Languages)

        mAdapterGeneralTexts = New GlobalDatabaseTableAdapters.GeneralTextsTableAdapter()
        mAdapterGeneralTexts.Connection = mConnection

        mAdapterGeneralTextsNeutral = New GlobalDatabaseTableAdapters.GeneralTextsNeutralTableAdapter()
        mAdapterGeneralTextsNeutral.Connection = mConnection

        mAdapterGeneralIds = New GlobalDatabaseTableAdapters.GeneralIdsTableAdapter()
        mAdapterGeneralIds.Connection = mConnection

        mAdapterWords = New GlobalDatabaseTableAdapters.WordsTableAdapter()
        mAdapterWords.Connection = mConnection

        mAdapterWordMap = New GlobalDatabaseTableAdapters.WordMapTableAdapter()
        mAdapterWordMap.Connection = mConnection

        mAdapterGeneralAttributes = New GlobalDatabaseTableAdapters.GeneralAttributesTableAdapter()
        mAdapterGeneralAttributes.Connection = mConnection
        mAdapterGeneralAttributes.Fill(GeneralAttributes)

        Languages.RestoreSelected()

        Return True
    End Function

    ''' <summary>
    ''' These adapter properties return Nothing until InitGdb has run.
    ''' </summary>
    Public ReadOnly Property AdapterLanguages() As Global.MultiLang.GlobalDatabaseTableAdapters.LanguagesTableAdapter
        Get
            Return mAdapterLanguages
        End Get
    End Property

    Public ReadOnly Property AdapterGeneralTexts() As Global.MultiLang.GlobalDatabaseTableAdapters.GeneralTextsTableAdapter
        Get
            Return mAdapterGeneralTexts
        End Get
    End Property

    Public ReadOnly Property AdapterGeneralTextsNeutral() As Global.MultiLang.GlobalDatabaseTableAdapters.GeneralTextsNeutralTableAdapter
        Get
            Return mAdapterGeneralTextsNeutral
        End Get
    End Property

    Public ReadOnly Property AdapterGeneralIds() As Global.MultiLang.GlobalDatabaseTableAdapters.GeneralIdsTableAdapter
        Get
            Return mAdapterGeneralIds
        End Get
    End Property

    Public ReadOnly Property AdapterWords() As Global.MultiLang.GlobalDatabaseTableAdapters.WordsTableAdapter
        Get
            Return mAdapterWords
        End Get
    End Property

    Public ReadOnly Property AdapterWordMap() As Global.MultiLang.GlobalDatabaseTableAdapters.WordMapTableAdapter
        Get
            Return mAdapterWordMap
        End Get
    End Property

    Public ReadOnly Property AdapterGeneralAttributes() As Global.MultiLang.GlobalDatabaseTableAdapters.GeneralAttributesTableAdapter
        Get
            Return mAdapterGeneralAttributes
        End Get
    End Property

    '*************************************************************************************************************************************
    '* Creates a new string in the general string index                                                                                  *
    '*************************************************************************************************************************************
    Public Function NewStringId(ByVal OriginalLanguageID As Integer) As Integer

        ' The new ID is read back as the largest StringID after the insert. It matches the
        ' inserted row only while IDs keep growing and no other insert happens between these two
        ' calls.
        mAdapterGeneralIds.InsertNewRecord(OriginalLanguageID)
        Return CInt(mAdapterGeneralIds.GetMaxStringID())
    End Function


    '*************************************************************************************************************************************
    '* Update an existing or Create a new string text in the general string index                                                        *
    '*************************************************************************************************************************************
    Public Sub SaveString(ByRef StringID As Integer, ByRef TextID As Integer, ByVal LangRow As LanguagesRow, ByVal NewText As String)

        ' Empty text deletes the existing text. Word-map rows go first, then the text row; the
        ' string ID itself stays. A TextID of -1 means there is no text yet, so nothing happens.
        If NewText.Length = 0 Then
            If Not (TextID = -1) Then
                ' delete empty string
                mAdapterWordMap.DeleteByTextID(TextID)
                mAdapterGeneralTexts.DeleteByTextID(TextID)
            End If
        ElseIf NewText.Length <= GeneralTexts.LanguageTextColumn.MaxLength Then
            ' A StringID of -1 means a new string. A GeneralIds row is created with this language
            ' as its original, and the ID flows back through the ByRef parameter.
            If StringID = -1 Then
                StringID = NewStringId(LangRow.LanguageID)
            End If

            ' Extract AcceleratorPosition '&'
            Dim AcceleratorPosition As Integer = NewText.IndexOf("&"c)
            Dim NewTextWithoutAccelarator As String
            If AcceleratorPosition < 0 Then
                NewTextWithoutAccelarator = NewText
            Else
                NewTextWithoutAccelarator = Replace(NewText, "&", "", 1, 1)
            End If
            Dim AddedNewText As Boolean = False
            Dim changed As Boolean = True
            ' Update SQL Table or add new record
            Dim TextTable As GlobalDatabase.GeneralTextsDataTable = mAdapterGeneralTexts.GetDataByTextID(TextID)
            Dim r As GeneralTextsRow
            If TextTable.Rows.Count = 0 Then
                Dim List As GeneralIdsDataTable = mAdapterGeneralIds.GetDataByStringID(StringID)
                ' num counts the texts this string already has in this language. The last argument
                ' of AddGeneralTextsRow is True only when num is 0, that is, for the first such
                ' text.
                Dim num As Integer = CInt(mAdapterGeneralTexts.GetCountForStringIDAndLanguageID(LangRow.LanguageID, StringID))
                ' Rows(0) requires a GeneralIds row for StringID, which NewStringId above
                ' guarantees for new strings.
                r = TextTable.AddGeneralTextsRow(DirectCast(List.Rows(0), GeneralIdsRow), LangRow, NewTextWithoutAccelarator, AcceleratorPosition, num = 0)
                AddedNewText = True
            Else
                r = DirectCast(TextTable.Rows(0), GeneralTextsRow)
                ' Text and accelerator position are compared. When both are unchanged, the
                ' database write and the word index rebuild are skipped.
                If r.LanguageText = NewTextWithoutAccelarator AndAlso If(r.IsAcceleratorPositionNull, -1, r.AcceleratorPosition) = AcceleratorPosition Then
                    changed = False
                Else
                    r.LanguageText = NewTextWithoutAccelarator
                    r.AcceleratorPosition = AcceleratorPosition
                End If
            End If
            If changed Then
                ' "No accelerator" is stored as NULL rather than -1.
                If AcceleratorPosition < 0 Then
                    r.SetAcceleratorPositionNull()
                End If
                mAdapterGeneralTexts.Update(r)

                If AddedNewText Then
                    ' A new text's ID is read back as the largest TextID after the insert, with
                    ' the same ordering assumption as NewStringId.
                    TextID = CInt(AdapterGeneralTexts.GetMaxTextID())
                End If

                Dim ci As System.Globalization.CultureInfo
                Try
                    ' A missing or unknown tag falls back to the invariant culture, so the word
                    ' index is still rebuilt.
                    ci = New System.Globalization.CultureInfo(LangRow.IetfLanguageTag)
                Catch ex As Exception
                    ci = CultureInfo.InvariantCulture
                End Try
                ' Runs only when the text or accelerator changed. It replaces every WordMap row
                ' for this TextID.
                AddWordIndex(NewTextWithoutAccelarator, LangRow.NeutralID, ci, TextID)
            End If
        End If
    End Sub


    '*************************************************************************************************************************************
    '* Add an entry to Word Index                                                                                                        *
    '*************************************************************************************************************************************
    Friend Sub AddWordIndex(ByVal LanguageText As String, ByVal GdbNeutralId As Integer, ByVal ci As Globalization.CultureInfo, ByVal TextID As Integer)

        ' Remove Old Word Map entries (for TextID)
        mAdapterWordMap.DeleteByTextID(TextID)

        ' Insert Word Index Entries
        LanguageText = TrimAndRemoveDoubleSpaces(LanguageText, ci)

        ' After the double spaces are collapsed, the text is split on single spaces, and the Set
        ' drops exact duplicates: "the cat the" gives {"the","cat"}.
        Dim WordList As New Wintellect.PowerCollections.Set(Of String)(Split(LanguageText, " "))
        ' Tracks the IDs already mapped for this text. Different tokens can trim to the same word,
        ' for example "go" and "go," both give "go".
        Dim MappedWordIDs As New List(Of Integer)

        For Each Word As String In WordList
            Word = RemoveLeadingAndTrailingPunctuation(Word)

            ' Numbers and tokens that trim to nothing are left out of the index.
            If Word.Length > 0 AndAlso Not (IsNumeric(Word)) Then
                Dim WordID As Integer
                Dim Rows As New GlobalDatabase.WordsDataTable
                Try
                    ' On a ConstraintException, any rows in Rows whose Ignored is null are set to
                    ' False and written back, so later fills of that word load non-null values.
                    mAdapterWords.FillByWord(Rows, Word, GdbNeutralId)
                Catch ex As ConstraintException
                    For Each Row As WordsRow In Rows
                        If Row.IsNull(Me.Words.IgnoredColumn.ColumnName) Then
                            Row.Ignored = False
                        End If
                    Next
                    ' The ConstraintException handling turns constraint checking back on for this
                    ' dataset before the write-back.
                    EnforceConstraints = True
                    mAdapterWords.Update(Rows)
                End Try
                If Rows.Rows.Count = 0 Then
                    ' A word longer than the WordText column is not stored. WordID -1 then skips
                    ' the map entry below.
                    If Word.Length > Rows.WordTextColumn.MaxLength Then
                        WordID = -1
                    Else
                        ' Word is not in dictionary yet
                        Dim NewRow As WordsRow = Rows.AddWordsRow(GdbNeutralId, Word, False)
                        mAdapterWords.Update(NewRow)
                        ' @@IDENTITY on the same connection returns the ID created by the insert
                        ' that Update just ran.
                        Dim ScalarQuery As New Data.OleDb.OleDbCommand("SELECT @@IDENTITY", mConnection)
                        WordID = CInt(ScalarQuery.ExecuteScalar())
                    End If
                Else
                    Dim r As WordsRow = DirectCast(Rows.Rows(0), WordsRow)
                    WordID = r.WordID
                End If
                ' Adds each word ID at most once per text. With "go go," only one WordMap row is
                ' created.
                If Not (WordID = -1) AndAlso Not MappedWordIDs.Contains(WordID) Then
                    MappedWordIDs.Add(WordID)
                    mAdapterWordMap.AddMapEntry(WordID, TextID)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Strips whitespace and Unicode punctuation from both ends but keeps inner characters.
    ''' "(don't)" becomes "don't" and "..." becomes empty. Symbols such as "$" are not punctuation
    ''' to Char.IsPunctuation and stay.
    ''' </summary>
    Public Function RemoveLeadingAndTrailingPunctuation(ByVal Word As String) As String
        Dim StartIndex As Integer = 0
        Dim EndIndex As Integer = Word.Length

        While StartIndex < EndIndex AndAlso (Char.IsWhiteSpace(Word.Chars(StartIndex)) OrElse Char.IsPunctuation(Word.Chars(StartIndex)))
            StartIndex += 1
        End While
        While StartIndex < EndIndex AndAlso (Char.IsWhiteSpace(Word.Chars(EndIndex - 1)) OrElse Char.IsPunctuation(Word.Chars(EndIndex - 1)))
            EndIndex -= 1
        End While
        Return Word.Substring(StartIndex, EndIndex - StartIndex)
    End Function

    '*************************************************************************************************************************************
    '* Remove a whole string from the general text index ( all languages )                                                               *
    '*************************************************************************************************************************************
    Public Function RemoveString(ByVal StringID As Integer) As DialogResult
        ' Starts as OK, so a string with no texts is deleted without a prompt.
        Dim Result As DialogResult = DialogResult.OK

        ' A StringID of -1, or one with no GeneralIds row, deletes nothing and returns OK.
        If (StringID <> -1) Then
            mAdapterGeneralIds.FillByStringID(Me.GeneralIds, StringID)
            If Me.GeneralIds.Count > 0 Then
                Dim GeneralIdsRow As GeneralIdsRow = DirectCast(Me.GeneralIds.Rows(0), GeneralIdsRow)
                Dim OriginalLanguageID As Integer = -1
                ' This localized placeholder is shown when the original language is null or not in
                ' Languages.
                Dim OriginalLanguageName As String = MLString.ml_string(859, "<unknown>")
                If Not (GeneralIdsRow.IsOriginalLanguageNull()) Then
                    OriginalLanguageID = GeneralIdsRow.OriginalLanguage
                    Dim LanguagesRow As LanguagesRow = Me.Languages.FindByLanguageID(OriginalLanguageID)
                    If Not (LanguagesRow Is Nothing) Then
                        OriginalLanguageName = LanguagesRow.LanguageName
                    End If
                End If
                Dim TextList As GlobalDatabase.GeneralTextsDataTable = mAdapterGeneralTexts.GetDataByStringID(StringID)
                If TextList.Count > 0 Then
                    ' Picks the text to show: the preferred text in the original language, else
                    ' any text in that language, else the first text of the string.
                    Dim rows As GeneralTextsRow() = DirectCast(TextList.Select(String.Format("LanguageID = {0} AND PreferredTranslation=1", OriginalLanguageID)), GeneralTextsRow())
                    If rows.Length = 0 Then
                        rows = DirectCast(TextList.Select(String.Format("LanguageID = {0}", OriginalLanguageID)), GeneralTextsRow())
                    End If
                    Dim r As GeneralTextsRow
                    If (rows.Length = 0) Then
                        r = DirectCast(TextList.Rows(0), GeneralTextsRow)
                    Else
                        r = rows(0)
                    End If
                    Dim OriginalText As String = r.LanguageText
                    Result = clsMessage.ShowMessage(MLString.ml_string(860, "Do you really want to delete the selected text?") + vbCrLf _
                                                    + MLString.ml_string(861, "Original Language: ") + vbCrLf _
                                                    + OriginalLanguageName + vbCrLf _
                                                    + MLString.ml_string(862, "Text: ") + vbCrLf _
                                                    + OriginalText, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                End If

                ' Cancel in the prompt leaves all rows in place and is returned to the caller.
                If (Result = DialogResult.OK) Then
                    Dim cmd As Data.OleDb.OleDbCommand
                    ' WordMap rows are deleted first because the subquery finds their TextIDs
                    ' through GeneralTexts, which is emptied next. GeneralIds goes last.
                    cmd = New Data.OleDb.OleDbCommand("DELETE FROM WordMap      WHERE TextID IN ( SELECT TextID FROM GeneralTexts WHERE StringID = " + CStr(StringID) + " )", mConnection)
                    cmd.ExecuteNonQuery()
                    cmd = New Data.OleDb.OleDbCommand("DELETE FROM GeneralTexts WHERE StringID = " + CStr(StringID), mConnection)
                    cmd.ExecuteNonQuery()
                    cmd = New Data.OleDb.OleDbCommand("DELETE FROM GeneralIds   WHERE StringID = " + CStr(StringID), mConnection)
                    cmd.ExecuteNonQuery()
                End If
            End If
        End If

        Return Result
    End Function

    '*************************************************************************************************************************************
    '* Ensures that a specific language is in the global database                                                                        *
    '*************************************************************************************************************************************
    Friend Function AddCultureInfoToGlobalDb(ByVal NewCi As CultureInfo) As LanguagesRow
        ' A culture with an empty name, such as the invariant culture, is stored under the tag
        ' "xx".
        Dim IetfTag As String = NewCi.Name
        If String.IsNullOrEmpty(IetfTag) Then
            IetfTag = "xx"
        End If
        Dim res As LanguagesRow = Languages.FindByIetfTag(IetfTag)
        ' Lookup is by tag first. Cultures whose LCID is &H1000 share that value, so they are
        ' never matched by ID.
        If (res Is Nothing) And Not (NewCi.LCID = &H1000) Then
            res = Languages.FindByLanguageID(NewCi.LCID)
        End If
        If (res Is Nothing) Then
            ' The current row count is passed as the new row's value for the corresponding column.
            Dim LanguageCount As Integer = Me.Languages.Count
            Dim LanguageName As String = NewCi.DisplayName
            Dim LanguageID As Integer = NewCi.LCID

            Dim NeutralID As Integer
            If LanguageID = &H1000 Then

                ' Get Max language ID
                Dim MaxId As Integer = CInt(Me.mAdapterLanguages.GetMaxLanguageID())
                ' Cultures with LCID &H1000 get IDs from &H20000 upward. If the max is &H20005 the
                ' new ID is &H20006; if the max is &H409 it is &H20000.
                If MaxId >= &H20000 Then
                    LanguageID = MaxId + 1
                Else
                    LanguageID = &H20000
                End If

                ' A neutral culture, or one whose parent is invariant or also has LCID &H1000,
                ' becomes its own neutral language.
                If (NewCi.IsNeutralCulture) OrElse (NewCi.Parent Is System.Globalization.CultureInfo.InvariantCulture) _
                        OrElse (NewCi.Parent.LCID = &H1000) Then
                    NeutralID = LanguageID
                Else
                    NeutralID = NewCi.Parent.LCID
                End If
            Else
                ' Keeps the low 10 bits of the LCID, so &H407 and &HC07 both give neutral ID 7.
                NeutralID = LanguageID And 1023
            End If

            Log("Add language to global database, ID={0}, IetfTag={1}, Name={2}, NeutralID={3}", LanguageID, IetfTag, LanguageName, NeutralID)
            res = Languages.AddLanguagesRow(LanguageID, LanguageName, NeutralID, LanguageCount, "Arial", 8, IetfTag)
            ' The new row is written to the database at once, so its ID is stored before the row
            ' is returned.
            Me.mAdapterLanguages.Update(res)
        End If
        AddCultureInfoToGlobalDb = res
    End Function

    '*************************************************************************************************************************************
    '* Remove a Language from the GDB                                                                                                    *
    '*************************************************************************************************************************************
    Public Sub RemoveLanguage(ByVal lr As LanguagesRow)
        ' Nothing happens for Nothing. Word maps go before texts because the subquery needs the
        ' texts. Strings that named this language as original keep existing with a NULL original
        ' language.
        If Not lr Is Nothing Then
            Dim cmd As Data.OleDb.OleDbCommand
            cmd = New Data.OleDb.OleDbCommand("DELETE FROM WordMap WHERE TextID IN ( SELECT TextID FROM GeneralTexts WHERE LanguageID = " + CStr(lr.LanguageID) + " )", mConnection)
            cmd.ExecuteNonQuery()
            cmd = New Data.OleDb.OleDbCommand("DELETE FROM GeneralTexts WHERE LanguageID = " + CStr(lr.LanguageID), mConnection)
            cmd.ExecuteNonQuery()
            cmd = New Data.OleDb.OleDbCommand("UPDATE GeneralIds SET OriginalLanguage = NULL WHERE OriginalLanguage = " + CStr(lr.LanguageID), mConnection)
            cmd.ExecuteNonQuery()

            ' remove rows from languages table
            lr.Delete()
            ' Updating the whole Languages table writes this deletion along with any other pending
            ' changes in it.
            mAdapterLanguages.Update(Languages)
        End If
    End Sub

    Private Sub CheckGlobalDatabaseVersion(ByVal gdbn As Data.OleDb.OleDbConnection, ByRef GenerateWordIndex As Boolean)
        ' A database with no DatabaseVersion row is treated as version 1.
        Dim cmd As New Data.OleDb.OleDbCommand("SELECT * FROM GeneralAttributes WHERE Name = 'DatabaseVersion'", gdbn)

        Dim Reader As Data.OleDb.OleDbDataReader
        Reader = cmd.ExecuteReader()
        Dim version As Integer = 1
        GenerateWordIndex = False        ' Version 3 of the GDB introduces the GDB as a valid way to translate
        If Reader.HasRows() Then
            Reader.Read()
            version = CInt(Reader("NumValue"))
        End If
        ' The reader is closed before any conversion runs on the same connection.
        Reader.Close()
        ' Conversions chain in order: a version 1 or 2 database runs 2→3 and then 3→4, and only
        ' the step to 3 asks for a new word index.
        If (version < 3) Then
            ConvertGlobalDbFormat_2_to_3(gdbn)
            GenerateWordIndex = True
        End If
        If (version < 4) Then
            ' Version 4 introduces global database website tables
            ConvertGlobalDbFormat_3_to_4(gdbn)
        End If
    End Sub


End Class
