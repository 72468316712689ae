Imports System.ComponentModel

Partial Class ctlToolWindow

#Region "Online translators"

    ''' <summary>
    ''' Starts the availability tests of the online translators in the background (a translator
    ''' disabled in the settings gets mtDisabled). When a test ends, it sets MTStatus/GTStatus and
    ''' MTIetfTags/GTLanguages and renews the translator support of the active languages.
    ''' </summary>
    Friend Sub StartTranslatorTests()
        ' A translator turned off in the settings is marked mtDisabled at once and no test runs,
        ' so its tag or language list keeps whatever it last held and the active languages'
        ' support is not renewed here.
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
        ' This runs on a worker thread, so an exception from the test is not raised here;
        ' BackgroundWorker passes it to RunWorkerCompleted as e.Error.
        e.Result = TestMicrosoftTranslator()
    End Sub

    Private Sub bwTestMicrosoftTranslator_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwTestMicrosoftTranslator.RunWorkerCompleted
        Try
            ' e.Result is read only on success, because reading it when e.Error is set throws; the
            ' DirectCast needs TestMicrosoftTranslator to return a String array.
            If e.Error Is Nothing Then
                MTIetfTags = DirectCast(e.Result, String())
                MTStatus = enumMtStatus.mtAvailable
            Else
                ' On failure the tag list is emptied, so a non-available status never sits next to
                ' tags from an earlier successful test.
                MTIetfTags = New String() {}
                MTStatus = OnlineTranslationErrorStatus(e.Error)
                Log("Microsoft translator test failed: {0}", e.Error.Message)
            End If
            Log("Microsoft translator: {0}", OnlineTranslationStatusText(MTStatus))
            ' The status and tags are set before this loop, so each language's support is renewed
            ' after the test outcome has been recorded.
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
                ' The Google test yields LanguagesResource entries rather than tags; on failure an
                ' empty list takes their place.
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

    ''' <summary>
    ''' ActiveLanguages come first, then each active project's languages in turn, and nothing is
    ''' removed, so 2 active languages and two projects with 3 languages each give 8 entries even if
    ''' some repeat.
    ''' </summary>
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
        ' Only languages whose Selected flag is set are passed; the all-projects handlers copy the
        ' dialog's choices into Selected before calling this.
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
            ' SourceControl is the control the context menu opened on; when that is not a tree
            ' grid, the grid of the selected tab is used, with Case Else covering the resources
            ' tab and any other index.
            Dim Grid As TreeGridViewVirtual.TreeGridView = TryCast(cmGrids.SourceControl, TreeGridViewVirtual.TreeGridView)
            If Grid Is Nothing Then
                Select Case CType(Tabber.SelectedIndex, enumTabNumbers)
                    Case enumTabNumbers.tnControls : Grid = tgvControls
                    Case enumTabNumbers.tnSource : Grid = tgvSource
                    Case Else : Grid = tgvResources
                End Select
            End If
            ' Each exit here is silent: no current cell, a cell outside a language column, a row
            ' that is not a clsLanguageGridRow, or a language the row's project lacks.
            If Grid.CurrentCell Is Nothing Then Exit Sub
            Dim Column As clsDgvLanguageTextColumn = TryCast(Grid.CurrentCell.OwningColumn, clsDgvLanguageTextColumn)
            Dim Node As clsLanguageGridRow = TryCast(Grid.GetNodeForVirtualIndex(Grid.CurrentCell.RowIndex), clsLanguageGridRow)
            If Column Is Nothing OrElse Node Is Nothing Then Exit Sub
            Dim MLProject As clsProject = Node.MLProject
            ' The tag is looked up in the row's own project, so a column for a language that
            ' project does not have gives Nothing.
            Dim Lang As MyCultureInfo = MLProject.Languages.GetByIetfTag(Column.LanguageIetfTag)
            If Lang Is Nothing Then Exit Sub
            Try
                ' Bulk mode covers both the translation and the save, and the Finally switches it
                ' off even when either throws.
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
    ''' Online translation of the project's used string IDs into those of Languages that the
    ''' translator supports (original language excluded), with a progress bar; tells why when the
    ''' translator is not available for the project.
    ''' </summary>
    Private Sub OnlineTranslation(ByVal MLProject As clsProject, ByVal Translator As enumOnlineTranslator, ByVal Languages As List(Of MyCultureInfo))

        ' Any translator value other than otMicrosoft is handled as Google.
        Dim IsMicrosoft As Boolean = Translator = enumOnlineTranslator.otMicrosoft
        Dim Name As String = If(IsMicrosoft, "Microsoft", "Google")

        ' The reasons are checked in order: setting off, test status not available, no original
        ' language; the last message is reached only by ruling out the other three.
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

        ' For example, with en, de and fr passed, en the original language and fr unsupported by
        ' Microsoft, Targets holds only de.
        Dim Targets As List(Of MyCultureInfo) = Languages.FindAll(Function(l) Not MLProject.IsOriginalLanguage(l) _
                                                   AndAlso If(IsMicrosoft, l.MicrosoftTranslatorSupport, l.GoogleTranslatorSupport))
        ' An empty target list ends the call without a message and before the progress bar is
        ' shown.
        If Targets.Count = 0 Then Exit Sub
        ' With no Google key the info dialog is shown; only Cancel stops here, and any other
        ' result goes on even if the key is still empty.
        If Not IsMicrosoft AndAlso AddInSettings.GoogleApiKey.Length = 0 Then
            Using f As New frmGoogleTranslateApiKey
                If f.ShowGoogleApiInfo() = DialogResult.Cancel Then Exit Sub
            End Using
        End If

        ' The used IDs are gathered once, so every retry works on the same list.
        Dim IDs As List(Of Integer) = ListOfUsedIDs(MLProject)
        Dim Count As Integer = 0
        Dim LimitReached As Boolean
        Log("{0} translation of {1}: {2} string IDs, {3} languages", Name, MLProject.ProjectName, IDs.Count, Targets.Count)

        ShowProgressBar()
        ' The maximum is one step per ID per language, so 50 IDs and 2 languages give 100 steps;
        ' IncrementProgressBar is handed to the translation as its step callback.
        InitProgressBar(IDs.Count * Targets.Count, MLString.ml_string(1259, "Online Translation"))
        Try
            ' A failed call (service not reached, credentials refused) is asked about; Retry goes on
            ' with the texts still missing.
            Do
                Try
                    ' Count is replaced by each successful call and stays 0 if no attempt
                    ' succeeds.
                    Count = TranslateMissingTexts(MLProject, Translator, Targets, IDs, AddressOf IncrementProgressBar, LimitReached)
                    Exit Do
                Catch ex As Exception When OnlineTranslationErrorStatus(ex) <> enumMtStatus.mtError
                    Log("{0} translation failed: {1}", Name, ex.Message)
                    ' Any answer but Retry leaves the loop as if it had finished, so the log,
                    ' refresh and limit check below still run.
                    If AskRetryAfterTranslatorError(Translator, ex) <> DialogResult.Retry Then Exit Do
                End Try
            Loop
        Finally
            ' Logging and repainting run whether the translation succeeded, was abandoned or
            ' threw, so the grids always show the texts stored so far.
            Log("{0} translation of {1}: {2} texts translated", Name, MLProject.ProjectName, Count)
            ShowProjectsList()
            tgvControls.Invalidate()
            tgvSource.Invalidate()
            tgvResources.Invalidate()
        End Try
        ' LimitReached is set by TranslateMissingTexts through its ByRef argument and is checked
        ' only after the grids have been refreshed.
        If LimitReached Then
            clsMessage.ShowMessage(String.Format(MLString.ml_string(266, "Unlicensed version is limited to {0} translations."), 100), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

    End Sub

#End Region

End Class
