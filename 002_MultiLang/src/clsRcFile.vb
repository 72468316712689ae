' Reads a Windows resource script to import its languages and STRINGTABLE text into the project's
' translation store, merges a language-selection dialog and its symbols from an ini file, and
' scans the script's resource templates. ImportRcFileStrings walks the script line by line,
' following LANGUAGE statements and BEGIN/END nesting, and stores each string-table entry under
' the language in force. GetLanguagesFromRcFile instead matches every LANGUAGE statement in the
' whole text and registers unknown languages. The symbol map and header path are cleared at the
' start of each import, and the highest-ID fields are handed to clsResH by the header-editing
' methods.
Option Explicit On

Imports System.Text
Imports System.Text.RegularExpressions
Imports EnvDTE
Imports System.IO
Imports EnvDTE80


Partial Friend Class clsRcFile

#Region "constants"

    ''' <summary>
    ''' The marker is one above the largest 16-bit value, 65535, so no real string ID can equal it;
    ''' MinStringID and MaxStringID hold it until a value is recorded.
    ''' </summary>
    Public Const UNDEFINED_STRING_ID As Integer = 65536 ' LOWORD() takes first 16 bits

#End Region

#Region "member variables"

    Private ReadOnly mDelimiterSemiColon As Char() = {";"c}

    ''' <summary>
    ''' Matches a guard such as #if !defined(AFX_RESOURCE_DLL) || defined(AFX_TARG_ENU), with free
    ''' whitespace and any letter case, and captures the text after AFX_TARG_ ("ENU" here) in the
    ''' group "tag".
    ''' </summary>
    Private RegExResDll As New Regex("#if\s+!\s*defined\s*\(\s*AFX_RESOURCE_DLL\s*\)\s*\|\|\s*defined\s*\(\s*AFX_TARG_(?<tag>[^\s\)]+)\s*\)", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Maps a resource symbol name to its numeric value; it is rebuilt for each import and
    ''' consulted when a STRINGTABLE key is neither decimal nor 0x-hex.
    ''' </summary>
    Private mResourceHSymbols As SortedDictionary(Of String, Integer)
    Private mMLProject As clsProject
    Private mFullPath As String
    Private mInternalName As String
    Private mBlockList As List(Of BlockInfo)
    Private mInsertionPoint As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Resource templates keyed by string; ScanSingleRcFileEx visits them in sorted key order.
    ''' </summary>
    Private mResourceTemplates As SortedDictionary(Of String, ResourceTemplate)

    Private mFromTextInclude3 As String
    ''' <summary>
    ''' The highest resource and control ID names and values, with "" and -1 meaning none yet, are
    ''' passed to each clsResH; MergeSelectLanguageResource records the name of every symbol it
    ''' adds.
    ''' </summary>
    Private mHighestResourceIDName As String = ""
    Private mHighestResourceIDValue As Integer = -1
    Private mHighestControlIDName As String = ""
    Private mHighestControlIDValue As Integer = -1
    ''' <summary>
    ''' Header path exposed as HFile and given to clsResH; the import clears it before reading.
    ''' </summary>
    Private mFileContainingNext As String = ""
    ''' <summary>
    ''' Set to this script's path once a STRINGTABLE under a known language is met.
    ''' </summary>
    Private mStringTableRcFile As String = ""

    Private mMinStringID As Integer = UNDEFINED_STRING_ID
    Private mMaxStringID As Integer = UNDEFINED_STRING_ID

    ''' <summary>
    ''' A token is either a quoted string, with optional L prefix and "" as an escaped quote, or a
    ''' run with no whitespace, quote or comma; IDS_X, L"a ""b""" gives IDS_X and L"a ""b""".
    ''' </summary>
    Private RegExTokens As New Regex("(?:L?""(?:[^""]|"""")*"")|[^\s"",]+")
    Private RegExWhiteSpace As New Regex("\s+")
    ''' <summary>
    ''' Splits on commas outside quotes while keeping surrounding spaces: 1, "a,b" yields 1 and
    ''' "a,b".
    ''' </summary>
    Private RegExCommaTokens As New Regex("(?:(?:L?""(?:[^""]|"""")*"")|[^"",])+")

#End Region

#Region "constructor"

    ''' <summary>
    ''' Stores the project, path and internal name; the file is not read until a public method is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal MLProject As clsProject, ByVal RcFilePath As String, ByVal InternalName As String)
        mMLProject = MLProject
        mFullPath = RcFilePath
        mInternalName = InternalName
    End Sub

#End Region

#Region "public properties"

    Public ReadOnly Property FileName() As String
        Get
            Return mFullPath
        End Get
    End Property

    Public ReadOnly Property InternalName() As String
        Get
            Return mInternalName
        End Get
    End Property

    Public ReadOnly Property HFile() As String
        Get
            Return mFileContainingNext
        End Get
    End Property

    ''' <summary>
    ''' Smallest string ID met across imports; the setter lets a caller reset or seed it, and the
    ''' import only lowers it once it leaves UNDEFINED_STRING_ID.
    ''' </summary>
    Public Property MinStringID() As Integer
        Get
            Return mMinStringID
        End Get
        Set(ByVal Value As Integer)
            mMinStringID = Value
        End Set
    End Property

    Public Property MaxStringID() As Integer
        Get
            Return mMaxStringID
        End Get
        Set(ByVal Value As Integer)
            mMaxStringID = Value
        End Set
    End Property

#End Region

#Region "public methods"

    ''' <summary>
    ''' A small state machine: the current language starts as the project's original language, a
    ''' LANGUAGE statement at file level becomes the default that is restored whenever nesting
    ''' returns to level 0, and lines inside a STRINGTABLE block are parsed as "key text".
    ''' LanguageAdded is only ever set True, so the caller must start it False.
    ''' </summary>
    Public Sub ImportRcFileStrings(ByRef LanguageAdded As Boolean)

        Dim tr As ITranslationStore = mMLProject.TranslationStore
        Dim storedText As String = Nothing
        Dim cancelled As Boolean = False

        spProgressGlobal.Text = String.Format(ml_string(1406, "Importing strings from {0}"), Path.GetFileName(mFullPath))

        Log("Reading resource strings from {0}", mFullPath)

        SaveFileIfOpen(mFullPath)

        Dim ins As StreamReader
        Try
            ' Without a byte-order mark the system ANSI code page is used; a UTF-8 or UTF-16 mark
            ' overrides it. If opening fails the failure is only logged, and the import reads
            ' nothing.
            ins = New StreamReader(mFullPath, Encoding.Default, True)
        Catch ex As Exception
            Log("Failed to open file {0}", mFullPath)
            ins = Nothing
        End Try

        ' Reset even when the file could not be opened, so symbols from a previously imported file
        ' never resolve keys here.
        mResourceHSymbols = New SortedDictionary(Of String, Integer)
        mFileContainingNext = ""

        Try
        If Not ins Is Nothing Then

            Dim line As String
            Dim trimmedLine As String
            Dim section As String
            Dim token As String()
            Dim tokenIsString As Boolean
            Dim newLangId As Integer
            Dim newCiLang As Globalization.CultureInfo = Nothing

            Dim currentLang As MyCultureInfo = Nothing
            Dim currentLocaleName As String = Nothing
            Dim currentLocaleNameOrNothing As String = Nothing
            Dim currentParentTag As String = Nothing

            Dim savedLangID As Integer
            Dim savedLang As MyCultureInfo = Nothing
            Dim savedCiLang As Globalization.CultureInfo = Nothing
            Dim savedLocaleNameOrNothing As String = Nothing
            Dim savedParentTag As String = Nothing
            Dim savedLocaleName As String = Nothing

            Dim currentSectionTag As String

            Dim langChanging As Boolean = False
            Dim level As Integer = 0

            Dim IsStringtableSection As Boolean

            Dim newID As Integer
            Dim valueSuccess As Boolean

            Dim key As String
            Dim valueString As String

            Dim currentText As String
            Dim sid As IStringID

            Dim addStatus As ITranslationStore.AddTranslationStatus

            currentLang = mMLProject.OriginalLanguage
            newCiLang = currentLang.CultureInfo
            newLangId = newCiLang.LCID
            currentLocaleName = newCiLang.Name
            currentLocaleNameOrNothing = currentLocaleName
            currentParentTag = currentLocaleName
            ' The saved copies hold the file-level language that each END returning to level 0
            ' restores.
            savedLangID = newLangId
            savedLang = currentLang
            savedCiLang = newCiLang
            savedLocaleNameOrNothing = currentLocaleNameOrNothing
            savedParentTag = currentParentTag
            savedLocaleName = currentLocaleName

            Do
                line = ins.ReadLine()

                If Not line Is Nothing AndAlso line.Length > 0 Then
                    trimmedLine = line.TrimStart()
                    If trimmedLine.Length > 0 Then
                        ' Splits only once, into the first word and the rest: IDS_HELLO   "Hello
                        ' world" gives IDS_HELLO and "Hello world", keeping inner spaces.
                        token = RegExWhiteSpace.Split(trimmedLine, 2)
                        If Not token Is Nothing AndAlso token.Length > 0 AndAlso token(0).Length > 0 Then

                            section = token(0)

                            If section = "#include" Then

                                Dim FileName As String

                                ' Drops the first and last character, so both "resource.h" and
                                ' <afxres.h> yield the bare name; only names ending in lowercase
                                ' .h are scanned.
                                FileName = token(1).Substring(1, token(1).Length - 2) 'strip quotes

                                If FileName.EndsWith(".h") Then
                                    ScanIncludeFile(FileName)
                                End If

                            ElseIf section = "LANGUAGE" Then

                                If token.Length > 1 Then

                                    valueString = token(1)
                                    ' LANGUAGE LANG_GERMAN, SUBLANG_GERMAN leaves "LANG_GERMAN,
                                    ' SUBLANG_GERMAN" in token(1); replacing the comma and
                                    ' splitting again gives LANG_GERMAN and SUBLANG_GERMAN, and
                                    ' only the first two pieces are used.
                                    valueString = valueString.Replace(",", " ")
                                    token = RegExWhiteSpace.Split(valueString)

                                    If Not token Is Nothing AndAlso token.Length > 0 Then

                                        'might be redundant
                                        LcidAndCultureForLangSubLang(token(0), token(1), newLangId, newCiLang)

                                        ' An LCID of 0 means the pair could not be resolved; with
                                        ' no current language, STRINGTABLE blocks are ignored
                                        ' until the saved language is restored.
                                        If newLangId = 0 Then
                                            currentLang = Nothing
                                        Else
                                            Dim newLanguageDisplayName As String = newCiLang.DisplayName
                                            currentLocaleNameOrNothing = newCiLang.Name
                                            ' Reuses the project's language for this LCID, or
                                            ' creates it and registers it in the project database,
                                            ' reporting the addition through LanguageAdded.
                                            currentLang = mMLProject.Languages.GetByLCID(newLangId)
                                            If currentLang Is Nothing Then
                                                currentLang = New MyCultureInfo(newCiLang)
                                                mMLProject.Languages.AddToPdb(currentLang, mMLProject.TranslationStore)
                                                LanguageAdded = True
                                            End If
                                            ' For a specific culture such as de-AT the parent tag
                                            ' is "de", but it is blanked when the parent is not in
                                            ' the translation store; neutral cultures and cultures
                                            ' directly under the invariant culture get no parent.
                                            If newCiLang.IsNeutralCulture OrElse newCiLang.Parent Is Globalization.CultureInfo.InvariantCulture Then
                                                currentParentTag = ""
                                            Else
                                                currentParentTag = newCiLang.Parent.Name
                                                If tr.GetLanguage(currentParentTag) Is Nothing Then
                                                    currentParentTag = ""
                                                End If
                                            End If
                                        End If
                                    End If
                                    ' langChanging is True only between a DIALOG, MENU or similar
                                    ' header at level 0 and its closing END, so a LANGUAGE line
                                    ' there applies to that one resource and does not replace the
                                    ' file-level default.
                                    If Not langChanging Then
                                        savedLangID = newLangId
                                        savedLang = currentLang
                                        savedCiLang = newCiLang
                                        savedLocaleNameOrNothing = currentLocaleNameOrNothing
                                        savedParentTag = currentParentTag
                                        savedLocaleName = currentLocaleName
                                    End If
                                    If langChanging Then
                                    End If
                                End If

                            ElseIf section = "STRINGTABLE" Then

                                ' A STRINGTABLE under an unresolved language leaves
                                ' IsStringtableSection False, so its entries fall through to the
                                ' resource-header branch and are not imported.
                                If Not currentLang Is Nothing Then

                                    IsStringtableSection = True
                                    mStringTableRcFile = mFullPath

                                End If

                            ElseIf section = "BEGIN" OrElse section = "{" Then
                                ' BEGIN and { count alike, as do END and }; an END with no open
                                ' block is ignored so the level never goes negative.
                                level += 1
                            ElseIf section = "END" OrElse section = "}" Then
                                If level > 0 Then
                                    level -= 1
                                    ' Returning to level 0 closes the top-level block, ends any
                                    ' string table and per-resource language, and restores the
                                    ' file-level language.
                                    If level = 0 Then
                                        langChanging = False
                                        IsStringtableSection = False
                                        newLangId = savedLangID
                                        currentLang = savedLang
                                        newCiLang = savedCiLang
                                        currentLocaleNameOrNothing = savedLocaleNameOrNothing
                                        currentParentTag = savedParentTag
                                        currentLocaleName = savedLocaleName
                                    End If
                                End If
                            ElseIf IsStringtableSection Then

                                ' Any line inside a string table other than BEGIN or END is taken
                                ' as an entry whose first word is the ID or symbol.
                                [key] = token(0)

                                Dim IsResourceName As Boolean = False

                                If token.Length > 1 Then
                                    valueString = token(1)
                                Else
                                    valueString = ""
                                End If

                                ' Handles an entry whose text stands alone on the following line;
                                ' that line is consumed here, so the loop does not see it again.
                                If valueString.Length = 0 AndAlso Not ins.EndOfStream Then
                                    valueString = ins.ReadLine().Trim()
                                End If

                                ' Strips the surrounding quotes: "Hello" gives Hello, while ""
                                ' (length 2) or shorter leaves empty text; the remainder is
                                ' unescaped by the .rc rules.
                                If valueString.Length > 2 Then
                                    currentText = valueString.Substring(1, valueString.Length - 2)
                                    currentText = UnEscape(currentText, enumProgrammingLanguage.clRCFile, False)
                                Else
                                    currentText = ""
                                End If

                                ' "0x1F" parses as hex to 31 and "101" as decimal to 101; anything
                                ' else fails both and is tried as a symbol.
                                If [key].ToLower().StartsWith("0x") Then
                                    valueSuccess = Integer.TryParse([key].Substring(2), Globalization.NumberStyles.HexNumber, Nothing, newID)
                                Else
                                    valueSuccess = Integer.TryParse([key], newID)
                                End If

                                ' A symbolic key such as IDS_HELLO is resolved through the header
                                ' symbols and flagged so its name is stored with the ID; an
                                ' unknown symbol is logged and the entry skipped.
                                If Not valueSuccess Then
                                    If mResourceHSymbols.ContainsKey([key]) Then
                                        newID = mResourceHSymbols([key])
                                        valueSuccess = True
                                        IsResourceName = True
                                    Else
                                        Log("Unknown resource symbol {0}", [key])
                                    End If
                                End If

                                If valueSuccess Then
                                    ' The first valid ID replaces the marker, later ones only
                                    ' lower it: keys 105, 101, 110 leave 101.
                                    If mMinStringID = UNDEFINED_STRING_ID Then
                                        mMinStringID = newID
                                    Else
                                        mMinStringID = Math.Min(mMinStringID, newID)
                                    End If
                                    ' The string ID must exist in the store before text is
                                    ' attached to it.
                                    sid = mMLProject.TranslationStore.GetStringID(newID)
                                    If sid Is Nothing Then
                                        Log("Adding new StringID {0} to project database", newID)
                                        mMLProject.TranslationStore.NewStringID(newID)
                                    End If
                                    If IsResourceName Then
                                        mMLProject.TranslationStore.SetResourceName(newID, [key])
                                    End If

                                    ' Fetches the stored text for this ID and language, with the
                                    ' parent tag for fallback, into storedText.
                                    tokenIsString = GetTextForStringID(newID, currentLocaleNameOrNothing, currentParentTag, currentLocaleName, storedText)

                                    ' Writes only when no text is stored or it differs, so
                                    ' re-importing an unchanged script leaves the store untouched;
                                    ' OrElse keeps the stale storedText from being compared when
                                    ' nothing was found.
                                    If Not tokenIsString OrElse currentText <> storedText Then

                                        ' Text in the original language is stored as the original;
                                        ' any other language is stored as an imported
                                        ' localization.
                                        If currentLang Is mMLProject.OriginalLanguage Then

                                            addStatus = mMLProject.StoreText(newID, currentLang, currentText, ITranslation.enumTranslationStatus.tsOriginalText)

                                        Else

                                            If Not cancelled Then

                                                addStatus = mMLProject.StoreText(newID, currentLang, currentText, ITranslation.enumTranslationStatus.tsImportedLocalization)

                                                ' Once a localization store reports Cancelled, the
                                                ' latch skips every later localization in this file,
                                                ' while original-language text is still stored.
                                                If addStatus = ITranslationStore.AddTranslationStatus.Cancelled Then
                                                    cancelled = True
                                                End If

                                            End If

                                        End If
                                    End If
                                End If

                            Else

                                ' Outside string tables the second word names the resource type:
                                ' IDD_ABOUT DIALOGEX 0, 0, 170, 62 gives DIALOGEX.
                                If token.Length > 1 Then
                                    token = RegExWhiteSpace.Split(token(1))

                                    currentSectionTag = token(0)
                                    If currentSectionTag = "DIALOG" OrElse currentSectionTag = "DIALOGEX" OrElse currentSectionTag = "MENU" OrElse currentSectionTag = "MENUEX" OrElse currentSectionTag = "ACCELERATORS" OrElse currentSectionTag = "RCDATA" OrElse currentSectionTag = "TOOLBAR" Then
                                        If level = 0 Then
                                            langChanging = True
                                        End If
                                    End If

                                End If

                            End If

                        End If
                    End If
                End If
            Loop While Not line Is Nothing
        End If

        Finally
        ' Runs even if parsing throws, so the reader is released on every path.
        If Not ins Is Nothing Then
            ins.Close()
            ins.Dispose()
            ins = Nothing
        End If
        End Try

    End Sub

    ''' <summary>
    ''' Scans the whole text with one regex, ignoring nesting and conditional blocks, and registers
    ''' each LANGUAGE pair whose LCID is not yet in the project.
    ''' </summary>
    Public Sub GetLanguagesFromRcFile(ByRef LanguageAdded As Boolean)

        ' Each part may be a LANG_ or SUBLANG_ symbol, decimal or 0x-hex, and the sublanguage must
        ' be followed by whitespace; LANGUAGE LANG_ENGLISH, SUBLANG_ENGLISH_US then a line break
        ' gives those two names.
        Dim langRegEx As New Regex("LANGUAGE\s+(?<lang>(LANG_[^\s,]+)|([0-9]+)|(0x[0-9a-fA-F]+))\s*,\s*(?<sublang>(SUBLANG_[^\s]+)|([0-9]+)|(0x[0-9a-fA-F]+))\s")

        Dim ins As StreamReader
        Dim LanguageDefinitions As String
        Dim rcLangName As String
        Dim rcSubLangName As String
        Dim langGroup, subLangGroup As Group
        Dim MatchCollection As MatchCollection
        Dim match As Match

        Log("Fetching languages from {0}", mFullPath)
        Try
            ins = New StreamReader(mFullPath, Encoding.Default, True)
        Catch ex As Exception
            Log("Failed to open file {0}", mFullPath)
            ins = Nothing
        End Try

        If Not ins Is Nothing Then

            LanguageDefinitions = ins.ReadToEnd()

            MatchCollection = langRegEx.Matches(LanguageDefinitions)

            Dim LangID As Integer

            Dim newLang As System.Globalization.CultureInfo

            For Each match In MatchCollection

                langGroup = match.Groups("lang")
                subLangGroup = match.Groups("sublang")

                rcLangName = langGroup.Value
                rcSubLangName = subLangGroup.Value

                newLang = Nothing

                LcidAndCultureForLangSubLang(rcLangName, rcSubLangName, LangID, newLang)

                ' An LCID of 0 means the pair was not resolved, and such statements are skipped.
                If Not LangID = 0 Then
                    Dim newLangAdd As New MyCultureInfo(newLang)
                    If Not mMLProject.Languages.ExistsByLCID(LangID) Then
                        mMLProject.Languages.AddToPdb(newLangAdd, mMLProject.TranslationStore)
                        LanguageAdded = True
                        ' set default original language
                        If mMLProject.Languages.Count = 1 Then
                            mMLProject.ProjectInfo.SetStringAttribute("OriginalLanguageIetfTag", newLang.Name)
                        End If
                    End If
                End If
            Next
        End If

        If Not ins Is Nothing Then
            ins.Close()
            ins.Dispose()
            ins = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the header through clsResH with the current highest IDs, removes IDC_STATIC usage when
    ''' the script contains it, and saves the header in either case.
    ''' </summary>
    Public Sub RemoveIdcStaticInFile_2()
        Using ResH As New clsResH(mFileContainingNext, mHighestResourceIDName, mHighestResourceIDValue, mHighestControlIDName, mHighestControlIDValue)

            If IdcStaticInFile() Then

                RemoveIdcStaticInFile(ResH)

            End If

            ResH.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Reads an ini file whose [SYMBOLS] lines add resource IDs (IDR_, IDD_) or control IDs (IDC_)
    ''' to the header, and whose [DIALOG] lines are collected verbatim and inserted into the script
    ''' as one block.
    ''' </summary>
    Public Sub MergeSelectLanguageResource(ByVal IniFilePath As String)
        Dim Token As String
        Dim sr As StreamReader = Nothing
        Dim regexIniSectionHeading As Regex
        Dim DialogLineBuffer As StringBuilder
        Dim MatchCollection As MatchCollection
        Dim name As Group
        Dim NameString As String
        Dim HasSymbols As Boolean
        Dim HasDialog As Boolean
        Dim CurrentSection As enumSection

        ' Unanchored and case-insensitive: "  [ Symbols ]" gives Symbols, and any line containing
        ' a bracketed word counts as a heading, so dialog text must not contain one.
        regexIniSectionHeading = New Regex("\s*\[\s*(?<name>[^\s\[\]]+)\s*\]", RegexOptions.IgnoreCase)

        Dim SelectLanguageString As String

        HasSymbols = False
        HasDialog = False

        CurrentSection = enumSection.None

        Dim [Continue] As Boolean = True

        DialogLineBuffer = New StringBuilder()

        Using ResH As New clsResH(mFileContainingNext, mHighestResourceIDName, mHighestResourceIDValue, mHighestControlIDName, mHighestControlIDValue)

            If [Continue] Then
                Try
                    sr = New StreamReader(IniFilePath, Encoding.Default, True)
                Catch ex As Exception
                    sr = Nothing
                    [Continue] = False
                    ' With the ini unreadable, parsing and dialog insertion are skipped, but the
                    ' header is still saved below.
                    clsMessage.ShowMessage(String.Format(ml_string(1564, "Failed to open ini-file {0}"), IniFilePath), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End Try
            End If

            Try
            If [Continue] Then

                Do
                    SelectLanguageString = sr.ReadLine()

                    If Not SelectLanguageString Is Nothing Then

                        MatchCollection = regexIniSectionHeading.Matches(SelectLanguageString)

                        If MatchCollection.Count = 0 Then

                            Select Case CurrentSection

                                Case enumSection.Symbols

                                    Token = SelectLanguageString.Trim()

                                    ' The prefix test ignores case through ToUpper, but the symbol
                                    ' is added exactly as written; other lines in [SYMBOLS] are
                                    ' ignored.
                                    If Token.ToUpper().StartsWith("IDR_") OrElse Token.ToUpper().StartsWith("IDD_") Then
                                        ResH.NewResourceIDWithSymbol(Token, mHighestResourceIDValue)
                                        mHighestResourceIDName = Token
                                    ElseIf Token.ToUpper().StartsWith("IDC_") Then
                                        ResH.NewControlID(Token, mHighestControlIDValue)
                                        mHighestControlIDName = Token
                                    End If

                                Case enumSection.Dialog
                                    ' Dialog lines, blank ones included, are kept unchanged with a
                                    ' line break after each.
                                    DialogLineBuffer.AppendLine(SelectLanguageString)
                            End Select

                        Else

                            name = MatchCollection(0).Groups("name")

                            NameString = name.Value

                            Select Case NameString.ToUpper()
                                Case "SYMBOLS"
                                    CurrentSection = enumSection.Symbols
                                    HasSymbols = True
                                Case "DIALOG"
                                    CurrentSection = enumSection.Dialog
                                    HasDialog = True
                                Case Else
                                    ' Any other heading stops collection until a known heading
                                    ' appears.
                                    CurrentSection = enumSection.None
                            End Select

                        End If

                    End If
                Loop While Not SelectLanguageString Is Nothing

                ' Missing sections only trigger a notice; whatever was collected is still applied.
                If Not (HasSymbols AndAlso HasDialog) Then
                    Token = ml_string(1565, "The following sections are missing in the SelectLanguage.ini file:")
                    If Not HasSymbols Then
                        Token &= ControlChars.NewLine + "[SYMBOLS]"
                    End If
                    If Not HasDialog Then
                        Token &= ControlChars.NewLine + "[DIALOG]"
                    End If
                    clsMessage.ShowMessage(Token, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
                End If
            End If

            ' Inserted before the Finally closes the reader, and only when at least one dialog
            ' line was collected.
            If [Continue] AndAlso DialogLineBuffer.Length > 0 Then
                InsertDialogResource(DialogLineBuffer.ToString())
            End If

            Finally
            If Not sr Is Nothing Then
                sr.Close()
                sr.Dispose()
                sr = Nothing
            End If
            End Try

            ResH.Save()
        End Using
    End Sub

    ''' <summary>
    ''' The order matters: the script is saved if open, checked for conditional compilation, parsed
    ''' into templates, and then each template is scanned for the given component.
    ''' </summary>
    Public Sub ScanSingleRcFileEx(ByVal ComponentName As String)

        spProgressGlobal.Text = String.Format("Scanning dialogs and menus in {0}", Path.GetFileName(mFullPath))

        Log("Scanning resource file {0}", mFullPath)

        SaveFileIfOpen(mFullPath)

        DetectConditionalCompilation(mFullPath)

        GetTemplatesFromRcFile(mFullPath)

        Dim templ As ResourceTemplate

        For Each templ In mResourceTemplates.Values

            Call ScanRcTemplate(ComponentName, templ)

        Next

    End Sub

#End Region

End Class
