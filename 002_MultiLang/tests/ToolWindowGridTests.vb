Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports MultiLang

''' <summary>
''' The grids of the tool window over a copy of the sample solution (host stand-in): texts typed
''' into a language cell, the current text, selecting, hiding and filtering source code strings,
''' and the navigation and search rules.
''' </summary>
Public Class ToolWindowGridTests
    Implements IDisposable

    ''' <summary>
    ''' The sample solution is copied into a fresh folder for each test, so edits to source files,
    ''' .resx files and project files never reach the original.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlgrids" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The window under test. Its grids and progress bar are also made the globals the rest of the
    ''' code reads.
    ''' </summary>
    Private ReadOnly mWindow As ctlToolWindow
    Private ReadOnly mProject As clsProject
    ''' <summary>
    ''' This is the culture added to both sample projects. Column("de-DE") depends on it, because it
    ''' throws when no German column exists.
    ''' </summary>
    Private ReadOnly mGerman As New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE"))

    Public Sub New()
        ' The sample folder is reached by climbing five levels above the test output directory.
        Dim Sample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "VisualStudioHost", "Sample")
        CopyFolder(Path.GetFullPath(Sample), mDir)
        ' Settings are only created when none exist yet, but the options below are set on every
        ' run, so each test starts with the same settings.
        If modGlobal.AddInSettings Is Nothing Then modGlobal.AddInSettings = New clsAddInSettings(12)
        With modGlobal.AddInSettings
            .DefaultProjectStorage = enumProjectStorage.SingleXML
            .ShowReselecedDialog = False
            .CacheAdditionalInformation = True
            .GlobalDBAlwaysScan = False
            .ShowEscapeSequences = clsAddInSettings.DisplayEscapeSequences.FormattedText
        End With
        modGlobal.oDte = New VisualStudioHost.DteRoot(Path.Combine(mDir, "Sample.sln"))
        mWindow = New ctlToolWindow()
        ' The grids and progress bar are published as globals before the solution-opened handler
        ' runs.
        modGlobal.tgvControlsGlobal = mWindow.tgvControls
        modGlobal.tgvSourceGlobal = mWindow.tgvSource
        modGlobal.tgvResourcesGlobal = mWindow.tgvResources
        modGlobal.spProgressGlobal = mWindow.spProgress
        Invoke("SolutionEv_Opened")
        ' First throws if the copied solution has no project with this name.
        mProject = mWindow.cboProjects.Items.OfType(Of clsProject)().First(Function(p) p.ProjectName = "WinFormsSample")
        mProject.ChangeOriginalLanguage("en-US")
        mProject.UseNamedResources = False
        mProject.ScanInitializeComponents = True
        mWindow.cboProjects.SelectedItem = mProject
        ' German has to be in the store before InitLanguageColumns, so that a de-DE column is
        ' built.
        mProject.Languages.AddToPdb(mGerman, mProject.TranslationStore)
        Invoke("InitLanguageColumns", New Object() {Nothing})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The first project is selected again before the window is disposed, and then the copy is
        ' deleted.
        mWindow.cboProjects.SelectedIndex = 0
        mWindow.Dispose()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' The window's handlers are private, so they are found by name through reflection. Args stays
    ''' Nothing for methods without parameters. Any exception the method throws arrives wrapped in
    ''' TargetInvocationException.
    ''' </summary>
    Private Sub Invoke(ByVal Method As String, Optional ByVal Args() As Object = Nothing)
        GetType(ctlToolWindow).GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mWindow, Args)
    End Sub

    ''' <summary>
    ''' File.Copy without overwrite throws on an existing file, which cannot happen here because the
    ''' target folder is new.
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
    ''' Returns the first translatable source row with exactly this text. First throws when none
    ''' matches.
    ''' </summary>
    Private Function SourceRow(ByVal Text As String) As clsLanguageGridRow
        Dim Rows As New List(Of clsLanguageGridRow)
        modNewGridsUtil.GetTranslatableNodes(mProject.RootNodeSource.Nodes, Rows)
        Return Rows.First(Function(r) r.OriginalText = Text)
    End Function

    Private Function ResourceRow(ByVal Name As String) As clsLanguageGridRow
        Dim Rows As New List(Of clsLanguageGridRow)
        modNewGridsUtil.GetTranslatableNodes(mProject.RootNodeResources.Nodes, Rows)
        Return Rows.First(Function(r) r.Name = Name)
    End Function

    Private Function Column(ByVal IetfTag As String, Optional ByVal Grid As DataGridView = Nothing) As Integer
        ' Gives the index of the language column for the tag, in the source grid unless another
        ' grid is passed.
        Return If(Grid, mWindow.tgvSource).Columns.OfType(Of clsDgvLanguageTextColumn)().First(Function(c) c.LanguageIetfTag = IetfTag).Index
    End Function

    ''' <summary>What the user types into the cell, as the grid hands it over when the edit ends.</summary>
    Private Sub Type(ByVal Row As clsLanguageGridRow, ByVal IetfTag As String, ByVal Text As String, Optional ByVal Grid As DataGridView = Nothing)
        ' The push handler is called directly. The row's VirtualIndex serves as the grid row
        ' index, the same index the GotoLine test compares with CurrentCell.RowIndex.
        mWindow.tgv_CellValuePushed(If(Grid, mWindow.tgvSource), New DataGridViewCellValueEventArgs(Column(IetfTag, Grid), Row.VirtualIndex) With {.Value = Text})
    End Sub

    Private Function Shown(ByVal Row As clsLanguageGridRow, ByVal IetfTag As String) As Object
        Dim e As New DataGridViewCellValueEventArgs(Column(IetfTag), Row.VirtualIndex)
        ' The handler fills e.Value, which stays Nothing when the cell has no text, as the
        ' cleared-translation assertions expect.
        mWindow.tgv_CellValueNeeded(mWindow.tgvSource, e)
        Return e.Value
    End Function

    ''' <summary>
    ''' The C# sample's caption row, selected in the source grid, with the C# sample (en-US, German added,
    ''' its designer code scanned) as the current project in Cs.
    ''' </summary>
    Private Function SelectedCsCaption(ByRef Cs As clsProject) As clsLanguageGridRow
        ' The C# sample is set up the same way the constructor sets up WinFormsSample, and ByRef
        ' hands the project back to the caller.
        Cs = mWindow.cboProjects.Items.OfType(Of clsProject)().First(Function(p) p.ProjectName = "CsSample")
        Cs.ChangeOriginalLanguage("en-US")
        Cs.UseNamedResources = False
        Cs.ScanInitializeComponents = True
        mWindow.cboProjects.SelectedItem = Cs
        Cs.Languages.AddToPdb(mGerman, Cs.TranslationStore)
        Invoke("InitLanguageColumns", New Object() {Nothing})
        Dim Rows As New List(Of clsLanguageGridRow)
        modNewGridsUtil.GetTranslatableNodes(Cs.RootNodeSource.Nodes, Rows)
        Dim Caption As clsLanguageGridRow = Rows.First(Function(r) r.OriginalText = "C# sample")
        mWindow.ToggleSelected(mWindow.tgvSource, Caption)
        Return Caption
    End Function

    Private Function Code(ByVal FileName As String) As String
        ' Reads the file's current text through its project item, which includes the edits made by
        ' selecting or hiding.
        Using View As New TextViewWrapper(mProject.FormsAndControls.Files.FindByInternalName(FileName).Pit)
            Return View.FullText
        End Using
    End Function

    <Fact>
    Public Sub SelectedStringTakesATypedTranslationAndLosesItWhenEmptied()
        Dim Hello As clsLanguageGridRow = SourceRow("Hello ")
        mWindow.ToggleSelected(mWindow.tgvSource, Hello)
        Assert.True(modGlobal.IsEnabled(Hello.NodeType))
        ' Selecting the row writes an ml_string call with the row's new ID into the source file.
        Assert.Contains(String.Format("ml_string({0},""Hello "")", Hello.StringId), Code("Form1.vb"))

        Type(Hello, "de-DE", "Hallo ")
        Dim t As ITranslation = mProject.TranslationStore.TranslationForIDAndLang(Hello.StringId, "de-DE")
        Assert.Equal("Hallo ", t.Text)
        Assert.Equal(ITranslation.enumTranslationStatus.tsEdited, t.Status)
        Assert.Equal("Hallo ", Shown(Hello, "de-DE"))

        ' Typing an empty text removes the translation altogether rather than storing an empty
        ' string.
        Type(Hello, "de-DE", "")
        Assert.Null(mProject.TranslationStore.TranslationForIDAndLang(Hello.StringId, "de-DE"))
        Assert.Null(Shown(Hello, "de-DE"))
    End Sub

    <Fact>
    Public Sub NewCurrentTextPutsTheTranslationsOutOfDate()
        Dim Hello As clsLanguageGridRow = SourceRow("Hello ")
        mWindow.ToggleSelected(mWindow.tgvSource, Hello)
        Type(Hello, "de-DE", "Hallo ")
        ' Typing in the en-US column changes the current text, so the German translation made for
        ' the old text goes out of date.
        Type(Hello, "en-US", "Hi ")
        Assert.Equal(ITranslation.enumTranslationStatus.tsOutOfDate, mProject.TranslationStore.TranslationForIDAndLang(Hello.StringId, "de-DE").Status)
    End Sub

    <Fact>
    Public Sub TextTypedForItsOwnRowOnlyMovesThatRowToANewStringId()
        Dim Cs As clsProject = Nothing
        ' Selected, the caption takes the string ID of the form's title, which has the same text.
        Dim Caption As clsLanguageGridRow = SelectedCsCaption(Cs)
        Dim SharedId As Integer = Caption.StringId
        ' The usage dialog is answered with "Apply to edited text only".
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    For Each F As frmMultipleUsage2 In Application.OpenForms.OfType(Of frmMultipleUsage2)().ToList()
                                        Answer.Stop()
                                        F.btSingle.PerformClick()
                                    Next
                                End Sub
        Answer.Start()
        Type(Caption, "de-DE", "C#-Beispiel")
        Answer.Dispose()

        ' The edited row moves to a new ID that holds both the German text and a copy of the en-US
        ' text. The old shared ID gets no German, and the source now calls ml_string with the new
        ' ID.
        Assert.NotEqual(SharedId, Caption.StringId)
        Assert.Equal("C#-Beispiel", Cs.TranslationStore.TranslationForIDAndLang(Caption.StringId, "de-DE").Text)
        Assert.Equal("C# sample", Cs.TranslationStore.TranslationForIDAndLang(Caption.StringId, "en-US").Text)
        Assert.Null(Cs.TranslationStore.TranslationForIDAndLang(SharedId, "de-DE"))
        Using View As New TextViewWrapper(Cs.FormsAndControls.Files.FindByInternalName("MainForm.cs").Pit)
            Assert.Contains(String.Format("ml_string({0},", Caption.StringId), View.FullText)
        End Using
    End Sub

    <Fact>
    Public Sub UsageDialogClosedByItsTitleBarCancelsTheEdit()
        Dim Cs As clsProject = Nothing
        Dim Caption As clsLanguageGridRow = SelectedCsCaption(Cs)
        Dim SharedId As Integer = Caption.StringId
        ' The usage dialog is closed without a button, as its title bar's close box does.
        Dim Asked As Boolean = False
        ' Close with no button pressed cancels the edit: the ID stays shared and no German text is
        ' stored under it.
        Answering(Of frmMultipleUsage2)(Sub(F)
                                            Asked = True
                                            F.Close()
                                        End Sub, Sub() Type(Caption, "de-DE", "C#-Beispiel"))

        Assert.True(Asked)
        Assert.Equal(SharedId, Caption.StringId)
        Assert.Null(Cs.TranslationStore.TranslationForIDAndLang(SharedId, "de-DE"))
    End Sub

    <Fact>
    Public Sub SelectedStringsGetTheProjectItsMlStringModuleOnce()
        mWindow.ToggleSelected(mWindow.tgvSource, SourceRow("Hello "))
        mWindow.ToggleSelected(mWindow.tgvSource, SourceRow("Greeting"))

        Dim Dir As String = Path.Combine(mDir, "WinFormsSample")
        ' Two selections still produce a single MlString.vb. The project file has exactly one line
        ' that names it, and the module lists both cultures.
        Assert.Equal({Path.Combine(Dir, "MlString.vb")}, Directory.GetFiles(Dir, "MlString*"))
        Assert.Single(File.ReadAllLines(Path.Combine(Dir, "WinFormsSample.vbproj")), Function(l) l.Contains("MlString"))
        Assert.Contains("SupportedCultures As String() = {""en-US"", ""de-DE""}", File.ReadAllText(Path.Combine(Dir, "MlString.vb")))
    End Sub

    <Fact>
    Public Sub HiddenLineGetsTheMlHideCommentAndShowingRemovesIt()
        Dim Goodbye As clsLanguageGridRow = SourceRow("Goodbye")
        mWindow.ToggleHidden(mWindow.tgvSource, Goodbye)
        Assert.True(Goodbye.IsHidden)
        ' Splitting on LF alone also works on CRLF text, since each line then only keeps a
        ' trailing CR. Only the Goodbye line is checked.
        Assert.Contains("MLHIDE", Code("Form1.vb").Split(ControlChars.Lf).First(Function(l) l.Contains("""Goodbye""")))
        ' Showing the row again removes the marker, and after that Form1.vb contains no MLHIDE
        ' anywhere.
        mWindow.ToggleHidden(mWindow.tgvSource, Goodbye)
        Assert.False(Goodbye.IsHidden)
        Assert.DoesNotContain("MLHIDE", Code("Form1.vb"))
    End Sub

    <Fact>
    Public Sub FilterSelectsOnlyTheMatchingStrings()
        ' Only strings matching the pattern ^Opened are selected, and selecting them writes
        ' ml_string into Form2.vb.
        mWindow.FilterInSourceCode("^Opened", enumFilterAction.faSelect, False, False, enumSearchOption.soStringOnly)
        Assert.True(modGlobal.IsEnabled(SourceRow("Opened at {0:t}").NodeType))
        Assert.False(modGlobal.IsEnabled(SourceRow("Goodbye").NodeType))
        Assert.Contains("ml_string(", Code("Form2.vb"))
    End Sub

    <Fact>
    Public Sub NextMissingTranslationSkipsTranslatedAndUnselectedRowsAndWrapsAround()
        Dim Hello As clsLanguageGridRow = SourceRow("Hello "), Greeting As clsLanguageGridRow = SourceRow("Greeting")
        mWindow.SelectOrDeselectNodes(New List(Of clsLanguageGridRow) From {Hello, Greeting}, True)
        Type(Greeting, "de-DE", "Gruß")
        ' From Greeting on, the next row without German text is Hello, before it in the tree.
        Assert.Same(Hello, mWindow.FindNextNode(mWindow.tgvSource, Greeting, ctlToolWindow.enumGotoNext.gnMissing, "de-DE"))
        Type(Hello, "de-DE", "Hallo ")
        Assert.Null(mWindow.FindNextNode(mWindow.tgvSource, Greeting, ctlToolWindow.enumGotoNext.gnMissing, "de-DE"))
    End Sub

    <Fact>
    Public Sub GotoLineShowsTheStringOnTheCaretsLine()
        ' The document is activated so that ActiveDocument, whose caret GotoLine reads, is
        ' Form1.vb.
        mProject.FormsAndControls.Files.FindByInternalName("Form1.vb").Pit.Open(EnvDTE.Constants.vsViewKindTextView).Activate()
        ' Line 10 of Form1.vb: Dim Strings As New Resources.ResourceManager("WinFormsSample.Strings", ...)
        DirectCast(modGlobal.oDte.ActiveDocument.Selection, EnvDTE.TextSelection).MoveToLineAndOffset(10, 9)
        mWindow.GotoLine()
        Assert.Equal(SourceRow("WinFormsSample.Strings").VirtualIndex, mWindow.tgvSource.CurrentCell.RowIndex)
    End Sub

    <Fact>
    Public Sub SearchIgnoresAmpersandsAndCaseOnlyWhenAsked()
        Dim Hello As clsLanguageGridRow = SourceRow("Hello ")
        ' With ampersands ignored, "h&ELLO" becomes "hELLO", which matches "Hello " only when case
        ' is ignored. A full-string match fails because "Hello " ends in a space.
        modGlobal.SearchInfo.SearchText = "h&ELLO"
        modGlobal.SearchInfo.LanguageMode = enumSearchLanguages.slCurrentText
        modGlobal.SearchInfo.IgnoreAndSigns = True
        modGlobal.SearchInfo.CaseSensitive = False
        modGlobal.SearchInfo.MatchFullString = False
        Assert.True(mWindow.SearchMatches(Hello))
        modGlobal.SearchInfo.CaseSensitive = True
        Assert.False(mWindow.SearchMatches(Hello))
        modGlobal.SearchInfo.CaseSensitive = False
        modGlobal.SearchInfo.MatchFullString = True
        Assert.False(mWindow.SearchMatches(Hello))
    End Sub

    ''' <summary>Runs Work; dialogs of type T that open meanwhile get the user's Answer.</summary>
    Private Sub Answering(Of T As Form)(ByVal Answer As Action(Of T), ByVal Work As Action)
        ' At every tick, each open form of type T is answered, so a dialog still open at the next
        ' tick is answered again. Finally disposes the timer even when Work throws.
        Dim Tick As New Timer With {.Interval = 200}
        AddHandler Tick.Tick, Sub()
                                  For Each F As T In Application.OpenForms.OfType(Of T)().ToList()
                                      Answer(F)
                                  Next
                              End Sub
        Tick.Start()
        Try
            Work()
        Finally
            Tick.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ClearedTranslationOfAResourceLeavesItsLanguageFile()
        Dim Goodbye As clsLanguageGridRow = ResourceRow("Goodbye")
        Dim ResX As String = Path.Combine(mDir, "WinFormsSample", "Strings.de-DE.resx")
        Type(Goodbye, "de-DE", "Auf Wiedersehen!", mWindow.tgvResources)
        ' The German text is written into the language .resx file of the resource.
        Assert.Contains("Auf Wiedersehen!", File.ReadAllText(ResX))

        ' The error dialog of a file that could not be written is closed.
        Answering(Of frmError)(Sub(F) F.Close(), Sub() Type(Goodbye, "de-DE", "", mWindow.tgvResources))
        ' After the German text is cleared, the language .resx holds no entries at all.
        Using Reader As New Resources.ResXResourceReader(ResX)
            Assert.Empty(Reader.Cast(Of DictionaryEntry)())
        End Using
    End Sub

    <Fact>
    Public Sub TextCopiedToTheCurrentTextGoesWhereTheScanReadsIt()
        ' The controls tree is expanded before its rows are addressed by VirtualIndex.
        mWindow.tgvControls.ExpandAll()
        Dim Rows As New List(Of clsLanguageGridRow)
        modNewGridsUtil.GetTranslatableNodes(mProject.RootNodeControls.Nodes, Rows)
        Dim Button As clsLanguageGridRow = Rows.First(Function(r) r.OriginalText = "Say hello"), Goodbye As clsLanguageGridRow = ResourceRow("Goodbye")
        For Each Row As clsLanguageGridRow In {Button, Goodbye}
            Dim Grid As TreeGridViewVirtual.TreeGridView = If(Row Is Button, mWindow.tgvControls, mWindow.tgvResources)
            ' The button's text contains quotes, so the designer code must double them: Sag
            ' "hallo" becomes "Sag ""hallo""".
            Type(Row, "de-DE", If(Row Is Button, "Sag ""hallo""", "Auf Wiedersehen!"), Grid)
            ' The German cell is recorded as the clicked cell, which is the one the copy command
            ' takes its text from.
            mWindow.SetMouseClick(Grid, Row.VirtualIndex, Column("de-DE", Grid))
            mWindow.cmiCopyToCurrentText.PerformClick()
        Next
        Assert.Contains("Me.Button1.Text = ""Sag """"hallo""""""", File.ReadAllText(Path.Combine(mDir, "WinFormsSample", "Form1.Designer.vb")))

        ' After a full rescan, the copied German text is read back as the en-US text of both
        ' strings.
        Invoke("tsmiFullRescanCurrentProject_Click", New Object() {Nothing, EventArgs.Empty})
        Assert.Equal("Sag ""hallo""", mProject.TranslationStore.TranslationForIDAndLang(Button.StringId, "en-US").Text)
        Assert.Equal("Auf Wiedersehen!", ResourceRow("Goodbye").OriginalText)
        Assert.Equal("Auf Wiedersehen!", mProject.TranslationStore.TranslationForIDAndLang(Goodbye.StringId, "en-US").Text)
    End Sub

    <Fact>
    Public Sub CopyDialogOnAStringNotSelectedOffersTheComponentInsteadOfTheSingleText()
        ' A copy from a cell's context menu leaves the single text as the saved scope.
        modGlobal.CopyInfo.Scope1 = enumCopyScope.csSingleText
        Dim Goodbye As clsLanguageGridRow = SourceRow("Goodbye")
        Dim SingleChecked As Boolean = True, ComponentChecked As Boolean = False
        ' The window is taken out of the form before the form is disposed, because disposing a
        ' form also disposes its controls. Dispose still needs mWindow after this.
        Using Frame As New Form With {.Size = New Drawing.Size(900, 600)}
            mWindow.Dock = DockStyle.Fill
            Frame.Controls.Add(mWindow)
            Frame.Show()
            mWindow.Tabber.SelectedIndex = enumTabNumbers.tnSource
            mWindow.tgvSource.CurrentCell = mWindow.tgvSource.Rows(Goodbye.VirtualIndex).Cells(Column("en-US"))
            Answering(Of frmCopy)(Sub(F)
                                      SingleChecked = F.rbScopeSingle.Checked
                                      ComponentChecked = F.rbScopeComponent.Checked
                                      F.btCancel.PerformClick()
                                  End Sub, Sub() Invoke("tsbAdvancedCopy_Click", New Object() {Nothing, EventArgs.Empty}))
            Frame.Controls.Remove(mWindow)
        End Using
        Assert.False(SingleChecked)
        Assert.True(ComponentChecked)
    End Sub

    <Fact>
    Public Sub MenuCommandIsNotFollowedByTheEditOpenWhenTheMenuOpened()
        Dim Goodbye As clsLanguageGridRow = ResourceRow("Goodbye"), Welcome As clsLanguageGridRow = ResourceRow("Welcome")
        Dim Grid As TreeGridViewVirtual.TreeGridView = mWindow.tgvResources
        Using Frame As New Form With {.Size = New Drawing.Size(900, 600)}
            mWindow.Dock = DockStyle.Fill
            Frame.Controls.Add(mWindow)
            Frame.Show()
            mWindow.Tabber.SelectedIndex = enumTabNumbers.tnResources
            ' The right button makes the cell current, which opens its editor, and then the menu.
            Grid.CurrentCell = Grid.Rows(Goodbye.VirtualIndex).Cells(Column("en-US", Grid))
            ' Making the cell current opens its editor straight away.
            Assert.True(Grid.IsCurrentCellInEditMode)
            Dim Cell As Drawing.Rectangle = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Goodbye.VirtualIndex, False)
            ' The right button is released 5 pixels inside the cell's top-left corner.
            Invoke("tgv_MouseUp", New Object() {Grid, New MouseEventArgs(MouseButtons.Right, 1, Cell.X + 5, Cell.Y + 5, 0)})
            Answering(Of frmSelectDifferentString)(Sub(F)
                                                       ' The row whose translation has Welcome's ID is
                                                       ' chosen, so Goodbye ends up sharing that ID.
                                                       F.dgvStrings.CurrentCell = F.dgvStrings.Rows.Cast(Of DataGridViewRow)().First(Function(r) DirectCast(r.DataBoundItem, ITranslation).ID = Welcome.StringId).Cells(0)
                                                       F.btOK.PerformClick()
                                                   End Sub, Sub() mWindow.cmiSelectDifferentStringID.PerformClick())
            Assert.Equal(Welcome.StringId, Goodbye.StringId)
            ' Leaving the cell; a usage dialog would ask to apply the old text to the string.
            Dim Asked As Boolean = False
            Answering(Of frmMultipleUsage2)(Sub(F)
                                                Asked = True
                                                F.btCancel.PerformClick()
                                            End Sub, Sub() Grid.CurrentCell = Grid.Rows(Welcome.VirtualIndex).Cells(0))
            Assert.False(Asked)
            Assert.Equal("Welcome to the sample", mProject.TranslationStore.TranslationForIDAndLang(Welcome.StringId, "en-US").Text)
            Frame.Controls.Remove(mWindow)
        End Using
    End Sub

    <Fact>
    Public Sub ProjectListItemsAreHigherThanTheirFont()
        ' Mono draws no text in a list item lower than its font.
        Assert.True(mWindow.cboProjects.ItemHeight > mWindow.cboProjects.Font.Height)
    End Sub

    <Fact>
    Public Sub RowsInALargerFontHaveRoomForEveryLineTheyShow()
        modGlobal.AddInSettings.WrapText = True
        ' Setting WrapText alone is not enough; EnableDisableWordWrap applies it to the grids.
        mWindow.EnableDisableWordWrap()
        Dim German As clsDgvLanguageTextColumn = DirectCast(mWindow.tgvSource.Columns(Column("de-DE")), clsDgvLanguageTextColumn)
        German.Font = New Font(FontFamily.GenericSansSerif, 12)
        Dim Hello As clsLanguageGridRow = SourceRow("Hello ")
        mWindow.SelectOrDeselectNodes(New List(Of clsLanguageGridRow) From {Hello}, True)
        Type(Hello, "de-DE", "Hallo" & vbCrLf & "Welt")
        mWindow.tgvSource.Size = New Size(800, 600)
        Using Picture As New Bitmap(800, 600)
            ' Drawing into a bitmap makes the grid lay out its rows, so the row heights below are
            ' the computed ones.
            mWindow.tgvSource.DrawToBitmap(Picture, New Rectangle(0, 0, 800, 600))
        End Using
        ' Mono draws a line only with room of five pixels beyond the font's height.
        Assert.True(mWindow.tgvSource.Rows(Hello.VirtualIndex).Height >= 2 * German.Font.Height + 5)
        Assert.True(mWindow.tgvSource.Rows(SourceRow("Goodbye").VirtualIndex).Height >= German.Font.Height + 5)
        ' Without word wrap the rows keep room for one line in the font.
        modGlobal.AddInSettings.WrapText = False
        mWindow.EnableDisableWordWrap()
        Using Picture As New Bitmap(800, 600)
            mWindow.tgvSource.DrawToBitmap(Picture, New Rectangle(0, 0, 800, 600))
        End Using
        Assert.True(mWindow.tgvSource.Rows(SourceRow("Goodbye").VirtualIndex).Height >= German.Font.Height + 5)
    End Sub

    <Fact>
    Public Sub CellEditorOfAWrappingGridIsMultiLine()
        modGlobal.AddInSettings.WrapText = True
        mWindow.EnableDisableWordWrap()
        Dim Grid As TreeGridViewVirtual.TreeGridView = mWindow.tgvResources
        Using Frame As New Form
            Frame.Controls.Add(mWindow)
            Frame.Show()
            mWindow.Tabber.SelectedIndex = enumTabNumbers.tnResources
            Grid.CurrentCell = Grid.Rows(ResourceRow("Welcome").VirtualIndex).Cells(Column("de-DE", Grid))
            ' Only a multi-line editor takes the line break of Shift+Enter, as on .NET.
            Assert.True(DirectCast(Grid.EditingControl, TextBox).Multiline)
            Frame.Controls.Remove(mWindow)
        End Using
    End Sub

    <Fact>
    Public Sub SelectedAndHiddenRowsShowOtherMarksThanPlainOnes()
        Dim Greeting As clsLanguageGridRow = SourceRow("Greeting")
        ' The row's image is turned into a pixel string by FormsTests.Pixels and must change once
        ' the row is selected.
        Dim Plain As String = FormsTests.Pixels(DirectCast(mWindow.tgvSource.ImageList.Images(Greeting.ImageIndex), Bitmap))
        mWindow.ToggleSelected(mWindow.tgvSource, Greeting)
        Assert.NotEqual(Plain, FormsTests.Pixels(DirectCast(mWindow.tgvSource.ImageList.Images(Greeting.ImageIndex), Bitmap)))
        ' The hide column: shown, hidden and in a hidden block.
        Dim Hide As clsDgvSunMoonStarsColumn = mWindow.tgvSource.Columns.OfType(Of clsDgvSunMoonStarsColumn)().First()
        ' Distinct returning 3 means the three marks of the hide column are three different
        ' images.
        Assert.Equal(3, {Hide.ImageSun, Hide.ImageMoon, Hide.ImageStars}.Select(Function(i) FormsTests.Pixels(i)).Distinct().Count())
    End Sub

    <Fact>
    Public Sub ColumnsFillTheGridAgainWhenFreeSizingIsSwitchedOff()
        Dim Grid As DataGridView = mWindow.tgvSource
        ' The button is non-public and is read through reflection. The first click switches to
        ' free sizing, where column 1 is 250 pixels wide, and the second click switches back to
        ' fill.
        Dim FreeSizing As ToolStripButton = DirectCast(GetType(ctlToolWindow).GetProperty("tsbColumnSizeMode", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mWindow), ToolStripButton)
        Grid.Size = New Size(800, 600)
        FreeSizing.PerformClick()
        Assert.Equal(250, Grid.Columns(1).Width)
        FreeSizing.PerformClick()
        ' Fill shares the width out again: the name and the last language column are as wide.
        Assert.Equal(Grid.Columns(1).Width, Grid.Columns(Grid.ColumnCount - 1).Width)
    End Sub

End Class
