Option Strict On

Imports Wintellect.PowerCollections


Partial Class frmTranslationMemory

    Dim Response As DialogResult                ' holds whether the subform is OK or cancelled
    Dim mMlProject As clsProject
    Dim mOriginalText As String
    ''' <summary>
    ''' Translation passed in by the caller; btRestore_Click puts it back into the edit box.
    ''' </summary>
    Dim mOrigTranslation As String
    ''' <summary>
    ''' Last value handed to ShowTranslation, before line-break normalisation. It is returned on OK
    ''' when the user has not typed since, so the caller gets it exactly as supplied.
    ''' </summary>
    Dim mUneditedTranslation As String
    Dim mOriginal As MyCultureInfo
    Dim mNew As MyCultureInfo
    Dim mActivated As Boolean
    Dim mGridInitialised As Boolean
    ''' <summary>
    ''' Status returned on OK. Typing sets it to tsEdited and a successful online translation sets
    ''' it to tsOnlineTranslation.
    ''' </summary>
    Dim mStatus As ITranslation.enumTranslationStatus
    ''' <summary>
    ''' Both edit flags are set by the TextChanged handlers and cleared right after the code itself
    ''' assigns the text. That way they reflect only user edits.
    ''' </summary>
    Dim mOriginalEdited As Boolean
    Dim mTranslationEdited As Boolean
    ''' <summary>
    ''' Distinct words of the original text, plus any additional words. It drives the query that
    ''' loads gdb.Words.
    ''' </summary>
    Dim mWordSet As [Set](Of String)
    ''' <summary>
    ''' WordIDs of loaded gdb.Words rows not marked Ignored; these are the words searched in the
    ''' translation memory.
    ''' </summary>
    Dim mWordIdsNotIgnored As [Set](Of Integer)

    ''' <summary>
    ''' Column indexes of tgvTranslations used by CellValueNeeded and CellValidated, so their order
    ''' must match the grid's column order.
    ''' </summary>
    Private Enum enumTranslationColumns
        tcOriginalText
        tcNewText
    End Enum

    ''' <summary>
    ''' Opens the dialog modally and returns its DialogResult. Translation and Status are written
    ''' back only when the result is OK. gdb.Words_Update runs on every close, so changes to the
    ''' Ignored ticks are saved even after Cancel.
    ''' </summary>
    Public Function ShowTranslationMemory(MLProject As clsProject, _
                                          OriginalCulture As MyCultureInfo, _
                                          NewCulture As MyCultureInfo, _
                                          OriginalText As String, _
                                          ByRef Translation As String, _
                                          ByRef Status As ITranslation.enumTranslationStatus _
                                          ) As System.Windows.Forms.DialogResult

        ' Cancel stays the result unless ShowDialog returns something else.
        Response = System.Windows.Forms.DialogResult.Cancel

        mMlProject = MLProject
        mOriginal = OriginalCulture
        mNew = NewCulture
        mOriginalText = OriginalText
        mOrigTranslation = Translation
        mStatus = Status

        lblOriginalLanguage.Text = mOriginal.CultureInfo.DisplayName
        lblNewLanguage.Text = mNew.CultureInfo.DisplayName

        ' Replace any LfOnly or CrOnly occurences by CrLfOccurences, first Lf to Cr so we don't have to handle LfCr combinations
        ' We don't replace in the translation as the translation object handles that
        Dim Text As String
        ' CrLf is collapsed first so it does not turn into two breaks. For example "a" & vbCr &
        ' "b" & vbCrLf & "c" becomes a-Lf-b-Lf-c, then a-CrLf-b-CrLf-c.
        Text = OriginalText.Replace(vbCrLf, vbLf)
        Text = Text.Replace(vbCr, vbLf)
        txtOriginalText.Text = Text.Replace(vbLf, vbCrLf)

        ' Setting txtOriginalText.Text above raises TextChanged if the text changes, which sets
        ' the flag, so it is cleared afterwards.
        mOriginalEdited = False

        ShowTranslation(Translation)

        Tabber.SelectedTab = tpTranslationMemory



        ' Resetting mActivated lets the Activated/Shown handler load words and translations once
        ' for this showing, not here before the form is visible.
        mActivated = False
        mGridInitialised = False

        ' Both buttons stay clickable. The flat style only signals availability, and clicking an
        ' unavailable one shows the reason instead.
        btMicrosoftTranslator.Enabled = True
        btGoogleTranslator.Enabled = True


        If MicrosoftTranslatorReallyAvailable(MLProject) _
           AndAlso NewCulture.MicrosoftTranslatorSupport Then
            btMicrosoftTranslator.FlatStyle = FlatStyle.Standard
        Else
            btMicrosoftTranslator.FlatStyle = FlatStyle.Popup
        End If

        If GoogleTranslatorReallyAvailable(MLProject) _
           AndAlso NewCulture.GoogleTranslatorSupport Then
            btGoogleTranslator.FlatStyle = FlatStyle.Standard
        Else
            btGoogleTranslator.FlatStyle = FlatStyle.Popup
        End If


        Response = ShowDialog()

        If Response = DialogResult.OK Then
            ' If the user typed in the box, the box text is returned; otherwise the unnormalised
            ' string last given to ShowTranslation.
            Translation = If(mTranslationEdited, txtTranslation.Text, mUneditedTranslation)
            Status = mStatus
        End If

        gdb.Words_Update()

        Return Response

    End Function

    ''' <summary>
    ''' Builds a two-level tree: one top node per word text, and one child per translation memory
    ''' row for that word. Rows are grouped by watching for a change in WordID, so they must arrive
    ''' with equal WordIDs next to each other. A translation found through several words is then
    ''' moved under one node whose text is the merged word list. With no non-ignored words, the grid
    ''' is just cleared and sorted.
    ''' </summary>
    Private Sub FindTranslations(OrigMci As MyCultureInfo, TargetMci As MyCultureInfo)

        tgvTranslations.Nodes.Clear()

        If mWordIdsNotIgnored.Count > 0 Then

            ' The -1 start value makes the first row open a new word group.
            Dim LastWordId As Integer = -1
            Dim LastWord As clsTransMemoryGridItem = Nothing
            Dim LastWordText As String = ""
            Dim OriginalNeutralId As Integer = OrigMci.GdbNeutralId
            Dim TargetNeutralId As Integer = TargetMci.GdbNeutralId

            gdb.TranslationMemory_FillByNeutralIDsAndWordList(OriginalNeutralId, TargetNeutralId, mWordIdsNotIgnored)

            For Each tmr As IGdbTranslationMemoryRow In gdb.TranslationMemory

                ' A new word node is made only when both the ID and the text change. Consecutive
                ' rows for different IDs with the same text therefore share one node.
                If LastWordId <> tmr.WordID Then
                    If LastWordText <> tmr.WordText Then
                        LastWordText = tmr.WordText
                        LastWord = New clsTransMemoryGridItem
                        LastWord.NumberOfWords = 1
                        LastWord.OriginalText = LastWordText
                        tgvTranslations.Nodes.Add(LastWord)
                    End If
                    LastWordId = tmr.WordID
                End If

                ' Each row becomes a leaf under the current word node, with the target-language
                ' TextID used for the duplicate check below.
                Dim TranslationGridItem As New clsTransMemoryGridItem
                TranslationGridItem.TextIDInTargetLanguage = tmr.TextID
                TranslationGridItem.StringID = tmr.StringID
                TranslationGridItem.OriginalText = tmr.OriginalText.ToString()
                TranslationGridItem.Translation = tmr.TargetText.ToString()
                LastWord.Nodes.Add(TranslationGridItem)

            Next

            ' Make sure that a translation always is a unique as it should
            Dim FullList2 As New List(Of clsTransMemoryGridItem)
            For Each TmgiPar As clsTransMemoryGridItem In tgvTranslations.Nodes
                For Each TmgiTranslation As clsTransMemoryGridItem In TmgiPar.Nodes
                    FullList2.Add(TmgiTranslation)
                Next
            Next

            ' Compares every pair of leaves by TextIDInTargetLanguage. Example: "open" and "file"
            ' both lead to TextID 7. The first leaf moves to node "file open" with NumberOfWords
            ' 2, the second is dropped, and emptied word nodes are removed.
            Dim i1 As Integer = 0
            Do While i1 < FullList2.Count
                Dim Tmgi1 As clsTransMemoryGridItem = FullList2(i1)
                Dim TextId1 As Integer = Tmgi1.TextIDInTargetLanguage
                Dim i2 As Integer = i1 + 1
                Do While i2 < FullList2.Count
                    Dim Tmgi2 As clsTransMemoryGridItem = FullList2(i2)
                    If TextId1 = Tmgi2.TextIDInTargetLanguage Then
                        ' Parents are read at each match, so a leaf already moved under a merged
                        ' node is merged from there.
                        Dim ParentWord1 As clsTransMemoryGridItem = DirectCast(Tmgi1.Parent, clsTransMemoryGridItem)
                        Dim ParentWord2 As clsTransMemoryGridItem = DirectCast(Tmgi2.Parent, clsTransMemoryGridItem)
                        If ParentWord1 Is ParentWord2 Then
                            ' Same word Node in translation memory multiple time
                            ' This cannot be prevented in the getleasttranslationcounttarget Sql
                            ParentWord2.Nodes.Remove(Tmgi2)
                            FullList2.RemoveAt(i2)
                            ' Cancels the i2 += 1 at the loop end, so the element shifted into
                            ' index i2 by RemoveAt is still checked.
                            i2 -= 1
                        Else
                            ' Two different words share this translation, so it belongs under a
                            ' node for their combined word list.
                            Dim NewText As String = MergeWordLists(ParentWord1.OriginalText, ParentWord2.OriginalText)
                            Dim NewOriginalWord As clsTransMemoryGridItem = Nothing

                            ' Reuses an existing top node with the same merged text, so one
                            ' combination never gets two nodes.
                            Dim Found As Boolean = False
                            For Each tmgi As clsTransMemoryGridItem In tgvTranslations.Nodes
                                If tmgi.OriginalText = NewText Then
                                    NewOriginalWord = tmgi
                                    Found = True
                                    Exit For
                                End If
                            Next

                            If Not Found Then
                                NewOriginalWord = New clsTransMemoryGridItem
                                ' The word count of the new node is the sum of both parents. Only
                                ' new nodes get it; a reused node keeps its own.
                                NewOriginalWord.NumberOfWords = ParentWord1.NumberOfWords + ParentWord2.NumberOfWords
                                NewOriginalWord.OriginalText = NewText
                                tgvTranslations.Nodes.Add(NewOriginalWord)
                            End If

                            ParentWord1.Nodes.Remove(Tmgi1)
                            NewOriginalWord.Nodes.Add(Tmgi1)
                            ParentWord2.Nodes.Remove(Tmgi2)
                            FullList2.RemoveAt(i2)
                            i2 -= 1


                            ' A word node left without translations is removed from the tree.
                            If ParentWord1.Nodes.Count = 0 Then
                                tgvTranslations.Nodes.Remove(ParentWord1)
                            End If

                            If ParentWord2.Nodes.Count = 0 Then
                                tgvTranslations.Nodes.Remove(ParentWord2)
                            End If

                        End If
                    End If
                    i2 += 1
                Loop
                i1 += 1
            Loop

        End If

        ' Top nodes are sorted with the NumberOfWordsDesc comparer and everything is expanded, so
        ' all translations are visible at once.
        tgvTranslations.Nodes.Sort(AddressOf clsTransMemoryGridItem.CompareNumberOfWordsDesc)
        tgvTranslations.ExpandAll()

        ' From here on, CellValidated repaints the translation column.
        mGridInitialised = True

    End Sub

    ''' <summary>
    ''' Loads the gdb.Words rows of the original language for the current word set. dgvIgnored is
    ''' bound to gdb.Words in CreateWordSet, so a refresh shows them. With no words, no query runs
    ''' and the previous rows stay.
    ''' </summary>
    Private Sub MarkIgnoredWords()

        If Not mWordSet Is Nothing AndAlso mWordSet.Count > 0 Then

            gdb.Words_FillByNeutralIdAndWordList(mOriginal.GdbNeutralId, mWordSet)

            dgvIgnored.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Spaces are trimmed and doubled ones removed before splitting on single spaces, and the Set
    ''' drops duplicates. Example: "Open  the the file" gives {Open, the, file}.
    ''' </summary>
    Private Sub CreateWordSet(Text As String)

        Text = TrimAndRemoveDoubleSpaces(Text, mOriginal.CultureInfo)
        Dim ArrayOfWords() As String = Split(Text, " ")
        mWordSet = New [Set](Of String)(ArrayOfWords)

        ' Only the designer-defined columns are shown, not one per data column.
        dgvIgnored.AutoGenerateColumns = False
        dgvIgnored.DataSource = gdb.Words

    End Sub

    ''' <summary>
    ''' Reads the Ignored flags from the rows currently in gdb.Words, including unsaved ticks. It
    ''' must run after MarkIgnoredWords has loaded them.
    ''' </summary>
    Private Sub CreateSqlInUsed()

        mWordIdsNotIgnored = New [Set](Of Integer)
        For Each Word As IGdbWordsRow In gdb.Words
            If Not Word.Ignored Then
                mWordIdsNotIgnored.Add(Word.WordID)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the sorted, duplicate-free union of two space-separated word lists. Example: "open
    ''' file" and "file save" give file, file, open, save after sorting, then "file open save". The
    ''' fixed order lets FindTranslations recognise the same combination however it was reached.
    ''' </summary>
    Private Function MergeWordLists(List1 As String, List2 As String) As String
        Dim Separator() As Char = {" "c}
        Dim Word1() As String = List1.Split(Separator)
        Dim Word2() As String = List2.Split(Separator)
        Dim FullList As New ArrayList
        FullList.AddRange(Word1)
        FullList.AddRange(Word2)
        FullList.Sort()
        Dim LastWord As String = String.Empty
        Dim NewList As String = String.Empty
        For Each Word As String In FullList

            If Word <> LastWord Then
                If NewList.Length > 0 Then
                    NewList += " "
                End If
                NewList += Word
                LastWord = Word
            End If
        Next
        Return NewList
    End Function

    ''' <summary>
    ''' Handles both Activated and Shown. The mActivated guard runs the load once per showing: build
    ''' the word set, load the words, collect non-ignored IDs, then query translations.
    ''' </summary>
    Private Sub frmTranslationMemory_Activated(sender As Object, e As EventArgs) Handles Me.Activated, Me.Shown

        Try

            If mActivated Then
                Exit Sub
            End If

            mActivated = True
            ' The wait cursor is painted before the database queries block the UI thread.
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()

            CreateWordSet(mOriginalText)
            MarkIgnoredWords()

            ' Find Translations

            CreateSqlInUsed()
            FindTranslations(mOriginal, mNew)


        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")

        Finally

            Me.Cursor = Cursors.Default
            Me.Refresh()

        End Try

    End Sub

    ''' <summary>
    ''' Saves the Ignored ticks, then rebuilds the translation list from the rows already loaded,
    ''' without re-reading the word set.
    ''' </summary>
    Private Sub btUpdate_Click(sender As Object, e As EventArgs) Handles btUpdate.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()

            gdb.Words_Update()

            Tabber.SelectedTab = tpTranslationMemory

            CreateSqlInUsed()
            FindTranslations(mOriginal, mNew)

        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        Finally
            Me.Cursor = Cursors.Default
            Me.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' Puts back the caller's translation and clears the edited flag; mStatus is left as it is.
    ''' </summary>
    Private Sub btRestore_Click(sender As Object, e As System.EventArgs) Handles btRestore.Click

        Try
            ShowTranslation(mOrigTranslation)
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Each text comes from ml_string by numeric ID with the given default. The method also runs on
    ''' every LanguageChanged event while the form lives.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()

        Me.Text = ml_string(875,"Translation Memory")
        btCancel.Text = ml_string(43,"Cancel")
        btGoogleTranslator.Text = ml_string(1537,"Google Translator")
        btHelp.Text = ml_string(44,"Help")
        btMicrosoftTranslator.Text = ml_string(1538,"Microsoft Translator")
        btOK.Text = ml_string(40,"OK")
        btUpdate.Text = ml_string(912,"Refresh translation list")
        btUpdateWithAdditionalWords.Text = ml_string(912,"Refresh translation list")
        ClsDgvCheckboxColumn1.HeaderText = ml_string(1160,"Ignored")
        colIgnored.HeaderText = ml_string(1160,"Ignored")
        colOriginal.HeaderText = ml_string(1159,"Original")
        colTranslation.HeaderText = ml_string(879,"Translation")
        colWord.HeaderText = ml_string(1161,"Word")
        DataGridViewTextBoxColumn1.HeaderText = ml_string(1161,"Word")
        lblAdditionalWords.Text = ml_string(1021,"Here you can enter additional words to search for:")
        lblNewTextCaption.Text = ml_string(879,"Translation")
        lblOriginalLanguage.Text = ml_string(5,"English")
        lblOriginalTextCaption.Text = ml_string(876,"Original Text")
        tpAdditionalWords.Text = ml_string(1019,"Additional Words")
        tpIgnoredWords.Text = ml_string(880,"Ignored Words")
        tpTranslationMemory.Text = ml_string(875,"Translation Memory")

    End Sub

    ''' <summary>
    ''' The flags are set before InitializeComponent. The LanguageChanged handler added here is
    ''' removed in the Disposed handler.
    ''' </summary>
    Public Sub New()
        mActivated = False
        mGridInitialised = False
        mOriginalEdited = False
        mTranslationEdited = False
        InitializeComponent()
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        AddHandler MlRuntime.MlRuntime.LanguageChanged, New MlRuntime.MlRuntime.LanguageChangedEventHandler(AddressOf ml_UpdateControls)
    End Sub

    ''' <summary>
    ''' Opens the add-in help file at the keyword assigned to this form.
    ''' </summary>
    Private Sub btHelp_Click(sender As Object, e As EventArgs) Handles btHelp.Click

        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' The word set is rebuilt from the original text plus the additional words. Words deleted from
    ''' the box therefore drop out on the next refresh.
    ''' </summary>
    Private Sub btUpdateWithAdditionalWords_Click(sender As Object, e As EventArgs) Handles btUpdateWithAdditionalWords.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()

            Tabber.SelectedTab = tpTranslationMemory

            CreateWordSet(mOriginalText & " " & txtAdditionalWords.Text)
            MarkIgnoredWords()

            CreateSqlInUsed()
            FindTranslations(mOriginal, mNew)

        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        Finally
            Me.Cursor = Cursors.Default
            Me.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' Only level-2 rows, the translations, are copied into the edit box; word rows and the header
    ''' row (index -1) are ignored.
    ''' </summary>
    Private Sub tgvTranslations_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tgvTranslations.CellDoubleClick

        Try
            If e.RowIndex >= 0 Then

                Dim Tmgi As clsTransMemoryGridItem = DirectCast(tgvTranslations.GetNodeForVirtualIndex(e.RowIndex), clsTransMemoryGridItem)
                If Tmgi.Level = 2 Then
                    ShowTranslation(Tmgi.Translation)
                End If
            End If

        Catch ex As Exception

            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")

        End Try

    End Sub

    ''' <summary>
    ''' After the grid is filled, a validated translation cell is repainted so it shows the value
    ''' from CellValueNeeded.
    ''' </summary>
    Private Sub tgvTranslations_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles tgvTranslations.CellValidated
        Try
            If mGridInitialised AndAlso e.ColumnIndex = enumTranslationColumns.tcNewText Then
                tgvTranslations.InvalidateCell(e.ColumnIndex, e.RowIndex)
            End If

        Catch ex As Exception
            Dim f As New frmError
            f.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Sends the text to Microsoft Translator with a Bearer token. The header is attached through
    ''' an OperationContextScope, so only the call made inside that scope carries it.
    ''' </summary>
    Private Sub btMicrosoftTranslator_Click(sender As Object, e As System.EventArgs) Handles btMicrosoftTranslator.Click

        Try
            If MicrosoftTranslatorReallyAvailable(mMlProject) _
               AndAlso mNew.MicrosoftTranslatorSupport Then

                Dim client As TranslatorService.LanguageServiceClient = MicrosoftTranslatorClient()
                Dim token As AdmAccessToken

                token = DirectCast(MTAccess.AccessToken, AdmAccessToken)

                Dim headerValue As String = "Bearer " + token.access_token
                Dim requestProperty As New ServiceModel.Channels.HttpRequestMessageProperty()
                requestProperty.Method = "POST"
                requestProperty.Headers.Add("Authorization", headerValue)

                Dim TextToTranslate As String
                ' If the user edited the original box, its text is translated; otherwise the
                ' unnormalised original.
                TextToTranslate = If(mOriginalEdited, txtOriginalText.Text, mOriginalText)

                ' Microsoft cuts & at end of text so workaround by removing before translation.
                TextToTranslate = TextToTranslate.Replace("&", "")

                ' Do this after possible update of mOriginalText from txtOriginalText !!!
                TextToTranslate = PreProcessOnlineTranslation(mMlProject, TextToTranslate)

                Dim Translated As String
                Using newScope As New ServiceModel.OperationContextScope(client.InnerChannel)
                    ServiceModel.OperationContext.Current.OutgoingMessageProperties(ServiceModel.Channels.HttpRequestMessageProperty.Name) = requestProperty

                    ' The service call is made through WithoutSynchronizationContext with the
                    ' Microsoft IETF tags of both cultures and plain-text format.
                    Translated = WithoutSynchronizationContext(Function() client.Translate("", TextToTranslate, mOriginal.MicrosoftTranslatorIetfTag, mNew.MicrosoftTranslatorIetfTag, "text/plain", "general"))
                End Using

                Translated = PostProcessOnlineTranslation(mMlProject, Translated)

                ShowTranslation(Translated)
                ' Set after ShowTranslation, whose TextChanged would otherwise leave the status at
                ' tsEdited.
                mStatus = ITranslation.enumTranslationStatus.tsOnlineTranslation

            Else
                ' The conditions are tested in order and only the first that fails is reported.
                Dim s As String = "Not available because: " & vbCrLf

                If Not AddInSettings.UseMicrosoftTranslator Then
                    s += "Microsoft translator disabled in Add-In settings"

                ElseIf MTStatus <> enumMtStatus.mtAvailable Then
                    s += OnlineTranslationStatusText(MTStatus)

                ElseIf mMlProject Is Nothing Then
                    s += "No current project !!!"

                ElseIf Not mMlProject.OriginalLanguageDefined Then
                    s += "Current project has not original language"

                ElseIf Not mMlProject.OriginalLanguage.MicrosoftTranslatorSupport Then
                    s += "Microsoft translator does not support original language"

                ElseIf Not mNew.MicrosoftTranslatorSupport Then
                    s += "Microsoft translator does not support target language"

                End If

                clsMessage.ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception When OnlineTranslationErrorStatus(ex) <> enumMtStatus.mtError
            ' The filter sends errors whose status is not mtError here. On Retry the handler calls
            ' itself and repeats the whole request; other exceptions fall to the next Catch.
            If AskRetryAfterTranslatorError(enumOnlineTranslator.otMicrosoft, ex) = DialogResult.Retry Then btMicrosoftTranslator_Click(sender, e)

        Catch ex As Exception

            Dim f As New frmError
            f.ShowError(ex, "Error in Microsoft translation")

        End Try

    End Sub

    Private Sub txtTranslation_TextChanged(sender As Object, e As EventArgs) Handles txtTranslation.TextChanged

        mStatus = ITranslation.enumTranslationStatus.tsEdited
        mTranslationEdited = True

    End Sub

    Private Sub txtOriginalText_TextChanged(sender As Object, e As System.EventArgs) Handles txtOriginalText.TextChanged
        mOriginalEdited = True
    End Sub

    ''' <summary>
    ''' Same flow as the Microsoft handler but through the Google Translate v2 API. An empty API key
    ''' first opens the key dialog, and Cancel there ends without translating.
    ''' </summary>
    Private Sub btGoogleTranslator_Click(sender As Object, e As EventArgs) Handles btGoogleTranslator.Click

        Try

            If GoogleTranslatorReallyAvailable(mMlProject) _
               AndAlso mNew.GoogleTranslatorSupport Then

                Dim translt As Google.Apis.Translate.v2.TranslateService
                Dim Translation As String

                If AddInSettings.GoogleApiKey.Length = 0 Then
                    Using f As New frmGoogleTranslateApiKey
                        Dim ApiResponse As DialogResult = f.ShowGoogleApiInfo
                        If ApiResponse = System.Windows.Forms.DialogResult.Cancel _
                           Then Exit Sub

                        ' when user has done something we try again
                    End Using
                End If

                ' now if ApiKey is empty we use our own
                If AddInSettings.GoogleApiKey.Length > 0 Then
                    ' The key is checked again because the dialog may have stored one.
                    translt = GoogleTranslateService(AddInSettings.GoogleApiKey)
                Else
                    translt = GoogleTranslateService("YOUR_GOOGLE_API_KEY")
                End If

                Dim TextToTranslate As String
                TextToTranslate = If(mOriginalEdited, txtOriginalText.Text, mOriginalText)

                ' Google cuts & at end of text so workaround by removing before translation.
                TextToTranslate = TextToTranslate.Replace("&", "")

                ' Do this after possible update of mOriginalText from txtOriginalText !!!
                TextToTranslate = PreProcessOnlineTranslation(mMlProject, TextToTranslate)

                ' One text is sent with an explicit source language and Text format, so the reply
                ' is not HTML-escaped; its first result is used.
                Dim l As Google.Apis.Translate.v2.TranslationsResource.ListRequest = translt.Translations.List(TextToTranslate, mNew.GoogleTranslatorIetfTag)
                l.Source = mOriginal.GoogleTranslatorIetfTag
                l.Format = Google.Apis.Translate.v2.TranslationsResource.ListRequest.FormatEnum.Text
                Dim TransResponse As Google.Apis.Translate.v2.Data.TranslationsListResponse = l.Execute()

                Translation = TransResponse.Translations(0).TranslatedText

                Translation = PostProcessOnlineTranslation(mMlProject, Translation)

                ShowTranslation(Translation)
                ' Set after ShowTranslation for the same reason as in the Microsoft handler.
                mStatus = ITranslation.enumTranslationStatus.tsOnlineTranslation

            Else
                Dim s As String = "Not available because: " & vbCrLf

                If Not AddInSettings.UseGoogleTranslator Then
                    s += "Google translator disabled in Add-In settings"

                ElseIf GTStatus <> enumMtStatus.mtAvailable Then
                    s += OnlineTranslationStatusText(GTStatus)

                ElseIf mMlProject Is Nothing Then
                    s += "No current project !!!"

                ElseIf Not mMlProject.OriginalLanguageDefined Then
                    s += "Current project has not original language"

                ElseIf Not mMlProject.OriginalLanguage.GoogleTranslatorSupport Then
                    s += "Google translator does not support original language"

                ElseIf Not mNew.GoogleTranslatorSupport Then
                    s += "Google translator does not support target language"

                End If

                clsMessage.ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception When OnlineTranslationErrorStatus(ex) <> enumMtStatus.mtError
            If AskRetryAfterTranslatorError(enumOnlineTranslator.otGoogle, ex) = DialogResult.Retry Then btGoogleTranslator_Click(sender, e)

        Catch ex As Exception

            Dim f As New frmError
            f.ShowError(ex, "Error in Google translation")

        End Try

    End Sub

    ''' <summary>
    ''' Stores the raw string for OK, shows a CrLf-normalised copy, then clears the edited flag that
    ''' the TextChanged handler set.
    ''' </summary>
    Private Sub ShowTranslation(Translation As String)

        mUneditedTranslation = Translation

        ' Replace any LfOnly or CrOnly occurences by CrLfOccurences, first Lf to Cr so we don't have to handle LfCr combinations
        Dim t As String = Translation.Replace(vbCrLf, vbLf)
        t = t.Replace(vbCr, vbLf)
        txtTranslation.Text = t.Replace(vbLf, vbCrLf)

        mTranslationEdited = False

    End Sub

    Private Sub frmTranslationMemory_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub


    ''' <summary>
    ''' The grid is virtual, so cell values come from the node behind each row on demand; a row with
    ''' no node gets no value.
    ''' </summary>
    Private Sub tgvTranslations_CellValueNeeded(sender As Object, e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles tgvTranslations.CellValueNeeded
        Dim Tmgi As clsTransMemoryGridItem = DirectCast(tgvTranslations.GetNodeForVirtualIndex(e.RowIndex), clsTransMemoryGridItem)
        If Tmgi IsNot Nothing Then
            Select Case e.ColumnIndex
                Case enumTranslationColumns.tcOriginalText
                    e.Value = Tmgi.OriginalText
                Case enumTranslationColumns.tcNewText
                    e.Value = Tmgi.Translation
            End Select

        End If
    End Sub


End Class
