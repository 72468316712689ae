' Writes the per-language resource blocks of an .rc file and inspects the source .rc and its
' headers. ScanIncludeFile finds a header through the project and compiler include settings and
' hands it to ReadResourceH. AddSomethingForLanguage makes the same checks as
' InsertStuffForLanguage, so a caller can learn whether a language still lacks any block before
' writing. InsertStuffForLanguage writes the missing string table, template-based resources and
' TEXTINCLUDE 3 block through ExportStringTable, ExportFromTemplate and ExportTextInclude3, and
' records the language in the shared lists so that each block is written once per language.
' IdcStaticInFile reads the .rc file and stops at the first IDC_STATIC or -1 control in a dialog
' of the project's original language.
Option Explicit On

Imports MultiLang.MLString
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.VisualStudio.OLE.Interop
Imports Microsoft.VisualStudio.VCProjectEngine
Imports VCProjectWCEPlatformLibrary

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports ML = MultiLang
Imports System.Globalization

Partial Friend Class clsRcFile

    ''' <summary>
    ''' Resolves IncludeFileName against the project's base directory and then the C++ compiler's
    ''' include paths, and reads the first match with ReadResourceH; if no location has the file,
    ''' nothing is read and no error is raised.
    ''' </summary>
    Private Sub ScanIncludeFile(ByVal IncludeFileName As String)
        Dim FullPath As String
        Dim FullIncludePath As String
        Dim Found As Boolean
        Dim Bits() As String
        Dim Bit As String
        Dim VcToolCLCompiler As VCCLCompilerTool
        Dim VcToolCLWceCompiler As VCCLWCEARMCompilerTool
        Dim Proj As VCProject
        Dim ProjConfig As VCConfiguration

        ' TryCast yields Nothing for projects that are not VC projects, and the whole method then
        ' does nothing.
        Proj = TryCast(mMLProject.Project.Object, VCProject)
        If Proj IsNot Nothing Then
            ' Only the first configuration's compiler settings are searched, so include paths set
            ' only in other configurations are not used.
            ProjConfig = CType(Proj.Configurations.Item(1), VCConfiguration)
            If ProjConfig IsNot Nothing Then
                ' The same tool is cast to two types; the desktop compiler branch is tested first,
                ' so the WCE branch runs only when the first cast fails.
                VcToolCLCompiler = TryCast(ProjConfig.Tools.Item("VCCLCompilerTool"), VCCLCompilerTool)
                VcToolCLWceCompiler = TryCast(ProjConfig.Tools.Item("VCCLCompilerTool"), VCCLWCEARMCompilerTool)
                If VcToolCLCompiler IsNot Nothing Then
                    ' find IncludeFileName
                    FullIncludePath = Nothing
                    FullPath = Nothing
                    ' Search order is the base directory, then each FullIncludePath entry, then
                    ' each AdditionalIncludeDirectories entry, stopping at the first hit; FullPath
                    ' is whatever the successful check left in it.
                    Found = PathCombineAndFileExists(mMLProject.BaseDirectory, IncludeFileName, FullPath)
                    If Not Found Then
                        FullIncludePath = VcToolCLCompiler.FullIncludePath

                        If Not String.IsNullOrEmpty(FullIncludePath) Then
                            ' Each semicolon-separated entry is tried in list order, so an earlier
                            ' directory wins when several hold a file of that name.
                            Bits = FullIncludePath.Split(mDelimiterSemiColon)
                            For Each Bit In Bits
                                Found = PathCombineAndFileExists(Bit, IncludeFileName, FullPath)
                                If Found Then
                                    Exit For
                                End If
                            Next Bit
                        End If
                    End If

                    If Not Found Then
                        FullIncludePath = VcToolCLCompiler.AdditionalIncludeDirectories

                        If Not String.IsNullOrEmpty(FullIncludePath) Then
                            Bits = FullIncludePath.Split(mDelimiterSemiColon)
                            For Each Bit In Bits
                                Found = PathCombineAndFileExists(Bit, IncludeFileName, FullPath)
                                If Found Then
                                    Exit For
                                End If
                            Next Bit
                        End If
                    End If

                    ' FullPath is only used when a check succeeded; otherwise the include is
                    ' skipped silently.
                    If Found Then
                        ReadResourceH(FullPath)
                    End If
                ElseIf VcToolCLWceCompiler IsNot Nothing Then
                    ' find IncludeFileName
                    FullIncludePath = Nothing
                    FullPath = Nothing
                    ' Same three-stage search as the branch above, reading the include settings
                    ' from the WCE compiler tool instead.
                    Found = PathCombineAndFileExists(mMLProject.BaseDirectory, IncludeFileName, FullPath)
                    If Not Found Then
                        FullIncludePath = VcToolCLWceCompiler.FullIncludePath

                        If Not String.IsNullOrEmpty(FullIncludePath) Then
                            Bits = FullIncludePath.Split(mDelimiterSemiColon)
                            For Each Bit In Bits
                                Found = PathCombineAndFileExists(Bit, IncludeFileName, FullPath)
                                If Found Then
                                    Exit For
                                End If
                            Next Bit
                        End If
                    End If

                    If Not Found Then
                        FullIncludePath = VcToolCLWceCompiler.AdditionalIncludeDirectories

                        If Not String.IsNullOrEmpty(FullIncludePath) Then
                            Bits = FullIncludePath.Split(mDelimiterSemiColon)
                            For Each Bit In Bits
                                Found = PathCombineAndFileExists(Bit, IncludeFileName, FullPath)
                                If Found Then
                                    Exit For
                                End If
                            Next Bit
                        End If
                    End If

                    If Found Then
                        ReadResourceH(FullPath)
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns True when at least one block is still missing for LocaleID: no string table yet, no
    ''' TEXTINCLUDE 3 yet while TEXTINCLUDE 3 text exists, or any resource whose language list lacks
    ''' the locale.
    ''' </summary>
    Private Function AddSomethingForLanguage(ByVal LocaleID As Integer, _
                                             ByVal StringTableLanguages As List(Of Integer), _
                                             ByVal TextInclude3Languages As List(Of Integer), _
                                             ByVal ResourceLanguages As SortedDictionary(Of String, List(Of Integer))) _
                                             As Boolean
        Dim OutPut As Boolean
        Dim LanguageList As List(Of Integer)

        OutPut = False
        If Not StringTableLanguages.Contains(LocaleID) Then
            OutPut = True
        End If

        If Not TextInclude3Languages.Contains(LocaleID) Then
            ' A missing TEXTINCLUDE 3 counts only when the source file had TEXTINCLUDE 3 text to
            ' copy, matching the write step in InsertStuffForLanguage.
            If Not String.IsNullOrEmpty(mFromTextInclude3) Then
                OutPut = True
            End If
        End If

        ' The resource lists are scanned only when the earlier checks found nothing; with an empty
        ' dictionary only the first two checks decide.
        If Not OutPut Then
            For Each LanguageList In ResourceLanguages.Values
                If Not LanguageList.Contains(LocaleID) Then
                    OutPut = True
                    Exit For
                End If
            Next LanguageList
        End If

        Return OutPut
    End Function

    ''' <summary>
    ''' Writes every block that the given language still lacks into sw, and adds LanguageId to the
    ''' matching list after each write, so calling it again for the same language writes nothing.
    ''' </summary>
    Private Sub InsertStuffForLanguage(ByVal ci As CultureInfo, _
                                       ByVal OriginalIetfTag As String, _
                                       ByVal IDList As List(Of Integer), _
                                       ByVal DisabledIDs As ICollection(Of Integer), _
                                       ByVal sw As StreamWriter, _
                                       ByVal StringTableLanguages As List(Of Integer), _
                                       ByVal TextInclude3Languages As List(Of Integer), _
                                       ByVal ResourceLanguages As SortedDictionary(Of String, List(Of Integer)))

        Dim Store As ML.ITranslationStore = mMLProject.TranslationStore

        Dim LanguageId As Integer = ci.LCID
        Dim IetfTag As String = ci.Name
        Dim NeutralIetfTag As String = Nothing
        ' The fallback tag comes from the culture built from the LCID: for de-AT the parent "de"
        ' is used, while a neutral culture, or one whose parent is the invariant culture, gets ""
        ' and so no neutral fallback.
        Dim langCulture As CultureInfo = New CultureInfo(LanguageId)
        Dim isNeutral As Boolean = langCulture.IsNeutralCulture OrElse langCulture.Parent Is CultureInfo.InvariantCulture
        If isNeutral Then
            NeutralIetfTag = ""
        Else
            NeutralIetfTag = langCulture.Parent.Name
            ' The parent language is only a fallback when the translation store knows it;
            ' otherwise lookups go straight from IetfTag to the original language.
            If Store.GetLanguage(NeutralIetfTag) Is Nothing Then
                NeutralIetfTag = ""
            End If
        End If

        ' The string table list is changed here, which is how the caller's list learns that this
        ' language now has its table.
        If Not StringTableLanguages.Contains(LanguageId) Then
            ExportStringTable(IDList, DisabledIDs, sw, IetfTag, NeutralIetfTag, OriginalIetfTag)
            StringTableLanguages.Add(LanguageId)
        End If

        For Each ResourceId As String In ResourceLanguages.Keys
            If Not ResourceLanguages(ResourceId).Contains(LanguageId) Then
                ' Each key of ResourceLanguages must also be a key of mResourceTemplates;
                ' localizable templates get their texts translated, while the rest are copied
                ' unchanged.
                Dim Tmpl As ResourceTemplate = mResourceTemplates(ResourceId)
                If Tmpl.Localizable Then
                    ExportFromTemplate(Tmpl.ResourceID, Tmpl.Template, sw, IetfTag, NeutralIetfTag, OriginalIetfTag)
                Else
                    sw.Write(Tmpl.Template)
                    sw.WriteLine()
                End If
                ResourceLanguages(ResourceId).Add(LanguageId)
            End If
        Next ResourceId

        ' INCLUDE 3
        If Not TextInclude3Languages.Contains(LanguageId) Then
            ' A language is marked as done for TEXTINCLUDE 3 even when there is no such text, so
            ' the check is not repeated.
            If Not String.IsNullOrEmpty(mFromTextInclude3) Then
                ExportTextInclude3(sw, ci, NeutralIetfTag, OriginalIetfTag)
            End If
            TextInclude3Languages.Add(LanguageId)
        End If
    End Sub

    ''' <summary>
    ''' Writes STRINGTABLE blocks for the IDs in IDList in their given order, taking each text in
    ''' the requested language with fallbacks, and padding names so that the quoted texts line up in
    ''' one column.
    ''' </summary>
    Private Sub ExportStringTable(ByVal IDList As List(Of Integer), ByVal DisabledIDs As ICollection(Of Integer), _
                                  ByVal sw As StreamWriter, ByVal IetfTag As String, ByVal NeutralIetfTag As String, ByVal OriginalIetfTag As String)
        Dim PrevLangID As Integer

        Dim TextQ As String = Nothing
        Dim TextQESC As String = Nothing
        Dim Line As String
        Dim Translated As Boolean = False
        Dim LocaliseStringInStringTable As Boolean = modGlobal.AddInSettings.MfcAllStringsInStringTable
        Dim curLangID As Integer
        Dim resName As String

        PrevLangID = -1
        For Each LngStringID As Integer In IDList
            ' Disabled IDs are looked up with the original tag as the requested language, so they
            ' keep their original text in every translated table.
            If DisabledIDs.Contains(LngStringID) Then
                Translated = GetTextForStringID(LngStringID, OriginalIetfTag, NeutralIetfTag, OriginalIetfTag, TextQ)
            Else
                ' translate item
                Translated = GetTextForStringID(LngStringID, IetfTag, NeutralIetfTag, OriginalIetfTag, TextQ)
            End If

            ' The text is escaped for RC syntax and quoted whether or not a translation was found,
            ' using whatever GetTextForStringID left in TextQ.
            TextQESC = """" & modEscape.EscapeRc(TextQ) & """"
            ' Masking the low four bits groups IDs in runs of 16: IDs 100 (&H64) and 111 (&H6F)
            ' both give 96 and share a block, while 112 starts a new one. Only neighbouring IDs in
            ' IDList are merged, so the list's order decides how the blocks are split.
            curLangID = LngStringID And &HFFFFFFF0
            If curLangID <> PrevLangID Then
                ' PrevLangID of -1 means no block is open yet, so END is written only before the
                ' second and later blocks.
                If PrevLangID <> -1 Then
                    sw.WriteLine("END")
                    sw.WriteLine()
                End If
                sw.WriteLine("STRINGTABLE PRELOAD DISCARDABLE")
                sw.WriteLine("BEGIN")
                PrevLangID = LngStringID And &HFFFFFFF0
            End If

            Dim sid As ML.IStringID = mMLProject.TranslationStore.GetStringID(LngStringID)
            If String.IsNullOrEmpty(sid.ResourceName) Then
                ' Without a resource name the numeric ID is written as the string's identifier.
                resName = CType(LngStringID, String)
            Else
                resName = sid.ResourceName
            End If

            ' Names of up to 23 characters are padded to 24 columns, so "IDS_OK" becomes four
            ' spaces, the name, then 18 spaces before the text. Longer names get their own line,
            ' and the text follows on the next line, indented 28 spaces into the same column.
            If resName.Length > 23 Then
                Line = "    " & resName
                sw.WriteLine(Line)
                Line = "                            " & TextQESC
                sw.WriteLine(Line)
            Else
                Line = String.Format("    {0,-24}{1}", resName, TextQESC)
                sw.WriteLine(Line)
            End If

        Next LngStringID
        ' Closes the last block; with an empty IDList no STRINGTABLE is written at all.
        If PrevLangID <> -1 Then
            sw.WriteLine("END")
            sw.WriteLine()
        End If
    End Sub

    ''' <summary>
    ''' Write the original Template to disk, line by line. Some 'translatable' lines are modified.
    ''' </summary>
    ''' <param name="ParentID">the ID of the Dialog or Menu. Used for Menu items and dialog controls.</param>
    ''' <param name="Template"></param>
    ''' <param name="sw"></param>
    ''' <param name="OriginalIetfTag"></param>
    ''' <remarks></remarks>
    Private Sub ExportFromTemplate(ByVal ParentID As String, ByVal Template As String, ByVal sw As StreamWriter, _
                                   ByVal IetfTag As String, ByVal NeutralIetfTag As String, ByVal OriginalIetfTag As String)
        ' LevelStack holds the number of each enclosing POPUP, with the innermost on top, and
        ' LastPopupLevel counts the popups already seen at the current depth; together they build
        ' the keys for menu texts.
        Dim TemplateLines() As String
        Dim Line As String
        Dim Level As Integer = 0
        Dim LevelStack As New Stack(Of Integer)
        Dim LastPopupLevel As Integer
        Dim Translated As Boolean = False
        Dim TextQ As String = Nothing
        Dim Modified As Boolean = False
        Dim Tokens As MatchCollection
        Dim LineContinued As String = Nothing
        Dim SelPath As String = Nothing
        Dim PopupNumber As Integer = 0

        ' The template is split on CRLF only, so lines separated by a bare LF stay together as one
        ' line.
        TemplateLines = System.Text.RegularExpressions.Regex.Split(Template, vbCrLf)
        For Each Line In TemplateLines
            ' When HandleDialogControl left a partial statement in LineContinued, this line is
            ' joined to it and the whole statement is tokenised again.
            If Not LineContinued Is Nothing Then
                Line = LineContinued & vbCrLf & Line
                LineContinued = Nothing
            End If
            Tokens = RegExTokens.Matches(Line)
            If Tokens.Count > 0 Then
                Select Case Tokens(0).Value
                    Case "BEGIN", "{"
                        ' go to one level lower
                        Level += 1
                    Case "END", "}"
                        ' The guard keeps Level from going below zero on an unmatched END.
                        If (Level > 0) Then
                            ' go to one level higher
                            Level -= 1
                            ' Popping restores the count of the popup that just closed, so its
                            ' next sibling POPUP is numbered one higher.
                            If (LevelStack.Count > 0) Then
                                LastPopupLevel = LevelStack.Pop()
                            End If
                        End If
                    Case "CAPTION"
                        ' Dialog captions are stored under the key "CAPTION" for the parent
                        ' resource.
                        Translated = GetQuotedText(ParentID, "CAPTION", IetfTag, NeutralIetfTag, OriginalIetfTag, TextQ)
                        If (Translated) Then
                            ' String.Replace swaps every occurrence of the original token text in
                            ' the line, not only the first.
                            Line = Line.Replace(Tokens(1).Value, TextQ)
                        End If
                    Case "AUTO3STATE", "AUTOCHECKBOX", "AUTORADIOBUTTON", _
                          "CHECKBOX", _
                          "CONTROL", _
                          "CTEXT", _
                          "DEFPUSHBUTTON", _
                          "GROUPBOX", _
                          "LTEXT", _
                          "PUSHBOX", "PUSHBUTTON", _
                          "RADIOBUTTON", _
                          "RTEXT", _
                          "STATE3"

                        ' if line is that of a dialog control, try to translate
                        Modified = HandleDialogControl(Tokens, Line, LineContinued)
                        ' Only a control statement that HandleDialogControl accepted is
                        ' translated, and its text is looked up by the control's ID token.
                        If Modified Then
                            Translated = GetQuotedText(ParentID, Tokens(2).Value, IetfTag, NeutralIetfTag, OriginalIetfTag, TextQ)
                            If (Translated) Then
                                Line = Line.Replace(Tokens(1).Value, TextQ)
                            End If
                        End If
                    ' These statements have no caption text, so they are written unchanged.
                    Case "COMBOBOX", _
                          "EDITTEXT", _
                          "ICON", _
                          "LISTBOX", _
                          "SCROLLBAR"
                    ' DO NOTHING
                    Case "MENUITEM"
                        ' translature menu item
                        If (Tokens.Count >= 3) Then
                            ' The key puts the popup numbers outermost first before the item ID,
                            ' for example "1.2.ID_FILE_OPEN" for an item in the second popup
                            ' inside the first. MENUITEM SEPARATOR has too few tokens and is
                            ' skipped.
                            SelPath = Tokens(2).Value
                            For Each PopupNumber In LevelStack
                                SelPath = PopupNumber.ToString & "." & SelPath
                            Next PopupNumber
                            Translated = GetQuotedText(ParentID, SelPath, IetfTag, NeutralIetfTag, OriginalIetfTag, TextQ)
                            If (Translated) Then
                                Line = Line.Replace(Tokens(1).Value, TextQ)
                            End If
                        End If
                    Case "POPUP"
                        ' translature popup menu
                        If Tokens.Count >= 2 Then
                            ' Numbering example: the first top-level POPUP pushes 1 and gets
                            ' "Popup.1"; a popup nested in it starts from 0, pushes 1 and gets
                            ' "Popup.1.1"; after both END lines the next top-level popup gets
                            ' "Popup.2".
                            LastPopupLevel += 1
                            LevelStack.Push(LastPopupLevel)
                            LastPopupLevel = 0
                            SelPath = ""
                            For Each PopupNumber In LevelStack
                                SelPath = "." & PopupNumber.ToString & SelPath
                            Next PopupNumber
                            SelPath = "Popup" & SelPath
                            Translated = GetQuotedText(ParentID, SelPath, IetfTag, NeutralIetfTag, OriginalIetfTag, TextQ)
                            If (Translated) Then
                                Line = Line.Replace(Tokens(1).Value, TextQ)
                            End If
                        End If
                End Select
            End If
            ' A partial statement is not written yet; it goes out once the following line
            ' completes it.
            If LineContinued Is Nothing Then
                sw.WriteLine(Line)
            End If
        Next Line
    End Sub

    ''' <summary>
    ''' Returns True as soon as a control with ID IDC_STATIC or -1 is found inside a DIALOG or
    ''' DIALOGEX of the project's original language; it returns False when no such control exists or
    ''' the file cannot be opened.
    ''' </summary>
    Private Function IdcStaticInFile() As Boolean
        ' Shows the file being checked in the shared progress text.
        spProgressGlobal.Text = String.Format(ml_string(1414, "Checking for IDC_STATIC in {0}"), Path.GetFileName(mFullPath))
        Dim Found As Boolean = False

        Dim sr As System.IO.StreamReader
        Try
            ' The reader uses the system default encoding unless a byte order mark says otherwise.
            sr = New System.IO.StreamReader(mFullPath, System.Text.Encoding.Default, True)
        Catch ex As Exception
            ' On failure the error is logged and the method returns False.
            Log("Failed to open input file {0}", mFullPath)
            sr = Nothing
        End Try

        If sr Is Nothing = False Then
            Dim inbeginning As Boolean
            Dim inblock As Boolean
            Dim intranslateblock As Boolean
            Dim inmenublock As Boolean
            Dim tokens As MatchCollection
            Dim line As String
            Dim originalLcid As Integer
            Dim culture As CultureInfo = Nothing
            Dim Level As Integer
            Dim LineCount As Integer = 0
            Dim Modified As Boolean

            Level = 0
            intranslateblock = False
            inmenublock = False
            Do
                line = sr.ReadLine
                If line Is Nothing = False Then
                    tokens = RegExTokens.Matches(line)
                    If tokens.Count >= 1 Then
                        Select Case tokens(0).Value
                            Case "LANGUAGE"
                                ' A LANGUAGE line outside a dialog or menu sets the language of
                                ' the blocks that follow; one inside such a block ends it when it
                                ' names a different language.
                                If tokens.Count >= 3 Then
                                    If intranslateblock OrElse inmenublock Then
                                        ' it is possible for the dialog to appear in a subsequently listed LANGUAGE block
                                        Dim strRcLanguage As String
                                        Dim strRcSubLanguage As String
                                        strRcLanguage = tokens(1).Value
                                        strRcSubLanguage = tokens(2).Value
                                        Dim langId As System.Int32 = -1
                                        Dim langCulture As CultureInfo = Nothing
                                        modWinLang.LcidAndCultureForLangSubLang(strRcLanguage, strRcSubLanguage, langId, langCulture)
                                        If langId <> originalLcid Then
                                            intranslateblock = False
                                            inmenublock = False
                                        End If
                                    Else
                                        ' possible to be the original dialog
                                        modWinLang.LcidAndCultureForLangSubLang(tokens(1).Value, tokens(2).Value, originalLcid, culture)
                                    End If
                                End If
                            Case "BEGIN", "{" ' go to one level lower
                                Level += 1
                            Case "END", "}" ' go to one level higher
                                ' When Level drops back to zero the top-level dialog or menu has
                                ' closed, so both flags are cleared.
                                If Level > 0 Then
                                    Level -= 1
                                    If Level = 0 Then
                                        intranslateblock = False
                                        inmenublock = False
                                    End If
                                End If
                            Case "AUTO3STATE", "AUTOCHECKBOX", "AUTORADIOBUTTON", _
                                  "CHECKBOX", _
                                  "CONTROL", _
                                  "CTEXT", _
                                  "DEFPUSHBUTTON", _
                                  "GROUPBOX", _
                                  "LTEXT", _
                                  "PUSHBOX", "PUSHBUTTON", _
                                  "RADIOBUTTON", _
                                  "RTEXT", _
                                  "STATE3"
                                ' Controls are checked only inside a dialog of the original
                                ' language; the overload given the reader can handle a statement
                                ' that goes on over more lines.
                                If intranslateblock Then
                                    ' if line is that of a dialog control, collect info for later processing.
                                    Modified = HandleDialogControl(tokens, LineCount, line, sr)
                                    If Modified Then
                                        ' Unnamed static controls appear as the IDC_STATIC symbol
                                        ' or as the literal -1.
                                        If tokens(2).Value = "IDC_STATIC" OrElse tokens(2).Value = "-1" Then
                                            Found = True
                                        End If
                                    End If
                                End If
                            Case Else
                                If tokens.Count >= 2 Then
                                    Select Case tokens(1).Value
                                        Case "DIALOG", "DIALOGEX"
                                            ' Only a top-level resource header whose latest
                                            ' LANGUAGE matches the project's original language
                                            ' starts a block to check; originalLcid is 0 until a
                                            ' LANGUAGE line is read.
                                            If Level = 0 Then
                                                If originalLcid = mMLProject.OriginalLanguageID Then
                                                    intranslateblock = True
                                                End If
                                            End If
                                        Case "MENU", "MENUEX"
                                            If Level = 0 Then
                                                If originalLcid = mMLProject.OriginalLanguageID Then
                                                    inmenublock = True
                                                End If
                                            End If
                                    End Select
                                End If
                        End Select
                    End If
                End If
                ' The loop ends at the first match or at end of file; the reader is closed and
                ' disposed in both cases.
                If ((Found) OrElse (line Is Nothing)) Then Exit Do
            Loop While 1
        End If
        If Not sr Is Nothing Then
            sr.Close()
            sr.Dispose()
            sr = Nothing
        End If
        Return Found
    End Function

End Class
