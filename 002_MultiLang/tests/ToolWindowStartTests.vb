Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports MultiLang

''' <summary>
''' The tool window's start and end, project selection and reopening over the host stand-in's sample
''' solution (a copy in a temporary folder).
''' </summary>
Public Class ToolWindowStartTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own uniquely named temporary folder, which Dispose deletes.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlstart" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mDte As VisualStudioHost.DteRoot
    Private ReadOnly mDialogs As New List(Of String)
    ''' <summary>
    ''' The timer is a Windows Forms timer, so it ticks on the UI thread, including inside the
    ''' message loop of a modal dialog.
    ''' </summary>
    Private WithEvents mDialogTimer As New Timer With {.Interval = 300}

    Public Sub New()
        Dim Sample As String = AppDomain.CurrentDomain.BaseDirectory
        ' The loop walks up from the output folder until the sample is found. If no such folder
        ' exists, GetDirectoryName eventually returns Nothing and Path.Combine throws.
        Do Until Directory.Exists(Path.Combine(Sample, "stubs", "VisualStudioHost", "Sample"))
            Sample = Path.GetDirectoryName(Sample)
        Loop
        CopyFolder(Path.Combine(Sample, "stubs", "VisualStudioHost", "Sample"), mDir)
        mDte = New VisualStudioHost.DteRoot(Path.Combine(mDir, "Sample.sln"))
        modGlobal.oDte = mDte
        modGlobal.oDte2 = mDte
        ' Unlike the scan tests, every test here starts from new settings.
        modGlobal.AddInSettings = New clsAddInSettings(12)
        With modGlobal.AddInSettings
            .ShowReselecedDialog = False
            .UseMicrosoftTranslator = False
            .UseGoogleTranslator = False
            .DefaultProjectStorage = enumProjectStorage.SingleXML
            .GlobalDBConnectionMode = clsAddInSettings.enumGbdConnectionMode.SQLServerCompact
            ' The global database file lives in the temporary folder and is created before any
            ' window starts, so the start can open it.
            .GlobalDBSQLCompactFileName = Path.Combine(mDir, "Global.sdf")
        End With
        GlobalDatabaseTests.MakeDatabase(modGlobal.AddInSettings.GlobalDBSQLCompactFileName)
        ' A dialog would wait for a user: it is noted and closed.
        mDialogTimer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mDialogTimer.Dispose()
        Directory.Delete(mDir, True)
    End Sub

    Private Shared Sub CopyFolder(ByVal Source As String, ByVal Target As String)
        Directory.CreateDirectory(Target)
        For Each F As String In Directory.GetFiles(Source)
            File.Copy(F, Path.Combine(Target, Path.GetFileName(F)))
        Next
        For Each D As String In Directory.GetDirectories(Source)
            CopyFolder(D, Path.Combine(Target, Path.GetFileName(D)))
        Next
    End Sub

    Private Sub mDialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mDialogTimer.Tick
        ' ToList takes a snapshot of the modal forms, so closing them does not change OpenForms
        ' while it is being enumerated.
        For Each F As Form In Application.OpenForms.Cast(Of Form)().Where(Function(X) X.Modal).ToList()
            mDialogs.Add(F.GetType().Name & ": " & F.Text)
            ' The new-project wizard is finished with its preset language.
            If TypeOf F Is frmNewProjectWizard Then F.DialogResult = DialogResult.OK Else F.Close()
        Next
    End Sub

    ''' <summary>A started tool window in a form, as Connect and the host make it.</summary>
    Private Function StartWindow() As ctlToolWindow
        Dim Window As New ctlToolWindow With {.Dock = DockStyle.Fill}
        Dim Frame As New Form With {.Size = New Size(900, 600)}
        Frame.Controls.Add(Window)
        Frame.Show()
        ' The frame is shown before InitAddInWindow, so the window is already on a visible form
        ' when it starts.
        Window.InitAddInWindow()
        Return Window
    End Function

    Private Sub EndWindow(ByVal Window As ctlToolWindow)
        ' The window is terminated before its form is disposed. The tests then check that
        ' termination cleared the globals.
        Window.TermAddInWindow()
        Window.FindForm().Dispose()
    End Sub

    Private Shared Function ProjectInList(ByVal Window As ctlToolWindow, ByVal Name As String) As clsProject
        ' Single throws if the name is missing from the list or appears in it twice.
        Return Window.cboProjects.Items.OfType(Of clsProject)().Single(Function(p) p.ProjectName = Name)
    End Function

    <Fact>
    Public Sub StartListsTheSolutionsProjectsAndEndGivesEverythingBack()
        Dim Window As ctlToolWindow = StartWindow()
        ' The items are sorted with an ordinal comparer, so their order in the list does not
        ' matter. "<" sorts before letters, so the two placeholder entries come first.
        Assert.Equal({"<No project selected>", "<Select projects>", "CsSample", "WinFormsSample"}, Window.cboProjects.Items.Cast(Of Object)().Select(Function(i) i.ToString()).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        Assert.Equal("<No project selected>", Window.cboProjects.SelectedItem)
        Assert.Equal("Multi-Language Add-In", modGlobal.oOutputPane.Name)
        Assert.Same(Window.tgvControls, modGlobal.tgvControlsGlobal)
        Assert.NotNull(modGlobal.gdb)

        EndWindow(Window)
        ' The end of the window releases the global database and the published grid again.
        Assert.Null(modGlobal.gdb)
        Assert.Null(modGlobal.tgvControlsGlobal)
        ' An empty list means no modal dialog appeared during the start or the end.
        Assert.Empty(mDialogs)
    End Sub

    <Fact>
    Public Sub ChosenProjectOpensWithItsLanguagesAndReopensFromItsStore()
        ' The project's store as the new-project wizard leaves it: English original, German added.
        Dim Stored As New clsProject(mDte.Solution.Projects.Item(1))
        Stored.OpenDataStore()
        Stored.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", "en-US")
        Stored.InitAttributes(False, True, False)
        Stored.Languages.AddToPdb(New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE")), Stored.TranslationStore)
        Stored.TranslationStore.BulkUpdate = False
        Stored.ProjectInfo.BulkUpdate = False
        Stored.CloseDatabase()
        modGlobal.AddInSettings.ShowCommentColumn = True
        modGlobal.AddInSettings.CommentInLastColumn = clsAddInSettings.LeftOrRight.Left

        ' The second opening restores the grids from what the first one stored.
        Dim SourceTexts As New List(Of Integer)
        ' Each run starts and ends its own window. The first run scans and stores; the second
        ' restores from that store.
        For Run As Integer = 1 To 2
            Dim Window As ctlToolWindow = StartWindow()
            Window.cboProjects.SelectedItem = ProjectInList(Window, "WinFormsSample")
            Dim Opened As clsProject = Assert.Single(modGlobal.ActiveProjects)
            Assert.Equal("WinFormsSample", Opened.ProjectName)
            Assert.NotNull(Opened.RootNodeControls)
            ' Counts the rows one level below each source component, that is, the texts found in
            ' code.
            SourceTexts.Add(Opened.RootNodeSource.Nodes.Cast(Of clsLanguageGridRow)().Sum(Function(c) c.Nodes.Count))
            ' Original language first; the comment column at the left of the languages.
            Dim Dynamic = Window.tgvControls.Columns.Cast(Of DataGridViewColumn)().Skip(4).ToList()
            Assert.IsType(Of clsDgvCommentColumn)(Dynamic(0))
            Assert.Equal({"en-US", "de-DE"}, Dynamic.OfType(Of clsDgvLanguageTextColumn)().Select(Function(c) c.LanguageIetfTag).ToArray())
            ' The designer's languages: (Default) and the added ones, not the original.
            Assert.Equal({"", "de-DE"}, Window.cboLangauges.Items.Cast(Of MyCultureInfo)().Select(Function(m) m.IetfTag).ToArray())
            EndWindow(Window)
            Assert.Empty(modGlobal.ActiveProjects)
        Next
        ' The first count must be above zero, so equal counts cannot come from two empty scans.
        Assert.True(SourceTexts(0) > 0)
        Assert.Equal(SourceTexts(0), SourceTexts(1))
        Assert.Empty(mDialogs)
    End Sub

    <Fact>
    Public Sub NewProjectsOriginalLanguageAndAddedOnesAreOfferedToBothTranslators()
        ' The server listens on a free port and is given glossary.txt from the output folder.
        Dim Server As New TranslatorServer.StandInServer(TranslatorServer.StandInServer.FreePort(), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "glossary.txt"))
        Server.Start()
        Global.MultiLang.My.MySettings.Default("MicrosoftTranslatorTokenUri") = Server.TokenUri
        Global.MultiLang.My.MySettings.Default("MicrosoftTranslatorSoapUri") = Server.SoapUri
        Global.MultiLang.My.MySettings.Default("GoogleTranslateBaseUri") = Server.GoogleBaseUri
        ' MTAccess is cleared before the start, so no value left by another test is found.
        MTAccess = Nothing
        Dim Window As ctlToolWindow = StartWindow()
        ' The translators' tests, as they end after the start.
        MTIetfTags = TestMicrosoftTranslator()
        MTStatus = enumMtStatus.mtAvailable
        GTLanguages = TestGoogleTranslator()
        GTStatus = enumMtStatus.mtAvailable
        With modGlobal.AddInSettings
            .UseMicrosoftTranslator = True
            .UseGoogleTranslator = True
            ' A non-empty key is set so that the Google path is enabled.
            .GoogleApiKey = "key"
            .DefaultOriginalLanguage = CultureInfo.GetCultureInfo("en-US")
        End With
        Try
            ' A project new to the add-in: the wizard sets English; French and German follow.
            Window.cboProjects.SelectedItem = ProjectInList(Window, "WinFormsSample")
            Dim Project As clsProject = Assert.Single(modGlobal.ActiveProjects)
            Assert.Equal("en-US", Project.OriginalIetfTag)
            Dim Target As New Dictionary(Of enumOnlineTranslator, String) From {{enumOnlineTranslator.otMicrosoft, "fr-FR"}, {enumOnlineTranslator.otGoogle, "de-DE"}}
            For Each Pair As KeyValuePair(Of enumOnlineTranslator, String) In Target
                ' For each translator, a language is added and texts are then translated into only
                ' that language: French through Microsoft, German through Google.
                Invoke(Window, "AddLanguageToProject", Project, CultureInfo.GetCultureInfo(Pair.Value))
                Invoke(Window, "OnlineTranslation", Project, Pair.Key, New List(Of MyCultureInfo) From {Project.Languages.GetByIetfTag(Pair.Value)})
            Next
            Dim Rows As New List(Of clsLanguageGridRow)
            modNewGridsUtil.GetTranslatableNodes(Project.RootNodeControls.Nodes, Rows)
            Dim SayHello As Integer = Rows.First(Function(r) r.OriginalText = "Say hello").StringId
            Assert.Equal("[fr] Say hello", Project.TranslationStore.TranslationForIDAndLang(SayHello, "fr-FR").Text)
            Assert.Equal("[de] Say hello", Project.TranslationStore.TranslationForIDAndLang(SayHello, "de-DE").Text)
            ' The part before the colon is the form's type name. The new-project wizard must be
            ' the only dialog that appeared.
            Assert.Equal({"frmNewProjectWizard"}, mDialogs.Select(Function(d) d.Split(":"c)(0)).ToArray())
        Finally
            ' The window, the server and the shared translator state are reset even when an
            ' assertion fails, because later tests read the same globals.
            EndWindow(Window)
            Server.Dispose()
            MTAccess = Nothing
            MTStatus = enumMtStatus.mtNotInitialised
            GTStatus = enumMtStatus.mtNotInitialised
        End Try
    End Sub

    Private Shared Sub Invoke(ByVal Window As ctlToolWindow, ByVal Name As String, ByVal ParamArray Args As Object())
        GetType(ctlToolWindow).GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Window, Args)
    End Sub

End Class
