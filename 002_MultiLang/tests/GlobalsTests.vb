Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Resources
Imports MultiLang

' The add-in keeps its state in globals (modGlobal, MlRuntime); tests that set them (LogFile, the UI
' language, AddInSettings) must not run at the same time as tests that use them.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class GlobalsTests

    <Fact>
    Public Sub MlString_ShowsTheChosenLanguageElseTheGivenText()
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "mlui-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        ' The resource file is named for the neutral culture de and holds one entry under key "7";
        ' disposing the writer writes the file.
        Using w As New ResXResourceWriter(Path.Combine(Dir, "MultiLang.de.resx"))
            w.AddResource("7", "Sieben")
        End Using
        Dim Raised As Integer = 0
        ' Counts LanguageChanged events: the two SetLanguage calls below must raise exactly two.
        Dim Handler As New Global.MlRuntime.MlRuntime.LanguageChangedEventHandler(Sub() Raised += 1)
        AddHandler Global.MlRuntime.MlRuntime.LanguageChanged, Handler
        Try
            ' With LanguageDirectory set to the folder, de appears among the available cultures.
            Global.MlRuntime.MlRuntime.LanguageDirectory = Dir
            Assert.Contains(CultureInfo.GetCultureInfo("de"), Global.MlRuntime.MlRuntime.AvailableCultures())

            ' de-AT has no file of its own: the neutral de file serves it.
            Global.MlRuntime.MlRuntime.SetLanguage(CultureInfo.GetCultureInfo("de-AT"))
            Assert.Equal("Sieben", ml_string(7, "Seven"))
            ' There is no entry for 8, so the given text comes back.
            Assert.Equal("Eight", ml_string(8, "Eight"))

            Global.MlRuntime.MlRuntime.SetLanguage(Global.MlRuntime.MlRuntime.OriginalCulture)
            Assert.Equal("Seven", ml_string(7, "Seven"))
            Assert.Equal(2, Raised)
        Finally
            RemoveHandler Global.MlRuntime.MlRuntime.LanguageChanged, Handler
            ' The handler and the directory are reset even when an assert fails, so later tests
            ' see no extra language.
            Global.MlRuntime.MlRuntime.LanguageDirectory = Nothing
            Directory.Delete(Dir, True)
        End Try
    End Sub

    <Theory>
    <InlineData(enumProgrammingLanguage.clVisualBasic, False)>
    <InlineData(enumProgrammingLanguage.clCSharp, False)>
    <InlineData(enumProgrammingLanguage.clCSharp, True)>
    <InlineData(enumProgrammingLanguage.clCpp, False)>
    <InlineData(enumProgrammingLanguage.clJavascript, False)>
    <InlineData(enumProgrammingLanguage.clRCFile, False)>
    <InlineData(enumProgrammingLanguage.clExcelExport, False)>
    Public Sub UnEscape_ReversesEscape(ByVal Language As enumProgrammingLanguage, ByVal IsVerbatim As Boolean)
        ' Holds a quote, a backslash followed by the letter n, a tab, CRLF, a control character
        ' right before the digit 7, and non-ASCII characters; each language and verbatim mode must
        ' give the text back exactly.
        Dim Text As String = "Say ""hi"" \n" & vbTab & "x" & vbCrLf & ChrW(7) & "7 ä€"
        Assert.Equal(Text, UnEscape(Escape(Text, Language, IsVerbatim), Language, IsVerbatim))
    End Sub

    <Fact>
    Public Sub Escape_WritesEachLanguagesLiteral()
        Dim Text As String = "a""b\" & vbCrLf & ChrW(7) & "7"
        Assert.Equal("a""""b\" & vbCrLf & ChrW(7) & "7", Escape(Text, enumProgrammingLanguage.clVisualBasic, False))
        Assert.Equal("a\""b\\\r\n\u00077", Escape(Text, enumProgrammingLanguage.clCSharp, False))
        ' An octal sequence always has three digits, so the following "7" is not taken into it.
        Assert.Equal("a\""b\\\r\n\0077", Escape(Text, enumProgrammingLanguage.clCpp, False))
        ' EscapeRc doubles quotes as Visual Basic does but escapes backslash, CRLF and control
        ' characters as C++ does.
        Assert.Equal("a""""b\\\r\n\0077", EscapeRc(Text))
        ' \x41 is read as a hex escape; the unknown \q is kept as it stands.
        Assert.Equal("A\q", UnEscape("\x41\q", enumProgrammingLanguage.clCpp, False))
    End Sub

    <Fact>
    Public Sub Log_WritesFormattedAndPlainLinesToTheLogFile()
        Dim FileName As String = Path.GetTempFileName()
        Dim Previous As StreamWriter = LogFile
        Try
            LogFile = New StreamWriter(FileName)
            ' With arguments the text is a format pattern: {0} and {1} become 3 and 4.
            Log("Scanned {0} of {1}", 3, 4)
            ' Without arguments the text is not a format pattern.
            Log("Braces {stay}")
            LogFile.Close()
            ' Each Log call writes exactly one line.
            Assert.Equal(New String() {"Scanned 3 of 4", "Braces {stay}"}, File.ReadAllLines(FileName))
        Finally
            LogFile = Previous
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub EnumDescConverter_NamesAnAliasedValueByItsBrowsableMember()
        Dim Converter As TypeConverter = TypeDescriptor.GetConverter(GetType(clsAddInSettings.enumGbdConnectionMode))
        ' DefaultMode converts to the text of its browsable member; only three standard values are
        ' offered.
        Assert.Equal("SQL Server Compact", Converter.ConvertToString(clsAddInSettings.enumGbdConnectionMode.DefaultMode))
        Assert.Equal(3, Converter.GetStandardValues().Count)
        Assert.Equal(clsAddInSettings.enumGbdConnectionMode.ConnectionString, Converter.ConvertFromString("Connection string"))
    End Sub

    <Fact>
    Public Sub AddInSettings_FirstRunShowsEscapeSequences()
        ' Version 8 has a settings key of its own that no other test uses; deleting it is a first run.
        Dim Key As String = New clsAddInSettings(8).RegKeySettings
        ' With False as the second argument, a missing key throws no exception, so the delete
        ' works whether or not the key exists.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        Try
            Assert.Equal(clsAddInSettings.DisplayEscapeSequences.EscapeSequences, New clsAddInSettings(8).ShowEscapeSequences)
        Finally
            ' Deleted again so the test leaves no key behind.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        End Try
    End Sub

    <Fact>
    Public Sub SetAndClearEnabled_SwitchOnlyTranslatableRows()
        Dim nt As enumNodeType = enumNodeType.ntSimplePropertyDisabled
        SetEnabled(nt)
        ' The disabled kind becomes its enabled kind and back again.
        Assert.Equal(enumNodeType.ntSimpleProperty, nt)
        ClearEnabled(nt)
        Assert.Equal(enumNodeType.ntSimplePropertyDisabled, nt)
        nt = enumNodeType.ntControl
        SetEnabled(nt)
        ' A control row is not a translatable kind, so SetEnabled leaves it as it was.
        Assert.Equal(enumNodeType.ntControl, nt)
    End Sub

End Class
