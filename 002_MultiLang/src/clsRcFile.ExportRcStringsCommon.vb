' Rewrites a Windows resource script by reading a backup copy line by line and streaming it into a
' freshly created Unicode file. Along the way it drops the original string tables and writes
' generated ones in their place, and it substitutes looked-up text into dialog captions, dialog
' controls, menu items and popups. With a culture given, only that language is handled; with none,
' every project language is handled and templates are read from the backup first. mBlockList,
' ordered by starting line, tells which language block each line is in. Languages that still need
' content afterwards get new sections, inserted at their insertion point or appended at the end of
' the file.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports EnvDTE
Imports System.Text.RegularExpressions


Partial Friend Class clsRcFile


    '------------------------------------------------------------------------------------------------
    '   ExportRcStringsCommon()
    '------------------------------------------------------------------------------------------------
    Private Sub ExportRcStringsCommon(ByVal RcFileName As String, ByVal ci As System.Globalization.CultureInfo, ByVal IDList As System.Collections.Generic.List(Of Integer), ByVal DisabledIDs As System.Collections.Generic.ICollection(Of Integer))
        Dim Writer As System.IO.StreamWriter
        Dim bFileIsReadOnly As Boolean
        Dim Reader As System.IO.StreamReader
        Dim RcLanguage As String
        Dim RcSubLanguage As String
        Dim iLCID As Integer
        Dim PrimaryIetfTag As String
        Dim blnLangHasBeenWritten As Boolean
        Dim oTranslationStore As ITranslationStore
        Dim brkey As Integer
        Dim lang As System.Collections.Generic.List(Of ILanguage)
        Dim languages As System.Collections.IEnumerable

        ' The store and the original IETF tag are read once and passed to every text lookup and
        ' string table export below.
        oTranslationStore = mMLProject.TranslationStore
        PrimaryIetfTag = mMLProject.OriginalIetfTag

        RcLanguage = ""
        RcSubLanguage = ""
        iLCID = 0
        blnLangHasBeenWritten = False
        ' RcSubLanguage becomes the parent culture's name only for a specific culture whose parent
        ' the store knows. For example, "de-AT" keeps "de" only if GetLanguage("de") returns
        ' something, while a neutral "de" gets "".
        If (Not ci Is Nothing) Then
            RcLanguage = ci.Name
            RcSubLanguage = ""
            iLCID = ci.LCID
            If ci.IsNeutralCulture OrElse ci.Parent Is System.Globalization.CultureInfo.InvariantCulture Then
                RcSubLanguage = ""
            Else
                RcSubLanguage = ci.Parent.Name
                If oTranslationStore.GetLanguage(RcSubLanguage) Is Nothing Then
                    RcSubLanguage = ""
                End If
            End If
        End If

        ' A file that cannot be checked out or is read-only is left untouched, and the method
        ' returns before any close, backup or write.
        bFileIsReadOnly = CheckOutAndCheckReadOnly(RcFileName)
        If bFileIsReadOnly Then
            Exit Sub
        End If

        'Close the file if it is open in VS
        CloseRc(RcFileName)

        Dim backupFileName As String = Nothing
        Dim bSuccess As Boolean = False
        ' Backup the existing file
        If System.IO.File.Exists(RcFileName) Then
            ' The existing file is renamed to a backup whose name comes back in backupFileName.
            ' That backup is the input read below, while RcFileName is recreated as the output.
            bSuccess = RenameFileToBackup(RcFileName, backupFileName)
        Else
            ' When the target does not exist yet, input comes from mFullPath, so the new file is
            ' built from that script's content.
            backupFileName = mFullPath
            bSuccess = True
        End If
        If bSuccess Then
            ' Both calls read the input before the main pass. In the all-languages case the
            ' templates are loaded here, so mResourceTemplates is filled before dictResources is
            ' seeded from its keys.
            DetectConditionalCompilation(backupFileName)
            If ci Is Nothing Then
                GetTemplatesFromRcFile(backupFileName)
            End If
            Try
                ' Passing True lets a byte order mark choose the input encoding, and
                ' Encoding.Default is used only when no mark is present. The output is always
                ' written as UTF-16 below.
                Reader = New System.IO.StreamReader(backupFileName, Encoding.Default, True)
            Catch ex As System.Exception
                Log("Failed to open input file {0}", backupFileName)
                clsMessage.ShowMessage(String.Format(MLString.ml_string(1417, "Failed to open (backup) file{0}{2}{0}in order to update the resource file{0}{1}"), vbCrLf, RcFileName, backupFileName), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Reader = Nothing
            End Try
            Try
                Writer = New System.IO.StreamWriter(RcFileName, False, System.Text.Encoding.Unicode)
            Catch ex As System.Exception
                Log("Failed to open output file {0}", RcFileName)
                clsMessage.ShowMessage(String.Format(MLString.ml_string(1416, "Failed to open resource file {0}{1}{0}in order to update the resources"), vbCrLf, RcFileName), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Writer = Nothing
            End Try

            ' The main pass runs only when both streams opened, but the cleanup at the end still
            ' closes whichever one did open.
            If Not Reader Is Nothing AndAlso Not Writer Is Nothing Then

                Dim bWriteThisLine As Boolean
                Dim iLineNo As Integer
                Dim strLine As String
                Dim ciCurrent As System.Globalization.CultureInfo

                Dim bExcludeLang As Boolean

                Dim iBraceCount As Integer

                Dim collMatches As System.Text.RegularExpressions.MatchCollection
                Dim fStringTable As Boolean
                Dim MenuName, itemName, textString As String
                Dim controlCaption As String
                ' Each open POPUP level pushes its sibling number here. brkey counts popups at the
                ' current level, so the menu text keys encode each item's position.
                Dim lPopupStack As System.Collections.Generic.Stack(Of Integer)
                Dim rsslookup As String
                Dim bDuplicate As Boolean
                Dim blockID As String
                ' Keys are "TYPE:NAME" strings taken from the templates, and each list collects
                ' the LCIDs for which that resource was met in the file. The dictionary is passed
                ' to the helpers that decide and write what a language still lacks.
                Dim dictResources As System.Collections.Generic.SortedDictionary(Of String, System.Collections.Generic.List(Of Integer))
                Dim bForce As Boolean
                ' specifiedIdList gathers the LCIDs whose string table has been written.
                ' excludeCompIDList starts with the original culture's LCID and gains the current
                ' LCID when the TEXTINCLUDE 3 marker is met.
                Dim specifiedIdList As System.Collections.Generic.List(Of Integer)
                Dim excludeCompIDList As System.Collections.Generic.List(Of Integer)
                Dim nextBlockIndex As Integer
                Dim blockIndex As Integer

                bForce = False
                fStringTable = False
                iBraceCount = 0
                controlCaption = Nothing
                MenuName = Nothing
                blockID = Nothing
                rsslookup = ""
                lPopupStack = New System.Collections.Generic.Stack(Of Integer)
                textString = Nothing
                bDuplicate = False
                specifiedIdList = New System.Collections.Generic.List(Of Integer)
                excludeCompIDList = New System.Collections.Generic.List(Of Integer)
                dictResources = New System.Collections.Generic.SortedDictionary(Of String, System.Collections.Generic.List(Of Integer))
                iLineNo = 0
                blockIndex = 0
                ciCurrent = Nothing
                bExcludeLang = False
                ' Every template key starts with an empty list, so only resources named by a
                ' template can be recorded; any other resource is just logged.
                For Each blockID In mResourceTemplates.Keys
                    dictResources.Add(blockID, New System.Collections.Generic.List(Of Integer))
                Next
                excludeCompIDList.Add(mMLProject.OriginalCultureInfo.LCID)
                ' The body runs once more after end of file, with strLine Nothing. That last pass
                ' can still advance the block index and trigger an insertion, while the line
                ' handling is skipped.
                Do
                    strLine = Reader.ReadLine
                    iLineNo = iLineNo + 1

                    'Check for a change of block
                    nextBlockIndex = blockIndex + 1
                    If nextBlockIndex < mBlockList.Count AndAlso iLineNo >= mBlockList(nextBlockIndex).Line Then
                        ' Leaving the block registered as the insertion point for RcLanguage
                        ' writes that language's missing content just before the next block's
                        ' first line. It uses ciCurrent, which still holds the culture of the
                        ' block being left.
                        If HasContent(RcLanguage) AndAlso mInsertionPoint.ContainsKey(RcLanguage) AndAlso blockIndex = mInsertionPoint(RcLanguage) Then
                            ' We are leaving the block corresponding to the Insertion point for the specified language
                            If AddSomethingForLanguage(iLCID, specifiedIdList, excludeCompIDList, dictResources) Then
                                InsertStuffForLanguage(ciCurrent, PrimaryIetfTag, IDList, DisabledIDs, Writer, specifiedIdList, excludeCompIDList, dictResources)
                            End If
                        End If

                        blockIndex = nextBlockIndex

                        ' This is a reference comparison, so the language state is recomputed only
                        ' when the block carries a different CultureInfo object.
                        If Not ciCurrent Is mBlockList(blockIndex).ci Then
                            ciCurrent = mBlockList(blockIndex).ci
                            ' In single-language mode, lines outside language blocks and lines in
                            ' the target language's block are kept, while lines in every other
                            ' language block are left out of the output.
                            If Not ci Is Nothing Then
                                If ciCurrent Is Nothing Then
                                    ' Not in a language block
                                    bExcludeLang = False
                                Else
                                    ' In a language block
                                    If ciCurrent.Name = RcLanguage Then
                                        ' In the specified language
                                        bExcludeLang = False
                                    Else
                                        bExcludeLang = True
                                    End If
                                End If
                            Else
                                ' Handling the original string table or dialog
                                If ciCurrent Is Nothing Then
                                    ' Exporting into the neutral section
                                    RcLanguage = ""
                                    ' In the neutral section iLCID is 0 and the language is marked
                                    ' as written, so a STRINGTABLE there is dropped without
                                    ' generating a replacement.
                                    iLCID = 0
                                    blnLangHasBeenWritten = True
                                    RcSubLanguage = ""
                                Else
                                    ' In all-languages mode, each block's culture becomes the
                                    ' working language, so generated tables and looked-up text
                                    ' follow the block the line is in.
                                    RcLanguage = ciCurrent.Name
                                    iLCID = ciCurrent.LCID
                                    ' A language whose table was already written in an earlier
                                    ' block of the same file does not get a second one.
                                    blnLangHasBeenWritten = specifiedIdList.Contains(iLCID)
                                    If ciCurrent.IsNeutralCulture OrElse ciCurrent.Parent Is System.Globalization.CultureInfo.InvariantCulture Then
                                        RcSubLanguage = ""
                                    Else
                                        RcSubLanguage = ciCurrent.Parent.Name
                                        If oTranslationStore.GetLanguage(RcSubLanguage) Is Nothing Then
                                            RcSubLanguage = ""
                                        End If
                                    End If
                                End If
                                If ciCurrent Is Nothing Then
                                    bExcludeLang = False
                                Else
                                    ' Blocks for languages the project does not contain are
                                    ' dropped entirely.
                                    If mMLProject.Languages.ExistsByLCID(iLCID) Then
                                        bExcludeLang = False
                                    Else
                                        bExcludeLang = True
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Excluded lines are neither parsed nor written, so their braces never change
                    ' iBraceCount.
                    If Not strLine Is Nothing AndAlso Not bExcludeLang Then

                        bWriteThisLine = True
                        ' The first match's value selects the handling, and later matches supply
                        ' the names and quoted text used for lookups and replacements.
                        collMatches = RegExTokens.Matches(strLine)
                        If collMatches.Count = 0 Then
                            ' bForce is set by a string table's closing END. It drops the
                            ' following lines that produce no tokens, such as blank lines, until
                            ' the next tokenised line clears it.
                            If bForce Then
                                bWriteThisLine = False
                            End If
                        Else
                            bForce = False

                            Select Case collMatches(0).Value

                                ' Original STRINGTABLE headers and bodies are never copied. The
                                ' first table seen for a language is replaced by a generated one,
                                ' and later tables for that language vanish without replacement.
                                Case "STRINGTABLE"
                                    fStringTable = True
                                    bWriteThisLine = False

                                    'Write the string table
                                    If Not iLCID = 0 AndAlso Not blnLangHasBeenWritten Then
                                        ExportStringTable(IDList, DisabledIDs, Writer, RcLanguage, RcSubLanguage, PrimaryIetfTag)
                                        specifiedIdList.Add(iLCID)
                                        blnLangHasBeenWritten = True
                                    End If
                                Case "BEGIN", "{"
                                    iBraceCount = iBraceCount + 1
                                    If fStringTable Then
                                        bWriteThisLine = False
                                    End If
                                Case "END", "}"
                                    ' An unmatched END at depth 0 is copied as is, and the counter
                                    ' never goes negative.
                                    If iBraceCount > 0 Then
                                        iBraceCount = iBraceCount - 1
                                        If iBraceCount = 0 Then
                                            'We've detected the closing brace of a block
                                            If fStringTable Then
                                                bWriteThisLine = False
                                                fStringTable = False
                                                bForce = True
                                            End If
                                        End If
                                        ' Each END also pops one popup level and restores brkey to
                                        ' that popup's number, so the next sibling continues the
                                        ' count. For example, the first popup pushes 1 and its END
                                        ' leaves brkey at 1, so the next popup becomes 2.
                                        If lPopupStack.Count > 0 Then
                                            brkey = lPopupStack.Pop
                                        End If
                                    End If
                                Case "CAPTION"
                                    ' The lookup is keyed by the current dialog name and
                                    ' "CAPTION". When it returns True, the whole line is rebuilt
                                    ' as CAPTION followed by textString.
                                    bDuplicate = GetQuotedText(controlCaption, "CAPTION", RcLanguage, RcSubLanguage, PrimaryIetfTag, textString)
                                    If bDuplicate Then
                                        strLine = "CAPTION " & textString
                                    End If
                                Case "AUTO3STATE", "AUTOCHECKBOX", "AUTORADIOBUTTON", "CHECKBOX", "CONTROL", "CTEXT", "DEFPUSHBUTTON", "GROUPBOX", "LTEXT", "PUSHBOX", "PUSHBUTTON", "RADIOBUTTON", "RTEXT", "STATE3"
                                    ' Text is looked up only when HandleDialogControl accepts the
                                    ' control. The key uses the dialog name and the third token,
                                    ' and the second token's text is replaced in the line.
                                    If HandleDialogControl(collMatches, iLineNo, strLine, Reader) Then
                                        bDuplicate = GetQuotedText(controlCaption, collMatches(2).Value, RcLanguage, RcSubLanguage, PrimaryIetfTag, textString)
                                        If bDuplicate Then
                                            strLine = strLine.Replace(collMatches(1).Value, textString)
                                        End If
                                    End If
                                ' These controls carry no text handled here, so their lines are
                                ' copied unchanged.
                                Case "COMBOBOX", "EDITTEXT", "ICON", "LISTBOX", "SCROLLBAR"
                                    ' Do nothing
                                Case "MENUITEM"
                                    ' The menu item key is the item's third token prefixed by
                                    ' popup numbers. The stack enumerates top first and each
                                    ' number is prepended, so with 1 at the bottom and 3 on top,
                                    ' "ID_OPEN" becomes "1.3.ID_OPEN".
                                    If collMatches.Count >= 3 Then
                                        itemName = collMatches(2).Value
                                        For Each popupKey As Integer In lPopupStack
                                            itemName = popupKey.ToString & "." & itemName
                                        Next
                                        bDuplicate = GetQuotedText(MenuName, itemName, RcLanguage, RcSubLanguage, PrimaryIetfTag, textString)
                                        If bDuplicate Then
                                            strLine = strLine.Replace(collMatches(1).Value, textString)
                                        End If
                                    End If
                                Case "POPUP"
                                    If collMatches.Count >= 2 Then
                                        ' The popup number is pushed before the key is built, and
                                        ' brkey restarts at 0 for the popup's children. With 1 at
                                        ' the bottom and 2 on top, prepending ".2" and then ".1"
                                        ' gives "Popup.1.2".
                                        brkey = brkey + 1
                                        lPopupStack.Push(brkey)
                                        brkey = 0
                                        itemName = ""
                                        For Each popupKey As Integer In lPopupStack
                                            itemName = "." & popupKey.ToString & itemName
                                        Next
                                        itemName = "Popup" & itemName
                                        bDuplicate = GetQuotedText(MenuName, itemName, RcLanguage, RcSubLanguage, PrimaryIetfTag, textString)
                                        If bDuplicate Then
                                            strLine = strLine.Replace(collMatches(1).Value, textString)
                                        End If
                                    End If
                                Case Else
                                    ' Any other line inside a string table is dropped together
                                    ' with the table.
                                    If fStringTable Then
                                        bWriteThisLine = False
                                    Else
                                        ' The marker line is still copied; only the current LCID
                                        ' is recorded in excludeCompIDList.
                                        If strLine.Contains("from TEXTINCLUDE 3") Then
                                            ' Note last case with a comment that line was just written
                                            ' Don't move this to case above since could be part of comment in special section
                                            excludeCompIDList.Add(iLCID)
                                        Else
                                            If collMatches.Count >= 2 Then

                                                Select Case collMatches(1).Value
                                                    ' Top-level definitions are recorded once per
                                                    ' language under "TYPE:NAME". For example,
                                                    ' "IDD_ABOUT DIALOGEX ..." gives
                                                    ' "DIALOGEX:IDD_ABOUT", and repeats, definitions
                                                    ' outside language blocks and names without a
                                                    ' template are only logged.
                                                    Case "DIALOG", "DIALOGEX", "MENU", "MENUEX", "ACCELERATORS", "RCDATA", "TOOLBAR", "BITMAP", "CURSOR", "FONT", "HTML", "ICON", "MESSAGETABLE", "RT_RIBBON_XML", "28", "CODE"
                                                        If iBraceCount = 0 Then
                                                            rsslookup = String.Format("{0}:{1}", collMatches(1).Value, collMatches(0).Value)
                                                            If ciCurrent Is Nothing Then
                                                                Log("Resource {0} detected outside language blocks", rsslookup)
                                                            Else
                                                                If dictResources.ContainsKey(rsslookup) Then
                                                                    If Not dictResources(rsslookup).Contains(iLCID) Then
                                                                        dictResources(rsslookup).Add(iLCID)
                                                                    Else
                                                                        Log("Resource {0} already encountered for language {1},{2}", rsslookup, iLCID, ciCurrent.DisplayName)
                                                                    End If
                                                                Else
                                                                    Log("Resource {0} not defined in ResourceLanguages table", rsslookup)
                                                                End If
                                                            End If
                                                        End If
                                                End Select

                                                Select Case collMatches(1).Value
                                                    ' Names at depth 0 become the lookup prefixes for
                                                    ' the CAPTION, control and MENUITEM lines that
                                                    ' follow. A new menu also resets popup numbering.
                                                    Case "DIALOG", "DIALOGEX"
                                                        If iBraceCount = 0 Then
                                                            controlCaption = collMatches(0).Value
                                                        End If
                                                    Case "MENU", "MENUEX"
                                                        If iBraceCount = 0 Then
                                                            MenuName = collMatches(0).Value
                                                            brkey = 0
                                                            lPopupStack.Clear()
                                                        End If
                                                End Select
                                            End If
                                        End If
                                    End If
                            End Select
                        End If

                        If bWriteThisLine Then
                            Writer.WriteLine(strLine)
                        End If
                    End If
                Loop While Not strLine Is Nothing

                ' In single-language mode RcLanguage still holds ci.Name, so only that language is
                ' considered here; otherwise every project language is.
                If Not ci Is Nothing Then
                    ' Only doing this for one language
                    lang = New System.Collections.Generic.List(Of ILanguage)
                    lang.Add(oTranslationStore.GetLanguage(RcLanguage))
                    languages = lang
                Else
                    languages = mMLProject.TranslationStore.ProjectLanguages
                End If

                For Each thisLanguage As ILanguage In languages
                    iLCID = thisLanguage.LCID

                    ' Each language the helper reports as still lacking content gets a complete
                    ' section at the end of the file, wrapped in the AFX_RESOURCE_DLL/AFX_TARG_
                    ' guard and a LANGUAGE statement.
                    If AddSomethingForLanguage(iLCID, specifiedIdList, excludeCompIDList, dictResources) Then

                        'Print out a complete resource list for this language
                        Dim LanguageString As String
                        Dim DialectString As String
                        LanguageString = Nothing
                        DialectString = Nothing
                        Dim ciLang As System.Globalization.CultureInfo
                        ciLang = New System.Globalization.CultureInfo(iLCID)
                        LangSubLangForLcid(iLCID, LanguageString, DialectString)
                        ' Without a known LANGUAGE_ define, a message is shown and that language's
                        ' section is skipped while the rest of the file is still written.
                        If LanguageString.Length = 0 Then
                            clsMessage.ShowMessage(String.Format(MLString.ml_string(1415, "Don't know the LANGUAGE_XXX define for {0}"), ciLang.DisplayName), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Else
                            Writer.WriteLine()
                            Writer.WriteLine("/////////////////////////////////////////////////////////////////////////////")
                            Writer.WriteLine("// {0} resources (Added by Multi-Language Add-In)", ciLang.DisplayName)
                            Writer.WriteLine()
                            Writer.WriteLine("#if !defined(AFX_RESOURCE_DLL) || defined(AFX_TARG_{0})", ciLang.ThreeLetterWindowsLanguageName)
                            Writer.WriteLine("#ifdef _WIN32")
                            Writer.WriteLine("LANGUAGE " & LanguageString & ", " & DialectString)
                            Writer.WriteLine("#endif //_WIN32")
                            Writer.WriteLine()
                            InsertStuffForLanguage(ciLang, PrimaryIetfTag, IDList, DisabledIDs, Writer, specifiedIdList, excludeCompIDList, dictResources)
                            Writer.WriteLine("#endif // {0} resources", ciLang.DisplayName)
                            Writer.WriteLine("/////////////////////////////////////////////////////////////////////////////")
                        End If
                    End If
                Next
                languages = Nothing
                lang = Nothing
            End If
            ' Closing the writer flushes everything written so far, and both streams are closed
            ' whether or not the main pass ran.
            If Not Writer Is Nothing Then
                Writer.Close()
                Writer.Dispose()
                Writer = Nothing
            End If
            If Not Reader Is Nothing Then
                Reader.Close()
                Reader.Dispose()
                Reader = Nothing
            End If
        End If

    End Sub

End Class
