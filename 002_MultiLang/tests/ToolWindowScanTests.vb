Imports System.IO
Imports System.Reflection
Imports MultiLang

''' <summary>
''' The scans of the tool window over a copy of the host stand-in's sample solution: choosing the
''' project scans it into the three grids; the Refresh menu rescans; what a scan checks afterwards.
''' Needs a reference to stubs/VisualStudioHost (its DteRoot serves the sample).
''' </summary>
Public Class ToolWindowScanTests
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlscan" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mWindow As ctlToolWindow
    Private ReadOnly mProject As clsProject

    Public Sub New()
        ' The path climbs five folders from the test output folder to the repository root, so it
        ' depends on how deep the build output lies. GetFullPath resolves the ".." segments before
        ' the copy.
        Dim Sample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "VisualStudioHost", "Sample")
        ' Tests rewrite Form1.vb and Form1.Designer.vb, so they work on a private copy of the
        ' sample and never on the sample itself.
        CopyFolder(Path.GetFullPath(Sample), mDir)
        ' The settings object is created only if no earlier test made one. The With block then
        ' overwrites the fields these scans depend on, so values another test left in those fields
        ' do not carry over.
        If modGlobal.AddInSettings Is Nothing Then modGlobal.AddInSettings = New clsAddInSettings(12)
        With modGlobal.AddInSettings
            .DefaultProjectStorage = enumProjectStorage.SingleXML
            .ShowReselecedDialog = False
            .CacheAdditionalInformation = True
            .FlatPropertiesList = False
            .GlobalDBAlwaysScan = False
        End With
        ' The host object is pointed at the copied solution before the window exists and before
        ' SolutionEv_Opened runs, so the project list is read from the copy.
        modGlobal.oDte = New VisualStudioHost.DteRoot(Path.Combine(mDir, "Sample.sln"))
        mWindow = New ctlToolWindow()
        ' These tests never call InitAddInWindow, which is what publishes the grids and the
        ' progress bar into modGlobal, so the four globals are set here by hand.
        modGlobal.tgvControlsGlobal = mWindow.tgvControls
        modGlobal.tgvSourceGlobal = mWindow.tgvSource
        modGlobal.tgvResourcesGlobal = mWindow.tgvResources
        modGlobal.spProgressGlobal = mWindow.spProgress
        ' The project list as the window fills it when a solution opens.
        Invoke("SolutionEv_Opened")
        ' First throws if the copied solution has no project named WinFormsSample, so a broken
        ' sample fails in the constructor and not inside a test.
        mProject = mWindow.cboProjects.Items.OfType(Of clsProject)().First(Function(p) p.ProjectName = "WinFormsSample")
        ' Settings of a project not yet opened are written into its store when it opens.
        mProject.ChangeOriginalLanguage("en-US")
        mProject.ScanInitializeComponents = True
    End Sub

    ''' <summary>
    ''' Reaches private instance methods of the window by name. An unknown name makes GetMethod
    ''' return Nothing, which ends in a NullReferenceException. An exception thrown by the method
    ''' arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Sub Invoke(ByVal Method As String, ByVal ParamArray Args() As Object)
        GetType(ctlToolWindow).GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mWindow, Args)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The first entry is "<No project selected>": the project is closed.
        mWindow.cboProjects.SelectedIndex = 0
        mWindow.Dispose()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' Copies the folder recursively. File.Copy does not overwrite, which is fine because the
    ''' target is always a new folder.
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

    ''' <summary>The row of a component (by name) and below it the row with the text, or Nothing.</summary>
    Private Shared Function FindRow(ByVal Root As clsLanguageGridRow, ByVal Component As String, ByVal Text As String) As clsLanguageGridRow
        ' Only first-level nodes are compared with the component name. The translatable rows of
        ' every matching component are collected, and the first row whose OriginalText matches
        ' exactly is returned. For example, "Form1.vb" with "Say hello" returns the Button1.Text
        ' row.
        Dim Rows As New List(Of clsLanguageGridRow)
        For Each Node As clsLanguageGridRow In Root.Nodes
            If Node.Name = Component Then modNewGridsUtil.GetTranslatableNodes(Node.Nodes, Rows)
        Next
        Return Rows.FirstOrDefault(Function(r) r.OriginalText = Text)
    End Function

    ''' <summary>Opens the Refresh (or another) menu, which picks the current project, and clicks one of its items.</summary>
    Private Sub ClickRefreshItem(ByVal ItemName As String, Optional ByVal Menu As String = "tsbRefreshMenu")
        ' The DropDownOpening handler is what picks the current project for the menu, so it runs
        ' before any item is read. Without it, the Enabled assertion below would fail.
        Invoke(Menu & "_DropDownOpening", Nothing, EventArgs.Empty)
        ' The item is read from the window's private field whose name is the item name with a
        ' leading underscore.
        Dim Item As ToolStripMenuItem = DirectCast(GetType(ctlToolWindow).GetField("_" & ItemName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mWindow), ToolStripMenuItem)
        ' The item name is the assertion message, so a failure names the disabled item.
        Assert.True(Item.Enabled, ItemName)
        Item.PerformClick()
    End Sub

    <Fact>
    Public Sub ChoosingTheProjectFillsControlsSourceAndResources()
        ' Choosing the project in the combo box opens it and scans all three grids. No menu click
        ' is involved.
        mWindow.cboProjects.SelectedItem = mProject

        Dim Button As clsLanguageGridRow = FindRow(mProject.RootNodeControls, "Form1.vb", "Say hello")
        Assert.NotNull(Button)
        Assert.Equal("Button1.Text", Button.FullName)
        Assert.True(Button.Enabled)
        Assert.Equal("Say hello", mProject.TranslationStore.TranslationForIDAndLang(Button.StringId, "en-US").Text)
        ' A literal in the code is found (disabled until it is chosen); those of InitializeComponent are not.
        Dim Greeting As clsLanguageGridRow = FindRow(mProject.RootNodeSource, "Form1.vb", "Greeting")
        Assert.NotNull(Greeting)
        Assert.False(Greeting.Enabled)
        ' The source row is named after the method that holds the literal, plus a counter.
        Assert.Equal("Form1.Button1_Click+1", Greeting.Name)
        ' The designer's literal belongs to the controls grid, so the source grid must not list it
        ' a second time.
        Assert.Null(FindRow(mProject.RootNodeSource, "Form1.Designer.vb", "Say hello"))
        Assert.NotNull(FindRow(mProject.RootNodeResources, "Strings.resx", "Goodbye!"))
    End Sub

    <Fact>
    Public Sub ControlsRescanMarksTranslationsOfAChangedTextOutOfDate()
        mWindow.cboProjects.SelectedItem = mProject
        Dim German As New MyCultureInfo(Globalization.CultureInfo.GetCultureInfo("de-DE"))
        mProject.Languages.AddToPdb(German, mProject.TranslationStore)
        Dim ID As Integer = FindRow(mProject.RootNodeControls, "Form1.vb", "Say hello").StringId
        ' An edited German translation is stored before the change, so the rescan has a
        ' translation that it can mark as out of date.
        mProject.StoreText(ID, German, "Sag hallo", ITranslation.enumTranslationStatus.tsEdited)
        Dim Designer As String = Path.Combine(mDir, "WinFormsSample", "Form1.Designer.vb")
        ' The quotes are part of the search text, so only the string literal changes and
        ' identifiers stay untouched.
        File.WriteAllText(Designer, File.ReadAllText(Designer).Replace("""Say hello""", """Say hi"""))

        ClickRefreshItem("tsmiRescanControlsCurrentProject")

        ' The rescan reuses the StringId of the changed row instead of creating a new entry. The
        ' original text, the German status and the comment all hang on that ID.
        Assert.Equal(ID, FindRow(mProject.RootNodeControls, "Form1.vb", "Say hi").StringId)
        Assert.Equal("Say hi", mProject.TranslationStore.TranslationForIDAndLang(ID, "en-US").Text)
        Assert.Equal(ITranslation.enumTranslationStatus.tsOutOfDate, mProject.TranslationStore.TranslationForIDAndLang(ID, "de-DE").Status)
        Assert.Contains("Previous text: Say hello", mProject.TranslationStore.GetStringID(ID).Comment)
    End Sub

    <Fact>
    Public Sub DeselectedPropertyStaysDeselectedAfterAControlsRescan()
        mWindow.cboProjects.SelectedItem = mProject
        ' The Button1.Text row is deselected. After the rescan, both the grid row and the stored
        ' property must still show it as deselected.
        mWindow.SelectOrDeselectNodes(New List(Of clsLanguageGridRow) From {FindRow(mProject.RootNodeControls, "Form1.vb", "Say hello")}, False)

        ClickRefreshItem("tsmiRescanControlsCurrentProject")

        Assert.False(FindRow(mProject.RootNodeControls, "Form1.vb", "Say hello").Enabled)
        Assert.False(mProject.ProjectInfo.FindProperty("Form1.vb", "Button1.Text").Selected)
    End Sub

    <Fact>
    Public Sub ReopenedProjectRestoresControlsFromTheCacheWithoutScanning()
        mWindow.cboProjects.SelectedItem = mProject
        Dim Designer As String = Path.Combine(mDir, "WinFormsSample", "Form1.Designer.vb")
        File.WriteAllText(Designer, File.ReadAllText(Designer).Replace("""Say hello""", """Say hi"""))
        ' The project is closed first, so the two flags below apply to its next opening.
        mWindow.cboProjects.SelectedIndex = 0
        mProject.AlwaysRescanControls = False
        mProject.AlwaysRescanSource = True

        mWindow.cboProjects.SelectedItem = mProject

        ' The designer file already says "Say hi", so finding "Say hello" proves the controls came
        ' from the cache and were not scanned again.
        Assert.NotNull(FindRow(mProject.RootNodeControls, "Form1.vb", "Say hello"))
        Assert.Null(FindRow(mProject.RootNodeControls, "Form1.vb", "Say hi"))
        ' A full rescan from the Refresh menu reads the form again.
        ClickRefreshItem("tsmiFullRescanCurrentProject")
        Assert.NotNull(FindRow(mProject.RootNodeControls, "Form1.vb", "Say hi"))
    End Sub

    <Fact>
    Public Sub SourceRestoredFromTheCacheKeepsItsHiddenBlock()
        Dim Code As String = Path.Combine(mDir, "WinFormsSample", "Form1.vb")
        ' MLHIDEON and MLHIDEOFF comment lines are wrapped around a new literal placed before
        ' Close(). The search text includes eight spaces of indentation. If the file's indentation
        ' differed, nothing would be inserted and the final FindRow would return Nothing.
        File.WriteAllText(Code, File.ReadAllText(Code).Replace("        Close()", "        ' MLHIDEON" & vbCrLf & "        Text = ""Internal tag""" & vbCrLf & "        ' MLHIDEOFF" & vbCrLf & "        Close()"))
        ' The first opening scans the file and caches it. Selecting the first entry then closes
        ' the project, so the next opening can restore the source from that cache.
        mWindow.cboProjects.SelectedItem = mProject
        mWindow.cboProjects.SelectedIndex = 0
        mProject.AlwaysRescanSource = False
        ' Without InitAddInWindow no output pane exists, so one is added to the host's output
        ' window before the project is reopened.
        modGlobal.oOutputPane = modGlobal.oDte.ToolWindows.OutputWindow.OutputWindowPanes.Add("Multi-Language Add-In")

        mWindow.cboProjects.SelectedItem = mProject

        ' If the row is missing, FindRow returns Nothing and the test fails with a
        ' NullReferenceException instead of an assertion message.
        Assert.True(FindRow(mProject.RootNodeSource, "Form1.vb", "Internal tag").IsHiddenBlock)
    End Sub

    <Fact>
    Public Sub RescanCurrentComponentReadsControlsAndCodeOfTheActiveDocument()
        mWindow.cboProjects.SelectedItem = mProject
        Dim Folder As String = Path.Combine(mDir, "WinFormsSample")
        ' Both the designer text and the code literal are changed, so a single click must refresh
        ' both the controls grid and the source grid.
        File.WriteAllText(Path.Combine(Folder, "Form1.Designer.vb"), File.ReadAllText(Path.Combine(Folder, "Form1.Designer.vb")).Replace("""Say hello""", """Say hi"""))
        File.WriteAllText(Path.Combine(Folder, "Form1.vb"), File.ReadAllText(Path.Combine(Folder, "Form1.vb")).Replace("""Greeting""", """Greetings"""))
        ' The code view of Form1.vb is opened and activated, which makes it the active document
        ' that "Rescan current component" works on.
        mProject.FormsAndControls.FindByInternalName("Form1.vb").MainPit.Open(EnvDTE.Constants.vsViewKindCode).Activate()

        ClickRefreshItem("tsmiRescanCurrentComponent")

        Assert.NotNull(FindRow(mProject.RootNodeControls, "Form1.vb", "Say hi"))
        Assert.NotNull(FindRow(mProject.RootNodeSource, "Form1.vb", "Greetings"))
    End Sub

    <Fact>
    Public Sub CleanupRenameOfAMissingControlLeavesOneEntryWithItsTranslations()
        mWindow.cboProjects.SelectedItem = mProject
        Dim German As New MyCultureInfo(Globalization.CultureInfo.GetCultureInfo("de-DE"))
        mProject.Languages.AddToPdb(German, mProject.TranslationStore)
        ' A German translation is stored under the old control's ID. The final assertion checks
        ' that it follows the rename.
        mProject.StoreText(FindRow(mProject.RootNodeControls, "Form1.vb", "Say hello").StringId, German, "Sag hallo", ITranslation.enumTranslationStatus.tsEdited)
        Dim Designer As String = Path.Combine(mDir, "WinFormsSample", "Form1.Designer.vb")
        ' Every occurrence of Button1 in the designer file is replaced, so after the rescan the
        ' old control is missing and btnHello is a new one.
        File.WriteAllText(Designer, File.ReadAllText(Designer).Replace("Button1", "btnHello"))
        ClickRefreshItem("tsmiRescanControlsCurrentProject")

        ' Tools > Clean up project database; its wizard is driven once it is shown.
        Dim Idle As EventHandler = Sub()
                                       Dim Wizard As frmCleanup = Application.OpenForms.OfType(Of frmCleanup)().FirstOrDefault()
                                       ' Idle fires repeatedly, so the handler returns until the
                                       ' wizard exists and is visible.
                                       If Wizard Is Nothing OrElse Not Wizard.Visible Then Return
                                       ' The handler removes itself before clicking anything. The
                                       ' clicks can raise Idle again, and the handler must run
                                       ' only once.
                                       RemoveHandler Application.Idle, Idle
                                       ' Buttons are collected one level below the direct children
                                       ' of Wiz; buttons nested deeper are not found.
                                       Dim Buttons As List(Of Button) = Wizard.Wiz.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).ToList()
                                       Buttons.First(Function(b) b.Text = "Next >").PerformClick()
                                       Buttons.First(Function(b) b.Text = "Next >").PerformClick()
                                       ' The position is set to Button1's index among the missing
                                       ' controls. FindIndex gives -1 if Button1 is not listed.
                                       Wizard.bsMissingControls.Position = Wizard.bsMissingControls.List.Cast(Of clsProjectAndComponent)().ToList().FindIndex(Function(m) m.ControlName = "Button1")
                                       Wizard.bsExistingControls.Position = Wizard.bsExistingControls.IndexOf("btnHello")
                                       Wizard.btControlRenamed.PerformClick()
                                       ' The wizard is cancelled after the rename, and the
                                       ' assertions below show that the rename is already stored.
                                       Buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                                   End Sub
        AddHandler Application.Idle, Idle
        ClickRefreshItem("tsmiCleanUpProjectDatabase", "tsbToolsMenu")

        ' The filter catches both the old Button1 properties and any property ending in
        ' Hello.Text. Single then proves that exactly one entry is left.
        Dim Props As List(Of IControlProperty) = mProject.ProjectInfo.PropertiesForComponent("Form1.vb").Where(Function(p) p.Name.EndsWith("Hello.Text") OrElse p.Name.StartsWith("Button1.")).ToList()
        Assert.Equal("btnHello.Text", Props.Single().Name)
        Assert.Equal("btnHello.Text", Props.Single().ResourceName)
        ' The German text is still found under the remaining property's StringID, so the
        ' translation moved with the rename.
        Assert.Equal("Sag hallo", mProject.TranslationStore.TranslationForIDAndLang(Props.Single().StringID, "de-DE").Text)
    End Sub

End Class
