' Scans a project's code files with a user-supplied regular expression for existing localization
' calls, matches each call's parameter against the string entries of a chosen neutral resx file,
' and rewrites the matched calls as ml_string calls backed by new MultiLang string IDs.
' ShowImportLocalization seeds the dialog from the registry and the project's resx files, then
' shows it modally. btSearch_Click fills the shared Hits list, RegExOb and ResPit. btImport_Click
' then consumes Hits and ResPit and fills ImportedResources, which ImportCultureResxFiles reads to
' copy translations out of culture-specific resx files. Search must therefore run before Import,
' which stays disabled until a search finds hits.
Imports Microsoft.Win32

Friend Class frmImportLocalization

#Region "Declarations"
    ''' <summary>
    ''' Matches resx file names whose part before the first dot has no dots, with an optional single
    ''' middle segment captured as ietf: "Form1.resx" gives an empty ietf, "Form1.de-DE.resx" gives
    ''' "de-DE", and "A.b.c.resx" does not match at all.
    ''' </summary>
    Private mResxRegEx As New System.Text.RegularExpressions.Regex( _
    "^[^\.]*?\.(?:(?<ietf>[^\.]+)\.)?resx$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

    Private mMLProject As clsProject        'MultiLang project for current active project
    ''' <summary>
    ''' Starts as Cancel in ShowImportLocalization and becomes OK only at the end of a completed
    ''' btImport_Click.
    ''' </summary>
    Private Response As System.Windows.Forms.DialogResult   'Response to return to caller
    ''' <summary>
    ''' Built by btSearch_Click and read by ScanFullText; Nothing when the last pattern failed to
    ''' parse.
    ''' </summary>
    Private RegExOb As System.Text.RegularExpressions.Regex 'RegEx parsed from cboRegEx
    ''' <summary>
    ''' The resx selected at search time; btImport_Click later derives the culture file names from
    ''' it, so a search must have set it first.
    ''' </summary>
    Private ResPit As EnvDTE.ProjectItem = Nothing
    ''' <summary>
    ''' Filled by ScanFullText in file order and, within a file, in match order; btImport_Click
    ''' relies on that order and the results grid is bound to this list.
    ''' </summary>
    Private Hits As New List(Of clsExistingLocalization)

    Private mLangAdded As Boolean = False   'Set to TRUE if a language was added
    ''' <summary>
    ''' Maps a resource key (Param) to the MultiLang string ID created for it during import, so
    ''' repeated keys share one ID and culture files can be matched to those IDs afterwards.
    ''' </summary>
    Private ImportedResources As New Dictionary(Of String, Integer)
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns OK only if an import completed; LanguageAdded reports whether ImportCultureResxFiles
    ''' added a language to the project.
    ''' </summary>
    Public Function ShowImportLocalization(ByVal MLProject As clsProject, ByRef LanguageAdded As Boolean) As System.Windows.Forms.DialogResult

        mMLProject = MLProject
        Response = System.Windows.Forms.DialogResult.Cancel

        Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey(AddInSettings.RegKeySettings)
        ' CreateSubKey opens the key or creates it when absent; btSearch_Click stores the flag as
        ' a number, which CBool turns back into a Boolean.
        chkCaseSensitive.Checked = CBool(rk.GetValue("ImportCaseSensitive", False))

        ' Import stays disabled until a search produces at least one hit.
        btImport.Enabled = False

        'Load strings from registry
        LoadStrings()
        'Load all resx files into pulldown list
        LoadResxFileList()

        'Show dialog and return result
        Me.ShowDialog()
        ' Read after ShowDialog returns, so it reflects any languages added during the import.
        LanguageAdded = mLangAdded
        Return Response
    End Function
#End Region

#Region "Form code"
    Private ReadOnly Property RegExRegKey() As String
        Get
            ' Subkey holding the recent-pattern list as values named RegEx000, RegEx001 and so on.
            Return AddInSettings.RegKeySettings & "\" & "RecentImportRegEx"
        End Get
    End Property

    Private Sub frmImportLocalization_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
    End Sub

    Private Sub LoadStrings()
        ' Reads RegEx000 upward and stops at the first missing value, so the stored list must be
        ' contiguous; at most 50 entries are read and the first (most recent) is preselected.
        Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey(RegExRegKey)
        Dim TempStr As String

        For i As Integer = 0 To 49
            TempStr = CStr(rk.GetValue(KeyString(i)))
            If TempStr Is Nothing Then Exit For
            cboRegEx.Items.Add(TempStr)
        Next

        If cboRegEx.Items.Count > 0 Then cboRegEx.Text = CStr(cboRegEx.Items(0))

    End Sub

    Private Sub StoreStrings(ByVal NewString As String)
        ' Rewrites the whole list with NewString at RegEx000, followed by the other distinct
        ' non-empty combobox entries, up to 50 values. Example: items "a","b" with new "b" give
        ' RegEx000="b", RegEx001="a", and the combobox becomes "b","a".
        Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey(RegExRegKey)
        Dim TempStr As String
        Dim i As Integer

        'Delete all existing values
        For Each ValueName As String In rk.GetValueNames
            ' Clearing first removes higher-numbered values that LoadStrings would otherwise still
            ' read after a shorter list is written.
            rk.DeleteValue(ValueName)
        Next

        'Save new string in registry
        i = 0
        rk.SetValue(KeyString(i), NewString)
        i = i + 1

        'Delete existing copies of new string from combobox
        For index As Integer = cboRegEx.Items.Count - 1 To 0 Step -1
            ' Walking backwards keeps the remaining indices valid while duplicates are removed.
            TempStr = CStr(cboRegEx.Items(index))
            If TempStr = NewString Then
                cboRegEx.Items.RemoveAt(index)
            End If
        Next

        'Add remaining strings to registry after new string
        For index As Integer = 0 To cboRegEx.Items.Count - 1
            TempStr = CStr(cboRegEx.Items(index))
            If Not String.IsNullOrEmpty(TempStr) Then
                rk.SetValue(KeyString(i), TempStr)
                i = i + 1

                'Stop after 50
                If i >= 50 Then Exit For
            End If
        Next

        'Add string to combo
        cboRegEx.Items.Insert(0, NewString)
        cboRegEx.Text = NewString

    End Sub

    Private Function KeyString(ByVal Index As Integer) As String
        ' The "000" format pads to three digits, so index 7 gives "RegEx007".
        Return "RegEx" & Format(Index, "000")
    End Function

    Private Sub LoadResxFileList()
        ' Walks the whole project tree; the combobox holds ProjectItem objects, and its text is
        ' set to the first item's Name.
        AddChildren(mMLProject.Project.ProjectItems)

        'If we have any resources files set current one to first one
        If cboResourceFile.Items.Count > 0 Then
            Dim ResPit As EnvDTE.ProjectItem = TryCast(cboResourceFile.Items(0), EnvDTE.ProjectItem)
            If ResPit IsNot Nothing Then
                cboResourceFile.Text = ResPit.Name
            End If
        End If
    End Sub

    'Add all resx files under passed pit into combobox
    Private Sub AddChildren(ByVal Pits As EnvDTE.ProjectItems)
        ' Lists only neutral resx files: those with no middle segment, or with one that
        ' CultureInfo rejects. "Form1.fr.resx" is left out because "fr" is a culture. Children of
        ' physical files are not searched; other items recurse.
        For Each Pit As EnvDTE.ProjectItem In Pits
            Select Case Pit.Kind
                Case EnvDTE.Constants.vsProjectItemKindPhysicalFile
                    Dim NotCultureResx As Boolean = False
                    Dim Match As System.Text.RegularExpressions.Match = mResxRegEx.Match(Pit.Name)
                    If Match.Success Then
                        Dim TestCulture As String = Match.Groups("ietf").Value
                        If String.IsNullOrEmpty(TestCulture) Then
                            NotCultureResx = True
                        Else
                            Try
                                Dim ci As New System.Globalization.CultureInfo(TestCulture)
                                ' Only whether construction succeeds matters; the object itself is
                                ' not used.
                                NotCultureResx = False
                            Catch ex As System.Globalization.CultureNotFoundException
                                NotCultureResx = True
                            End Try
                        End If
                    End If
                    If NotCultureResx Then cboResourceFile.Items.Add(Pit)
                Case Else
                    If Not Pit.ProjectItems Is Nothing Then
                        AddChildren(Pit.ProjectItems)
                    End If
            End Select
        Next
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        'Perform a search and load hits into clsExitingLocalization objects in Hits list
        Dim Success As Boolean = True

        Try
            Dim CaseSensitive As Boolean = chkCaseSensitive.Checked
            Dim Pattern As String = cboRegEx.Text
            Dim ResMap As New SortedList(Of String, String)

            'Update regex
            Success = (Pattern.Length > 0)

            If Success Then
                'Empty results
                Hits.Clear()

                'Save user selections
                StoreStrings(Pattern)
                Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey(AddInSettings.RegKeySettings)
                ' CLng(True) is -1, which CBool in ShowImportLocalization reads back as True.
                rk.SetValue("ImportCaseSensitive", CLng(CaseSensitive))


                'Parse pattern
                Dim rxOps As Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.None
                If Not CaseSensitive Then rxOps = System.Text.RegularExpressions.RegexOptions.IgnoreCase
                Try
                    RegExOb = New Text.RegularExpressions.Regex(Pattern, rxOps)
                Catch ex As ArgumentException
                    clsMessage.ShowMessage(MLString.ml_string(989, "Error parsing Regular Expression") & ControlChars.CrLf & ex.Message, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    RegExOb = Nothing
                End Try
                Success = (RegExOb IsNot Nothing)
            End If

            'Populate ResMap dictionary
            If Success Then
                Success = (cboResourceFile.Items.Count > 0)
            End If

            If Success Then
                ' Uses SelectedItem rather than the typed text, so text that selects no item gives
                ' Nothing and the search stops.
                ResPit = CType(cboResourceFile.SelectedItem, EnvDTE.ProjectItem)
                Success = (ResPit IsNot Nothing)
            End If

            If Success Then
                Using rr As New Resources.ResXResourceReader(ResPit.FileNames(0), mMLProject.TypeResolver)
                    Success = (rr IsNot Nothing)

                    If Success Then
                        ' BasePath makes relative file references inside the resx resolve against
                        ' the resx file's own folder.
                        rr.BasePath = IO.Path.GetDirectoryName(ResPit.FileNames(0))
                    End If

                    If Success Then
                        'Load resources
                        ResMap.Clear()
                        For Each de As DictionaryEntry In rr
                            ' Only string values go into ResMap; entries holding images or other
                            ' objects are ignored.
                            If TypeOf (de.Value) Is String Then
                                ResMap.Add(CStr(de.Key), de.Value.ToString)
                            End If
                        Next
                    End If

                    If Success Then
                        'Open all files with code and look for matches
                        With spProgress
                            .Text = MLString.ml_string(990, "Scanning components")
                            .Value = 0
                            .Maximum = mMLProject.FormsAndControls.Files.Count
                            .Minimum = 0
                        End With

                        For Each cf As clsFile In mMLProject.FormsAndControls.Files
                            spProgress.Text = cf.InternalName
                            ' Files without code elements are skipped, though the progress bar
                            ' still advances for them.
                            If ContainsCodeElements(cf.Pit) Then
                                Using tvw As New TextViewWrapper(cf.Pit, False)
                                    Dim FullText As String = tvw.FullText
                                    ScanFullText(cf, FullText, ResMap)

                                End Using
                            End If

                            ' The guard keeps Value from exceeding Maximum, which would throw.
                            If spProgress.Value < spProgress.Maximum Then spProgress.Value += 1
                        Next
                        spProgress.Text = MLString.ml_string(991, "Scan completed")

                        'Do databind so search results populate grid
                        bsResults.DataSource = Nothing
                        bsResults.Clear()
                        bsResults.DataSource = Hits
                        dgResults.Refresh()

                        btImport.Enabled = Hits.Count > 0
                    End If
                End Using
            End If
        Catch ex As Exception

            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error importing existing localization")

        End Try

    End Sub

    ''' <summary>
    ''' Every regex match becomes a hit, including matches without a resource. ResourceExists is set
    ''' only when the Param extracted by clsExistingLocalization is non-empty and is a key in
    ''' ResMap, and ResourceText then holds that resource's string.
    ''' </summary>
    Private Sub ScanFullText(ByVal cf As clsFile, ByVal FullText As String, ByVal ResMap As SortedList(Of String, String))
        'Load results into Hits list after checking against ResMap
        'Entries gathered from ResMap

        Dim mcoll As System.Text.RegularExpressions.MatchCollection = RegExOb.Matches(FullText)
        For Each m As System.Text.RegularExpressions.Match In mcoll
            Dim ExEx As New clsExistingLocalization(cf, m)
            If ExEx.Param.Length > 0 Then
                If ResMap.ContainsKey(ExEx.Param) Then
                    ExEx.ResourceExists = True
                    ExEx.ResourceText = ResMap(ExEx.Param)
                End If
            End If
            Hits.Add(ExEx)
        Next

    End Sub

    Private Sub btImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImport.Click
        Dim Success As Boolean
        Dim LastPit As EnvDTE.ProjectItem = Nothing
        Dim txw As TextViewWrapper = Nothing
        Dim Contents As String = Nothing
        Dim sb As System.Text.StringBuilder = Nothing
        Dim Cancelled As Boolean = False

        ' Hits are walked from last to first, so within a file later matches are replaced before
        ' earlier ones and the earlier Match.Index offsets stay valid in the StringBuilder.
        ' Example: with matches at 10 (length 5) and 40 (length 8), replacing at 40 first leaves
        ' offset 10 untouched. Each file is opened once, because its hits are contiguous.
        Try
            'Go through Hits list and update resources
            ImportedResources.Clear()
            For i As Integer = Hits.Count - 1 To 0 Step -1
                Dim ex As clsExistingLocalization = Hits(i)
                If ex.ResourceExists Then
                    'Make sure we are working with correct projectitem and contents is current
                    Dim pit As EnvDTE.ProjectItem = ex.Pit
                    ' Reference comparison: a different ProjectItem means the previous file's
                    ' edits are written out before the next file is opened.
                    If pit IsNot LastPit Then
                        If Not LastPit Is Nothing Then
                            'Save changes
                            txw.FullText = sb.ToString
                            txw.Save()
                            txw.Dispose()
                            txw = Nothing
                            If mMLProject.ProgrammingLanguage = enumProgrammingLanguage.clCSharp Then CheckForUsingMultiLang(LastPit)
                        End If

                        LastPit = pit
                        ' The file is checked out before being opened for writing.
                        CheckOutProjectItem(pit)
                        txw = New TextViewWrapper(pit, True)
                        Contents = txw.FullText

                        sb = New System.Text.StringBuilder(Contents)
                    End If

                    'Make sure we are still painting on previous canvass
                    If Not Contents.Substring(ex.Match.Index, ex.Match.Length) = ex.Text Then
                        clsMessage.ShowMessage(MLString.ml_string(992, "Text in file has changed"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit For
                    End If

                    'Figure out string id
                    Dim StrID As Integer
                    ' A key seen earlier reuses its ID, so several calls with the same key map to
                    ' one MultiLang string.
                    If ImportedResources.ContainsKey(ex.Param) Then
                        StrID = ImportedResources(ex.Param)
                    Else
                        'Create new StrID entry
                        StrID = mMLProject.GetNewStringIDValue(Nothing)
                        ImportedResources.Add(ex.Param, StrID)
                        ' The resource text becomes the original-language text only when the
                        ' project has an original language.
                        If mMLProject.OriginalLanguageDefined Then
                            'Add original language text into resources
                            mMLProject.StoreText(StrID, mMLProject.OriginalLanguage, ex.ResourceText, ITranslation.enumTranslationStatus.tsOriginalText)
                        End If
                    End If

                    'Replace text with new ml_string
                    Dim Cmd As String = Nothing
                    ' Only VB, C# and C++ get a replacement call; in other files the text stays.
                    Select Case pit.FileCodeModel.Language
                        Case EnvDTE.CodeModelLanguageConstants.vsCMLanguageVB
                            ' The resource text is inserted verbatim as the fallback argument:
                            ' StrID 12 with text Hello gives ml_string(12,"Hello").
                            Cmd = String.Format("ml_string({0},""{1}"")", StrID, ex.ResourceText)
                        Case EnvDTE.CodeModelLanguageConstants.vsCMLanguageCSharp
                            Cmd = String.Format("ml.ml_string({0}, ""{1}"")", StrID, ex.ResourceText)
                        Case EnvDTE.CodeModelLanguageConstants.vsCMLanguageVC
                            Cmd = String.Format("ML_STRING({0}, ""{1}"")", StrID, ex.ResourceText)
                        Case Else
                            ' Keeps the matched text, so the remove and insert below leave the
                            ' file unchanged.
                            Cmd = ex.Text
                    End Select
                    sb.Remove(ex.Match.Index, ex.Match.Length)
                    sb.Insert(ex.Match.Index, Cmd)
                End If
            Next

            If Not LastPit Is Nothing Then
                'Save changes
                txw.FullText = sb.ToString
                txw.Save()
                txw.Dispose()
                txw = Nothing
                ' The ml_string calls written need the MlString module, C# files "using MultiLang;".
                If mMLProject.ProgrammingLanguage = enumProgrammingLanguage.clCSharp Then CheckForUsingMultiLang(LastPit)
                ' Runs only when at least one file was rewritten.
                mMLProject.AddMlStringModule(Nothing)
            End If

            'Find any other culture resx files and import those resources
            Dim ResName As String = ResPit.FileNames(0)
            ' For "Strings.resx" this builds ^Strings\.([a-z\-]*)\.resx$, which matches
            ' "Strings.de-DE.resx" and captures "de-DE".
            Dim rxString As String = "^" & System.IO.Path.GetFileNameWithoutExtension(ResName) & "\.([a-z\-]*)\.resx$"
            Dim rxResxCultures As New Text.RegularExpressions.Regex(rxString, _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase)

            ' Cancelled reports whether storing a translation was cancelled; the dialog still
            ' returns OK.
            ImportCultureResxFiles(mMLProject.Project.ProjectItems, rxResxCultures, Cancelled)

            'Show success
            Response = System.Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception

            Dim frm As New frmError
            frm.ShowError(ex, "Unhandled error importing existing localization")

        End Try

    End Sub

    'Find resources for any additional cultures in project and import into MultiLang
    Private Sub ImportCultureResxFiles(ByVal Pits As EnvDTE.ProjectItems, ByVal rx As System.Text.RegularExpressions.Regex, ByRef Cancelled As Boolean)
        'Find any other culture resx files and import those resources
        Dim rx2 As System.Text.RegularExpressions.Regex
        ' Reused for each culture file and cleared before each load.
        Dim ML As New Generic.SortedList(Of String, String)

        ' Recursive walk over the project tree. For each culture file of the chosen resx, it makes
        ' sure the language exists, loads the file's strings and stores translations for the keys
        ' in ImportedResources. Cancelled is passed ByRef, so a cancel at any depth stops every
        ' level.
        For Each Pit As EnvDTE.ProjectItem In Pits
            Select Case Pit.Kind
                Case EnvDTE.Constants.vsProjectItemKindPhysicalFile
                    Dim m As System.Text.RegularExpressions.Match = rx.Match(Pit.Name)
                    Dim ci As Globalization.CultureInfo = Nothing
                    If m.Success Then
                        ' A segment that is not a known culture marks another resource file, as in
                        ' the file list, not a culture file of the chosen one; it is skipped.
                        Try
                            ci = New Globalization.CultureInfo(m.Groups(1).ToString)
                        Catch ex As Globalization.CultureNotFoundException
                        End Try
                    End If
                    If ci IsNot Nothing Then
                        Dim ietf As String = m.Groups(1).ToString

                        'Make sure we have this language setup for MultiLang project
                        Dim ml_ci As MyCultureInfo = mMLProject.Languages.GetByIetfTag(ietf)
                        ' An unknown culture is added to the project's languages and translation
                        ' store, and mLangAdded tells the caller.
                        If ml_ci Is Nothing Then
                            ml_ci = New MyCultureInfo(ci)
                            mMLProject.Languages.AddToPdb(ml_ci, mMLProject.TranslationStore)
                            mLangAdded = True
                        End If

                        'Load resources in file
                        Using rr As New Resources.ResXResourceReader(Pit.FileNames(0), mMLProject.TypeResolver)
                            ML.Clear()

                            If rr IsNot Nothing _
                            Then
                                rr.BasePath = IO.Path.GetDirectoryName(Pit.FileNames(0))
                                'Load resources
                                For Each de As DictionaryEntry In rr
                                    If TypeOf (de.Value) Is String Then
                                        ML.Add(CStr(de.Key), de.Value.ToString)
                                    End If
                                Next
                            End If
                        End Using

                        'Associate resources in MultiLang project if we have a match
                        For Each TestNum As KeyValuePair(Of String, Integer) In ImportedResources
                            If ML.ContainsKey(TestNum.Key) Then
                                ' Only keys imported in btImport_Click are stored, marked as
                                ' imported localization.
                                Dim Success As ITranslationStore.AddTranslationStatus = mMLProject.StoreText(TestNum.Value, ml_ci, ML(TestNum.Key), ITranslation.enumTranslationStatus.tsImportedLocalization)
                                If Success = ITranslationStore.AddTranslationStatus.Cancelled Then
                                    Cancelled = True
                                    Exit For
                                End If
                            End If
                        Next

                    End If
                    ' Unlike AddChildren, this walk also searches the children of physical files.
                    If Not Cancelled AndAlso Pit.ProjectItems IsNot Nothing Then ImportCultureResxFiles(Pit.ProjectItems, rx, Cancelled)
                Case Else
                    If Not Pit.ProjectItems Is Nothing Then
                        ImportCultureResxFiles(Pit.ProjectItems, rx, Cancelled)
                    End If
            End Select
            If Cancelled Then Exit For
        Next

    End Sub

#End Region

    Private Sub dgResults_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgResults.RowPrePaint
        Try
            ' Rows without a matching resource are shown grey, since btImport_Click skips them;
            ' exceptions are swallowed so painting carries on.
            Dim drv As clsExistingLocalization = TryCast(dgResults.Rows(e.RowIndex).DataBoundItem, clsExistingLocalization)

            If drv IsNot Nothing Then
                If Not drv.ResourceExists Then
                    dgResults.Rows(e.RowIndex).DefaultCellStyle.BackColor = System.Drawing.Color.Gainsboro
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgResults_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgResults.DataError
        ' Handling DataError stops the grid from showing its default error dialog; the error is
        ' only logged.
        Log("dgResults_DataError")
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            System.Windows.Forms.Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frm As New MultiLang.frmError
            frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Protected Overridable Sub ml_UpdateControls()

            ' Captions come from the MultiLang string table, with the given English text as
            ' fallback; this runs in the constructor and on every LanguageChanged event.
            Me.Text = MLString.ml_string(980, "Import Existing Localization")
            btCancel.Text = MLString.ml_string(43, "Cancel")
            btHelp.Text = MLString.ml_string(44, "Help")
            btImport.Text = MLString.ml_string(109, "Import")
            btSearch.Text = MLString.ml_string(169, "Search")
            chkCaseSensitive.Text = MLString.ml_string(183, "Case Sensitive")
            FileDataGridViewTextBoxColumn.HeaderText = MLString.ml_string(983, "File")
            lblPattern.Text = MLString.ml_string(982, "Regular expression for localization function calls")
            lblTitle.Text = MLString.ml_string(980, "Import Existing Localization")
            lbResourceFile.Text = MLString.ml_string(988, "Resource File")
            ParamDataGridViewTextBoxColumn.HeaderText = MLString.ml_string(1536, "Param")
            ResourceExists.HeaderText = MLString.ml_string(986, "Exists?")
            ResourceText.HeaderText = MLString.ml_string(987, "Resource String")
            TextDataGridViewTextBoxColumn.HeaderText = MLString.ml_string(984, "Text")
    End Sub

    Public Sub New()

        InitializeComponent()
        ml_UpdateControls()
        Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' The shared LanguageChanged event holds a reference to this form until the handler is
        ' removed in Disposed.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub

    Private Sub frmImportLocalization_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Unsubscribing stops the shared event from calling into a disposed form.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub
End Class
