' Reads and rewrites Windows resource scripts (.rc) line by line, using the shared RegExTokens
' pattern to split each line into tokens and counting BEGIN/{ against END/} to know when a line is
' at top level. One pass replaces IDC_STATIC or -1 control ids inside original-language dialogs
' with newly generated symbols. Another pass rebuilds mResourceTemplates, keyed by resource type
' and id, taking each template's language from mBlockList or from LANGUAGE lines. The remaining
' helpers read and store translated strings through mMLProject's translation store, and build grid
' rows for rc controls under a parent row.
#Region "Imports"

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

#End Region

Partial Friend Class clsRcFile

#Region "Member Variables"

#End Region

#Region "Methods"

#Region "RcFileRemoveIdcStatic"

    ''' <summary>
    ''' Closes the rc file, renames it to a backup, then reads the backup and writes a UTF-16 copy
    ''' back to mFullPath. Each line is written out, changed only when it is a control line inside
    ''' an original-language DIALOG or DIALOGEX whose id is IDC_STATIC or -1. In that case the id
    ''' token is swapped for a name from ResH.NewResourceIDWithPrefix, and the name and value are
    ''' recorded in mResourceHSymbols.
    ''' </summary>
    Private Sub RemoveIdcStaticInFile(ResH As clsResH)
        Dim fr As StreamReader
        Dim fw As StreamWriter
        Dim ci As CultureInfo = Nothing
        Dim idStatic As String
        ' Nesting depth from BEGIN/{ minus END/}. Resource headers are only recognised at depth 0,
        ' and returning to 0 ends any dialog or menu being tracked.
        Dim brcOpen As Integer = 0
        Dim OpeningToken As String
        Dim LineText As String
        ' LCID of the current LANGUAGE section. It is updated by every LANGUAGE line seen outside
        ' a tracked dialog or menu, and compared with mMLProject.OriginalLanguageID when a dialog
        ' or menu header is met.
        Dim LangId As Integer
        Dim Saved As Boolean
        Dim HaveLanguageId As Boolean

        Dim NewPath As String

        ' The file at mFullPath is closed here because it is about to be renamed and then
        ' recreated as the output.
        CloseRc(mFullPath)

        ' From here NewPath is the input and mFullPath the output. When the backup rename does not
        ' succeed, the method does nothing further.
        Saved = RenameFileToBackup(mFullPath, NewPath)

        If Saved Then
            ' open files
            Try
                ' With BOM detection on, files marked as UTF-8 or UTF-16 are read in that
                ' encoding, and all other files are read with the system ANSI code page. The
                ' output below is always UTF-16, so the rewritten file can change encoding.
                fr = New StreamReader(NewPath, Encoding.Default, True)
            Catch e As Exception
                Log("Failed to open input file {0}", NewPath)
                fr = Nothing
            End Try

            If fr Is Nothing Then
                fw = Nothing
                Try
                    ' Nothing has been written yet, so the backup is moved back to its original
                    ' name and the rc file is left as it was.
                    File.Move(NewPath, mFullPath)
                Catch e As Exception
                    Log("Failed to restore file {0}", mFullPath)
                End Try
            Else
                Try
                    ' Append is False, so any file at mFullPath is overwritten. Encoding.Unicode
                    ' writes UTF-16 little-endian with a BOM.
                    fw = New StreamWriter(mFullPath, False, Encoding.Unicode)
                Catch e As Exception
                    Log("Failed to open output file {0}", mFullPath)
                    fw = Nothing
                End Try
            End If

            If fr IsNot Nothing AndAlso fw IsNot Nothing Then
                Dim DialogOpening As String = Nothing
                Dim DialogInfo As String = Nothing
                Dim InsideDialog As Boolean = False
                Dim InsideMenu As Boolean = False
                ' Passed to HandleDialogControl on every control line of this pass, starting from
                ' 0.
                Dim HighestControlIDValue As Integer = 0

                Do
                    LineText = fr.ReadLine
                    If LineText IsNot Nothing Then

                        ' On a header such as IDD_ABOUT DIALOGEX 0, 0, 170, 62, the code treats
                        ' Result(0) as the resource id and Result(1) as the type. On a control
                        ' line, Result(0) is the keyword and Result(2) the id.
                        Dim Result As MatchCollection = RegExTokens.Matches(LineText)

                        If Result.Count >= 1 Then
                            OpeningToken = Result(0).Value

                            If OpeningToken = "LANGUAGE" Then
                                If Result.Count >= 3 Then
                                    ' A LANGUAGE line inside a tracked block only ends the
                                    ' tracking, and only when it names a language other than
                                    ' LangId. LangId itself is not changed here.
                                    If InsideDialog OrElse InsideMenu Then
                                        'there are some rc files in the samples for 7.1 which omit the language
                                        'within dialog resources; just assume we should use what we have.

                                        'This probably doesn't make sense, but it is better than the prior approach
                                        'of screwing up whole (or multiple sections) of rc files

                                        Dim LcidHere As Integer = -1
                                        Dim CultureHere As CultureInfo = Nothing
                                        LcidAndCultureForLangSubLang(Result(1).Value, Result(2).Value, LcidHere, CultureHere)
                                        If LcidHere <> LangId Then
                                            InsideDialog = False
                                            InsideMenu = False
                                        End If
                                    Else
                                        'The first language instruction defines the language for the remainder of the file
                                        LcidAndCultureForLangSubLang(Result(1).Value, Result(2).Value, LangId, ci)
                                    End If
                                End If
                            ElseIf OpeningToken = "BEGIN" OrElse OpeningToken = Chr(123) Then ' "BEGIN" or "{"
                                brcOpen += 1
                            ElseIf OpeningToken = "END" OrElse OpeningToken = Chr(125) Then '"END" or "}"
                                ' An END at depth 0 is ignored, so the counter never goes negative
                                ' on unbalanced input.
                                If brcOpen > 0 Then
                                    brcOpen -= 1
                                    If brcOpen = 0 Then
                                        InsideDialog = False
                                        InsideMenu = False
                                    End If
                                End If
                            ElseIf OpeningToken = "AUTO3STATE" OrElse _
                                   OpeningToken = "AUTOCHECKBOX" OrElse _
                                   OpeningToken = "AUTORADIOBUTTON" OrElse _
                                   OpeningToken = "CHECKBOX" OrElse _
                                   OpeningToken = "CONTROL" OrElse _
                                   OpeningToken = "CTEXT" OrElse _
                                   OpeningToken = "DEFPUSHBUTTON" OrElse _
                                   OpeningToken = "GROUPBOX" OrElse _
                                   OpeningToken = "LTEXT" OrElse _
                                   OpeningToken = "PUSHBOX" OrElse _
                                   OpeningToken = "PUSHBUTTON" OrElse _
                                   OpeningToken = "RADIOBUTTON" OrElse _
                                   OpeningToken = "RTEXT" OrElse _
                                   OpeningToken = "STATE3" Then
                                ' Controls are only touched while InsideDialog, which is set only
                                ' for top-level dialogs whose LangId equals the project's original
                                ' language.
                                If InsideDialog Then
                                    HaveLanguageId = HandleDialogControl(Result, HighestControlIDValue, LineText, fr)

                                    If HaveLanguageId Then
                                        ' When the id is not on this line, the next physical line
                                        ' is joined with CRLF and the line is re-tokenised. For
                                        ' example, LTEXT "Name:", followed by a line
                                        ' IDC_STATIC,7,7,40,8 becomes one string whose third token
                                        ' is IDC_STATIC. Both lines are still written by the
                                        ' single WriteLine below.
                                        If Result.Count < 3 Then
                                            LineText = LineText & Chr(13) & Chr(10) & fr.ReadLine
                                            Result = RegExTokens.Matches(LineText)
                                        End If
                                        If Result.Count >= 3 Then
                                            idStatic = Result(2).Value
                                            ' For LTEXT "Hello", IDC_STATIC, 7, 7, 50, 8 the third
                                            ' token is IDC_STATIC. A literal -1 is handled the
                                            ' same way.
                                            If idStatic = "IDC_STATIC" OrElse _
                                               idStatic = "-1" Then
                                                ' mHighestControlIDName and mHighestControlIDValue
                                                ' are read right after this call as the new symbol's
                                                ' name and value.
                                                ResH.NewResourceIDWithPrefix("IDC_STATIC", mHighestControlIDName, mHighestControlIDValue)
                                                'we have a symbol IDS_xyz or constant for resource number
                                                LineText = LineText.Remove(Result(2).Index, Result(2).Length)
                                                LineText = LineText.Insert(Result(2).Index, mHighestControlIDName)

                                                If mResourceHSymbols IsNot Nothing Then
                                                    ' A name already present is only logged. The line
                                                    ' still uses it, and the stored value is left
                                                    ' unchanged.
                                                    If mResourceHSymbols.ContainsKey(mHighestControlIDName) Then
                                                        Log("Duplicate symbol {0}", mHighestControlIDName)
                                                    Else
                                                        mResourceHSymbols.Add(mHighestControlIDName, mHighestControlIDValue)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            ElseIf Result.Count >= 2 Then
                                DialogOpening = Result(1).Value
                                Select Case DialogOpening
                                    Case "DIALOG", "DIALOGEX"
                                        ' Only headers at depth 0 open a dialog or menu. Lines
                                        ' inside a block whose second token happens to be DIALOG
                                        ' or MENU are ignored.
                                        If brcOpen = 0 Then
                                            DialogInfo = Result(0).Value
                                            If LangId = mMLProject.OriginalLanguageID Then
                                                InsideDialog = True
                                            End If
                                        End If
                                    Case "MENU", "MENUEX"
                                        If brcOpen = 0 Then
                                            If LangId = mMLProject.OriginalLanguageID Then
                                                InsideMenu = True
                                            End If
                                        End If
                                    Case Else
                                        'we don't care - either we've handled it above or aren't currently handling it.
                                End Select
                            End If
                        End If

                        ' Every line read, whether rewritten or not, is written in order, so the
                        ' output has the same resources as the input.
                        fw.WriteLine(LineText)
                    End If

                Loop While LineText IsNot Nothing
            End If

            ' The writer is closed before the reader, which flushes the rewritten file to
            ' mFullPath.
            If fw IsNot Nothing Then
                fw.Close()
                fw.Dispose()
                fw = Nothing
            End If

            If fr IsNot Nothing Then
                fr.Close()
                fr.Dispose()
                fr = Nothing
            End If

        End If
    End Sub

#End Region

#Region "Master Template File Creation"

    ''' <summary>
    ''' Reads FileName once and fills a fresh mResourceTemplates. Block resources (DIALOG, DIALOGEX,
    ''' MENU, MENUEX, ACCELERATORS, RCDATA, TOOLBAR) are collected from their top-level header line
    ''' through the END/} that brings the depth back to 0, each line followed by CRLF. Single-line
    ''' resources are added as soon as their header is seen. TEXTINCLUDE 3 is collected the same way
    ''' but handed to PreProcessTextInclude3. Each template's language comes from the mBlockList
    ''' entry covering the line, unless a LANGUAGE line inside the template overrides it.
    ''' </summary>
    Private Sub GetTemplatesFromRcFile(ByVal FileName As String)
        ' make a pass through the file
        ' find control blocks 
        ' copy everything until a block end line has been found

        Dim lh_LangID As Integer = -1
        ' lh_* holds the language of the current mBlockList block. prev* holds the language given
        ' to the template being built; it starts as lh_* and can be overridden inside a template.
        Dim lh_LangCi As CultureInfo = Nothing
        Dim prevLangID As Integer = -1
        Dim prevLangCi As CultureInfo = Nothing

        Dim OpeningToken As String

        Dim ParsingTemplate As Boolean
        Dim CurrentTemplate As String
        Dim BrcOpen As Integer
        Dim StartOfLineWithNewTemplate As Boolean

        Dim SearchResult As MatchCollection

        Dim LineText As String
        Dim fr As StreamReader = Nothing
        Dim ex As Exception
        Dim nextBlock As Integer
        Dim linesSeen As Integer = 0
        Dim currentBlock As Integer = 0
        Dim LastOpening As String
        Dim LastResourceId As String
        Dim ResourceInfo As String

        LastResourceId = ""
        LastOpening = ""


        ParsingTemplate = False
        BrcOpen = 0
        CurrentTemplate = ""

        Log("Fetching templates from {0}", FileName)

        ' Replaced on every call, so templates from an earlier file are dropped. The sorted
        ' dictionary keeps keys in ordinal-culture string order.
        mResourceTemplates = New SortedDictionary(Of String, ResourceTemplate)

        Try
            fr = New StreamReader(FileName, Encoding.Default, True)
        Catch ex
            Log("Failed to open file {0}", FileName)
            fr = Nothing
        End Try

        ' if the file has been opened...
        If fr IsNot Nothing Then
            ' we process line by line, checking for several cases
            Do
                LineText = fr.ReadLine

                ' 1-based count of lines read, including the final read that returns Nothing. It
                ' is compared with mBlockList(n).Line.
                linesSeen += 1
                nextBlock = currentBlock + 1

                ' mBlockList must be ordered by Line. At most one block boundary is crossed per
                ' line, and since nextBlock starts at 1, block 0 never sets the language.
                If (nextBlock < mBlockList.Count) AndAlso linesSeen >= mBlockList(nextBlock).Line Then
                    currentBlock = nextBlock
                    ' This compares CultureInfo references, not culture names. A block with no
                    ' culture gives LCID 0, which AddTemplate treats like a neutral template.
                    If mBlockList(currentBlock).ci IsNot lh_LangCi Then ' is languange id different ?
                        lh_LangCi = mBlockList(currentBlock).ci ' if yes set language
                        If lh_LangCi Is Nothing Then
                            lh_LangID = 0 ' set language id.
                        Else
                            lh_LangID = lh_LangCi.LCID
                        End If
                    End If

                    ' The template language follows the block, even when a boundary is crossed in
                    ' the middle of a template.
                    prevLangCi = lh_LangCi
                    prevLangID = lh_LangID

                End If

                If LineText IsNot Nothing Then
                    SearchResult = RegExTokens.Matches(LineText)

                    If SearchResult.Count >= 1 Then

                        OpeningToken = SearchResult(0).Value

                        If OpeningToken = "LANGUAGE" Then

                            If SearchResult.Count >= 3 Then
                                ' A LANGUAGE line only matters inside a template, where it sets
                                ' that template's language. Outside a template the language comes
                                ' from mBlockList alone.
                                If ParsingTemplate Then
                                    LcidAndCultureForLangSubLang(SearchResult(1).Value, SearchResult(2).Value, prevLangID, prevLangCi)
                                End If
                            End If
                        ElseIf OpeningToken = "BEGIN" OrElse OpeningToken = Chr(123) Then ' "BEGIN" or "{"
                            BrcOpen += 1

                        ElseIf OpeningToken = "END" OrElse OpeningToken = Chr(125) Then '"END" or "}"
                            If BrcOpen > 0 Then
                                BrcOpen -= 1
                                If BrcOpen = 0 Then
                                    If ParsingTemplate Then ' currently copying ?
                                        ' The closing line is appended here. ParsingTemplate
                                        ' becomes False before the shared append further down, so
                                        ' the line is not added twice.
                                        CurrentTemplate = CurrentTemplate & LineText & Chr(13) & Chr(10)
                                        If LastOpening = "TEXTINCLUDE" Then
                                            'we need to do some massaging here - this is different than earlier
                                            PreProcessTextInclude3(CurrentTemplate)
                                        Else
                                            ' Localizable is the StartOfLineWithNewTemplate flag
                                            ' chosen when the header was seen. It is True only for
                                            ' dialogs and menus.
                                            AddTemplate(prevLangCi, LastResourceId, LastOpening, StartOfLineWithNewTemplate, CurrentTemplate)
                                        End If
                                        ParsingTemplate = False

                                        ' After each template, the language falls back to the
                                        ' block's, so an inner LANGUAGE override does not carry
                                        ' into the next resource.
                                        prevLangCi = lh_LangCi
                                        prevLangID = lh_LangID
                                    End If
                                End If
                            End If


                        ElseIf SearchResult.Count >= 2 Then

                            ResourceInfo = SearchResult(1).Value

                            Select Case ResourceInfo
                                Case "DIALOG", "DIALOGEX", "MENU", "MENUEX", _
                                    "ACCELERATORS", "RCDATA", "TOOLBAR"

                                    ' The header line itself becomes the first line of
                                    ' CurrentTemplate, through the shared append below, because
                                    ' ParsingTemplate is already True by then.
                                    If BrcOpen = 0 Then
                                        ' testing that brcOpen = 0; we're only starting here if there is not
                                        ' a previous language declaration

                                        LastResourceId = SearchResult(0).Value
                                        LastOpening = SearchResult(1).Value

                                        Select Case LastOpening
                                            Case "DIALOG", "DIALOGEX", "MENU", "MENUEX"
                                                'We've seen resources w/o names and working with them without names
                                                'seems like a lot of trouble.  So this is to enforce/ensure that such resources
                                                'are given names.
                                                StartOfLineWithNewTemplate = True
                                            Case Else
                                                StartOfLineWithNewTemplate = False ' start of template
                                        End Select

                                        ParsingTemplate = True ' start new template
                                        CurrentTemplate = ""

                                    End If
                                Case "BITMAP", "CURSOR", "FONT", "HTML", _
                                     "ICON", "MESSAGETABLE", "RT_RIBBON_XML", "28", _
                                     "CODE"
                                    ' These templates hold only the header line, ending in LF
                                    ' rather than the CRLF used for block templates. Header lines
                                    ' inside an open block are skipped.
                                    If BrcOpen = 0 Then ' code templates we get "LANG" statement from rc file not from templateblocks
                                        ' single line templates
                                        LastResourceId = SearchResult(0).Value
                                        LastOpening = SearchResult(1).Value
                                        StartOfLineWithNewTemplate = False

                                        ' but I don't copy the template
                                        AddTemplate(prevLangCi, LastResourceId, LastOpening, StartOfLineWithNewTemplate, LineText & vbLf)
                                    End If
                                Case "TEXTINCLUDE"
                                    ' Only id 3 is collected, and there is no depth check. Its
                                    ' text goes to PreProcessTextInclude3 at the closing END
                                    ' rather than into mResourceTemplates.
                                    If SearchResult(0).Value = "3" Then
                                        LastResourceId = SearchResult(0).Value
                                        LastOpening = SearchResult(1).Value
                                        StartOfLineWithNewTemplate = False
                                        ParsingTemplate = True ' start new template
                                        CurrentTemplate = ""
                                    End If
                            End Select
                        End If
                    End If


                    ' Every line from the header through the closing END is appended with CRLF.
                    ' This includes BEGIN lines and any nested blocks.
                    If ParsingTemplate Then
                        CurrentTemplate = CurrentTemplate & LineText & Chr(13) & Chr(10)
                    End If

                End If

            Loop While LineText IsNot Nothing
        End If

        If fr IsNot Nothing Then
            fr.Close()
            fr.Dispose()
            fr = Nothing
        End If
    End Sub

    ' all resource templates must be added first (including the original language templates!)  
    ' so when we add a template some others may be overwritten...
    Private Sub AddTemplate(ByVal ResourceCulture As CultureInfo, _
                            ByVal ResourceID As String, _
                            ByVal ResourceType As String, _
                            ByVal Localizable As Boolean, _
                            ByVal CurrentTemplate As String)

        ' The key holds no language. For example, IDD_ABOUT as DIALOGEX gives
        ' "DIALOGEX:IDD_ABOUT", and every language's copy competes for that one entry.
        Dim TemplateKey As String = String.Format("{0}:{1}", ResourceType, ResourceID)
        Dim LangId As Integer = If(ResourceCulture Is Nothing, 0, ResourceCulture.LCID)
        Dim ExistingTemplate As ResourceTemplate = Nothing
        Dim ReplaceExistingTemplate As Boolean = False

        ' A stored template with no culture, or one whose culture name equals OriginalIetfTag, is
        ' never replaced. Any other stored template is replaced only by an original-language or
        ' LCID-0 one. For example, German first, then the original language, then French leaves
        ' the original-language text stored.
        If mResourceTemplates.ContainsKey(TemplateKey) Then
            ExistingTemplate = mResourceTemplates(TemplateKey)

            If ExistingTemplate.ci Is Nothing Then
                ReplaceExistingTemplate = False
            Else
                If ExistingTemplate.ci.Name = mMLProject.OriginalIetfTag Then
                    ReplaceExistingTemplate = False
                ElseIf LangId = mMLProject.OriginalLanguageID Then
                    ReplaceExistingTemplate = True
                ElseIf LangId = 0 Then
                    ReplaceExistingTemplate = True
                End If
            End If
            If ReplaceExistingTemplate Then
                mResourceTemplates(TemplateKey) = New ResourceTemplate(ResourceID, _
                                                                     ResourceType, _
                                                                     Localizable, _
                                                                     CurrentTemplate, ResourceCulture)
            End If
        Else
            mResourceTemplates.Add(TemplateKey, New ResourceTemplate(ResourceID, _
                                                                   ResourceType, _
                                                                   Localizable, _
                                                                   CurrentTemplate, ResourceCulture))
        End If
    End Sub

#End Region

#End Region

#Region "CheckTranslation"

    ''' <summary>
    ''' Looks up StringID in the translation store for IetfTag, then NeutralIetfTag, then
    ''' OriginalIetfTag, skipping empty tags. For example, "de-AT" falls back to "de" and then to
    ''' the original. It returns True with the first text found, or False with Text set to "".
    ''' </summary>
    Private Function GetTextForStringID(ByVal StringID As Integer, _
                                        ByVal IetfTag As String, _
                                        ByVal NeutralIetfTag As String, _
                                        ByVal OriginalIetfTag As String, _
                                        ByRef Text As String) As Boolean

        Dim ts As ITranslationStore = mMLProject.TranslationStore
        Dim tr As ITranslation

        tr = ts.TranslationForIDAndLang(StringID, IetfTag)
        If tr Is Nothing AndAlso NeutralIetfTag.Length > 0 Then
            tr = ts.TranslationForIDAndLang(StringID, NeutralIetfTag)
        End If

        If tr Is Nothing AndAlso OriginalIetfTag.Length > 0 Then
            tr = ts.TranslationForIDAndLang(StringID, OriginalIetfTag)
        End If

        If tr Is Nothing Then
            GetTextForStringID = False
            Text = ""
        Else
            GetTextForStringID = True
            Text = tr.Text
        End If
    End Function

    ''' <summary>
    ''' Finds the property ParentID.ItemID. A selected property with a StringID reads its text
    ''' through GetTextForStringID. An unselected one takes the OriginalText of the grid row with
    ''' that full name. On success, QuotedString becomes the EscapeRc text in double quotes. When no
    ''' property exists, QuotedString becomes "" (two quote characters). In the other failure cases
    ''' QuotedString is left as the caller passed it.
    ''' </summary>
    Private Function GetQuotedText(ByVal ParentID As String, _
                                   ByVal ItemID As String, _
                                   ByVal IetfTag As String, _
                                   ByVal NeutralIetfTag As String, _
                                   ByVal OriginalIetfTag As String, _
                                   ByRef QuotedString As String) As Boolean

        Dim StringId As Integer
        Dim CurrentLanguageText As String = String.Empty
        Dim Saved As Boolean = False
        Dim AbsoluteID As String
        Dim cp As IControlProperty

        AbsoluteID = ParentID & "." & ItemID
        cp = mMLProject.ProjectInfo.FindProperty(ParentID, AbsoluteID)
        If cp IsNot Nothing Then
            If cp.Selected Then
                ' -1 means no string is linked to the property, so there is no text to return.
                If cp.StringID = -1 Then
                    Saved = False
                Else
                    StringId = cp.StringID
                    Saved = GetTextForStringID(StringId, IetfTag, NeutralIetfTag, OriginalIetfTag, CurrentLanguageText)
                End If
            Else
                ' we didn't import the text
                ' find the resource
                Dim row As clsLanguageGridRow = modNewGridsUtil.FindNodeWithFullName(mMLProject.RootNodeControls.Nodes, AbsoluteID)

                If row IsNot Nothing Then
                    CurrentLanguageText = row.OriginalText
                    Saved = True
                End If
            End If
        Else
            ' new item
            Saved = False
            QuotedString = Chr(34) & Chr(34)
        End If
        If Saved Then
            QuotedString = Chr(34) & EscapeRc(CurrentLanguageText) & Chr(34)
        End If
        GetQuotedText = Saved
    End Function

    ' This routine normally stores the text in the project file;
    ' however, if the current language is the ORIGINAL language, it checks for a change
    ' stringsImported must be set initially to FALSE, then it may be set to TRUE;
    ' if it was changed from FALSE to TRUE because of user abort it is set
    ' to always TRUE.
    ' unlicensedLimit must be set initially to FALSE or to TRUE; it is automatically reset to TRUE
    ' if they uses tries to add to many translations to an unlicensed project.

    Private Sub StoreQuotedText(ByVal ParentID As String, _
                                ByVal ItemID As String, _
                                    ByVal IetfTag As String, _
                                    ByVal NeutralIetfTag As String, _
                                    ByVal OriginalIetfTag As String, _
                                    ByVal mci As MyCultureInfo, _
                                    ByVal QuotedString As String, _
                                    ByRef StringsImported As Boolean, _
                                    ByRef UnlicensedLimit As Boolean)
        Dim AbsoluteID As String
        Dim cp As IControlProperty

        ' When no property exists for ParentID.ItemID, nothing is stored and both flags are left
        ' unchanged.
        AbsoluteID = ParentID & "." & ItemID
        cp = mMLProject.ProjectInfo.FindProperty(ParentID, AbsoluteID)

        If cp IsNot Nothing Then
            StoreQuotedTextForStringId(cp.StringID, IetfTag, NeutralIetfTag, OriginalIetfTag, mci, QuotedString, StringsImported, UnlicensedLimit)
        End If
    End Sub

    ''' <summary>
    ''' Removes the outer quotes and turns doubled quotes back into single ones. For example, "Say
    ''' ""hi""" becomes Say "hi". Stores the result only when GetTextForStringID finds no text or
    ''' different text.
    ''' </summary>
    Private Sub StoreQuotedTextForStringId(ByVal StringID As Integer, _
                                         ByVal IetfTag As String, _
                                         ByVal NeutralIetfTag As String, _
                                         ByVal OriginalIetfTag As String, _
                                         ByVal mci As MyCultureInfo, _
                                         ByVal QuotedString As String, _
                                         ByRef StringsImported As Boolean, _
                                         ByRef UnlicensedLimit As Boolean)

        Dim Saved As Boolean
        Dim AtsResult As ITranslationStore.AddTranslationStatus
        Dim OldString As String = Nothing
        Dim CleanedText As String = Nothing

        ' QuotedString must be at least two characters long, the first and last being the quotes.
        ' Anything shorter makes Substring throw.
        CleanedText = QuotedString.Substring(1, QuotedString.Length - 2)
        CleanedText = CleanedText.Replace(Chr(34) & Chr(34), Chr(34))

        ' The comparison uses the same fallback chain as reading. So if the target language has no
        ' text but the original has "OK", importing "OK" stores nothing.
        Saved = GetTextForStringID(StringID, IetfTag, NeutralIetfTag, OriginalIetfTag, OldString)

        If Not Saved OrElse CleanedText <> OldString Then
            'have to separate the word IMPORTED from VERIFIED/REJECTED
            If IetfTag = OriginalIetfTag Then
                AtsResult = mMLProject.StoreText(StringID, mci, CleanedText, ITranslation.enumTranslationStatus.tsOriginalText)
            Else
                If Not UnlicensedLimit Then
                    AtsResult = mMLProject.StoreText(StringID, mci, CleanedText, ITranslation.enumTranslationStatus.tsImportedLocalization)
                End If
            End If
            ' Set whenever the text differs, even when the store call was skipped because of
            ' UnlicensedLimit.
            StringsImported = True
            ' A Cancelled result turns on UnlicensedLimit, so later calls stop storing
            ' non-original text.
            If AtsResult = ITranslationStore.AddTranslationStatus.Cancelled Then
                UnlicensedLimit = True
            End If
        End If
    End Sub

#End Region

#Region "Create Nodes"

    ' Creates a new node based on an rc file label or resource
    Private Function NodeFromRcFile(ByVal ComponentName As String, _
                                    ByVal ParentID As String, _
                                    ByVal ItemID As String, _
                                    ByVal ControlType As String, _
                                    ByVal Caption As String, _
                                    ByVal ParentNode As clsLanguageGridRow, _
                                    ByVal IsWrongLanguage As Boolean, _
                                    Optional ByVal SortkeyPrefix As String = "B") As clsLanguageGridRow

        Dim fam As ControlsNodeInfo

        Dim AbsoluteID As String
        Dim StringID As Integer = -1
        Dim Status As clsLanguageGridRow
        Dim IsHidden As Boolean = False
        Dim IsLinked As Boolean = False
        Dim IsLoadedElsewhere As Boolean = False
        Dim ResourceName As String = Nothing
        Dim ParentIsSelected As Boolean = False
        Dim NewNodeType As enumNodeType
        Dim ProgID As String
        Dim t As ITranslation

        ' Rows and properties are identified by ParentID.ItemID, the same form GetQuotedText and
        ' StoreQuotedText use.
        AbsoluteID = ParentID & "." & ItemID

        ' The returned StringID is kept unless a new property is created below.
        StringID = GetStringID(mMLProject, ParentID, AbsoluteID, ResourceName, ParentIsSelected, IsHidden, IsLoadedElsewhere, False, String.IsNullOrEmpty(Caption), False)

        ' Maps the rc control keyword to a Windows Forms type name recorded on the row. POPUP and
        ' MENUITEM cover menu entries, and any other keyword gets an empty name.
        Select Case ControlType
            Case "AUTO3STATE" : ProgID = "System.Windows.Forms.CheckBox"
            Case "AUTOCHECKBOX" : ProgID = "System.Windows.Forms.CheckBox"
            Case "AUTORADIOBUTTON" : ProgID = "System.Windows.Forms.RadioButton"
            Case "CHECKBOX" : ProgID = "System.Windows.Forms.CheckBox"
            Case "CONTROL" : ProgID = "System.Windows.Forms.UserControl"
            Case "CTEXT" : ProgID = "System.Windows.Forms.Label"
            Case "DEFPUSHBUTTON" : ProgID = "System.Windows.Forms.Button"
            Case "GROUPBOX" : ProgID = "System.Windows.Forms.GroupBox"
            Case "LTEXT" : ProgID = "System.Windows.Forms.Label"
            Case "PUSHBOX" : ProgID = "System.Windows.Forms.Button"
            Case "PUSHBUTTON" : ProgID = "System.Windows.Forms.Button"
            Case "RADIOBUTTON" : ProgID = "System.Windows.Forms.RadioButton"
            Case "RTEXT" : ProgID = "System.Windows.Forms.Label"
            Case "STATE3" : ProgID = "System.Windows.Forms.CheckBox"
            Case "POPUP" : ProgID = "System.Windows.Forms.MainMenu"
            Case "MENUITEM" : ProgID = "System.Windows.Forms.MenuItem"
            Case Else : ProgID = ""
        End Select

        fam = New ControlsNodeInfo
        With fam
            .SimpleName = ItemID
            .ArrayIndexOrCount = -1
            .ResourceName = ItemID
            .ProgID = ProgID
        End With

        ' IDC_STATIC items never get a string and always produce a disabled row.
        If ItemID <> "IDC_STATIC" Then
            ' A new property with the caption is created only when the item is not loaded
            ' elsewhere, the original language is defined and the caption is not empty. Only this
            ' path enables the row.
            If Not IsLoadedElsewhere AndAlso mMLProject.OriginalLanguageDefined AndAlso Not String.IsNullOrEmpty(Caption) Then
                StringID = NewPropertyWithString(mMLProject, ParentID, AbsoluteID, AbsoluteID, Caption, Nothing)
                IsLinked = True
            ElseIf IsWrongLanguage AndAlso StringID <> -1 Then
                t = mMLProject.TranslationStore.TranslationForIDAndLang(StringID, mMLProject.OriginalIetfTag)
                If t IsNot Nothing Then
                    Caption = t.Text
                End If
            End If
        End If

        If IsLinked Then
            NewNodeType = enumNodeType.ntSimpleProperty
        Else
            NewNodeType = enumNodeType.ntSimplePropertyDisabled
        End If

        Status = New clsLanguageGridRow(NewNodeType, mMLProject, ItemID, ParentID, fam)

        ' With the default prefix, ItemID IDOK gives sort key "BIDOK". Callers can pass another
        ' prefix to order these rows against others.
        Status.SortKey = SortkeyPrefix & ItemID
        Status.IsHidden = IsHidden
        Status.FullName = AbsoluteID

        Status.StringId = StringID
        Status.OriginalText = Caption

        ' ParentNode must not be Nothing. The new row is appended at the end of its Nodes
        ' collection, and ordering relies on SortKey.
        ParentNode.Nodes.Add(Status)

        Return Status
    End Function


#End Region

End Class
