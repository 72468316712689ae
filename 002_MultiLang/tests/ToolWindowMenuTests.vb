Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports MultiLang

''' <summary>
''' Menu jobs of the tool window over a copy of the sample solution (host stand-in): resources
''' stored and imported again, duplicate string IDs merged, spreadsheets exported and imported.
''' </summary>
Public Class ToolWindowMenuTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own folder under the temp path, made unique by a GUID in "N" format
    ''' (hex digits, no dashes), so test runs never share files; Dispose deletes it with everything
    ''' below.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlmenus" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mWindow As ctlToolWindow
    Private ReadOnly mProject As clsProject
    ''' <summary>
    ''' German is the target language in every test: the constructor adds it to the project, and the
    ''' tests store, export and import texts for it.
    ''' </summary>
    Private ReadOnly mGerman As New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE"))

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so each test starts from a fresh copy of the
    ''' sample solution with German already added.
    ''' </summary>
    Public Sub New()
        ' Climbs five folders up from the test binaries' directory to reach the stubs folder, so
        ' the path depends on how deep the build output lies.
        Dim Sample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "VisualStudioHost", "Sample")
        ' The tests write resx files, source files and stores, so they work on a copy and the
        ' sample itself stays unchanged.
        CopyFolder(Path.GetFullPath(Sample), mDir)
        ' The settings object is global and shared by all tests; it is made only once, but the
        ' three options below are set again for every instance.
        If modGlobal.AddInSettings Is Nothing Then modGlobal.AddInSettings = New clsAddInSettings(12)
        With modGlobal.AddInSettings
            .DefaultProjectStorage = enumProjectStorage.SingleXML
            .ShowReselecedDialog = False
            .GlobalDBAlwaysScan = False
        End With
        ' The solution object is built from the copied .sln and put in the globals that the tool
        ' window code reads, together with an output pane to write to.
        Dim Dte As New VisualStudioHost.DteRoot(Path.Combine(mDir, "Sample.sln"))
        modGlobal.oDte = Dte
        modGlobal.oOutputPane = Dte.ToolWindows.OutputWindow.OutputWindowPanes.Add("Multi-Language Add-In")
        mWindow = New ctlToolWindow()
        ' The window code reaches its grids and progress bar through these globals, so they must
        ' point at this window before any menu job runs.
        modGlobal.tgvControlsGlobal = mWindow.tgvControls
        modGlobal.tgvSourceGlobal = mWindow.tgvSource
        modGlobal.tgvResourcesGlobal = mWindow.tgvResources
        modGlobal.spProgressGlobal = mWindow.spProgress
        ' Calls the private solution-opened handler by reflection, as the host's event would; the
        ' next line expects cboProjects to hold the solution's projects afterwards.
        GetType(ctlToolWindow).GetMethod("SolutionEv_Opened", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mWindow, Nothing)
        ' First throws if no project named WinFormsSample was listed, so a broken setup fails
        ' here.
        mProject = mWindow.cboProjects.Items.OfType(Of clsProject)().First(Function(p) p.ProjectName = "WinFormsSample")
        OpenProject()
        ' German goes into the project's languages and its translation store before any test runs.
        mProject.Languages.AddToPdb(mGerman, mProject.TranslationStore)
    End Sub

    ''' <summary>
    ''' Moves the selection off the project before the window is disposed; the recursive delete then
    ''' removes the copied solution.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mWindow.cboProjects.SelectedIndex = 0
        mWindow.Dispose()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' Sets the original language and the InitializeComponent scan first, then selects the project
    ''' in the combo box; the store test uses the same steps to open the project again.
    ''' </summary>
    Private Sub OpenProject()
        mProject.ChangeOriginalLanguage("en-US")
        mProject.ScanInitializeComponents = True
        mWindow.cboProjects.SelectedItem = mProject
    End Sub

    ''' <summary>
    ''' Recursive copy: files of this folder first, then each subfolder. File.Copy does not
    ''' overwrite, which is fine because the target is a new GUID folder.
    ''' </summary>
    Private Shared Sub CopyFolder(ByVal Source As String, ByVal Target As String)
        Directory.CreateDirectory(Target)
        For Each F As String In Directory.GetFiles(Source)
            File.Copy(F, Path.Combine(Target, Path.GetFileName(F)))
        Next
        For Each D As String In Directory.GetDirectories(Source)
            CopyFolder(D, Path.Combine(Target, Path.GetFileName(D)))
        Next
    End Sub

    ''' <summary>
    ''' Gathers the translatable rows of the controls tree and returns the button's row by its
    ''' original text; First throws if the scan found no "Say hello". Tests call it again after
    ''' reopening, because the rows are rebuilt then.
    ''' </summary>
    Private Function ButtonRow() As clsLanguageGridRow
        Dim Rows As New List(Of clsLanguageGridRow)
        modNewGridsUtil.GetTranslatableNodes(mProject.RootNodeControls.Nodes, Rows)
        Return Rows.First(Function(r) r.OriginalText = "Say hello")
    End Function

    <Fact>
    Public Sub StoredResourcesAreReadBackIntoAFreshStore()
        ' Gives the button a German text, which the resource store must write to the German resx
        ' file.
        mProject.StoreText(ButtonRow().StringId, mGerman, "Sag hallo", ITranslation.enumTranslationStatus.tsEdited)

        mWindow.StoreResources(mProject, New MyCultureInfoCollection From {mGerman}, False, False)

        ' The German resource file sits beside Form1 in the project folder; its entry Button1.Text
        ' must carry the stored German text.
        Dim ResX As String = Path.Combine(mDir, "WinFormsSample", "Form1.de-DE.resx")
        Using Reader As New ResXResourceReader(ResX)
            Assert.Equal("Sag hallo", Reader.Cast(Of DictionaryEntry)().Single(Function(d) CStr(d.Key) = "Button1.Text").Value)
        End Using
        ' The new resx must also have been added to the project, not just written to disk.
        Assert.NotNull(mProject.GetPit("Form1.de-DE.resx"))

        ' A fresh store: the project opened again without its store and caches.
        mWindow.cboProjects.SelectedIndex = 0
        ' Deleting the *_ml.xml files in the project folder removes the stored translations, so
        ' the reopened project cannot know German from them.
        For Each F As String In Directory.GetFiles(Path.Combine(mDir, "WinFormsSample"), "*_ml.xml")
            File.Delete(F)
        Next
        OpenProject()
        ' Proves the store really is empty of German before the import runs.
        Assert.False(mProject.Languages.ExistsByIetfTag("de-DE"))

        ' A new culture object is passed, since the old one belonged to the project before it was
        ' reopened.
        mWindow.ImportResources(mProject, New MyCultureInfoCollection From {New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE"))})

        ' ButtonRow is called again because reopening rebuilt the rows; the string ID found must
        ' map to the imported German text.
        Dim Imported As ITranslation = mProject.TranslationStore.TranslationForIDAndLang(ButtonRow().StringId, "de-DE")
        Assert.Equal("Sag hallo", Imported.Text)
        Assert.Equal(ITranslation.enumTranslationStatus.tsImportedLocalization, Imported.Status)
    End Sub

    <Fact>
    Public Sub MergeJoinsTwoStringIDsWithTheSameText()
        Dim Store As ITranslationStore = mProject.TranslationStore
        Dim Row As clsLanguageGridRow = ButtonRow()
        Dim OldId As Integer = Row.StringId
        ' A second string ID with the same original text as the button; after the merge only this
        ' ID must remain.
        Dim NewId As Integer = mProject.GetNewStringIDValue("")
        mProject.StoreText(NewId, mProject.OriginalLanguage, "Say hello", ITranslation.enumTranslationStatus.tsOriginalText)
        ' German exists only on the old ID, so the merge must carry it over to the new one.
        mProject.StoreText(OldId, mGerman, "Sag hallo", ITranslation.enumTranslationStatus.tsEdited)
        ' The merge item starts from the old ID's en-US translation and names the new ID as its
        ' target.
        Dim Item As New clsMergeItem(Store.TranslationForIDAndLang(OldId, "en-US"), mProject.ProjectName, Store) With {.NewStringID = NewId}

        mWindow.MergeStringIDs(New List(Of clsMergeItem) From {Item})

        ' After the merge the old ID is gone from the store, and both the grid row and the project
        ' info's Button1.Text property point to the new ID.
        Assert.Null(Store.GetStringID(OldId))
        Assert.Equal(NewId, Row.StringId)
        Assert.Equal(NewId, mProject.ProjectInfo.FindProperty("Form1.vb", "Button1.Text").StringID)
        ' The target keeps its own texts and takes over those it lacked.
        Assert.Equal("Sag hallo", Store.TranslationForIDAndLang(NewId, "de-DE").Text)
    End Sub

    <Fact>
    Public Sub SpreadsheetImportPastTheUnlicensedLimitTellsTheUser()
        ' With the license flag off, the import must stop at the unlicensed string limit.
        modLicenseCalc.IsLicensed = False
        ' Every language is selected so the export writes a column for each, German included.
        For Each mci As MyCultureInfo In mProject.Languages
            mci.Selected = True
        Next
        Dim Workbook As String = Path.Combine(mDir, "Texts.xls")
        ' Excel is driven late bound through COM, so all calls on these Object values are resolved
        ' at run time.
        Dim Excel As Object = CreateObject("Excel.Application")
        Assert.True(New clsSimpleExcel().ExportToWorksheet(mProject, Excel, Workbook, mProject.ProjectName, False, False, False, False))
        ' 101 new strings get a German text in the workbook.
        Dim Book As Object = Excel.Workbooks.Open(Workbook)
        Dim Sheet As Object = Book.Worksheets(1)
        ' The header row holds the languages' visible names; this finds German's column among
        ' columns 2 to 11. First throws if it is not there.
        Dim Column As Integer = Enumerable.Range(2, 10).First(Function(c) CStr(Sheet.Cells(1, c).Text) = mProject.Languages.GetByIetfTag("de-DE").VisibleName)
        ' The first row from 3 on with an empty ID cell is the end of the exported strings; new
        ' rows are written from there.
        Dim Row As Integer = Enumerable.Range(3, 100).First(Function(r) CStr(Sheet.Cells(r, 1).Text) = "")
        ' 101 strings, one more than the limit of 100 that the import must enforce.
        For i As Integer = 1 To 101
            Dim Id As Integer = mProject.GetNewStringIDValue(Nothing)
            mProject.StoreText(Id, mProject.OriginalLanguage, "Text " & i, ITranslation.enumTranslationStatus.tsOriginalText)
            ' Column 1 holds the string ID that the import uses to match a row to the store.
            Sheet.Cells(Row + i - 1, 1).Value = Id
            Sheet.Cells(Row + i - 1, Column).Value = "Text " & i & " de"
        Next
        ' Saved and closed without a prompt, and Excel quit, so the import opens the workbook
        ' itself.
        Book.Save()
        Book.Close(False)
        Excel.Quit()
        Dim Shown As New List(Of String)
        ' A WinForms timer ticks on the UI thread, and modal message forms keep that thread's
        ' message loop running, so each tick can note and close the frmMessage boxes the import
        ' shows and keep it from blocking.
        Dim Closer As New Timer With {.Interval = 300}
        AddHandler Closer.Tick, Sub()
                                    For Each F As frmMessage In Application.OpenForms.OfType(Of frmMessage)().ToList()
                                        Shown.Add(F.lbMessage.Text)
                                        F.Close()
                                    Next
                                End Sub
        Closer.Start()

        ' The import still reports success although it was cut short.
        Assert.True(mWindow.ImportSpreadsheetFile(mProject, Workbook))
        Closer.Dispose()

        ' Only 100 of the 101 German texts reached the store, which counts every translation that
        ' is not en-US.
        Assert.Equal(100, mProject.TranslationStore.CountForNotLang("en-US"))
        Assert.Contains(Shown, Function(t) t.Contains("Limited to 100 strings in the unlicensed version"))
    End Sub

    <Fact>
    Public Sub EachFormatOfTheExportDialogImportsBack()
        ' The structured format fills a template whose sheets carry these code names.
        Dim Excel As Object = CreateObject("Excel.Application")
        Dim Template As Object = Excel.Workbooks.Add()
        For Each CodeName As String In {"VBATexts", "VBASource", "VBAControls", "WelcomePage"}
            ' A sheet is added only when the first one already has a code name, and the code name
            ' is then set on Worksheets(1), so each name in the list is given to one sheet.
            If Template.Worksheets(1).CodeName <> "" Then Template.Worksheets.Add()
            Template.Worksheets(1).CodeName = CodeName
        Next
        ' The structured export reads its template from this setting, so the template is saved to
        ' the copied folder and the setting points there.
        modGlobal.AddInSettings.ExcelTemplate = Path.Combine(mDir, "Template.xls")
        Template.SaveAs(modGlobal.AddInSettings.ExcelTemplate)
        ' The dialog offers the languages of the tool window's columns.
        GetType(ctlToolWindow).GetMethod("InitLanguageColumns", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mWindow, {Nothing})
        Dim Id As Integer = ButtonRow().StringId
        ' Indices 0 to 3 cover the four formats in the dialog's list; ExportThroughDialog chooses
        ' all projects for index 3.
        For Index As Integer = 0 To 3
            ' A new text in each round, so a passing import proves it read this round's workbook.
            mProject.StoreText(Id, mGerman, "Sag hallo " & Index, ITranslation.enumTranslationStatus.tsEdited)
            Dim Workbook As String = Path.Combine(mDir, "Format" & Index & ".xls")
            Dim Format As ifSpreadsheet = ExportThroughDialog(Index, Workbook)
            ' The workbook is in the chosen format.
            Dim Book As Object = Excel.Workbooks.Open(Workbook)
            ' Formats that span several sheets check the whole workbook, the others only the first
            ' sheet.
            Assert.True(If(Format.MultipleWorksheet, Format.CheckWorkbookFormat(Book, Nothing), Format.CheckWorksheetFormat(Book.Worksheets(1))))
            Book.Close(False)
            ' The project's text changes; the import brings back the exported one.
            mProject.StoreText(Id, mGerman, "Hallo sagen", ITranslation.enumTranslationStatus.tsEdited)
            ' Even rounds import the .xls file itself, odd rounds a copy saved as OpenDocument, so
            ' both file types go through the import.
            Assert.True(mWindow.ImportSpreadsheetFile(mProject, If(Index Mod 2 = 0, Workbook, mWindow.SaveAsOpenDocument(Workbook))))

            Dim Imported As ITranslation = mProject.TranslationStore.TranslationForIDAndLang(Id, "de-DE")
            Assert.Equal("Sag hallo " & Index, Imported.Text)
            Assert.Equal(ITranslation.enumTranslationStatus.tsExcelImport, Imported.Status)
        Next
        Excel.Quit()
    End Sub

    <Fact>
    Public Sub StructuredExportWithATemplateLackingTheControlsSheetEndsCleanly()
        ' The template has the welcome sheet but no sheet with code name VBAControls.
        Dim Excel As Object = CreateObject("Excel.Application")
        Dim Template As Object = Excel.Workbooks.Add()
        For Each CodeName As String In {"VBATexts", "VBASource", "WelcomePage"}
            If Template.Worksheets(1).CodeName <> "" Then Template.Worksheets.Add()
            Template.Worksheets(1).CodeName = CodeName
        Next
        modGlobal.AddInSettings.ExcelTemplate = Path.Combine(mDir, "Template.xls")
        Template.SaveAs(modGlobal.AddInSettings.ExcelTemplate)
        ' The template is closed without saving again, so only the saved file on disk is used by
        ' the export.
        Template.Close(False)
        Dim Shown As New List(Of String)
        Dim Closer As New Timer With {.Interval = 300}
        AddHandler Closer.Tick, Sub()
                                    ' Every modal form is noted by its type name and closed, so an
                                    ' unexpected dialog shows up in the assertion instead of
                                    ' blocking the export.
                                    For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
                                        Shown.Add(F.GetType().Name)
                                        F.Close()
                                    Next
                                End Sub
        Closer.Start()

        ' The export still reports success although the template lacks the controls sheet.
        Assert.True(New clsStructuredExcel().ExportToWorksheet(mProject, Excel, Path.Combine(mDir, "Structured.xls"), mProject.ProjectName, False, False, False, False))
        Closer.Dispose()

        ' Only the message about the missing sheet; Excel's events are on again.
        Assert.Equal({"frmMessage"}, Shown)
        ' EnableEvents comes back from late-bound COM as Object, hence CBool.
        Assert.True(CBool(Excel.EnableEvents))
        Excel.Quit()
    End Sub

    ''' <summary>
    ''' Runs the export dialog: checks the names in its format list, chooses the format at Index
    ''' (the last one for all projects) with every option on and exports to Workbook; returns it.
    ''' </summary>
    Private Function ExportThroughDialog(ByVal Index As Integer, ByVal Workbook As String) As ifSpreadsheet
        ' Set by the timer handler when it chooses the format, and returned once the dialog has
        ' closed.
        Dim Chosen As ifSpreadsheet = Nothing
        Dim Shown As New List(Of String)
        Dim Names As New List(Of String)
        Dim Closer As New Timer With {.Interval = 300}
        AddHandler Closer.Tick, Sub()
                                    ' Modal forms other than the export dialog are noted and
                                    ' closed; the test expects none of them.
                                    For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
                                        Dim Dialog As frmExcelCommonExport = TryCast(F, frmExcelCommonExport)
                                        If Dialog Is Nothing Then
                                            Shown.Add(F.GetType().Name)
                                            F.Close()
                                            Continue For
                                        End If
                                        ' Stopped so that the dialog is filled in only once; it
                                        ' starts again just before the export click.
                                        Closer.Stop()
                                        For Each Format As ifSpreadsheet In Dialog.cboFormat.Items
                                            Try
                                                ' Each entry pairs the format's Name with the text
                                                ' the combo box shows for it; an exception is
                                                ' recorded as its message, so the name check at the
                                                ' end fails instead of the handler throwing.
                                                Names.Add(Format.Name & "|" & Dialog.cboFormat.GetItemText(Format))
                                            Catch ex As Exception
                                                Names.Add(Format.Name & "|" & ex.Message)
                                            End Try
                                        Next
                                        ' Indices below 3 export the single project, index 3 all
                                        ' projects.
                                        Dim Projects As RadioButton = If(Index < 3, Dialog.rbSingleProject, Dialog.rbAllProjects)
                                        Projects.PerformClick()
                                        ' The format is picked by position, so Index matches the
                                        ' order of the formats in cboFormat.
                                        Dialog.cboFormat.SelectedIndex = Index
                                        Chosen = DirectCast(Dialog.cboFormat.SelectedItem, ifSpreadsheet)
                                        Dialog.fnSpreadsheetFile.FileName = Workbook
                                        Dialog.cbResourceFallback.Checked = True
                                        Dialog.cbOnlyForStatus.Checked = True
                                        Dialog.cbBackgroundColours.Checked = True
                                        Dialog.cbEscapeSequences.Checked = True
                                        ' BeginInvoke runs the export click after this tick
                                        ' handler returns; the timer starts again first, so
                                        ' message boxes raised during the export are noted and
                                        ' closed by the next ticks.
                                        Dialog.BeginInvoke(Sub()
                                                               Closer.Start()
                                                               Dialog.btExport.PerformClick()
                                                           End Sub)
                                    Next
                                End Sub
        Closer.Start()
        ' ShowExcelExport blocks as a modal dialog while the timer drives it, and must end with
        ' OK.
        Using Dialog As New frmExcelCommonExport
            Assert.Equal(DialogResult.OK, Dialog.ShowExcelExport(mProject, False))
        End Using
        Closer.Dispose()
        ' Every format shows its own name.
        Assert.Equal(4, Names.Count)
        ' A format's Name and its displayed text must be the same.
        Assert.All(Names, Sub(n) Assert.Equal(n.Split("|"c)(0), n.Split("|"c)(1)))
        Assert.Empty(Shown)
        Return Chosen
    End Function

    ''' <summary>
    ''' Runs Work; the first dialog of type T that opens is noted, gets Drive and is closed, other
    ''' dialogs (message boxes, the error form) are noted and closed. Gives the dialogs noted.
    ''' </summary>
    Private Function Driving(Of T As Form)(ByVal Drive As Action(Of T), ByVal Work As Action) As List(Of String)
        ' Only the first form of type T is driven; later T forms are neither noted nor closed.
        Dim Driven As Boolean = False
        Dim Shown As New List(Of String)
        ' The Using block disposes the timer as soon as Work returns, so no tick fires after it.
        Using Closer As New Timer With {.Interval = 300}
            AddHandler Closer.Tick, Sub()
                                        For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
                                            If Not TypeOf F Is T Then
                                                Shown.Add(F.GetType().Name)
                                                F.Close()
                                            ElseIf Not Driven Then
                                                Driven = True
                                                Shown.Add(F.GetType().Name)
                                                ' Driven later, so that this handler can close the message boxes the work shows.
                                                Dim Dialog As T = DirectCast(F, T)
                                                Dialog.BeginInvoke(Sub()
                                                                       Drive(Dialog)
                                                                       Dialog.Close()
                                                                   End Sub)
                                            End If
                                        Next
                                    End Sub
            Closer.Start()
            ' Work runs here, and the modal dialogs it opens keep the message loop running, which
            ' lets the ticks fire.
            Work()
        End Using
        Return Shown
    End Function

    ''' <summary>The runtime support menu's Add Language-Selection Form dialog, run with Add Now.</summary>
    Private Function AddLanguageSelectionForm() As List(Of String)
        ' Clicks Add Now in the selection dialog; Driving then closes it.
        Return Driving(Of frmAddLanguageSelect2)(Sub(F) F.btDoIt.PerformClick(),
                                                 Sub()
                                                     ' The menu's opening handler runs first, as when the
                                                     ' user opens the menu, then the private menu item is
                                                     ' clicked through its field.
                                                     GetType(ctlToolWindow).GetMethod("tsbRuntimeSupportMenu_DropDownOpening", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mWindow, {Nothing, EventArgs.Empty})
                                                     DirectCast(GetType(ctlToolWindow).GetField("_tsmiAddLanguageSelectionFormOrControl", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mWindow), ToolStripMenuItem).PerformClick()
                                                 End Sub)
    End Function

    <Fact>
    Public Sub LanguageSelectionFormAndMlStringModuleAreAddedWithTheProjectsCultures()
        ' Only the selection dialog appeared: no message box or error form.
        Assert.Equal({"frmAddLanguageSelect2"}, AddLanguageSelectionForm())
        Dim Dir As String = Path.Combine(mDir, "WinFormsSample")
        Dim Module1 As String = File.ReadAllText(Path.Combine(Dir, "MlString.vb"))
        ' The MlString module lists the project's cultures in order, original language first, plus
        ' the root namespace.
        Assert.Contains("SupportedCultures As String() = {""en-US"", ""de-DE""}", Module1)
        Assert.Contains("RootNamespace As String = ""WinFormsSample""", Module1)
        Assert.NotNull(mProject.GetPit("SelectLanguage.vb"))
        ' The project's own Sub Main shows the form; no second one is added.
        Assert.Contains("frmLang.LoadSettingsAndShow", File.ReadAllText(Path.Combine(Dir, "Program.vb")))
        ' Exactly one .vb file in the project holds a Sub Main, so none was added beside
        ' Program.vb.
        Assert.Equal(1, Directory.GetFiles(Dir, "*.vb", SearchOption.AllDirectories).Count(Function(f) File.ReadAllText(f).Contains("Sub Main(")))
    End Sub

    <Fact>
    Public Sub SubMainAddedForAStartupFormWithoutNamespaceLeavesStartingTheFormToTheUser()
        ' The project has no Sub Main, and its startup form, of a project without root namespace, has no dot.
        Dim Dir As String = Path.Combine(mDir, "WinFormsSample")
        ' Renaming Sub Main leaves the project without one.
        File.WriteAllText(Path.Combine(Dir, "Program.vb"), File.ReadAllText(Path.Combine(Dir, "Program.vb")).Replace("Sub Main()", "Sub Start()"))
        ' A startup form name without a dot, as in a project without root namespace.
        mProject.Project.Properties.Item("StartupObject").Value = "Form1"

        Assert.Equal({"frmAddLanguageSelect2"}, AddLanguageSelectionForm())
        Dim Main As String = File.ReadAllText(Path.Combine(Dir, "modMain.vb"))
        Assert.Contains("frmLang.LoadSettingsAndShow", Main)
        ' The added Sub Main loads the language settings and shows the selection form but does not
        ' run the startup form.
        Assert.DoesNotContain("Application.Run", Main)
        ' The steps after it ran: Sub Main is the startup object now.
        Assert.Equal("", mProject.Project.Properties.Item("StartupObject").Value)
    End Sub

    <Fact>
    Public Sub ImportedLocalizationTakesTheTextsOfCultureFilesUnderTheNeutralFile()
        Dim Dir As String = Path.Combine(mDir, "WinFormsSample")
        ' A German culture file with one resource, added below Strings.resx as its dependent item.
        Using Writer As New ResXResourceWriter(Path.Combine(Dir, "Strings.de-DE.resx"))
            Writer.AddResource("Goodbye", "Auf Wiedersehen!")
        End Using
        mProject.GetPit("Strings.resx").ProjectItems.AddFromFile(Path.Combine(Dir, "Strings.de-DE.resx"))
        ' Beside it a resource file whose extra name part is no culture, which the file list offers too.
        Using Writer As New ResXResourceWriter(Path.Combine(Dir, "Strings.old.resx"))
            Writer.AddResource("Goodbye", "Bye!")
        End Using
        ' Added at project level; the test checks that its text does not reach the German
        ' translation.
        mProject.Project.ProjectItems.AddFromFile(Path.Combine(Dir, "Strings.old.resx"))
        ' The dialog searches for Strings.GetString("key") in Strings.resx and imports what it finds.
        Dim Shown As List(Of String) = Driving(Of frmImportLocalization)(
            Sub(F)
                ' The named group param captures the resource key from each Strings.GetString
                ' call.
                F.cboRegEx.Text = "Strings\.GetString\(""(?<param>\w+)""\)"
                ' Single throws unless the file list holds exactly one Strings.resx.
                F.cboResourceFile.SelectedItem = F.cboResourceFile.Items.Cast(Of EnvDTE.ProjectItem)().Single(Function(p) p.Name = "Strings.resx")
                F.btSearch.PerformClick()
                F.btImport.PerformClick()
            End Sub,
            Sub()
                GetType(ctlToolWindow).GetMethod("tsbToolsMenu_DropDownOpening", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mWindow, {Nothing, EventArgs.Empty})
                DirectCast(GetType(ctlToolWindow).GetField("_tsmiImportExistingLocalization", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mWindow), ToolStripMenuItem).PerformClick()
            End Sub)

        ' The imported call must have been replaced in Form1.vb by ml_string with a new string ID
        ' and the neutral text; the ID is read from the first group.
        Dim Call1 As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(File.ReadAllText(Path.Combine(Dir, "Form1.vb")), "ml_string\((\d+),""Goodbye!""\)")
        Assert.True(Call1.Success)
        ' The German text of that ID comes from Strings.de-DE.resx, not from Strings.old.resx.
        Assert.Equal("Auf Wiedersehen!", mProject.TranslationStore.TranslationForIDAndLang(CInt(Call1.Groups(1).Value), "de-DE").Text)
        ' The calls compile: the project has its MlString module.
        Assert.NotNull(mProject.GetPit("MlString.vb"))
        ' The import ended well: no error, and the source scan shows the new strings.
        Assert.Equal({"frmImportLocalization"}, Shown)
        ' After the import the tool window shows its source tab.
        Assert.Equal(CInt(enumTabNumbers.tnSource), mWindow.Tabber.SelectedIndex)
    End Sub

End Class
