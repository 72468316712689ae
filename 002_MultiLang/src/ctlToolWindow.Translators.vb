Imports System.ComponentModel

Partial Class ctlToolWindow

#Region "Online translators"

    ''' <summary>
    ''' Starts the availability tests of the online translators in the background (a translator
    ''' disabled in the settings gets mtDisabled). When a test ends, it sets MTStatus/GTStatus and
    ''' MTIetfTags/GTLanguages and renews the translator support of the active languages.
    ''' </summary>
    Friend Sub StartTranslatorTests()
        If Not AddInSettings.UseMicrosoftTranslator Then
            MTStatus = enumMtStatus.mtDisabled
        ElseIf Not bwTestMicrosoftTranslator.IsBusy Then
            bwTestMicrosoftTranslator.RunWorkerAsync()
        End If
        If Not AddInSettings.UseGoogleTranslator Then
            GTStatus = enumMtStatus.mtDisabled
        ElseIf Not bwTestGoogleTranslator.IsBusy Then
            bwTestGoogleTranslator.RunWorkerAsync()
        End If
    End Sub

    Private Sub bwTestMicrosoftTranslator_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bwTestMicrosoftTranslator.DoWork
        e.Result = TestMicrosoftTranslator()
    End Sub

    Private Sub bwTestMicrosoftTranslator_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwTestMicrosoftTranslator.RunWorkerCompleted
        Try
            If e.Error Is Nothing Then
                MTIetfTags = DirectCast(e.Result, String())
                MTStatus = enumMtStatus.mtAvailable
            Else
                MTIetfTags = New String() {}
                MTStatus = OnlineTranslationErrorStatus(e.Error)
                Log("Microsoft translator test failed: {0}", e.Error.Message)
            End If
            Log("Microsoft translator: {0}", OnlineTranslationStatusText(MTStatus))
            For Each mci As MyCultureInfo In LanguagesOfActiveProjects()
                mci.InitMicrosoftTranslatorSupport()
            Next
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub bwTestGoogleTranslator_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bwTestGoogleTranslator.DoWork
        e.Result = TestGoogleTranslator()
    End Sub

    Private Sub bwTestGoogleTranslator_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwTestGoogleTranslator.RunWorkerCompleted
        Try
            If e.Error Is Nothing Then
                GTLanguages = DirectCast(e.Result, IList(Of Google.Apis.Translate.v2.Data.LanguagesResource))
                GTStatus = enumMtStatus.mtAvailable
            Else
                GTLanguages = New List(Of Google.Apis.Translate.v2.Data.LanguagesResource)
                GTStatus = OnlineTranslationErrorStatus(e.Error)
                Log("Google translator test failed: {0}", e.Error.Message)
            End If
            Log("Google translator: {0}", OnlineTranslationStatusText(GTStatus))
            For Each mci As MyCultureInfo In LanguagesOfActiveProjects()
                mci.InitGoogleTranslatorSupport()
            Next
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Function LanguagesOfActiveProjects() As List(Of MyCultureInfo)
        Dim Result As New List(Of MyCultureInfo)(ActiveLanguages)
        For Each p As clsProject In ActiveProjects
            Result.AddRange(p.Languages)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Translates with the Microsoft translator every text of the project that has no
    ''' translation yet in a selected language.
    ''' </summary>
    Private Sub MicrosoftTranslator(ByVal MLProject As clsProject)
        OnlineTranslation(MLProject, enumOnlineTranslator.otMicrosoft, MLProject.Languages.FindAll(Function(l) l.Selected))
    End Sub

    Private Sub GoogleTranslator(ByVal MLProject As clsProject)
        OnlineTranslation(MLProject, enumOnlineTranslator.otGoogle, MLProject.Languages.FindAll(Function(l) l.Selected))
    End Sub

    Private Sub cmiLanguageMicrosoftTranslator_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiLanguageMicrosoftTranslator.Click
        TranslateClickedLanguage(enumOnlineTranslator.otMicrosoft)
    End Sub

    Private Sub cmiLanguageGoogleTranslator_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiLanguageGoogleTranslator.Click
        TranslateClickedLanguage(enumOnlineTranslator.otGoogle)
    End Sub

    ''' <summary>
    ''' Online translation of the language whose column holds the grid's current cell (the cell
    ''' the context menu was opened on), in the project of that row.
    ''' </summary>
    Private Sub TranslateClickedLanguage(ByVal Translator As enumOnlineTranslator)
        Try
            Dim Grid As TreeGridViewVirtual.TreeGridView = TryCast(cmGrids.SourceControl, TreeGridViewVirtual.TreeGridView)
            If Grid Is Nothing Then
                Select Case CType(Tabber.SelectedIndex, enumTabNumbers)
                    Case enumTabNumbers.tnControls : Grid = tgvControls
                    Case enumTabNumbers.tnSource : Grid = tgvSource
                    Case Else : Grid = tgvResources
                End Select
            End If
            If Grid.CurrentCell Is Nothing Then Exit Sub
            Dim Column As clsDgvLanguageTextColumn = TryCast(Grid.CurrentCell.OwningColumn, clsDgvLanguageTextColumn)
            Dim Node As clsLanguageGridRow = TryCast(Grid.GetNodeForVirtualIndex(Grid.CurrentCell.RowIndex), clsLanguageGridRow)
            If Column Is Nothing OrElse Node Is Nothing Then Exit Sub
            Dim MLProject As clsProject = Node.MLProject
            Dim Lang As MyCultureInfo = MLProject.Languages.GetByIetfTag(Column.LanguageIetfTag)
            If Lang Is Nothing Then Exit Sub
            Try
                MLProject.TranslationStore.BulkUpdate = True
                MLProject.ProjectInfo.BulkUpdate = True
                OnlineTranslation(MLProject, Translator, New List(Of MyCultureInfo) From {Lang})
                StoreDirtyResources(MLProject, True)
            Finally
                MLProject.TranslationStore.BulkUpdate = False
                MLProject.ProjectInfo.BulkUpdate = False
            End Try
        Catch ex As Exception : ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Translates the original text of every used string ID that has no text in one of the
    ''' languages (those the translator supports, original language excluded) and stores it with
    ''' status tsOnlineTranslation. Format specifiers are protected as in the translation-memory
    ''' dialog. Stops at the unlicensed limit.
    ''' </summary>
    Private Sub OnlineTranslation(ByVal MLProject As clsProject, ByVal Translator As enumOnlineTranslator, ByVal Languages As List(Of MyCultureInfo))

        Dim IsMicrosoft As Boolean = Translator = enumOnlineTranslator.otMicrosoft
        Dim Name As String = If(IsMicrosoft, "Microsoft", "Google")

        If Not If(IsMicrosoft, MicrosoftTranslatorReallyAvailable(MLProject), GoogleTranslatorReallyAvailable(MLProject)) Then
            Dim s As String = String.Format("{0} translator not available for {1} because: ", Name, MLProject.ProjectName) & vbCrLf
            If Not If(IsMicrosoft, AddInSettings.UseMicrosoftTranslator, AddInSettings.UseGoogleTranslator) Then
                s += Name & " translator disabled in Add-In settings"
            ElseIf If(IsMicrosoft, MTStatus, GTStatus) <> enumMtStatus.mtAvailable Then
                s += OnlineTranslationStatusText(If(IsMicrosoft, MTStatus, GTStatus))
            ElseIf Not MLProject.OriginalLanguageDefined Then
                s += "Current project has not original language"
            Else
                s += Name & " translator does not support original language"
            End If
            clsMessage.ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim Original As MyCultureInfo = MLProject.OriginalLanguage
        Dim Targets As List(Of MyCultureInfo) = Languages.FindAll(Function(l) Not MLProject.IsOriginalLanguage(l) _
                                                   AndAlso If(IsMicrosoft, l.MicrosoftTranslatorSupport, l.GoogleTranslatorSupport))
        If Targets.Count = 0 Then Exit Sub

        Dim Client As TranslatorService.LanguageServiceClient = Nothing
        Dim Service As Google.Apis.Translate.v2.TranslateService = Nothing
        If IsMicrosoft Then
            Client = MicrosoftTranslatorClient()
        Else
            If AddInSettings.GoogleApiKey.Length = 0 Then
                Using f As New frmGoogleTranslateApiKey
                    If f.ShowGoogleApiInfo() = DialogResult.Cancel Then Exit Sub
                End Using
            End If
            Service = GoogleTranslateService(GoogleApiKeyOrOwn())
        End If

        Dim Store As ITranslationStore = MLProject.TranslationStore
        Dim IDs As List(Of Integer) = ListOfUsedIDs(MLProject)
        Dim Count As Integer = 0
        Log("{0} translation of {1}: {2} string IDs, {3} languages", Name, MLProject.ProjectName, IDs.Count, Targets.Count)

        ShowProgressBar()
        InitProgressBar(IDs.Count * Targets.Count, MLString.ml_string(1259, "Online Translation"))
        Try
            For Each Lang As MyCultureInfo In Targets
                Dim FromTag As String = If(IsMicrosoft, Original.MicrosoftTranslatorIetfTag, Original.GoogleTranslatorIetfTag)
                Dim ToTag As String = If(IsMicrosoft, Lang.MicrosoftTranslatorIetfTag, Lang.GoogleTranslatorIetfTag)
                For Each ID As Integer In IDs
                    Dim Existing As ITranslation = Store.TranslationForIDAndLang(ID, Lang.IetfTag)
                    Dim OriginalText As ITranslation = Store.TranslationForIDAndLang(ID, Original.IetfTag)
                    If (Existing Is Nothing OrElse String.IsNullOrEmpty(Existing.Text)) _
                       AndAlso OriginalText IsNot Nothing AndAlso Not String.IsNullOrEmpty(OriginalText.Text) Then

                        ' Bug 68: the translators cut & at the end of a text, so it is removed first.
                        Dim Text As String = PreProcessOnlineTranslation(MLProject, OriginalText.Text.Replace("&", ""))
                        If IsMicrosoft Then
                            Text = MicrosoftTranslatorCall(Client, Function(c) c.Translate("", Text, FromTag, ToTag, "text/plain", "general"))
                        Else
                            Dim l As Google.Apis.Translate.v2.TranslationsResource.ListRequest = Service.Translations.List(Text, ToTag)
                            l.Source = FromTag
                            l.Format = Google.Apis.Translate.v2.TranslationsResource.ListRequest.FormatEnum.Text
                            Text = l.Execute().Translations(0).TranslatedText
                        End If
                        Text = PostProcessOnlineTranslation(MLProject, Text)

                        If MLProject.StoreText(ID, Lang, Text, ITranslation.enumTranslationStatus.tsOnlineTranslation) = ITranslationStore.AddTranslationStatus.Cancelled Then
                            clsMessage.ShowMessage(String.Format(MLString.ml_string(266, "Unlicensed version is limited to {0} translations."), 100), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Exit Try
                        End If
                        Count += 1
                    End If
                    IncrementProgressBar()
                Next
            Next
        Finally
            If Client IsNot Nothing Then Client.Abort()
            Log("{0} translation of {1}: {2} texts translated", Name, MLProject.ProjectName, Count)
            ShowProjectsList()
            tgvControls.Invalidate()
            tgvSource.Invalidate()
            tgvResources.Invalidate()
        End Try

    End Sub

#End Region

End Class
