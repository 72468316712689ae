Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports MultiLang

''' <summary>
''' The scanners on small inputs: the source parser over VB and C# text, the .rc scanner over a
''' two-language resource script and the XAML scanner over a window of a WPF project opened in the
''' host stand-in. Each is driven as its callers in the tool window drive it.
''' </summary>
Public Class ScannerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temp path. The "N" format writes the GUID as 32 hex
    ''' digits with no hyphens, so repeated or parallel runs never share a folder. xUnit makes a new
    ''' instance of the class for every test, so the constructor and Dispose bracket each test.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "mlscan" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The scanners read their settings, storage mode and progress bar from module-level globals.
    ''' Every test therefore starts by setting them again, overwriting whatever an earlier test
    ''' left.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(mDir)
        modGlobal.AddInSettings = New clsAddInSettings(12)
        modGlobal.AddInSettings.DefaultProjectStorage = enumProjectStorage.SingleXML
        modGlobal.spProgressGlobal = New SmoothProgress
    End Sub

    ''' <summary>
    ''' The host is cleared so that tests which set none, such as the source-parser and first .rc
    ''' test, do not run against the host of an earlier test. The folder and everything written into
    ''' it are then deleted recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        modGlobal.oDte = Nothing
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' "MLHIDE" is the marker that makes the parser flag a line as hidden. The project wraps a
    ''' FakeProject whose App.vbproj path is never written. SubStrings lists the strings in text
    ''' order, which the tests below index as 0, 1, 2 and so on.
    ''' </summary>
    Private Function Parse(ByVal Language As enumProgrammingLanguage, ByVal Text As String) As List(Of SubStringInfo)
        Dim Parser As New clsSourceParser(Language, "MLHIDE")
        ' Unlike OpenProject below, this project is never given a data store, so only parsing is
        ' exercised here.
        Parser.Parse(New MyCodeBuffer(Text, 1, 1), New clsProject(New FakeProject(Path.Combine(mDir, "App.vbproj"))), Nothing, True)
        Return Parser.SubStrings
    End Function

    ''' <summary>A project opened with its store as the tool window opens it, en-US original.</summary>
    Private Function OpenProject(ByVal Proj As EnvDTE.Project) As clsProject
        Dim p As New clsProject(Proj)
        ' The store has to be open before any attribute is set on ProjectInfo.
        p.OpenDataStore()
        ' The original language is stored before InitAttributes runs. The .rc test depends on
        ' this: the English section lands under en-US and the German one under de-DE.
        p.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", "en-US")
        p.InitAttributes(False, True, False)
        ' Adding German to the store gives the scanners and exports a second language besides
        ' en-US, such as the de-DE translation and the App_de-DE.rc file.
        p.Languages.AddToPdb(New MyCultureInfo(CultureInfo.GetCultureInfo("de-DE")), p.TranslationStore)
        ' The .rc scanner attaches dialog and menu rows under this root, and the tests later
        ' search it by FullName.
        p.RootNodeControls = New clsLanguageGridRow(enumNodeType.ntProject, p, "Controls", "")
        Return p
    End Function

    <Fact>
    Public Sub SourceParser_VB_TakesLiteralsAndMlStringsNotCommentsOrConstants()
        Dim Found As List(Of SubStringInfo) = Parse(enumProgrammingLanguage.clVisualBasic,
            "Dim a = ""Say """"hi"""""" ' a ""comment""" & vbCrLf &
            "Const K = ""constant""" & vbCrLf &
            "b = ml_string(12, ""Tagged"") : c = ""Hidden"" 'MLHIDE" & vbCrLf &
            "Call F(""one"", _" & vbCrLf &
            "       ""two"")")
        ' The comment's word and the constant are not found. Doubled quotes inside a VB literal
        ' come out as one quote in Text: "Say ""hi""" gives Say "hi".
        Assert.Equal({"Say ""hi""", "Tagged", "Hidden", "one", "two"}, Found.Select(Function(s) s.Text))
        ' Editor positions: the outer range of the first literal covers its quotes, columns 9 to 21.
        Assert.Equal("""Say """"hi""""""", Found(0).OuterText)
        ' Worked numbers: "Dim a = " is 8 characters, so the opening quote is at column 9. The
        ' literal "Say ""hi""" is 12 characters long, and 9 + 12 = 21, so OuterEndChar is one past
        ' the closing quote.
        Assert.Equal(9, Found(0).OuterChar)
        Assert.Equal(21, Found(0).OuterEndChar)
        ' The ID comes from the first argument of ml_string, and the outer range covers the whole
        ' call rather than only the literal.
        Assert.Equal(12, Found(1).StringId)
        Assert.Equal("ml_string(12, ""Tagged"")", Found(1).OuterText)
        Assert.True(Found(2).IsHiddenLine)
        Assert.False(Found(0).IsHiddenLine)
        ' A statement continued with " _" is one statement: lines 4 to 5, second literal in it.
        Assert.Equal(4, Found(4).StartOfStatement)
        Assert.Equal(5, Found(4).EndOfStatement)
        Assert.Equal(1, Found(4).IndexOnLine)
    End Sub

    <Fact>
    Public Sub SourceParser_CSharp_UnescapesAndKeepsVerbatimStringsWhole()
        Dim Found As List(Of SubStringInfo) = Parse(enumProgrammingLanguage.clCSharp,
            "var p = ""C:\\dir\""x""; // MLHIDE" & vbLf &
            "/* ""not this"" */ var v = @""a """"b""""" & vbLf & "c""; char q = '""';" & vbLf &
            "var m = ml.ml_string(7, ""Menu"");")
        ' The escapes \\ and \" give \ and ". In the verbatim string "" gives " and the line break
        ' stays inside the text.
        Assert.Equal({"C:\dir""x", "a ""b""" & vbLf & "c", "Menu"}, Found.Select(Function(s) s.Text))
        Assert.True(Found(0).IsHiddenLine)
        Assert.True(Found(1).IsVerbatim)
        Assert.Equal(2, Found(1).InnerLine)
        Assert.Equal(3, Found(1).OuterEndLIne)
        Assert.Equal(7, Found(2).StringId)
        Assert.False(Found(2).IsHiddenLine)
    End Sub

    ''' <summary>
    ''' An .rc file with an English and a German section, read as the tool window's .rc scan reads
    ''' it (clsRcUtil.RcFileScan): strings first, then dialogs and menus.
    ''' </summary>
    Private Function ScanRcFile(ByVal p As clsProject) As clsRcFile
        ' The script has two conditional sections, each with its own LANGUAGE statement. The
        ' English one has a dialog, a menu and a string table. The German one has a dialog and a
        ' string table but no menu, which the export test relies on. The CONTROL statement
        ' continues onto the next line after a trailing "|". The closing "" makes the file end
        ' with CRLF.
        Dim RcPath As String = Path.Combine(mDir, "App.rc")
        File.WriteAllText(RcPath, String.Join(vbCrLf, {
            "#if !defined(AFX_RESOURCE_DLL) || defined(AFX_TARG_ENU)",
            "LANGUAGE LANG_ENGLISH, SUBLANG_ENGLISH_US",
            "IDD_ABOUT DIALOGEX 0, 0, 170, 62",
            "CAPTION ""About""",
            "BEGIN",
            "    DEFPUSHBUTTON   ""OK"",IDOK,113,41,50,14",
            "    CONTROL         ""Check it"",IDC_CHECK,""Button"",BS_AUTOCHECKBOX |",
            "                    WS_TABSTOP,7,7,50,10",
            "END",
            "IDR_MAIN MENU",
            "BEGIN",
            "    POPUP ""&File""",
            "    BEGIN",
            "        MENUITEM ""E&xit"", ID_FILE_EXIT",
            "    END",
            "END",
            "STRINGTABLE",
            "BEGIN",
            "    101 ""Ready""",
            "END",
            "#endif",
            "#if !defined(AFX_RESOURCE_DLL) || defined(AFX_TARG_DEU)",
            "LANGUAGE LANG_GERMAN, SUBLANG_GERMAN",
            "IDD_ABOUT DIALOGEX 0, 0, 170, 62",
            "CAPTION ""Info""",
            "BEGIN",
            "    DEFPUSHBUTTON   ""OK"",IDOK,113,41,50,14",
            "END",
            "STRINGTABLE",
            "BEGIN",
            "    101 ""Bereit""",
            "END",
            "#endif", ""}))
        ' The relative name "App.rc" is the same one handed to ScanSingleRcFileEx afterwards.
        Dim Rc As New clsRcFile(p, RcPath, "App.rc")
        Rc.ImportRcFileStrings(False)
        Rc.ScanSingleRcFileEx("App.rc")
        Return Rc
    End Function

    <Fact>
    Public Sub RcFile_ReadsStringTablesDialogsAndMenusOfEachLanguage()
        ' App.vcxproj is only a path in the test folder; no project file is written for it.
        Dim p As clsProject = OpenProject(New FakeProject(Path.Combine(mDir, "App.vcxproj")))
        Dim Rc As clsRcFile = ScanRcFile(p)
        ' String 101 is read from both sections and stored under the language of each one's
        ' LANGUAGE line.
        Assert.Equal("Ready", p.TranslationStore.TranslationForIDAndLang(101, "en-US").Text)
        Assert.Equal("Bereit", p.TranslationStore.TranslationForIDAndLang(101, "de-DE").Text)
        ' Rows are named dialog ID plus CAPTION or control ID. Popups get "Popup." plus a number
        ' and items get a number plus their command ID. Only the English texts become
        ' OriginalText, so the caption here is "About", not "Info".
        Assert.Equal("About", FindNodeWithFullName(p.RootNodeControls.Nodes, "IDD_ABOUT.CAPTION").OriginalText)
        Assert.Equal("Check it", FindNodeWithFullName(p.RootNodeControls.Nodes, "IDD_ABOUT.IDC_CHECK").OriginalText)
        Assert.Equal("&File", FindNodeWithFullName(p.RootNodeControls.Nodes, "IDR_MAIN.Popup.1").OriginalText)
        Assert.Equal("E&xit", FindNodeWithFullName(p.RootNodeControls.Nodes, "IDR_MAIN.1.ID_FILE_EXIT").OriginalText)

        Dim StringsImported As Boolean = False
        Dim WarningDisplayed As Boolean = False
        ' Before this import, the German dialog caption "Info" is not in the store. Afterwards it
        ' is the de-DE translation of the caption's string ID, which is found through the property
        ' for component IDD_ABOUT.
        Rc.ImportAllRcStringsFromFile(StringsImported, WarningDisplayed)
        Dim Caption As IControlProperty = p.ProjectInfo.FindProperty("IDD_ABOUT", "IDD_ABOUT.CAPTION")
        Assert.Equal("Info", p.TranslationStore.TranslationForIDAndLang(Caption.StringID, "de-DE").Text)
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub RcFile_LanguageFileHoldsOnlyItsOwnClosedSectionCompleted()
        ' The host is rooted at the test folder, which is where the per-language file is read from
        ' below.
        modGlobal.oDte = New VisualStudioHost.DteRoot(mDir)
        Dim p As clsProject = OpenProject(New FakeProject(Path.Combine(mDir, "App.vcxproj")))
        Dim Rc As clsRcFile = ScanRcFile(p)
        Rc.ExportRcStringsToMultipleFiles()
        ' The language file is named after the script plus "_" and the IETF tag, so de-DE gives
        ' App_de-DE.rc.
        Dim German As String = File.ReadAllText(Path.Combine(mDir, "App_de-DE.rc"))
        Assert.DoesNotContain("AFX_TARG_ENU", German)
        ' With Multiline, ^ matches at each line start. Equal counts of lines opening with #if and
        ' with #endif mean every conditional the file opens is closed.
        Assert.Equal(Regex.Matches(German, "^#if", RegexOptions.Multiline).Count, Regex.Matches(German, "^#endif", RegexOptions.Multiline).Count)
        Assert.Contains("""Bereit""", German)
        ' The menu the German section lacked is added inside it, before its #endif.
        Assert.InRange(German.IndexOf("IDR_MAIN MENU"), 0, German.LastIndexOf("#endif"))
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub XamlParser_FindsTheTextsOfAWindow()
        ' The window holds three texts: a Title attribute on the root, a Button Content attribute,
        ' and a TextBlock whose inner text has three spaces. The code-behind file is tied to the
        ' page through DependentUpon metadata.
        Dim p As clsProject = OpenWpfProject(
            {"MainWindow.xaml", "Page",
            "<Window x:Class=""MainWindow"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation""" & vbCrLf &
            "        xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"" Title=""Main window"">" & vbCrLf &
            "    <StackPanel>" & vbCrLf &
            "        <Button x:Name=""btnOk"" Content=""OK"" />" & vbCrLf &
            "        <TextBlock>Some   text</TextBlock>" & vbCrLf &
            "    </StackPanel>" & vbCrLf &
            "</Window>" & vbCrLf},
            {"MainWindow.xaml.vb", "Compile", "Class MainWindow" & vbCrLf & "End Class" & vbCrLf, "<DependentUpon>MainWindow.xaml</DependentUpon>"})
        Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName("MainWindow.xaml")

        Dim Component As clsLanguageGridRow = New clsXamlParser().ScanSingleXamlFile(foc)
        Dim Texts As New List(Of clsLanguageGridRow)
        GetTranslatableNodes(Component.Nodes, Texts)
        ' Sorting makes the check independent of node order. "Some   text" comes back as "Some
        ' text", so runs of whitespace are collapsed to one space.
        Assert.Equal({"Main window", "OK", "Some text"}, Texts.Select(Function(r) r.OriginalText).OrderBy(Function(t) t))
        Dim Button As clsXamlNode = Texts.OfType(Of clsXamlNode)().Single(Function(r) r.OriginalText = "OK")
        ' The name joins x:Name and the attribute, and ProgID is the element's full type name.
        ' LineNumber 4 is the Button's line, counted from 1.
        Assert.Equal("btnOk.Content", Button.FullName)
        Assert.Equal("System.Windows.Controls.Button", Button.ProgID)
        Assert.Equal(4, Button.LineNumber)
        p.CloseDatabase()
    End Sub

    ''' <summary>A WPF project in mDir with the given files (name, item type, text and, optionally, the item's
    ''' metadata as XML) written as UTF-8 without BOM.</summary>
    Private Function OpenWpfProject(ByVal ParamArray Files As String()()) As clsProject
        ' The four WPF assemblies are referenced by HintPath into the local NuGet package folder.
        ' That folder is taken from NUGET_PACKAGES, or from .nuget\packages under the user profile
        ' when the variable is unset. The reference-assemblies package must already be there.
        Dim RefDir As String = Path.Combine(If(Environment.GetEnvironmentVariable("NUGET_PACKAGES"), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".nuget", "packages")),
                                            "microsoft.netframework.referenceassemblies.net48", "1.0.3", "build", ".NETFramework", "v4.8")
        Dim Refs As String = String.Concat({"PresentationFramework", "PresentationCore", "WindowsBase", "System.Xaml"}.Select(
            Function(n) String.Format("<Reference Include=""{0}""><HintPath>{1}</HintPath></Reference>", n, Path.Combine(RefDir, n & ".dll"))))
        ' Each entry becomes an item named by its item type, with the optional fourth element as
        ' inner XML. For example, {"MainWindow.xaml.vb", "Compile", ...,
        ' "<DependentUpon>MainWindow.xaml</DependentUpon>"} gives <Compile
        ' Include="MainWindow.xaml.vb"><DependentUpon>MainWindow.xaml</DependentUpon></Compile>.
        File.WriteAllText(Path.Combine(mDir, "Wpf1.vbproj"),
            "<Project xmlns=""http://schemas.microsoft.com/developer/msbuild/2003""><PropertyGroup><RootNamespace>Wpf1</RootNamespace>" &
            "<ProjectTypeGuids>{60dc8134-eba5-43b8-bcc9-bb4bc16c2548};{F184B08F-C81C-45F6-A57F-5ABD9991F28F}</ProjectTypeGuids></PropertyGroup>" &
            "<ItemGroup>" & Refs & "</ItemGroup><ItemGroup>" &
            String.Concat(Files.Select(Function(f) String.Format("<{0} Include=""{1}"">{2}</{0}>", f(1), f(0), If(f.Length > 3, f(3), "")))) & "</ItemGroup></Project>")
        ' File.WriteAllText without an encoding argument writes UTF-8 with no byte order mark,
        ' which the non-ASCII test depends on.
        For Each f As String() In Files
            File.WriteAllText(Path.Combine(mDir, f(0)), f(2))
        Next
        Dim Dte As New VisualStudioHost.DteRoot(mDir)
        modGlobal.oDte = Dte
        ' EnvDTE collections count from 1, so Item(1) is the first project of the solution.
        Dim p As clsProject = OpenProject(Dte.Solution.Projects.Item(1))
        ' FormsAndControls, which the tests search with FindByInternalName, is filled here, before
        ' the metadata is loaded.
        p.InitialiseFormsAndControls()
        p.LoadMetaData()
        Return p
    End Function

    ''' <summary>A WPF project whose application definition, App.xaml, has class Application and the given root attribute.</summary>
    Private Function OpenWpfApplication(ByVal RootAttribute As String) As clsProject
        ' The root attribute is spliced into the opening tag, for example
        ' Startup="Application_Startup". No code-behind file is written, so class Application
        ' exists only in the XAML.
        Return OpenWpfProject({"App.xaml", "ApplicationDefinition",
            "<Application x:Class=""Application"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation""" & vbCrLf &
            "             xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"" " & RootAttribute & ">" & vbCrLf &
            "</Application>" & vbCrLf})
    End Function

    <Fact>
    Public Sub XamlParser_ReadsNonAsciiTextOfAUtf8FileWithoutByteOrderMark()
        ' The umlauts and ß are written in UTF-8 without a BOM. The assertion shows the scanner
        ' reads them back unchanged instead of as mis-decoded bytes.
        Dim p As clsProject = OpenWpfProject({"MainWindow.xaml", "Page",
            "<Window x:Class=""MainWindow"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation""" & vbCrLf &
            "        xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"" Title=""Größe ändern"">" & vbCrLf &
            "    <Button Content=""Schließen"" />" & vbCrLf &
            "</Window>" & vbCrLf})
        Dim Component As clsLanguageGridRow = New clsXamlParser().ScanSingleXamlFile(p.FormsAndControls.FindByInternalName("MainWindow.xaml"))
        Dim Texts As New List(Of clsLanguageGridRow)
        GetTranslatableNodes(Component.Nodes, Texts)
        Assert.Equal({"Größe ändern", "Schließen"}, Texts.Select(Function(r) r.OriginalText).OrderBy(Function(t) t))
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub XamlParser_AddsApplicationResourcesInThePresentationNamespace()
        Dim p As clsProject = OpenWpfApplication("StartupUri=""MainWindow.xaml""")
        Dim Parser As New clsXamlParser
        ' The parser rewrites App.xaml on disk, so the file is read again here rather than taken
        ' from memory.
        Parser.AddApplicationResources(p)
        Dim Xaml As String = File.ReadAllText(Path.Combine(mDir, "App.xaml"))
        ' An element added outside the default namespace would be written with xmlns="", which
        ' would take it out of the presentation namespace.
        Assert.DoesNotContain("xmlns=""""", Xaml)
        Dim Presentation As Xml.Linq.XNamespace = "http://schemas.microsoft.com/winfx/2006/xaml/presentation"
        Dim Resources As Xml.Linq.XElement = Xml.Linq.XDocument.Parse(Xaml).Root.Element(Presentation + "Application.Resources")
        Assert.NotNull(Resources)
        ' Single throws unless the resources hold exactly one element, and that element must carry
        ' x:Key "ml".
        Assert.Equal("ml", Resources.Elements().Single().Attribute(CType("http://schemas.microsoft.com/winfx/2006/xaml", Xml.Linq.XNamespace) + "Key").Value)
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub XamlParser_StartupHandlerOfAnApplicationClassNotInTheCodeLeavesTheHandlerStepRequired()
        Dim p As clsProject = OpenWpfApplication("Startup=""Application_Startup""")
        ' The Add Language-Selection Form dialog opens on the project; its steps are read and it is closed.
        Dim Steps As New List(Of String)
        ' A Windows Forms timer ticks through the message loop, so its handler can reach the
        ' dialog while ShowAddLanguageSelect is still running.
        Using Closer As New Timer With {.Interval = 300}
            AddHandler Closer.Tick, Sub()
                                        ' ToList copies the list first, because closing a form
                                        ' changes Application.OpenForms while it would still be
                                        ' enumerated.
                                        For Each F As frmAddLanguageSelect2 In Application.OpenForms.OfType(Of frmAddLanguageSelect2)().ToList()
                                            ' Each step is recorded as "ActionCode: InitialState",
                                            ' for example
                                            ' "ac_LangSelect_AddAppDefnStartupHandlerVB:
                                            ' asNotDone", which is the form the assertion below
                                            ' looks for.
                                            Steps.AddRange(DirectCast(F.bsActions.DataSource, IEnumerable(Of clsActionListItem)).Select(Function(a) a.ActionCode.ToString() & ": " & a.InitialState.ToString()))
                                            F.Close()
                                        Next
                                    End Sub
            Closer.Start()
            Using Dialog As New frmAddLanguageSelect2
                Dialog.ShowAddLanguageSelect(p, New clsXamlParser())
            End Using
        End Using
        Assert.Contains("ac_LangSelect_AddAppDefnStartupHandlerVB: asNotDone", Steps)
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub ProjectScan_TakesReswFilesOnlyFromTheFolderOfTheOriginalCulture()
        ' Two .resw files are listed: one under a folder named after the original culture, en-US,
        ' and one under Misc.
        File.WriteAllText(Path.Combine(mDir, "Store1.vbproj"),
            "<Project xmlns=""http://schemas.microsoft.com/developer/msbuild/2003""><PropertyGroup><RootNamespace>Store1</RootNamespace></PropertyGroup>" &
            "<ItemGroup><Content Include=""en-US\Resources.resw"" /><Content Include=""Misc\Misc.resw"" /></ItemGroup></Project>")
        For Each f As String In {"en-US\Resources.resw", "Misc\Misc.resw"}
            ' The include paths use backslashes, so they are converted to the platform separator
            ' before the folders and files are written. Each file holds only <root />.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(mDir, f.Replace("\"c, Path.DirectorySeparatorChar))))
            File.WriteAllText(Path.Combine(mDir, f.Replace("\"c, Path.DirectorySeparatorChar)), "<root />")
        Next
        Dim Dte As New VisualStudioHost.DteRoot(mDir)
        modGlobal.oDte = Dte
        Dim p As clsProject = OpenProject(Dte.Solution.Projects.Item(1))
        p.InitialiseFormsAndControls()
        ' Only the file in the en-US folder becomes a global resource, and Misc\Misc.resw is left
        ' out.
        Assert.Equal({"Resources.resw"}, p.FormsAndControls.GlobalResources.Select(Function(r) Path.GetFileName(r.MainPit.FileNames(0))))
        p.CloseDatabase()
    End Sub

    <Fact>
    Public Sub HtmlParser_FindsPageTextAndLabelTextAndHidesMlHidePart()
        File.WriteAllText(Path.Combine(mDir, "Web1.vbproj"),
            "<Project xmlns=""http://schemas.microsoft.com/developer/msbuild/2003""><PropertyGroup><RootNamespace>Web1</RootNamespace></PropertyGroup>" &
            "<ItemGroup><Content Include=""Default.aspx"" /><Compile Include=""Default.aspx.vb""><DependentUpon>Default.aspx</DependentUpon></Compile></ItemGroup></Project>")
        File.WriteAllText(Path.Combine(mDir, "Default.aspx.vb"), "Partial Class _Default" & vbCrLf & "End Class" & vbCrLf)
        ' The page holds a title, a paragraph with an inline <b> and extra spaces, an asp:Label
        ' with a Text attribute, and a server comment with MLHIDE in front of a second paragraph.
        File.WriteAllText(Path.Combine(mDir, "Default.aspx"),
            "<%@ Page Language=""VB"" %>" & vbCrLf &
            "<html><head><title>Start</title></head><body>" & vbCrLf &
            "  <p>Hello <b>big</b>   world</p>" & vbCrLf &
            "  <asp:Label ID=""lblName"" runat=""server"" Text=""Your name"" />" & vbCrLf &
            "  <%-- MLHIDE --%><p>Secret</p>" & vbCrLf &
            "</body></html>" & vbCrLf)
        Dim Dte As New VisualStudioHost.DteRoot(mDir)
        modGlobal.oDte = Dte
        modGlobal.oOutputPane = Dte.ToolWindows.OutputWindow.OutputWindowPanes.Add("MultiLang")
        Dim p As clsProject = OpenProject(Dte.Solution.Projects.Item(1))
        p.InitialiseFormsAndControls()
        Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName("Default.aspx")

        Dim Parser As New clsHtmlParser
        ' web.config is scanned before the page, and this same parser is later handed to the tool
        ' window.
        Parser.ScanWebConfig(p)
        Dim Nodes As New List(Of HtmlStringInfo)
        ' The lambda refers to its own variable, which is assigned before the first call. It lists
        ' every node depth-first, each parent before its children.
        Dim Walk As Action(Of HtmlStringInfo) = Sub(n)
                                                   Nodes.Add(n)
                                                   n.ChildNodes.ForEach(Walk)
                                               End Sub
        Walk(Parser.ScanHtmlFile(foc))
        Dim Texts = Nodes.Where(Function(n) n.AspNodeType = enumAspNodeType.Text).ToList()
        ' Inline tags stay inside the paragraph text and the three spaces become one. "Secret"
        ' still appears as a text node, but marked Hidden.
        Assert.Equal({"Hello <b>big</b> world", "Secret"}, Texts.Select(Function(n) n.Text))
        ' The line is counted from 1; the paragraph is on the page's third line.
        Assert.Equal(3, Texts(0).OuterPos.Line)
        Assert.Equal(enumHtmlStringType.Basic, Texts(0).StringType)
        Assert.Equal(enumHtmlStringType.Hidden, Texts(1).StringType)
        Dim Label As HtmlStringInfo = Nodes.Single(Function(n) n.AspNodeType = enumAspNodeType.AspTag AndAlso n.TagIs("Label"))
        Assert.Equal("lblName", Label.TagIdAttribute)
        Assert.Equal("Your name", Label.ChildNodes.Single().Text)
        ' The Label's text is a child node named after the attribute that holds it.
        Assert.Equal("Text", Label.ChildNodes.Single().AttributeName)
        ' The tool window makes grid rows of the page, each text with a string ID of the store.
        Dim Window As New ctlToolWindow
        Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' Both the field and the method are non-public, so reflection is used. Handing over the
        ' already-scanned parser keeps the web.config scan done above.
        GetType(ctlToolWindow).GetField("HtmlParser", Flags).SetValue(Window, Parser)
        Dim Component As clsLanguageGridRow = DirectCast(GetType(ctlToolWindow).GetMethod("ScanSingleHtmlFile", Flags).Invoke(Window, {foc}), clsLanguageGridRow)
        Dim Rows As New List(Of clsLanguageGridRow)
        GetTranslatableNodes(Component.Nodes, Rows)
        ' Rows are named after where their text comes from. The second plain text row repeats the
        ' name "Text" and becomes "Text#2", and only it is hidden.
        Assert.Equal({"Title", "Text", "lblName.Text", "Text#2"}, Rows.Select(Function(r) r.FullName))
        Assert.Equal({False, False, False, True}, Rows.Select(Function(r) r.IsHidden))
        ' Four distinct positive IDs mean each of the four rows got its own string ID in the
        ' store.
        Assert.Equal(4, Rows.Select(Function(r) r.StringId).Where(Function(id) id > 0).Distinct().Count())
        p.CloseDatabase()
    End Sub

End Class
