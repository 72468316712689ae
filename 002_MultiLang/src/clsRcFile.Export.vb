Option Explicit On

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Export of the string tables, the per-language files, language sections, the resource header,
''' and the reading of dialog and menu templates.
''' </summary>
Partial Friend Class clsRcFile

    ''' <summary>
    ''' A #define of a decimal or hex number, e.g. `#define IDD_ABOUTBOX  100`.
    ''' </summary>
    Private Shared ReadOnly RegExDefine As New Regex("^\s*#define\s+(?<name>\w+)\s+(?<value>0[xX][0-9a-fA-F]+|-?[0-9]+)\b", RegexOptions.Multiline)
    Private Shared ReadOnly RegExIfDirective As New Regex("^\s*#\s*if")
    Private Shared ReadOnly RegExEndIfDirective As New Regex("^\s*#\s*endif\b")
    ''' <summary>
    ''' A path to the localized MFC resources, e.g. `l.deu\` in `#include "l.deu\afxres.rc"`.
    ''' </summary>
    Private Shared ReadOnly RegExMfcLocalizedDir As New Regex("l\.[a-z]{3}\\(?=afx\w*\.rc)", RegexOptions.IgnoreCase)

#Region "Export"

    ''' <summary>
    ''' Rewrites this file with the string table and the translated dialogs and menus of every
    ''' project language.
    ''' </summary>
    Public Sub ExportRcStringsToFile()
        Dim DisabledIDs As ICollection(Of Integer) = Nothing
        Dim IDList As List(Of Integer) = StringTableIDs(DisabledIDs)
        ExportRcStringsCommon(mFullPath, Nothing, IDList, DisabledIDs)
    End Sub

    ''' <summary>
    ''' Writes one file per project language beside this one (app.rc gives app_de-DE.rc), each with
    ''' that language only. A language file is made from this file the first time; the dialogs and
    ''' menus missing in it are written from this file's templates.
    ''' </summary>
    Public Sub ExportRcStringsToMultipleFiles()
        Dim DisabledIDs As ICollection(Of Integer) = Nothing
        Dim IDList As List(Of Integer) = StringTableIDs(DisabledIDs)
        DetectConditionalCompilation(mFullPath)
        GetTemplatesFromRcFile(mFullPath)
        For Each mci As MyCultureInfo In mMLProject.Languages
            ExportRcStringsCommon(LanguageFileName(mci.IetfTag), mci.CultureInfo, IDList, DisabledIDs)
        Next
    End Sub

    ''' <summary>
    ''' From one file with every language to one file per language: the language files are
    ''' written, then the sections of the other languages are taken out of this file.
    ''' </summary>
    Public Sub ConvertToMultipleRcFiles()
        ExportRcStringsToMultipleFiles()
        For Each mci As MyCultureInfo In mMLProject.Languages
            If Not mMLProject.IsOriginalLanguage(mci) AndAlso LanguageInFile(mci.IetfTag) Then
                RemoveLanguageFromFile(mci.IetfTag)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Back to one file with every language: the languages are written into this file again. The
    ''' language files are left on disk.
    ''' </summary>
    Public Sub ConvertToSingleRcFiles()
        ExportRcStringsToFile()
    End Sub

    Private Function LanguageFileName(ByVal IetfTag As String) As String
        Return Path.Combine(Path.GetDirectoryName(mFullPath), Path.GetFileNameWithoutExtension(mFullPath) & "_" & IetfTag & ".rc")
    End Function

    ''' <summary>
    ''' The IDs the STRINGTABLE of this file is to hold, ascending: the ones it holds now and those
    ''' of the enabled source code rows (of all grids with MfcAllStringsInStringTable) that belong
    ''' to this file. DisabledIDs gets the IDs whose rows are all disabled; they are written in the
    ''' original language.
    ''' </summary>
    Private Function StringTableIDs(ByRef DisabledIDs As ICollection(Of Integer)) As List(Of Integer)
        Dim IDs As New SortedDictionary(Of Integer, Boolean)
        Dim FileIDs As List(Of Integer) = ReadStringTableIDs()
        For Each ID As Integer In FileIDs
            IDs(ID) = True
        Next
        Dim Rows As New List(Of clsLanguageGridRow)
        If mMLProject.RootNodeSource IsNot Nothing Then GetTranslatableNodes(mMLProject.RootNodeSource.Nodes, Rows)
        If modGlobal.AddInSettings.MfcAllStringsInStringTable Then
            If mMLProject.RootNodeControls IsNot Nothing Then GetTranslatableNodes(mMLProject.RootNodeControls.Nodes, Rows)
            If mMLProject.RootNodeResources IsNot Nothing Then GetTranslatableNodes(mMLProject.RootNodeResources.Nodes, Rows)
        End If
        Dim Enabled As New HashSet(Of Integer)
        Dim Disabled As New HashSet(Of Integer)
        For Each Row As clsLanguageGridRow In Rows
            If Row.StringId <> -1 AndAlso Row.MLProject Is mMLProject AndAlso OwnsStringID(Row.StringId) Then
                If IsEnabled(Row.NodeType) Then
                    Enabled.Add(Row.StringId)
                    IDs(Row.StringId) = True
                Else
                    Disabled.Add(Row.StringId)
                End If
            End If
        Next
        Disabled.ExceptWith(Enabled)
        DisabledIDs = Disabled
        Return New List(Of Integer)(IDs.Keys)
    End Function

    Private Function InStringIDRange(ByVal ID As Integer) As Boolean
        Return (mMinStringID = UNDEFINED_STRING_ID OrElse ID >= mMinStringID) AndAlso _
               (mMaxStringID = UNDEFINED_STRING_ID OrElse ID <= mMaxStringID)
    End Function

    ''' <summary>
    ''' An ID belongs to the file whose range holds it; one in no range belongs to the first file.
    ''' </summary>
    Private Function OwnsStringID(ByVal ID As Integer) As Boolean
        If InStringIDRange(ID) Then Return True
        Dim Files As List(Of clsRcFile) = mMLProject.RcUtil.RcFiles
        If Files Is Nothing OrElse Files.Count = 0 OrElse Files(0) IsNot Me Then Return False
        For Each RcFile As clsRcFile In Files
            If RcFile.InStringIDRange(ID) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The IDs of the entries of the STRINGTABLEs of this file; symbols are resolved through the
    ''' included headers.
    ''' </summary>
    Private Function ReadStringTableIDs() As List(Of Integer)
        Dim IDs As New List(Of Integer)
        Dim Lines As List(Of String) = ReadLines(mFullPath)
        If Lines Is Nothing Then Return IDs
        Dim ReadHeaders As Boolean = (mResourceHSymbols Is Nothing)
        If ReadHeaders Then mResourceHSymbols = New SortedDictionary(Of String, Integer)
        Dim InTable As Boolean = False
        Dim Level As Integer = 0
        For Each Line As String In Lines
            Dim Tokens As MatchCollection = RegExTokens.Matches(Line)
            If Tokens.Count = 0 Then Continue For
            Dim First As String = Tokens(0).Value
            If ReadHeaders AndAlso First = "#include" AndAlso Tokens.Count > 1 AndAlso Tokens(1).Value.EndsWith(".h""") Then
                ScanIncludeFile(Tokens(1).Value.Trim(""""c))
            ElseIf First = "STRINGTABLE" Then
                InTable = True
            ElseIf First = "BEGIN" OrElse First = "{" Then
                Level += 1
            ElseIf First = "END" OrElse First = "}" Then
                If Level > 0 Then Level -= 1
                If Level = 0 Then InTable = False
            ElseIf InTable AndAlso Level > 0 AndAlso Not First.StartsWith("""") AndAlso Not First.StartsWith("L""") Then
                Dim ID As Integer
                If ParseRcNumber(First, ID) OrElse mResourceHSymbols.TryGetValue(First, ID) Then
                    If Not IDs.Contains(ID) Then IDs.Add(ID)
                End If
            End If
        Next
        Return IDs
    End Function

    Private Shared Function ParseRcNumber(ByVal Text As String, ByRef Value As Integer) As Boolean
        If Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
            Return Integer.TryParse(Text.Substring(2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, Value)
        End If
        Return Integer.TryParse(Text, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, Value)
    End Function

    ''' <summary>
    ''' Writes the text generated from TEXTINCLUDE 3 (see PreProcessTextInclude3) inside the
    ''' section of the language ci. Where that text includes the localized MFC resources
    ''' (l.xxx\afxres.rc), the ones of ci are included instead (none for English). The comment line
    ''' marks the language as served when the file is read again.
    ''' </summary>
    Private Sub ExportTextInclude3(ByVal sw As StreamWriter, ByVal ci As CultureInfo, ByVal NeutralIetfTag As String, ByVal OriginalIetfTag As String)
        Dim LangName As String = ci.ThreeLetterWindowsLanguageName
        Dim MfcDir As String = If(String.Equals(LangName, "ENU", StringComparison.OrdinalIgnoreCase), "", "l." & LangName.ToLowerInvariant() & "\")
        sw.WriteLine("// {0}: generated from TEXTINCLUDE 3", ci.DisplayName)
        sw.WriteLine(RegExMfcLocalizedDir.Replace(mFromTextInclude3, MfcDir).TrimEnd())
        sw.WriteLine()
    End Sub

    ''' <summary>
    ''' Keeps the text a TEXTINCLUDE 3 block generates: its strings joined and unescaped (up to the
    ''' "\0"), without the conditional, LANGUAGE and code_page lines of the language section it
    ''' is written into, e.g. the #define lines and `#include "afxres.rc"`.
    ''' </summary>
    Private Sub PreProcessTextInclude3(ByVal Template As String)
        Dim Generated As New StringBuilder
        For Each Token As Match In RegExTokens.Matches(Template)
            Dim Value As String = Token.Value
            If Value.StartsWith("L""") Then Value = Value.Substring(1)
            If Value.Length >= 2 AndAlso Value.StartsWith("""") Then
                Generated.Append(UnEscape(Value.Substring(1, Value.Length - 2), enumProgrammingLanguage.clRCFile, False))
            End If
        Next
        Dim Text As String = Generated.ToString()
        Dim EndOfText As Integer = Text.IndexOf(ChrW(0))
        If EndOfText >= 0 Then Text = Text.Substring(0, EndOfText)

        Dim Result As New StringBuilder
        Dim LanguageIfDepth As Integer = 0 ' #if depth within the language conditional, 0 outside
        For Each Line As String In Text.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
            Dim Trimmed As String = Line.Trim()
            If LanguageIfDepth = 0 AndAlso RegExResDll.IsMatch(Line) Then
                LanguageIfDepth = 1
            ElseIf LanguageIfDepth > 0 AndAlso RegExIfDirective.IsMatch(Line) Then
                LanguageIfDepth += 1
                Result.Append(Line).Append(vbCrLf)
            ElseIf LanguageIfDepth > 0 AndAlso RegExEndIfDirective.IsMatch(Line) Then
                LanguageIfDepth -= 1
                If LanguageIfDepth > 0 Then Result.Append(Line).Append(vbCrLf)
            ElseIf Trimmed.StartsWith("LANGUAGE ") OrElse Trimmed.StartsWith("#pragma code_page") Then
                ' given by the section
            Else
                Result.Append(Line).Append(vbCrLf)
            End If
        Next
        mFromTextInclude3 = If(Result.ToString().Trim().Length = 0, "", Result.ToString())
    End Sub

#End Region

#Region "Languages in the file"

    ''' <summary>
    ''' Whether a LANGUAGE statement of the file names the culture IetfTag.
    ''' </summary>
    Public Function LanguageInFile(ByVal IetfTag As String) As Boolean
        Dim Lines As List(Of String) = ReadLines(mFullPath)
        If Lines Is Nothing Then Return False
        For Each Line As String In Lines
            Dim ci As CultureInfo = LanguageStatementCulture(RegExTokens.Matches(Line))
            If ci IsNot Nothing AndAlso String.Equals(ci.Name, IetfTag, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Takes the conditional sections of the language IetfTag
    ''' (#if !defined(AFX_RESOURCE_DLL) || defined(AFX_TARG_xxx) ... #endif) out of the file.
    ''' </summary>
    Public Sub RemoveLanguageFromFile(ByVal IetfTag As String)
        SaveFileIfOpen(mFullPath)
        DetectConditionalCompilation(mFullPath)
        Dim Lines As List(Of String) = ReadLines(mFullPath)
        If Lines Is Nothing Then Return
        Dim Output As New List(Of String)
        Dim Depth As Integer = 0 ' #if depth inside a section being removed
        For i As Integer = 0 To Lines.Count - 1
            Dim Line As String = Lines(i)
            If Depth = 0 Then
                If LanguageSectionStart(Line).Success AndAlso BlockLanguageIs(i + 1, IetfTag) Then
                    Depth = 1
                Else
                    Output.Add(Line)
                End If
            ElseIf RegExIfDirective.IsMatch(Line) Then
                Depth += 1
            ElseIf RegExEndIfDirective.IsMatch(Line) Then
                Depth -= 1
            End If
        Next
        If Output.Count < Lines.Count Then
            Log("Removing language {0} from {1}", IetfTag, mFullPath)
            RewriteFile(mFullPath, Output)
        End If
    End Sub

    Private Function BlockLanguageIs(ByVal LineNumber As Integer, ByVal IetfTag As String) As Boolean
        For Each Block As BlockInfo In mBlockList
            If Block.Line = LineNumber AndAlso Block.ci IsNot Nothing AndAlso String.Equals(Block.ci.Name, IetfTag, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' After the project's original language has changed from OldMci to NewMci: the strings,
    ''' dialogs and menus are read again, so the texts of NewMci become the original texts.
    ''' </summary>
    Public Sub ChangeOriginalLanguageInFile(ByVal OldMci As MyCultureInfo, ByVal NewMci As MyCultureInfo)
        Log("Original language of {0} changed from {1} to {2}", mFullPath, OldMci.IetfTag, NewMci.IetfTag)
        Dim LanguageAdded As Boolean = False
        Dim StringsImported As Boolean = False
        Dim WarningDisplayed As Boolean = False
        ImportRcFileStrings(LanguageAdded)
        ImportAllRcStringsFromFile(StringsImported, WarningDisplayed)
    End Sub

    ''' <summary>
    ''' Splits the file into blocks (mBlockList): block 0 from line 1, then a block for each
    ''' language section #if !defined(AFX_RESOURCE_DLL) || defined(AFX_TARG_xxx), in the language
    ''' of its LANGUAGE statement (or of the xxx tag), one for the #endif that closes it, and a
    ''' language-less block after that. mInsertionPoint gives for each language its first block;
    ''' what is added for the language goes in when that block is left, before the #endif.
    ''' </summary>
    Private Sub DetectConditionalCompilation(ByVal FileName As String)
        mBlockList = New List(Of BlockInfo)
        mInsertionPoint = New Dictionary(Of String, Integer)
        mBlockList.Add(New BlockInfo(1, Nothing))
        Dim Lines As List(Of String) = ReadLines(FileName)
        If Lines Is Nothing Then Return
        Dim IfStack As New Stack(Of Boolean) ' True for a language section
        Dim LanguagePending As Boolean = False
        For i As Integer = 0 To Lines.Count - 1
            Dim Line As String = Lines(i)
            Dim m As Match = LanguageSectionStart(Line)
            If m.Success Then
                IfStack.Push(True)
                AddBlock(i + 1, CultureForWindowsLanguageName(m.Groups("tag").Value))
                LanguagePending = True
            ElseIf RegExIfDirective.IsMatch(Line) Then
                IfStack.Push(False)
            ElseIf RegExEndIfDirective.IsMatch(Line) Then
                If IfStack.Count > 0 AndAlso IfStack.Pop() Then
                    ' The #endif is a block of the section's language (the same culture object, so
                    ' it is no change of language); the language-less block follows it.
                    AddBlock(i + 1, mBlockList(mBlockList.Count - 1).ci)
                    AddBlock(i + 2, Nothing)
                    LanguagePending = False
                End If
            ElseIf LanguagePending Then
                Dim ci As CultureInfo = LanguageStatementCulture(RegExTokens.Matches(Line))
                If ci IsNot Nothing Then
                    mBlockList(mBlockList.Count - 1).ci = ci
                    LanguagePending = False
                End If
            End If
        Next
        For Index As Integer = 0 To mBlockList.Count - 1
            Dim ci As CultureInfo = mBlockList(Index).ci
            If ci IsNot Nothing AndAlso Not mInsertionPoint.ContainsKey(ci.Name) Then mInsertionPoint.Add(ci.Name, Index)
        Next
    End Sub

    ''' <summary>
    ''' A block starting on the line of the block before replaces it (the callers cross one block
    ''' boundary per line); block 0 stays.
    ''' </summary>
    Private Sub AddBlock(ByVal Line As Integer, ByVal ci As CultureInfo)
        Dim Last As Integer = mBlockList.Count - 1
        If Last > 0 AndAlso mBlockList(Last).Line = Line Then
            mBlockList(Last) = New BlockInfo(Line, ci)
        Else
            mBlockList.Add(New BlockInfo(Line, ci))
        End If
    End Sub

    ''' <summary>
    ''' The #if line of a language section; a directive only, not the same text in a string (as in
    ''' a TEXTINCLUDE block).
    ''' </summary>
    Private Function LanguageSectionStart(ByVal Line As String) As Match
        If Not Line.TrimStart().StartsWith("#") Then Return Match.Empty
        Return RegExResDll.Match(Line)
    End Function

    ''' <summary>
    ''' The culture of a `LANGUAGE lang, sublang` statement; Nothing for other lines.
    ''' </summary>
    Private Shared Function LanguageStatementCulture(ByVal Tokens As MatchCollection) As CultureInfo
        If Tokens.Count < 3 OrElse Tokens(0).Value <> "LANGUAGE" Then Return Nothing
        Dim LCID As Integer = 0
        Dim ci As CultureInfo = Nothing
        LcidAndCultureForLangSubLang(Tokens(1).Value, Tokens(2).Value, LCID, ci)
        Return If(LCID = 0, Nothing, ci)
    End Function

    ''' <summary>
    ''' The specific culture whose three-letter Windows name is Name (ENU gives en-US).
    ''' </summary>
    Private Shared Function CultureForWindowsLanguageName(ByVal Name As String) As CultureInfo
        For Each ci As CultureInfo In CultureInfo.GetCultures(CultureTypes.SpecificCultures)
            If String.Equals(ci.ThreeLetterWindowsLanguageName, Name, StringComparison.OrdinalIgnoreCase) Then Return ci
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The parent culture used as fallback for ci: "" for a neutral culture, or when the store does
    ''' not hold the parent.
    ''' </summary>
    Private Function NeutralIetfTagFor(ByVal ci As CultureInfo) As String
        If ci.IsNeutralCulture OrElse ci.Parent.Name.Length = 0 Then Return ""
        If mMLProject.TranslationStore.GetLanguage(ci.Parent.Name) Is Nothing Then Return ""
        Return ci.Parent.Name
    End Function

#End Region

#Region "Resource header"

    ''' <summary>
    ''' Reads the #defines of a header included by the file into mResourceHSymbols. The header with
    ''' the _APS_NEXT_ markers is the project's resource header: it becomes HFile, and its highest
    ''' resource (IDR_, IDD_, IDB_, IDI_) and control (IDC_) IDs are noted for new symbols.
    ''' </summary>
    Private Sub ReadResourceH(ByVal FullPath As String)
        Dim Text As String
        Try
            Using sr As New StreamReader(FullPath, Encoding.Default, True)
                Text = sr.ReadToEnd()
            End Using
        Catch ex As Exception
            Log("Failed to open file {0}", FullPath)
            Return
        End Try
        If mResourceHSymbols Is Nothing Then mResourceHSymbols = New SortedDictionary(Of String, Integer)
        Dim IsResourceHeader As Boolean = Text.Contains("_APS_NEXT_RESOURCE_VALUE")
        If IsResourceHeader Then mFileContainingNext = FullPath
        For Each m As Match In RegExDefine.Matches(Text)
            Dim Name As String = m.Groups("name").Value
            Dim Value As Integer
            If Not ParseRcNumber(m.Groups("value").Value, Value) Then Continue For
            If Not mResourceHSymbols.ContainsKey(Name) Then mResourceHSymbols.Add(Name, Value)
            If IsResourceHeader Then
                If Name.StartsWith("IDC_") Then
                    If Value > mHighestControlIDValue Then
                        mHighestControlIDValue = Value
                        mHighestControlIDName = Name
                    End If
                ElseIf Name.StartsWith("IDR_") OrElse Name.StartsWith("IDD_") OrElse Name.StartsWith("IDB_") OrElse Name.StartsWith("IDI_") Then
                    If Value > mHighestResourceIDValue Then
                        mHighestResourceIDValue = Value
                        mHighestResourceIDName = Name
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A free string ID in this file's range, from StringId on: used neither in the store nor by a
    ''' header symbol. Its symbol (ResourceName, or IDS_n when that is empty or taken) is added to
    ''' the resource header. False when the range is full.
    ''' </summary>
    Public Function NewStringId(ByRef StringId As Integer, ByRef ResourceName As String) As Boolean
        If mResourceHSymbols Is Nothing Then mResourceHSymbols = New SortedDictionary(Of String, Integer)
        Dim First As Integer = If(mMinStringID = UNDEFINED_STRING_ID, StringId, Math.Max(StringId, mMinStringID))
        Dim Last As Integer = If(mMaxStringID = UNDEFINED_STRING_ID, UNDEFINED_STRING_ID - 1, mMaxStringID)
        Dim Used As New HashSet(Of Integer)(mResourceHSymbols.Values)
        For ID As Integer = First To Last
            If Not Used.Contains(ID) AndAlso mMLProject.TranslationStore.GetStringID(ID) Is Nothing Then
                If String.IsNullOrEmpty(ResourceName) OrElse mResourceHSymbols.ContainsKey(ResourceName) Then
                    ResourceName = "IDS_" & ID.ToString(CultureInfo.InvariantCulture)
                End If
                Using ResH As New clsResH(mFileContainingNext, mHighestResourceIDName, mHighestResourceIDValue, mHighestControlIDName, mHighestControlIDValue)
                    ResH.NewStringID(ResourceName, ID)
                End Using
                mResourceHSymbols(ResourceName) = ID
                StringId = ID
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Files without a string ID range (MinStringID 65536) sort last.
    ''' </summary>
    Public Shared Function CompareMinStringID(ByVal x As clsRcFile, ByVal y As clsRcFile) As Integer
        Return x.MinStringID.CompareTo(y.MinStringID)
    End Function

#End Region

#Region "Dialogs and menus"

    ''' <summary>
    ''' Puts the rows of a dialog or menu template under a row for the resource (below the file's
    ''' component row). The rows are named by the item IDs the export looks them up with.
    ''' </summary>
    Private Sub ScanRcTemplate(ByVal ComponentName As String, ByVal Templ As ResourceTemplate)
        If Not Templ.Localizable Then Return
        Dim FileNode As clsLanguageGridRow = FindOrCreateComponentNodeInNodes(mMLProject, mMLProject.RootNodeControls.Nodes, ComponentName)
        Dim ResourceNode As clsLanguageGridRow = Nothing
        For Each Child As clsLanguageGridRow In FileNode.Nodes
            If Child.Name = Templ.ResourceID Then
                ResourceNode = Child
                ResourceNode.ClearNodes()
                Exit For
            End If
        Next
        If ResourceNode Is Nothing Then
            Dim Info As New ControlsNodeInfo
            Info.SimpleName = Templ.ResourceID
            Info.ArrayIndexOrCount = -1
            Info.ResourceName = Templ.ResourceID
            Info.ProgID = Templ.ResourceType
            ResourceNode = New clsLanguageGridRow(enumNodeType.ntControl, mMLProject, Templ.ResourceID, ComponentName, Info)
            ResourceNode.SortKey = "B" & Templ.ResourceID
            FileNode.Nodes.Add(ResourceNode)
        End If
        ' A resource only found in another language shows the original texts where there are
        ' some.
        Dim IsWrongLanguage As Boolean = Templ.ci IsNot Nothing AndAlso Templ.ci.LCID <> mMLProject.OriginalLanguageID
        Dim Index As Integer = 0
        For Each Item As String() In ResourceItems(Templ.Template)
            NodeFromRcFile(ComponentName, Templ.ResourceID, Item(0), Item(1), Unquote(Item(2)), ResourceNode, IsWrongLanguage, String.Format("B{0:000}", Index))
            Index += 1
        Next
    End Sub

    ''' <summary>
    ''' Stores the texts of the dialogs and menus of every project language in the file: texts of
    ''' the original language as original texts, the others as imported translations, under the
    ''' item IDs of ScanRcTemplate. WarningDisplayed is set once the store refuses translations.
    ''' </summary>
    Public Sub ImportAllRcStringsFromFile(ByRef StringsImported As Boolean, ByRef WarningDisplayed As Boolean)
        SaveFileIfOpen(mFullPath)
        Dim Lines As List(Of String) = ReadLines(mFullPath)
        If Lines Is Nothing Then Return
        Dim FileCi As CultureInfo = mMLProject.OriginalCultureInfo
        Dim ResourceCi As CultureInfo = Nothing
        Dim ResourceID As String = Nothing
        Dim Template As StringBuilder = Nothing
        Dim Level As Integer = 0
        For Each Line As String In Lines
            Dim Tokens As MatchCollection = RegExTokens.Matches(Line)
            Dim ci As CultureInfo = If(Level = 0, LanguageStatementCulture(Tokens), Nothing)
            If Template Is Nothing Then
                If ci IsNot Nothing Then
                    FileCi = ci
                ElseIf Level = 0 AndAlso Tokens.Count >= 2 AndAlso IsDialogOrMenu(Tokens(1).Value) Then
                    ResourceID = Tokens(0).Value
                    ResourceCi = FileCi
                    Template = New StringBuilder
                End If
            ElseIf ci IsNot Nothing Then
                ' LANGUAGE among the statements of the resource: for this resource only
                ResourceCi = ci
            End If
            If Template IsNot Nothing Then Template.Append(Line).Append(vbCrLf)
            If Tokens.Count > 0 Then
                Select Case Tokens(0).Value
                    Case "BEGIN", "{"
                        Level += 1
                    Case "END", "}"
                        If Level > 0 Then Level -= 1
                        If Level = 0 AndAlso Template IsNot Nothing Then
                            ImportResourceTexts(ResourceID, ResourceCi, Template.ToString(), StringsImported, WarningDisplayed)
                            Template = Nothing
                        End If
                End Select
            End If
        Next
    End Sub

    Private Sub ImportResourceTexts(ByVal ResourceID As String, ByVal ci As CultureInfo, ByVal Template As String, ByRef StringsImported As Boolean, ByRef UnlicensedLimit As Boolean)
        If ci Is Nothing Then Return
        Dim mci As MyCultureInfo = mMLProject.Languages.GetByLCID(ci.LCID)
        If mci Is Nothing Then Return
        Dim NeutralIetfTag As String = NeutralIetfTagFor(ci)
        For Each Item As String() In ResourceItems(Template)
            ' StoreQuotedText takes the text quoted, with doubled quotes.
            Dim Quoted As String = """" & Unquote(Item(2)).Replace("""", """""") & """"
            StoreQuotedText(ResourceID, Item(0), mci.IetfTag, NeutralIetfTag, mMLProject.OriginalIetfTag, mci, Quoted, StringsImported, UnlicensedLimit)
        Next
    End Sub

    Private Shared Function IsDialogOrMenu(ByVal ResourceType As String) As Boolean
        Select Case ResourceType
            Case "DIALOG", "DIALOGEX", "MENU", "MENUEX"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' The texts of a DIALOG or MENU template, each as {item ID, statement, quoted text as
    ''' written}, with the item IDs GetQuotedText and ExportFromTemplate use: "CAPTION", the control
    ''' ID, "Popup.1.2" for the second popup in the first one and "1.2.ID_X" for its items.
    ''' </summary>
    Private Function ResourceItems(ByVal Template As String) As List(Of String())
        Dim Items As New List(Of String())
        Dim Level As Integer = 0
        Dim LevelStack As New Stack(Of Integer)
        Dim LastPopupLevel As Integer = 0
        Dim LineContinued As String = Nothing
        For Each Line As String In Regex.Split(Template, vbCrLf)
            If LineContinued IsNot Nothing Then
                Line = LineContinued & vbCrLf & Line
                LineContinued = Nothing
            End If
            Dim Tokens As MatchCollection = RegExTokens.Matches(Line)
            If Tokens.Count = 0 Then Continue For
            Dim Keyword As String = Tokens(0).Value
            Select Case Keyword
                Case "BEGIN", "{"
                    Level += 1
                Case "END", "}"
                    If Level > 0 Then
                        Level -= 1
                        If LevelStack.Count > 0 Then LastPopupLevel = LevelStack.Pop()
                    End If
                Case "CAPTION"
                    If Tokens.Count >= 2 AndAlso IsQuoted(Tokens(1).Value) Then Items.Add(New String() {"CAPTION", Keyword, Tokens(1).Value})
                Case "AUTO3STATE", "AUTOCHECKBOX", "AUTORADIOBUTTON", "CHECKBOX", "CONTROL", "CTEXT", "DEFPUSHBUTTON", _
                     "GROUPBOX", "LTEXT", "PUSHBOX", "PUSHBUTTON", "RADIOBUTTON", "RTEXT", "STATE3"
                    If HandleDialogControl(Tokens, Line, LineContinued) Then Items.Add(New String() {Tokens(2).Value, Keyword, Tokens(1).Value})
                Case "MENUITEM"
                    If Tokens.Count >= 3 AndAlso IsQuoted(Tokens(1).Value) Then
                        Dim SelPath As String = Tokens(2).Value
                        For Each PopupNumber As Integer In LevelStack
                            SelPath = PopupNumber.ToString & "." & SelPath
                        Next
                        Items.Add(New String() {SelPath, Keyword, Tokens(1).Value})
                    End If
                Case "POPUP"
                    If Tokens.Count >= 2 Then
                        LastPopupLevel += 1
                        LevelStack.Push(LastPopupLevel)
                        LastPopupLevel = 0
                        Dim SelPath As String = ""
                        For Each PopupNumber As Integer In LevelStack
                            SelPath = "." & PopupNumber.ToString & SelPath
                        Next
                        If IsQuoted(Tokens(1).Value) Then Items.Add(New String() {"Popup" & SelPath, Keyword, Tokens(1).Value})
                    End If
            End Select
        Next
        Return Items
    End Function

    Private Shared Function IsQuoted(ByVal Token As String) As Boolean
        Return Token.StartsWith("""") OrElse Token.StartsWith("L""")
    End Function

    ''' <summary>
    ''' The text of a quoted token: L"a ""b""\n" gives a "b" and a line break.
    ''' </summary>
    Private Shared Function Unquote(ByVal Token As String) As String
        If Token.StartsWith("L") Then Token = Token.Substring(1)
        If Token.Length < 2 Then Return ""
        Return UnEscape(Token.Substring(1, Token.Length - 2), enumProgrammingLanguage.clRCFile, False)
    End Function

    ''' <summary>
    ''' For a control statement read from a file: joins the lines that continue it (Line and
    ''' Tokens are updated, LineNumber counts the lines read). True when the statement has a
    ''' quoted text (token 1) and an ID (token 2).
    ''' </summary>
    Private Function HandleDialogControl(ByRef Tokens As MatchCollection, ByRef LineNumber As Integer, ByRef Line As String, ByVal Reader As StreamReader) As Boolean
        While Not ControlStatementComplete(Line, Tokens) AndAlso Reader.Peek() >= 0
            Line = Line & vbCrLf & Reader.ReadLine()
            LineNumber += 1
            Tokens = RegExTokens.Matches(Line)
        End While
        Return ControlHasText(Tokens)
    End Function

    ''' <summary>
    ''' For a control statement of a template read line by line: when it goes on in the next line,
    ''' LineContinued gets Line (to be joined with the next one) and the result is False.
    ''' </summary>
    Private Function HandleDialogControl(ByVal Tokens As MatchCollection, ByVal Line As String, ByRef LineContinued As String) As Boolean
        If Not ControlStatementComplete(Line, Tokens) Then
            LineContinued = Line
            Return False
        End If
        Return ControlHasText(Tokens)
    End Function

    ''' <summary>
    ''' A control statement has 6 comma-separated fields (text, id, x, y, cx, cy), CONTROL 8 (with
    ''' class and style); one with fewer goes on in the next line when it ends with "," or "|" or
    ''' has no ID yet.
    ''' </summary>
    Private Function ControlStatementComplete(ByVal Line As String, ByVal Tokens As MatchCollection) As Boolean
        Dim Required As Integer = If(Tokens(0).Value = "CONTROL", 8, 6)
        Dim Fields As Integer = 0
        For Each Field As Match In RegExCommaTokens.Matches(Line)
            If Field.Value.Trim().Length > 0 Then Fields += 1
        Next
        If Fields >= Required Then Return True
        Dim Trimmed As String = Line.TrimEnd()
        Return Not (Trimmed.EndsWith(",") OrElse Trimmed.EndsWith("|") OrElse Fields < 2)
    End Function

    Private Shared Function ControlHasText(ByVal Tokens As MatchCollection) As Boolean
        Return Tokens.Count >= 3 AndAlso IsQuoted(Tokens(1).Value)
    End Function

    ''' <summary>
    ''' Adds a dialog (the [DIALOG] section of the language selection INI file) to the section of
    ''' the original language, before the #endif that closes it (at the end when the file has no
    ''' such section). A dialog of that ID already in the file is left as it is.
    ''' </summary>
    Private Sub InsertDialogResource(ByVal DialogText As String)
        Dim DialogLines As New List(Of String)(DialogText.Replace(vbCrLf, vbLf).TrimEnd(ControlChars.Lf).Split(ControlChars.Lf))
        Dim ResourceID As String = Nothing
        For Each Line As String In DialogLines
            Dim Tokens As MatchCollection = RegExTokens.Matches(Line)
            If Tokens.Count >= 2 Then
                ResourceID = Tokens(0).Value
                Exit For
            End If
        Next
        SaveFileIfOpen(mFullPath)
        Dim Lines As List(Of String) = ReadLines(mFullPath)
        If Lines Is Nothing OrElse ResourceID Is Nothing Then Return
        For Each Line As String In Lines
            Dim Tokens As MatchCollection = RegExTokens.Matches(Line)
            If Tokens.Count >= 2 AndAlso Tokens(0).Value = ResourceID AndAlso IsDialogOrMenu(Tokens(1).Value) Then
                Log("Dialog {0} is already in {1}", ResourceID, mFullPath)
                Return
            End If
        Next
        DetectConditionalCompilation(mFullPath)
        Dim InsertAt As Integer = Lines.Count
        Dim Block As Integer
        If mInsertionPoint.TryGetValue(mMLProject.OriginalIetfTag, Block) AndAlso Block + 1 < mBlockList.Count Then
            InsertAt = mBlockList(Block + 1).Line - 1
        End If
        DialogLines.Add("")
        Lines.InsertRange(InsertAt, DialogLines)
        RewriteFile(mFullPath, Lines)
    End Sub

#End Region

#Region "File access"

    ''' <summary>
    ''' The lines of a file (ANSI unless it has a byte order mark); Nothing when it cannot be read.
    ''' </summary>
    Private Shared Function ReadLines(ByVal FileName As String) As List(Of String)
        Try
            Dim Lines As New List(Of String)
            Using sr As New StreamReader(FileName, Encoding.Default, True)
                Dim Line As String = sr.ReadLine()
                While Line IsNot Nothing
                    Lines.Add(Line)
                    Line = sr.ReadLine()
                End While
            End Using
            Return Lines
        Catch ex As Exception
            Log("Failed to open file {0}", FileName)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the file by Lines (UTF-16, as the other writers of resource files do), keeping the
    ''' old one as backup. Nothing is written to a file that stays read-only.
    ''' </summary>
    Private Shared Sub RewriteFile(ByVal FileName As String, ByVal Lines As List(Of String))
        If CheckOutAndCheckReadOnly(FileName) Then Return
        CloseRc(FileName)
        Dim BackupName As String = Nothing
        If Not RenameFileToBackup(FileName, BackupName) Then Return
        Using sw As New StreamWriter(FileName, False, Encoding.Unicode)
            For Each Line As String In Lines
                sw.WriteLine(Line)
            Next
        End Using
    End Sub

#End Region

End Class

''' <summary>
''' A run of lines of a resource script, from Line (1-based) up to the next block's Line, in the
''' language ci (Nothing outside the language sections).
''' </summary>
Friend Class BlockInfo
    Public Line As Integer
    Public ci As CultureInfo

    Public Sub New(ByVal Line As Integer, ByVal ci As CultureInfo)
        Me.Line = Line
        Me.ci = ci
    End Sub
End Class

''' <summary>
''' The text of one resource of a resource script (a DIALOG, MENU ... statement with its block),
''' kept to write the resource again for languages that lack it.
''' </summary>
Friend Class ResourceTemplate
    Private mResourceID As String
    Private mResourceType As String
    Private mLocalizable As Boolean
    Private mTemplate As String
    Private mCi As CultureInfo

    Public Sub New(ByVal ResourceID As String, ByVal ResourceType As String, ByVal Localizable As Boolean, ByVal Template As String, ByVal ci As CultureInfo)
        mResourceID = ResourceID
        mResourceType = ResourceType
        mLocalizable = Localizable
        mTemplate = Template
        mCi = ci
    End Sub

    Public ReadOnly Property ResourceID() As String
        Get
            Return mResourceID
        End Get
    End Property
    Public ReadOnly Property ResourceType() As String
        Get
            Return mResourceType
        End Get
    End Property
    Public ReadOnly Property Localizable() As Boolean
        Get
            Return mLocalizable
        End Get
    End Property
    Public ReadOnly Property Template() As String
        Get
            Return mTemplate
        End Get
    End Property
    Public ReadOnly Property ci() As CultureInfo
        Get
            Return mCi
        End Get
    End Property
End Class
