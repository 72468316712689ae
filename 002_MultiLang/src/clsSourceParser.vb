' Scans a source buffer of Visual Basic, C#, C++ or JavaScript code character by character and
' collects string literals, localisation calls and named-resource references as SubStringInfo
' entries, each with inner and outer positions and hide flags. Parse is the entry point: it binds
' the buffer, the alias map and using list (kept on the file object between scans), the project
' imports and the project's namespace resource map, then hands off to one language scanner. The
' scanners share one result list and a per-line start index. They end each line by stamping that
' line's entries with the MLHIDE, MLHIDEON and MLHIDEOFF state read from its comments.
' QuickSetHidden and QuickSetHiddenAspScript then edit the document at the line position and
' comment start left by the last Parse, adding or removing the hide marker.
Imports System.IO
Imports System.Text
Imports System.CodeDom
Imports EnvDTE
Imports System.Text.RegularExpressions

''' <summary>
''' An instance keeps its state between calls: SubStrings, IsHidden and the recorded comment
''' position all describe the most recent Parse, so QuickSetHidden must follow a Parse of the line
''' it edits.
''' </summary>
Friend Class clsSourceParser

    'Notes:
    ' - Parsers/Lexers tend to be designed as a linear state machines each iteration reading one character or token.
    '   The state is kept by the code flow or a state variable.
    '   In my opinion the linear state approach lacks the clear structure of a recursive
    '   in which functions can call each other. Such a recursive function will exit itself.
    '   When programming for interactive GUI, the linear approach suits better.
    '   However for clearer structures I very much enjoy recursive functions. They keep state themselves
    '   and destroy it when exit. Recursive functions have been used to implement Pascal/Delphi compiler
    '   which won the fastest compiler in the west in 1989.
    ' - Valid Identifiers:
    '   The identifier can start with @ - I assume this is a trick (they remove the @) to allow
    '   keywords as identifiers, such as @int, @if, @class etc.


    'Variables and types used for parsing:
    Private mCodeBuf As MyCodeBuffer
    ''' <summary>
    ''' Attribute elements keyed by the line they sit on, with several allowed per line. When
    ''' Nothing, NewBasicString does no attribute detection.
    ''' </summary>
    Private mAttributeMap As Wintellect.PowerCollections.OrderedMultiDictionary(Of Integer, CodeAttribute)

    ''' <summary>
    ''' Result list of the last scan. Every language scanner clears and refills this same list
    ''' object rather than creating a new one.
    ''' </summary>
    Private mSubStrings As List(Of SubStringInfo) = Nothing
    Private mParserLanguage As enumProgrammingLanguage
    ''' <summary>
    ''' Index in mSubStrings of the first entry found on the current line (or VB statement). It is
    ''' used to compute IndexOnLine and to pick the entries that receive the line's hide flags at
    ''' line end.
    ''' </summary>
    Private mFirstSubStringOnLine As Integer
    ''' <summary>
    ''' Hide state of the last line ended during the scan. For a buffer holding one line it tells
    ''' whether that line already carries the marker, which the QuickSetHidden methods compare
    ''' against.
    ''' </summary>
    Private mIsHidden As Boolean
    Private mHasComment As Boolean
    ''' <summary>
    ''' Line and column where the last line comment began. The unhide path of both QuickSetHidden
    ''' methods searches for the marker only from here to the end of the line.
    ''' </summary>
    Private mCommentStartLine As Integer
    Private mCommentStartChar As Integer
    ''' <summary>
    ''' Default marker text. The VB and C-style forms below must equal it prefixed with the comment
    ''' sign, which the MlHideString setter keeps true.
    ''' </summary>
    Private mMlHideString As String = "MLHIDE"
    Private mMlHideStringVB As String = "'MLHIDE"
    Private mMlHideStringC As String = "//MLHIDE"
    ''' <summary>
    ''' Round and curly bracket nesting counters. Only ParseCpp resets them; CheckOpeningBracket and
    ''' CheckClosingBracket also move the round one as they consume brackets.
    ''' </summary>
    Private mBracketDepth As Integer
    Private mCurlyBracketDepth As Integer

    ''' <summary>
    ''' Project whose ProjectImports and NamespaceResourceMap are read and whose UsesJavaScript flag
    ''' is set during a scan.
    ''' </summary>
    Private mMLProject As clsProject = Nothing
    Private mProjectImports As VSLangProj.Imports = Nothing
    Private mFile As clsFile = Nothing
    ''' <summary>
    ''' Maps a namespace, or the key ":strings" used for ml.GetString lookups, to a map from
    ''' resource name to resource string. All named-resource and alias detection works against this
    ''' map.
    ''' </summary>
    Private mNamespaceResMap As Dictionary(Of String, Dictionary(Of String, clsResourceString))
    ''' <summary>
    ''' Alias name to target namespace, filled from using or Imports lines of the form A = B whose
    ''' target holds resources.
    ''' </summary>
    Private mAliasMap As Dictionary(Of String, String)
    ''' <summary>
    ''' Namespaces tried, in list order, as prefixes when an unqualified or partly qualified
    ''' identifier is resolved as a named resource.
    ''' </summary>
    Private mUsingList As List(Of String)

    Public Sub New(ByVal ProgLanguage As enumProgrammingLanguage, _
            ByVal HideString As String)
        'Constructor:
        mSubStrings = New List(Of SubStringInfo)
        mParserLanguage = ProgLanguage
        ' Assigned through the property rather than the field, so the VB and C-style marker forms
        ' are derived from the given string.
        MlHideString = HideString
    End Sub

    Public Property ParserLanguage() As enumProgrammingLanguage
        Get
            Return mParserLanguage
        End Get
        Set(ByVal Value As enumProgrammingLanguage)
            mParserLanguage = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads from the last scan's result. An index outside 0 to Count - 1 throws as List indexing
    ''' does.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As SubStringInfo
        Get
            Return mSubStrings(Index)
        End Get
    End Property
    ''' <summary>
    ''' Returns the live list, not a copy, so a reference held by a caller is emptied and refilled
    ''' by the next Parse.
    ''' </summary>
    Public ReadOnly Property SubStrings() As List(Of SubStringInfo)
        Get
            Return mSubStrings
        End Get
    End Property
    ''' <summary>
    ''' Callers may set this. The QuickSetHidden methods do nothing when the requested state already
    ''' equals it, and they do not change it themselves.
    ''' </summary>
    Public Property IsHidden() As Boolean
        Get
            Return mIsHidden
        End Get
        Set(ByVal Value As Boolean)
            mIsHidden = Value
        End Set
    End Property
    Public Property MlHideString() As String
        Get
            Return mMlHideString
        End Get
        Set(ByVal Value As String)
            mMlHideString = Value
            ' Example: with the value MLHIDE the VB form becomes 'MLHIDE and the C-style form
            ' //MLHIDE.
            mMlHideStringVB = "'" + mMlHideString
            mMlHideStringC = "//" + mMlHideString
        End Set
    End Property

    'Public Interface Methods:
    Public Function Parse(ByVal CodeBuf As MyCodeBuffer, ByVal MLProject As clsProject, ByVal cf As clsFile, _
                            ByVal FullScan As Boolean, _
                            Optional ByVal AttributeMap As Wintellect.PowerCollections.OrderedMultiDictionary(Of Integer, CodeAttribute) = Nothing) As Integer
        'Main parse method
        'Receives:
        '   Source code buffer, project and file
        'Returns:
        '   Number of substrings found
        'Notes:
        '   Here I go for a linear state machine. We could also use a recursive function.
        '   By recursive function I mean:
        '       > starting with the first character it decides if a string,constant,comment,code or whatever
        '         starts at this particular point.
        '       > if nothing like that
        '       > then collect state information and call recursively for the next character.
        mCodeBuf = CodeBuf
        ' Stored for NewBasicString; Nothing disables attribute detection for this scan.
        mAttributeMap = AttributeMap

        mMLProject = MLProject
        mFile = cf
        ' Without a file, the alias map and using list are fresh and last for this scan only.
        If mFile Is Nothing Then
            mAliasMap = New Dictionary(Of String, String)
            mUsingList = New List(Of String)
        Else
            ' With a file, its own collections are reused unless FullScan is set or either one is
            ' missing. Aliases and using entries found on earlier scans therefore stay visible to
            ' a later partial scan.
            If FullScan OrElse mFile.AliasMap Is Nothing OrElse mFile.UsingList Is Nothing Then
                mFile.AliasMap = New Dictionary(Of String, String)
                mFile.UsingList = New List(Of String)
            End If
            ' The parser writes straight into the file's collections, so whatever this scan finds
            ' is kept on the file for the next one.
            mAliasMap = mFile.AliasMap
            mUsingList = mFile.UsingList
        End If
        ' Project-level imports are appended after any entries already in the list. Since lookups
        ' stop at the first namespace that holds the token, earlier entries take priority.
        Select Case mParserLanguage
            Case enumProgrammingLanguage.clVisualBasic, enumProgrammingLanguage.clCSharp
                ' MLProject must not be Nothing here, nor below, where its resource map is read
                ' for every language.
                mProjectImports = mMLProject.ProjectImports
                If mProjectImports IsNot Nothing Then
                    For Each Imp As Object In mProjectImports
                        mUsingList.Add(CStr(Imp))
                    Next
                End If
        End Select
        mNamespaceResMap = MLProject.NamespaceResourceMap
        ' A project without a resource map gets an empty one for this scan, so alias, using and
        ' named-resource checks simply find nothing.
        If mNamespaceResMap Is Nothing Then
            mNamespaceResMap = New Dictionary(Of String, Dictionary(Of String, clsResourceString))
        End If
        Select Case mParserLanguage
            Case enumProgrammingLanguage.clVisualBasic

                ' mCodeBuf was set above. CheckOpeningBracket and CheckClosingBracket read that
                ' field rather than this argument, so they depend on this order.
                Return ParseVB(CodeBuf)

            Case enumProgrammingLanguage.clCSharp

                Return ParseCs(CodeBuf)

            Case enumProgrammingLanguage.clCpp

                Return ParseCpp(CodeBuf)

            Case enumProgrammingLanguage.clJavascript

                Return ParseJavascript(CodeBuf)

            Case Else

                ' Languages without a scanner report no substrings and the buffer is not read.
                Return 0

        End Select

    End Function
    Public Sub QuickSetHidden(ByVal NewHidden As Boolean, ByVal ViewWrapper As TextViewWrapper)
        'Physically adds or removes a vbMLHIDE string from the document.
        'Boosts the performance of the project-wide Hide/Unhide traversal
        'and fulfils the user's intention to hide/unhide as soon as possible.
        Dim TextDoc As TextDocument = ViewWrapper.TextDoc

        ' The document is edited only when the requested state differs from the one found by the
        ' last Parse. Because mIsHidden is not updated afterwards, calling twice with True inserts
        ' the marker twice unless IsHidden is set or the line is parsed again.
        If Not NewHidden = mIsHidden Then

            Dim epEOL As EditPoint = TextDoc.CreateEditPoint()
            ' The target line is the buffer's current line after the last Parse, not a parameter;
            ' the edit point is then moved to that line's end.
            epEOL.MoveToLineAndOffset(mCodeBuf.LineNumber, 1)
            epEOL.EndOfLine()
            If NewHidden Then
                'Adding: We add the Mlhide statement outside the visible part of the document
                'for a better impression
                'First remove any whitespace located on the visible part of the document:
                While epEOL.LineCharOffset > 69
                    epEOL.CharLeft(1)
                    If epEOL.GetText(1) = " " Then
                        ViewWrapper.Delete(epEOL, 1)
                    Else
                        epEOL.CharRight(1)
                        Exit While
                    End If
                End While
                'Add whitespace up to column 70:
                ViewWrapper.Insert(epEOL, " ")
                ' One space is always inserted, then padding continues until the point reaches
                ' column 71, where the marker starts. Example: a 20-character line ends at column
                ' 21; the first space brings it to 22 and 49 more bring it to 71. An 80-character
                ' line gets only the single space.
                While epEOL.LineCharOffset <= 70
                    ViewWrapper.Insert(epEOL, " ")
                End While
                'Add the MlHide string:
                Select Case mParserLanguage
                    ' The marker's comment sign follows the parser language. For a language not
                    ' listed, the padding is added but no marker is.
                    Case enumProgrammingLanguage.clVisualBasic
                        ViewWrapper.Insert(epEOL, mMlHideStringVB)
                    Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clCpp, enumProgrammingLanguage.clJavascript
                        ViewWrapper.Insert(epEOL, mMlHideStringC)
                End Select
            Else
                ' Removal starts at the recorded comment start so that only the comment part of
                ' the line is searched.
                Dim epStart As EditPoint = TextDoc.CreateEditPoint()
                epStart.MoveToLineAndOffset(mCommentStartLine, mCommentStartChar)
                Select Case mParserLanguage
                    Case enumProgrammingLanguage.clVisualBasic
                        ' The marker with its comment sign is removed first, then any bare marker
                        ' left inside a longer comment. The C-style branch below follows the same
                        ' order.
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideStringVB, "", 0)
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideString, "", 0)
                    Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clCpp, enumProgrammingLanguage.clJavascript
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideStringC, "", 0)
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideString, "", 0)
                End Select

                ' The padding added when hiding is trimmed back to the last non-space character,
                ' or to the start of the line if only spaces remain.
                While Not epEOL.AtStartOfLine()

                    epEOL.CharLeft(1)
                    If epEOL.GetText(1) = " " Then
                        ViewWrapper.Delete(epEOL, 1)
                    Else
                        Exit While
                    End If
                End While
            End If
        End If
    End Sub
    Public Sub QuickSetHiddenAspScript(ByVal NewHidden As Boolean, ByVal ViewWrapper As TextViewWrapper, ByVal epEOL As EditPoint, ByVal ScriptLanguage As enumProgrammingLanguage)
        'Physically adds or removes a vbMLHIDE string from the document.
        'Boosts the performance of the project-wide Hide/Unhide traversal
        'and fulfils the user's intention to hide/unhide as soon as possible.
        Dim TextDoc As TextDocument = ViewWrapper.TextDoc

        ' Same state check as QuickSetHidden. Here the caller supplies the edit point at the end
        ' of the script's visible part, plus the script language used when adding.
        If Not NewHidden = mIsHidden Then

            If NewHidden Then
                'Adding: We add the Mlhide statement outside the visible part of the document
                'for a better impression
                'At the end of the Asp Script line we know the end of the visible part.
                'First remove any whitespace located on the visible part of the document:
                While epEOL.LineCharOffset > 69
                    ' GetText(-1) reads the character before the point and Delete with -1 removes
                    ' it, so trailing spaces are trimmed without moving the point by hand.
                    If epEOL.GetText(-1) = " " Then
                        ViewWrapper.Delete(epEOL, -1)
                    Else
                        Exit While
                    End If
                End While
                'Add whitespace up to column 70:
                ViewWrapper.Insert(epEOL, " ")
                ' Same padding rule as QuickSetHidden: the marker starts at column 71, or after a
                ' single space when the text already reaches past that column.
                While epEOL.LineCharOffset <= 70
                    ViewWrapper.Insert(epEOL, " ")
                End While
                'Add the MlHide string:
                Select Case ScriptLanguage
                    Case enumProgrammingLanguage.clVisualBasic
                        ViewWrapper.Insert(epEOL, mMlHideStringVB)
                    Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clCpp, enumProgrammingLanguage.clJavascript
                        ViewWrapper.Insert(epEOL, mMlHideStringC)
                End Select
            Else
                Dim epStart As EditPoint = TextDoc.CreateEditPoint()
                ' Uses the comment start recorded by the last Parse, which has to have scanned
                ' this script line.
                epStart.MoveToLineAndOffset(mCommentStartLine, mCommentStartChar)
                Select Case mParserLanguage
                    Case enumProgrammingLanguage.clVisualBasic
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideStringVB, "", 0)
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideString, "", 0)
                    Case enumProgrammingLanguage.clCSharp, enumProgrammingLanguage.clCpp, enumProgrammingLanguage.clJavascript
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideStringC, "", 0)
                        ViewWrapper.ReplacePattern(epStart, epEOL, mMlHideString, "", 0)
                End Select
                ' Trims the spaces left before the removed marker, working backwards from the
                ' supplied end point.
                While Not epEOL.AtStartOfLine()

                    If epEOL.GetText(-1) = " " Then
                        ViewWrapper.Delete(epEOL, -1)
                    Else
                        Exit While
                    End If
                End While
            End If
        End If
    End Sub

    'Private Parse Methods:
    Private Function ParseCpp(ByVal CodeBuf As MyCodeBuffer) As Integer

        'Local variables, status etc.:
        Dim Ch As Char
        ' Line, column and buffer offset of the token start, captured on each iteration. The outer
        ' text of a recognised call is taken from BufferOffset1 up to the position after its
        ' closing bracket.
        Dim Line1, Posn1, BufferOffset1 As Integer
        ' Set when the literal inside ML_STRING carries an S or L prefix.
        Dim SLit, LLit As Boolean
        Dim UnderscoreTMacro As Boolean 'Delphi compatible compiler macro _T("hallo")
        Dim StringId As Integer

        ' All per-scan state is reset, so one parser instance can be reused for each file or line.
        mSubStrings.Clear()
        mFirstSubStringOnLine = 0
        mIsHidden = False
        mHasComment = False
        mBracketDepth = 0
        mCurlyBracketDepth = 0

        ' HiddenLine lasts until the end of the current line. HiddenCode applies to the current
        ' line and is reloaded at each line end from HiddenCodeFromNextLine. As a result, the
        ' MLHIDEON line is itself hidden, and the MLHIDEOFF line is still inside the block.
        Dim HiddenLine As Boolean = False
        Dim HiddenCode As Boolean = False
        Dim HiddenCodeFromNextLine As Boolean = False

        'Main Loop of the lexical scanner:
        Do While Not CodeBuf.EOF
            'Traverse the text character by character.
            Line1 = CodeBuf.LineNumber
            Posn1 = CodeBuf.LineOffset
            BufferOffset1 = CodeBuf.BufferOffset
            ' Peek does not consume. Every branch below advances the buffer at least past the
            ' current character, which keeps the loop moving.
            Ch = CodeBuf.Peek()
            If Char.IsWhiteSpace(Ch) Then
                CodeBuf.SkipWhiteSpace()
            ElseIf Char.IsLetterOrDigit(Ch) Then
                ' A letter or digit right after another one is the middle of a word, so keyword
                ' and call checks run only at word starts. Prev is read only when the column is
                ' not 0.
                If CodeBuf.LineOffset <> 0 AndAlso Char.IsLetterOrDigit(CodeBuf.Prev()) Then
                    'This letter is probably just part of some identifier.
                    CodeBuf.SkipAlNum()
                    CodeBuf.SkipWhiteSpace()
                ElseIf CodeBuf.CheckFunctionName("Debug.WriteLine") Then
                    CodeBuf.GotoEndOfLine()
                ElseIf CodeBuf.CheckFunctionName("ML_STRING") Then
                    StringId = -1
                    If CheckOpeningBracket() Then
                        CodeBuf.SkipWhiteSpace()
                        ' StringId stays -1 only when no bracket follows the name; otherwise it
                        ' takes ExtractInteger's result.
                        StringId = CodeBuf.ExtractInteger()
                        CodeBuf.SkipWhiteSpace()
                        If CodeBuf.CheckNextChar(","c) Then
                            CodeBuf.SkipWhiteSpace()
                            ' Both prefix letters are tested in turn, and only the letter actually
                            ' present sets its flag.
                            SLit = CodeBuf.CheckNextChar("S"c)
                            LLit = CodeBuf.CheckNextChar("L"c)
                            UnderscoreTMacro = CodeBuf.CheckFunctionName("_T") 'Delphi compatible compiler macro _T("hallo")
                            If UnderscoreTMacro Then
                                CheckOpeningBracket()
                                CodeBuf.SkipWhiteSpace()
                            End If

                            If CodeBuf.CheckNextChar(""""c) Then
                                Dim strText As String = CodeBuf.ExtractCString()
                                CodeBuf.SkipWhiteSpace()
                                ' The inner _T bracket is consumed first; only then is the closing
                                ' bracket of ML_STRING required.
                                If UnderscoreTMacro Then
                                    CheckClosingBracket()
                                    CodeBuf.SkipWhiteSpace()
                                End If
                                ' Only a complete call becomes an entry. Its inner range is the
                                ' literal's, and its outer range covers the whole call from
                                ' ML_STRING to the final bracket.
                                If CheckClosingBracket() Then
                                    Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                    Dim ss As New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, """"c)
                                    ss.StringId = StringId
                                    ss.IsSLiteral = SLit
                                    ss.IsLLiteral = LLit
                                    ss.IsUnderscoreTMacro = UnderscoreTMacro
                                    ss.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                    ' IndexOnLine counts the entries already found on this line,
                                    ' so the first string on a line gets 0.
                                    ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                    ' C++ entries use the current line for both ends, and the
                                    ' line-end stamp below does not change them.
                                    ss.StartOfStatement = CodeBuf.LineNumber
                                    ss.EndOfStatement = CodeBuf.LineNumber
                                    mSubStrings.Add(ss)
                                End If
                            End If
                        End If
                    End If
                ElseIf Ch = "S"c OrElse Ch = "L"c Then 'Possible start of a S"string" or L"unicode string"
                    ' Two characters are read ahead. S or L followed directly by a quote is a
                    ' prefixed literal. Anything else, such as an identifier that starts with S or
                    ' L, is skipped as a word.
                    Dim strPrefix As String = CodeBuf.GetText(2)
                    If strPrefix = "S""" OrElse strPrefix = "L""" Then
                        ' Skips the prefix and the opening quote, so ExtractCString starts inside
                        ' the literal, as in the plain-string case where one Skip passes the
                        ' quote.
                        CodeBuf.SkipN(2)
                        Dim strText As String = CodeBuf.ExtractCString()
                        ' Empty prefixed literals are not recorded.
                        If Not String.IsNullOrEmpty(strText) Then
                            Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                            Dim ss As New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, """"c)
                            If strPrefix = "S""" Then
                                ss.IsSLiteral = True
                            Else
                                ss.IsLLiteral = True
                            End If
                            ss.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                            ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                            ss.StartOfStatement = CodeBuf.LineNumber
                            ss.EndOfStatement = CodeBuf.LineNumber
                            mSubStrings.Add(ss)
                        End If
                    Else
                        'Identifier
                        CodeBuf.SkipAlNum()
                        CodeBuf.SkipWhiteSpace()
                    End If
                Else
                    'Identifier
                    CodeBuf.SkipAlNum()
                    CodeBuf.SkipWhiteSpace()
                End If
            Else
                Select Case Ch
                    Case """"c 'Start of string
                        CodeBuf.Skip()
                        Dim strText As String = CodeBuf.ExtractCString()
                        ' NewBasicString applies the empty-text and attribute rules before adding
                        ' the entry.
                        NewBasicString(strText, CodeBuf, """"c)

                    Case "'"c 'Start of character or string
                        ' A character literal holding a double quote, written with or without a
                        ' backslash, is checked first so its quote is not read as the start of a
                        ' string. Any other apostrophe is passed by itself.
                        If CodeBuf.CheckString("'\""'") Then
                        Else
                            If CodeBuf.CheckString("'""'") Then
                            Else
                                CodeBuf.Skip()
                            End If
                        End If
                    Case "#"c 'Start of preprocessor command
                        ' #if, #else, #region (remark: we should parse #if directives too
                        ' #region ensures that we will find the end of the region
                        '   (see also now our new GotoEndOfComment)
                        CodeBuf.GotoEndOfLine()
                    ' Hide markers are looked for only in line comments. Their flags apply to
                    ' every entry of the line, including strings found earlier on it.
                    Case "/"c
                        Select Case CodeBuf.GetText(2)
                            Case "//" 'Start of line comment
                                ' The returned index picks the marker, using this array's order
                                ' for 0, 1 and 2. A line comment holding none of them clears
                                ' HiddenLine, while MLHIDEON and MLHIDEOFF leave it unchanged.
                                Select Case CodeBuf.IsOneOfTheseStringsOnLine(New String() {"MLHIDEON", "MLHIDEOFF", mMlHideString})
                                    Case 0 'Start of hidden block ("MLHIDEON")
                                        HiddenCodeFromNextLine = True
                                        HiddenCode = True
                                    Case 1 'End of hidden block ("MLHIDEOFF")
                                        HiddenCodeFromNextLine = False
                                    Case 2 'Line is hidden ("MLHIDE")
                                        HiddenLine = True
                                    Case Else
                                        HiddenLine = False
                                End Select
                                ' Records the comment start that the unhide path of QuickSetHidden
                                ' searches from.
                                mHasComment = True
                                mCommentStartLine = CodeBuf.LineNumber
                                mCommentStartChar = CodeBuf.LineOffset
                                CodeBuf.GotoEndOfLine()
                            Case "/*" 'Start of multi-line comment (do not nest)
                                ' Block comments are skipped whole, so strings inside them are
                                ' ignored.
                                CodeBuf.GotoEndOfComment("*/")
                            Case Else
                                CodeBuf.Skip()
                                CodeBuf.SkipWhiteSpace()
                        End Select
                    Case "_"c 'check for the delphi compatible compiler macro _T("hallo")
                        ' A _T("text") outside ML_STRING becomes an entry flagged
                        ' IsUnderscoreTMacro. Both brackets and non-empty text are required.
                        If CodeBuf.CheckFunctionName("_T") Then
                            If CheckOpeningBracket() Then
                                CodeBuf.SkipWhiteSpace()
                                If CodeBuf.CheckNextChar(""""c) Then
                                    Dim strText As String = CodeBuf.ExtractCString()
                                    CodeBuf.SkipWhiteSpace()
                                    If CheckClosingBracket() Then
                                        If Not String.IsNullOrEmpty(strText) Then
                                            Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                            Dim ss As New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, """"c)
                                            ss.IsUnderscoreTMacro = True
                                            ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                            ss.StartOfStatement = CodeBuf.LineNumber
                                            ss.EndOfStatement = CodeBuf.LineNumber
                                            ss.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                            mSubStrings.Add(ss)
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            'Identifier
                            CodeBuf.Skip()
                            CodeBuf.SkipWhiteSpace()
                        End If
                    ' Round brackets in plain code move mBracketDepth in the same way
                    ' CheckOpeningBracket and CheckClosingBracket do.
                    Case "("c
                        mBracketDepth += 1
                        CodeBuf.Skip()
                    Case ")"c
                        mBracketDepth -= 1
                        CodeBuf.Skip()
                    Case "{"c
                        mCurlyBracketDepth += 1
                        CodeBuf.Skip()
                    Case "}"c
                        mCurlyBracketDepth -= 1
                        CodeBuf.Skip()
                    Case Else
                        CodeBuf.Skip()
                        CodeBuf.SkipWhiteSpace()
                End Select
            End If

            'Handle new lines:
            If CodeBuf.EOL Then
                For i As Integer = mFirstSubStringOnLine To mSubStrings.Count - 1
                    mSubStrings(i).IsHiddenLine = HiddenLine
                    mSubStrings(i).IsHiddenBlock = HiddenCode
                Next i
                ' Skip is called after the stamping loop, so LineNumber above still names the line
                ' that is ending.
                CodeBuf.Skip() 'Skip from EOL to next line
                mIsHidden = HiddenLine
                HiddenLine = False
                HiddenCode = HiddenCodeFromNextLine
                ' Entries found from here on belong to the next line.
                mFirstSubStringOnLine = mSubStrings.Count
            End If

            'Loop for next character:
        Loop

        Return mSubStrings.Count
    End Function


    ''' <summary>
    ''' C# scanner built on the same loop as ParseCpp. It adds verbatim strings, ml.ml_string and
    ''' ml.GetString calls, using and namespace lines that feed alias and namespace lookups, and
    ''' bare identifiers resolved as named resources.
    ''' </summary>
    Private Function ParseCs(ByVal CodeBuf As MyCodeBuffer) As Integer

        'Local variables, status etc.:
        Dim Ch As Char
        Dim Line1, Posn1, BufferOffset1 As Integer
        Dim Verbatim As Boolean
        Dim StringId As Integer

        mSubStrings.Clear()
        mFirstSubStringOnLine = 0
        mIsHidden = False
        mHasComment = False

        Dim HiddenLine As Boolean = False
        Dim HiddenCode As Boolean = False
        Dim HiddenCodeFromNextLine As Boolean = False
        ' Number of the line now being scanned. Every entry found on it gets this value as
        ' StartOfStatement, both when the entry is created and again at line end.
        Dim StartOfLine As Integer = CodeBuf.LineNumber

        'Main Loop of the lexical scanner:
        Do While Not CodeBuf.EOF
            'Traverse the text character by character.
            Line1 = CodeBuf.LineNumber
            Posn1 = CodeBuf.LineOffset
            BufferOffset1 = CodeBuf.BufferOffset
            Ch = CodeBuf.Peek()
            If Char.IsWhiteSpace(Ch) Then
                CodeBuf.SkipWhiteSpace()
            ElseIf Char.IsLetterOrDigit(Ch) Then
                ' Mid-word letters are skipped so that only word starts are tested as keywords,
                ' calls or resource names.
                If CodeBuf.LineOffset <> 0 AndAlso Char.IsLetterOrDigit(CodeBuf.Prev()) Then
                    'This letter is probably just part of some identifier.
                    CodeBuf.SkipAlNum()
                    CodeBuf.SkipWhiteSpace()
                ElseIf CodeBuf.CheckFunctionName("Debug.WriteLine") Then
                    CodeBuf.GotoEndOfLine()
                ElseIf CodeBuf.CheckFunctionName("ml.ml_string") Then
                    StringId = -1
                    If CheckOpeningBracket() Then
                        CodeBuf.SkipWhiteSpace()
                        StringId = CodeBuf.ExtractInteger()
                        CodeBuf.SkipWhiteSpace()
                        If CodeBuf.CheckNextChar(","c) Then
                            CodeBuf.SkipWhiteSpace()
                            ' Verbatim is set only when @ comes directly before the quote, after
                            ' the comma and any whitespace.
                            Verbatim = CodeBuf.CheckNextChar("@"c)
                            If CodeBuf.CheckNextChar(""""c) Then
                                Dim strText As String
                                If Verbatim Then
                                    strText = CodeBuf.ExtractVerbatimString()
                                Else
                                    strText = CodeBuf.ExtractCString()
                                End If
                                CodeBuf.SkipWhiteSpace()
                                ' Without the closing bracket, the call adds no entry even though
                                ' its literal has already been read.
                                If CheckClosingBracket() Then
                                    Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                    Dim ss As New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, """"c)
                                    ss.StringId = StringId
                                    ss.IsVerbatim = Verbatim
                                    ss.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                    ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                    ss.StartOfStatement = StartOfLine
                                    ss.EndOfStatement = StartOfLine
                                    mSubStrings.Add(ss)
                                End If
                            End If
                        End If
                    End If
                ElseIf CodeBuf.CheckFunctionName("ml.GetString") Then
                    If CheckOpeningBracket() Then
                        CodeBuf.SkipWhiteSpace()
                        If CodeBuf.CheckNextChar(""""c) Then
                            Dim ResString As String = CodeBuf.ExtractCString()
                            ResString = ResString.Replace("/"c, "."c)
                            CodeBuf.SkipWhiteSpace()
                            If CheckClosingBracket() Then
                                If mNamespaceResMap.ContainsKey(":strings") Then
                                    Dim NsMap As Dictionary(Of String, clsResourceString) = mNamespaceResMap(":strings")
                                    If NsMap.ContainsKey(ResString) Then
                                        Dim crs As clsResourceString = NsMap(ResString)
                                        Log("Detected {0} = ""{1}""", ResString, crs.Text)
                                        Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                        ' The entry's text is the resource's text, and its inner
                                        ' range is empty at the call start. The outer range spans
                                        ' the whole call.
                                        Dim SubstrInfo As New SubStringInfo(crs.Text, Line1, Posn1, Line1, Posn1, mParserLanguage, """"c)
                                        SubstrInfo.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                        SubstrInfo.IsNamedResource = True
                                        SubstrInfo.NamedResource = crs
                                        SubstrInfo.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                        SubstrInfo.StartOfStatement = StartOfLine
                                        SubstrInfo.EndOfStatement = StartOfLine
                                        mSubStrings.Add(SubstrInfo)
                                    End If
                                End If
                            End If
                        End If
                    End If
                ElseIf CodeBuf.CheckFunctionName("using") Then
                    Dim AliasedNS As String = Nothing
                    Dim AliasID As String = Nothing
                    Dim AliasPrefix As String = Nothing
                    AliasedNS = CodeBuf.ExtractAlphaNumericDotToken()
                    CodeBuf.SkipWhiteSpace()
                    ' An alias counts only if its target, or a namespace under it, holds
                    ' resources. An alias already in the map, e.g. from a second pass over a
                    ' reused map, is overwritten.
                    If CodeBuf.CheckNextChar("="c) Then
                        'We have cases of type A=B;
                        '   - either A is a namespace on project level
                        '   - or A=B is an alias inside a class/module
                        CodeBuf.SkipWhiteSpace()
                        ' In using X = Y, the alias map gets X pointing at Y.
                        ' CheckForNamedResource later replaces a leading X with Y.
                        AliasID = CodeBuf.ExtractAlphaNumericDotToken()
                        AliasPrefix = AliasID + "."
                        For Each i As String In mNamespaceResMap.Keys
                            If i = AliasID OrElse i.StartsWith(AliasPrefix) Then
                                mAliasMap(AliasedNS) = AliasID
                                Exit For
                            End If
                        Next i
                    Else
                        ' The trailing dot keeps a namespace from matching a longer name that
                        ' merely starts with the same letters.
                        AliasPrefix = AliasedNS + "."
                        For Each i As String In mNamespaceResMap.Keys
                            If i = AliasedNS OrElse i.StartsWith(AliasPrefix) Then
                                mUsingList.Add(AliasedNS)
                                Exit For
                            End If
                        Next i
                    End If
                ElseIf CodeBuf.CheckFunctionName("namespace") Then
                    ' A namespace declaration is added to the using list without any check, so
                    ' names inside it resolve against namespaces below it.
                    mUsingList.Add(CodeBuf.ExtractAlphaNumericDotToken())
                Else
                    'Determine if we have a named resource
                    Dim crs As clsResourceString = CheckForNamedResource(CodeBuf)
                    If Not crs Is Nothing Then
                        Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                        Dim SubstrInfo As New SubStringInfo(crs.Text, Line1, Posn1, Line1, Posn1, mParserLanguage, """"c)
                        SubstrInfo.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                        SubstrInfo.IsNamedResource = True
                        SubstrInfo.NamedResource = crs
                        SubstrInfo.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                        SubstrInfo.StartOfStatement = StartOfLine
                        SubstrInfo.EndOfStatement = StartOfLine
                        mSubStrings.Add(SubstrInfo)
                    End If
                    ' Runs whether or not a resource was found; the identifier itself was already
                    ' consumed by the lookup.
                    CodeBuf.SkipWhiteSpace()
                End If
            Else
                Select Case Ch
                    Case """"c 'Start of string
                        CodeBuf.Skip()
                        Dim strText As String = CodeBuf.ExtractCString()
                        NewBasicString(strText, CodeBuf, """"c)
                    Case "'"c 'Start of character or string
                        ' Same character-literal handling as ParseCpp.
                        If CodeBuf.CheckString("'\""'") Then
                        Else
                            If CodeBuf.CheckString("'""'") Then
                            Else
                                CodeBuf.Skip()
                            End If
                        End If
                    Case "@"c 'Start of C# verbatim string
                        ' Verbatim strings go straight to an entry flagged IsVerbatim and skip the
                        ' attribute check that NewBasicString does. Empty ones are dropped.
                        If CodeBuf.CheckString("@""") Then
                            Dim strText As String = CodeBuf.ExtractVerbatimString()
                            If Not String.IsNullOrEmpty(strText) Then
                                Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                Dim ss As New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, """"c)
                                ss.IsVerbatim = True
                                ss.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                ss.StartOfStatement = StartOfLine
                                ss.EndOfStatement = StartOfLine
                                mSubStrings.Add(ss)
                            End If
                        Else
                            ' An @ not followed by a quote, such as a keyword used as an
                            ' identifier, is passed alone.
                            CodeBuf.Skip()
                        End If
                    Case "#"c 'Start of preprocessor command
                        ' #if, #else, #region (remark: we should parse #if directives too
                        ' #region ensures that we will find the end of the region
                        '   (see also now our new GotoEndOfComment)
                        CodeBuf.GotoEndOfLine()

                    Case "/"c
                        Select Case CodeBuf.GetText(2)
                            Case "//" 'Start of line comment
                                ' Same marker rules as ParseCpp: MLHIDEON hides this line and the
                                ' following ones, MLHIDEOFF ends the block after this line, and
                                ' MLHIDE hides this line only.
                                Select Case CodeBuf.IsOneOfTheseStringsOnLine(New String() {"MLHIDEON", "MLHIDEOFF", mMlHideString})
                                    Case 0 'Start of hidden block ("MLHIDEON")
                                        HiddenCodeFromNextLine = True
                                        HiddenCode = True
                                    Case 1 'End of hidden block ("MLHIDEOFF")
                                        HiddenCodeFromNextLine = False
                                    Case 2 'Line is hidden ("MLHIDE")
                                        HiddenLine = True
                                    Case Else
                                        HiddenLine = False
                                End Select
                                mHasComment = True
                                mCommentStartLine = CodeBuf.LineNumber
                                mCommentStartChar = CodeBuf.LineOffset
                                CodeBuf.GotoEndOfLine()
                            Case "/*" 'Start of multi-line comment
                                ' Block comments are skipped whole, so literals and markers inside
                                ' them are ignored.
                                CodeBuf.GotoEndOfComment("*/")
                            Case Else
                                CodeBuf.Skip()
                                CodeBuf.SkipWhiteSpace()
                        End Select
                    Case Else
                        CodeBuf.Skip()
                        CodeBuf.SkipWhiteSpace()
                End Select
            End If

            'Handle new lines:
            If CodeBuf.EOL Then
                ' Unlike ParseCpp, the line end here also restamps StartOfStatement and
                ' EndOfStatement on every entry of the line. Both become this line's number,
                ' replacing the values NewBasicString set.
                For i As Integer = mFirstSubStringOnLine To mSubStrings.Count - 1
                    mSubStrings(i).IsHiddenLine = HiddenLine
                    mSubStrings(i).IsHiddenBlock = HiddenCode
                    mSubStrings(i).StartOfStatement = StartOfLine
                    mSubStrings(i).EndOfStatement = CodeBuf.LineNumber
                Next i
                CodeBuf.Skip() 'Skip from EOL to next line
                mIsHidden = HiddenLine
                HiddenLine = False
                HiddenCode = HiddenCodeFromNextLine
                mFirstSubStringOnLine = mSubStrings.Count
                ' Read after Skip, so it is the number of the line now starting.
                StartOfLine = CodeBuf.LineNumber
            End If

            'Loop for next character:
        Loop

        Return mSubStrings.Count
    End Function
    ''' <summary>
    ''' Visual Basic scanner. Rem, Const and Debug.WriteLine statements are skipped, and ml_string,
    ''' ml.GetString, Imports and named resources are handled as in ParseCs. Apostrophes start
    ''' comments, and hide flags and statement bounds are applied per logical statement rather than
    ''' per physical line.
    ''' </summary>
    Private Function ParseVB(ByVal CodeBuf As MyCodeBuffer) As Integer

        'Local variables, status etc.:
        Dim Ch As Char
        Dim Line1, Posn1, BufferOffset1 As Integer
        Dim HiddenLine As Boolean
        Dim HiddenCode As Boolean
        Dim HiddenCodeFromNextLine As Boolean
        Dim StringId As Integer

        mSubStrings.Clear()
        mFirstSubStringOnLine = 0
        mIsHidden = False
        mHasComment = False

        HiddenLine = False
        HiddenCode = False
        HiddenCodeFromNextLine = False
        ' First line of the statement being scanned. It moves on only when a line break ends the
        ' statement, so entries on continued lines share it.
        Dim StartOfLine As Integer = CodeBuf.LineNumber

        'Main Loop of the lexical scanner:
        Do While Not CodeBuf.EOF
            'Traverse the text character by character.
            Line1 = CodeBuf.LineNumber
            Posn1 = CodeBuf.LineOffset
            BufferOffset1 = CodeBuf.BufferOffset
            Ch = CodeBuf.Peek()
            If Char.IsWhiteSpace(Ch) Then
                CodeBuf.SkipWhiteSpace()
            ElseIf Char.IsLetterOrDigit(Ch) Then
                ' Mid-word letters are skipped so that keywords and calls are recognised only at
                ' word starts.
                If CodeBuf.LineOffset <> 0 AndAlso Char.IsLetterOrDigit(CodeBuf.Prev()) Then
                    'This letter is probably just part of some identifier.
                    CodeBuf.SkipAlNum()
                    CodeBuf.SkipWhiteSpace()
                ElseIf CodeBuf.CheckFunctionName("Rem") Then
                    CodeBuf.GotoEndOfLineVB()
                ElseIf CodeBuf.CheckFunctionName("Debug.WriteLine") Then
                    CodeBuf.GotoEndOfLineVB()
                ElseIf CodeBuf.CheckFunctionName("Const") Then
                    CodeBuf.GotoEndOfLineVB()
                ElseIf CodeBuf.CheckFunctionName("ml_string") Then
                    StringId = -1
                    If CheckOpeningBracket() Then
                        CodeBuf.SkipWhiteSpace()
                        StringId = CodeBuf.ExtractInteger()
                        CodeBuf.SkipWhiteSpace()
                        If CodeBuf.CheckNextChar(","c) Then
                            CodeBuf.SkipWhiteSpace()
                            If CodeBuf.CheckNextChar(""""c) Then
                                ' ExtractString reads the literal with Visual Basic quoting,
                                ' unlike ExtractCString in the C-style scanners.
                                Dim strText As String = CodeBuf.ExtractString()
                                CodeBuf.SkipWhiteSpace()
                                If CheckClosingBracket() Then
                                    Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                    Dim ss As New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, """"c)
                                    ss.StringId = StringId
                                    ss.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                    ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                    ss.StartOfStatement = StartOfLine
                                    ss.EndOfStatement = StartOfLine
                                    mSubStrings.Add(ss)
                                End If
                            End If
                        End If
                    End If
                ElseIf CodeBuf.CheckFunctionName("ml.GetString") Then
                    If CheckOpeningBracket() Then
                        CodeBuf.SkipWhiteSpace()
                        If CodeBuf.CheckNextChar(""""c) Then
                            Dim ResString As String = CodeBuf.ExtractString()
                            ResString = ResString.Replace("/"c, "."c)
                            CodeBuf.SkipWhiteSpace()
                            If CheckClosingBracket() Then
                                If mNamespaceResMap.ContainsKey(":strings") Then
                                    Dim NsMap As Dictionary(Of String, clsResourceString) = mNamespaceResMap(":strings")
                                    If NsMap.ContainsKey(ResString) Then
                                        Dim crs As clsResourceString = NsMap(ResString)
                                        Log("Detected {0} = ""{1}""", ResString, crs.Text)
                                        Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                                        Dim SubstrInfo As New SubStringInfo(crs.Text, Line1, Posn1, Line1, Posn1, mParserLanguage, """"c)
                                        SubstrInfo.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                        SubstrInfo.IsNamedResource = True
                                        SubstrInfo.NamedResource = crs
                                        SubstrInfo.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                                        SubstrInfo.StartOfStatement = StartOfLine
                                        SubstrInfo.EndOfStatement = StartOfLine
                                        mSubStrings.Add(SubstrInfo)
                                    End If
                                End If
                            End If
                        End If
                    End If
                ElseIf CodeBuf.CheckFunctionName("Imports") Then
                    Dim AliasedNS As String = Nothing
                    Dim AliasID As String = Nothing
                    Dim AliasPrefix As String = Nothing
                    AliasedNS = CodeBuf.ExtractAlphaNumericDotToken()
                    CodeBuf.SkipWhiteSpace()
                    If CodeBuf.CheckNextChar("="c) Then
                        'We have cases of type A=B;
                        '   - either A is a namespace on project level
                        '   - or A=B is an alias inside a class/module
                        CodeBuf.SkipWhiteSpace()
                        AliasID = CodeBuf.ExtractAlphaNumericDotToken()
                        AliasPrefix = AliasID + "."
                        For Each i As String In mNamespaceResMap.Keys
                            If i = AliasID OrElse i.StartsWith(AliasPrefix) Then
                                mAliasMap(AliasedNS) = AliasID
                                Exit For
                            End If
                        Next i
                    Else
                        AliasPrefix = AliasedNS + "."
                        For Each i As String In mNamespaceResMap.Keys
                            If i = AliasedNS OrElse i.StartsWith(AliasPrefix) Then
                                mUsingList.Add(AliasedNS)
                                Exit For
                            End If
                        Next i
                    End If

                Else
                    ' The namespace check sits inside the else branch but is tested in the same
                    ' order as in ParseCs, after every other keyword.
                    If CodeBuf.CheckFunctionName("namespace") Then
                        mUsingList.Add(CodeBuf.ExtractAlphaNumericDotToken())
                    Else
                        'Determine if we have a named resource
                        Dim crs As clsResourceString = CheckForNamedResource(CodeBuf)
                        ' A match adds a named-resource entry whose outer text covers the dotted
                        ' name that was consumed.
                        If Not crs Is Nothing Then
                            Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                            Dim SubstrInfo As New SubStringInfo(crs.Text, Line1, Posn1, Line1, Posn1, mParserLanguage, """"c)
                            SubstrInfo.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                            SubstrInfo.IsNamedResource = True
                            SubstrInfo.NamedResource = crs
                            SubstrInfo.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                            SubstrInfo.StartOfStatement = StartOfLine
                            SubstrInfo.EndOfStatement = StartOfLine
                            mSubStrings.Add(SubstrInfo)
                        End If
                        CodeBuf.SkipWhiteSpace()
                    End If
                End If
            Else
                Select Case Ch
                    Case """"c 'Start of string
                        CodeBuf.Skip()
                        Dim strText As String = CodeBuf.ExtractString()
                        NewBasicString(strText, CodeBuf, """"c)
                    ' In VB an apostrophe always starts a comment here, so this is the only place
                    ' hide markers are looked for.
                    Case "'"c 'Start of comment
                        Select Case CodeBuf.IsOneOfTheseStringsOnLine(New String() {"MLHIDEON", "MLHIDEOFF", mMlHideString})
                            Case 0 'Start of hidden block ("MLHIDEON")
                                HiddenCodeFromNextLine = True
                                HiddenCode = True
                            Case 1 'End of hidden block ("MLHIDEOFF")
                                HiddenCodeFromNextLine = False
                            Case 2 'Line is hidden ("MLHIDE")
                                HiddenLine = True
                            Case Else
                                HiddenLine = False
                        End Select
                        mHasComment = True
                        mCommentStartLine = CodeBuf.LineNumber
                        mCommentStartChar = CodeBuf.LineOffset
                        CodeBuf.GotoEndOfLineVB()
                    Case "#"c 'Start of preprocessor directive
                        ' A # right after a letter or digit is passed as a single character, such
                        ' as a type character ending an identifier. Anywhere else it starts a
                        ' directive and the rest of the statement is skipped.
                        If CodeBuf.LineOffset <> 0 AndAlso Char.IsLetterOrDigit(CodeBuf.Prev()) Then
                            CodeBuf.Skip()
                        Else
                            CodeBuf.GotoEndOfLineVB()
                        End If
                    Case Else
                        ' Other characters are passed one at a time, without the whitespace skip
                        ' used in the C-style scanners.
                        CodeBuf.Skip()
                End Select
            End If
            If CodeBuf.EOL Then
                If CodeBuf.EOLVB Then
                    For i As Integer = mFirstSubStringOnLine To mSubStrings.Count - 1
                        mSubStrings(i).IsHiddenLine = HiddenLine
                        mSubStrings(i).IsHiddenBlock = HiddenCode
                        mSubStrings(i).StartOfStatement = StartOfLine
                        mSubStrings(i).EndOfStatement = CodeBuf.LineNumber
                    Next i
                    ' Hide state is carried per statement, so an MLHIDE comment on the last line
                    ' of a continued statement hides entries from all of its lines.
                    mIsHidden = HiddenLine
                    HiddenLine = False
                    HiddenCode = HiddenCodeFromNextLine
                    mFirstSubStringOnLine = mSubStrings.Count
                    ' Plus 1 because the Skip past the line break comes after this block.
                    StartOfLine = CodeBuf.LineNumber + 1
                End If

                ' Every line break is passed, whether or not it ended the statement.
                CodeBuf.Skip()

            End If
        Loop

        Return mSubStrings.Count
    End Function
    ''' <summary>
    ''' JavaScript scanner. It handles single- and double-quoted literals, line and block comments
    ''' with hide markers, and ASP expression tags that wrap ml_j1_string or ml_j2_string calls.
    ''' Identifiers are only skipped, and no named-resource lookup is done.
    ''' </summary>
    Private Function ParseJavascript(ByVal CodeBuf As MyCodeBuffer) As Integer

        'Local variables, status etc.:
        Dim Ch As Char
        Dim Line1, Posn1, BufferOffset1 As Integer
        Dim HiddenLine As Boolean
        Dim HiddenCode As Boolean
        Dim HiddenCodeFromNextLine As Boolean

        mSubStrings.Clear()
        mFirstSubStringOnLine = 0
        mIsHidden = False
        mHasComment = False

        HiddenLine = False
        HiddenCode = False
        HiddenCodeFromNextLine = False

        'Main Loop of the lexical scanner:
        Do While Not CodeBuf.EOF
            'Traverse the text character by character.
            Line1 = CodeBuf.LineNumber
            Posn1 = CodeBuf.LineOffset
            BufferOffset1 = CodeBuf.BufferOffset
            Ch = CodeBuf.Peek()
            If Char.IsWhiteSpace(Ch) Then 'Skip white space
                CodeBuf.SkipWhiteSpace()
            ElseIf Char.IsLetterOrDigit(Ch) Then
                ' Both branches skip the word the same way, since this scanner checks no keywords.
                If CodeBuf.LineOffset <> 0 AndAlso Char.IsLetterOrDigit(CodeBuf.Prev()) Then
                    'This letter is probably just part of some identifier.
                    CodeBuf.SkipAlNum()
                    CodeBuf.SkipWhiteSpace()
                Else
                    CodeBuf.SkipAlNum()
                    CodeBuf.SkipWhiteSpace()
                End If
            Else
                Select Case Ch
                    Case """"c 'Start of string
                        CodeBuf.Skip()
                        ' ExtractJavaScriptString is given the opening quote so that the matching
                        ' quote ends the literal. The quote kind is also stored on the entry.
                        Dim strText As String = CodeBuf.ExtractJavaScriptString(""""c)
                        NewBasicString(strText, CodeBuf, """"c)
                    Case "'"c
                        CodeBuf.Skip()
                        Dim strText As String = CodeBuf.ExtractJavaScriptString("'"c)
                        NewBasicString(strText, CodeBuf, "'"c)
                    Case "/"c
                        Select Case CodeBuf.GetText(2)
                            Case "//" 'Start of line comment
                                ' Same marker rules as the other C-style scanners.
                                Select Case CodeBuf.IsOneOfTheseStringsOnLine(New String() {"MLHIDEON", "MLHIDEOFF", mMlHideString})
                                    Case 0 'Start of hidden block ("MLHIDEON")
                                        HiddenCodeFromNextLine = True
                                        HiddenCode = True
                                    Case 1 'End of hidden block ("MLHIDEOFF")
                                        HiddenCodeFromNextLine = False
                                    Case 2 'Line is hidden ("MLHIDE")
                                        HiddenLine = True
                                    Case Else
                                        HiddenLine = False
                                End Select
                                mHasComment = True
                                mCommentStartLine = CodeBuf.LineNumber
                                mCommentStartChar = CodeBuf.LineOffset
                                CodeBuf.GotoEndOfLine()
                            Case "/*" 'Start of multi-line comment
                                CodeBuf.GotoEndOfComment("*/")
                            Case Else
                                CodeBuf.Skip()
                                CodeBuf.SkipWhiteSpace()
                        End Select
                    ' Anchored at ^ and matched from the current position. It accepts <%=
                    ' ml_j1_string(id, "text") %> or ml_j2_string, optionally prefixed by
                    ' MultiLang.ml., in any letter case, with doubled quotes allowed inside the
                    ' text. The regex is built anew for each < met.
                    Case "<"c
                        Dim StatementRegEx As New Regex("^                                              (?# Start of string)" & _
                                                           "<%                                             (?# Start of ASP tag)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           "=                                              (?# equals sign)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           "(MultiLang\.ml\.)?                             (?# Optional C# syntax Namespace.Classname)" & _
                                                           "(?<func>ml_j1_string|ml_j2_string)             (?# Function name)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           "\(                                             (?# Opening bracket)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           "(?<id>[0-9]*)                                  (?# String ID)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           ",                                              (?# Comma)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           """(?<text>(?:[^""]|"""")*)""                   (?# String)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           "\)*                                            (?# Closing bracket)" & _
                                                           "\s*                                            (?# Optional white space)" & _
                                                           "%>                                             (?# End of ASP tag)", _
                                                           RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace)
                        Dim Match As Match = CodeBuf.MatchRegEx(StatementRegEx)
                        If Match.Success Then
                            Dim IdGroup As Group = Match.Groups("id")
                            Dim StringGroup As Group = Match.Groups("text")
                            Dim FuncNameGroup As Group = Match.Groups("func")
                            ' The digits captured in the id group become the entry's StringId.
                            Dim StringId As Integer = Integer.Parse(IdGroup.Value)
                            Dim strText As String = StringGroup.Value
                            Dim strSpecificFunc As String = FuncNameGroup.Value
                            ' Group indexes are used as buffer offsets. The buffer is moved to the
                            ' text's start and end to turn them into line and column, then past
                            ' the whole tag, measured from where the match began.
                            Dim Offset As Integer = CodeBuf.BufferOffset
                            CodeBuf.SkipToBufferOffset(StringGroup.Index)
                            Dim StrLine1 As Integer = CodeBuf.LineNumber
                            Dim StrPos1 As Integer = CodeBuf.LineOffset
                            CodeBuf.SkipToBufferOffset(StringGroup.Index + StringGroup.Length)
                            Dim StrLine2 As Integer = CodeBuf.LineNumber
                            Dim StrPos2 As Integer = CodeBuf.LineOffset
                            CodeBuf.SkipToBufferOffset(Offset + Match.Length)
                            ' ml_j1_string marks a single-quoted literal and ml_j2_string a
                            ' double-quoted one. The comparison ignores case, as the regex
                            ' does.
                            Dim QuoteChar As Char = IIf(String.Equals(strSpecificFunc, "ml_j1_string", StringComparison.OrdinalIgnoreCase), "'"c, """"c)
                            ' Taken after the final move, so the outer text runs from the < to
                            ' just past %>.
                            Dim strOuterText As String = CodeBuf.GetSubString(BufferOffset1)
                            Dim SubstrInfo As New SubStringInfo(strText, StrLine1, StrPos1, StrLine2, StrPos2, mParserLanguage, QuoteChar)
                            SubstrInfo.StringId = StringId
                            SubstrInfo.SetOuterPosStartEnd2(Line1, Posn1, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                            SubstrInfo.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
                            ' The statement range is the line span of the inner text itself.
                            SubstrInfo.StartOfStatement = StrLine1
                            SubstrInfo.EndOfStatement = StrLine2
                            mSubStrings.Add(SubstrInfo)
                            ' Records on the project that this file uses JavaScript string calls.
                            mMLProject.UsesJavaScript = True
                        Else
                            ' A < that does not start such a tag is passed alone.
                            CodeBuf.Skip()
                            CodeBuf.SkipWhiteSpace()
                        End If
                    Case Else
                        CodeBuf.Skip()
                        CodeBuf.SkipWhiteSpace()
                End Select
            End If
            ' Same line-end stamping as ParseCpp; statement bounds are left as set when each entry
            ' was created.
            If CodeBuf.EOL Then
                For i As Integer = mFirstSubStringOnLine To mSubStrings.Count - 1
                    mSubStrings(i).IsHiddenLine = HiddenLine
                    mSubStrings(i).IsHiddenBlock = HiddenCode
                Next i
                CodeBuf.Skip() 'Skip from EOL to next line
                mIsHidden = HiddenLine
                HiddenLine = False
                HiddenCode = HiddenCodeFromNextLine
                mFirstSubStringOnLine = mSubStrings.Count
            End If
        Loop

        Return mSubStrings.Count
    End Function
    ''' <summary>
    ''' Builds an entry for a plain literal the extractor has just read, using the buffer's recorded
    ''' string start and end. It adds the entry unless the text is empty, or the literal lies inside
    ''' an attribute whose type resolves to a sealed type. With an attribute map, the literal is
    ''' checked against attributes on its start line.
    ''' </summary>
    Private Sub NewBasicString(strText As String, CodeBuf As MyCodeBuffer, Optional QuoteChar As Char = """"c)
        Dim ss As SubStringInfo
        If Not String.IsNullOrEmpty(strText) Then

            Dim ToBeDiscarded As Boolean = False
            ss = New SubStringInfo(strText, CodeBuf.StringStartLine, CodeBuf.StringStartChar, CodeBuf.StringEndLine, CodeBuf.StringEndChar, mParserLanguage, QuoteChar)

            ss.IndexOnLine = mSubStrings.Count - mFirstSubStringOnLine
            ' Start and end statement are the current line; ParseCs and ParseVB overwrite both at
            ' line end.
            ss.StartOfStatement = CodeBuf.LineNumber
            ss.EndOfStatement = CodeBuf.LineNumber

            If Not mAttributeMap Is Nothing Then
                ' Only attributes on the literal's start line are checked, and the literal must
                ' start strictly between the attribute's start and end columns. Example: an
                ' attribute spanning columns 5 to 40 takes a literal starting at column 20, but
                ' not one starting at column 5.
                If mAttributeMap.Keys.Contains(CodeBuf.StringStartLine) Then
                    For Each cattrib As CodeAttribute In mAttributeMap(CodeBuf.StringStartLine)
                        If cattrib.StartPoint.LineCharOffset < CodeBuf.StringStartChar _
                            AndAlso cattrib.EndPoint.LineCharOffset > CodeBuf.StringStartChar Then
                            'This constant is part of an attribute:
                            ss.IsAttribute = True
                            ss.AttribPosLine = CodeBuf.StringStartLine
                            ss.AttribPosChar = cattrib.StartPoint.LineCharOffset
                            ss.AttribName = cattrib.Name
                            ' FullName can throw for an attribute whose type cannot be resolved;
                            ' the short name is used instead.
                            Try
                                ss.AttribFullName = cattrib.FullName
                            Catch ex As Exception
                                ss.AttribFullName = ss.AttribName
                            End Try
                            ' For attributes whose name starts with ml_, in any letter case, the
                            ' integer parameter before the literal becomes StringId. The outer
                            ' range then runs from that parameter to the current position.
                            If cattrib.Name.ToLower.StartsWith("ml_") Then
                                Dim StringId As Integer = -1
                                Dim iPosition As Integer = 0
                                Dim iLine As Integer = 0
                                Dim iOffset As Integer = 0
                                If CodeBuf.GetPrecedingIntegerParameter(StringId, iPosition, iLine, iOffset) Then
                                    ss.StringId = StringId
                                    Dim strOuterText As String = CodeBuf.GetSubString(iOffset)
                                    ss.SetOuterPosStartEnd2(iPosition, iLine, CodeBuf.LineNumber, CodeBuf.LineOffset, strOuterText)
                                End If
                            End If
                            ' Type.GetType with a name lacking an assembly searches only the
                            ' calling assembly and mscorlib. If the name resolves to a sealed
                            ' type, the literal is discarded. Any exception here keeps the
                            ' literal.
                            Try
                                If cattrib.FullName IsNot Nothing Then
                                    Dim ty As Type = Type.GetType(cattrib.FullName)
                                    If ty IsNot Nothing AndAlso ty.IsSealed Then
                                        ToBeDiscarded = True
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                            ' Only the first attribute enclosing the literal is used.
                            Exit For
                        End If
                    Next
                End If
            End If
            ' A literal inside an attribute is still added, with its attribute details, unless it
            ' was marked for discarding above.
            If Not ToBeDiscarded Then
                mSubStrings.Add(ss)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Consumes an opening round bracket from mCodeBuf when one is present and counts it. Callers
    ''' test the result to decide whether the call form continues. It reads the field, so Parse must
    ''' have set it first.
    ''' </summary>
    Private Function CheckOpeningBracket() As Boolean
        If mCodeBuf.CheckNextChar("("c) Then
            mBracketDepth += 1
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Consumes a closing round bracket from mCodeBuf when present and lowers mBracketDepth. False
    ''' leaves the buffer where it was, as far as this method is concerned.
    ''' </summary>
    Private Function CheckClosingBracket() As Boolean
        If mCodeBuf.CheckNextChar(")"c) Then
            mBracketDepth -= 1
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Looks up Token in the resource map. With no namespace, each using-list namespace is tried in
    ''' order and the first one holding Token wins. With a namespace, the exact key is tried, and
    ''' only if that namespace is not a key at all is it prefixed with each using entry. Returns
    ''' Nothing when nothing matches.
    ''' </summary>
    Private Function CheckForNamedResource(ByVal NSpace As String, ByVal Token As String) As clsResourceString
        Dim result As clsResourceString = Nothing
        If String.IsNullOrEmpty(NSpace) Then
            'Look in "using" list:
            For Each ns As String In mUsingList
                If mNamespaceResMap.ContainsKey(ns) Then
                    Dim NsMap As Dictionary(Of String, clsResourceString) = mNamespaceResMap(ns)
                    If NsMap.ContainsKey(Token) Then
                        Log("Detected {0}.{1} = ""{2}""", ns, Token, NsMap(Token))
                        NSpace = ns
                        result = NsMap(Token)
                        Exit For
                    End If
                End If
            Next
        Else
            Dim NSpace2
            ' A namespace that exists but lacks Token returns Nothing, without trying the
            ' using-list prefixes.
            If mNamespaceResMap.ContainsKey(NSpace) Then
                Dim NsMap As Dictionary(Of String, clsResourceString) = mNamespaceResMap(NSpace)
                If NsMap.ContainsKey(Token) Then
                    Log("Detected {0}.{1} = ""{2}""", NSpace, Token, NsMap(Token))
                    result = NsMap(Token)
                End If
            Else
                'Look in "using" list:
                For Each ns As String In mUsingList
                    ' Example: using list {App}, NSpace Res, Token Hello: Res is not a key, so
                    ' App.Res is tried, and Hello is returned if that map holds it.
                    NSpace2 = ns + "." + NSpace

                    If mNamespaceResMap.ContainsKey(NSpace2) Then
                        Dim NsMap As Dictionary(Of String, clsResourceString) = mNamespaceResMap(NSpace2)
                        If NsMap.ContainsKey(Token) Then
                            Log("Detected {0}.{1} = ""{2}""", NSpace2, Token, NsMap(Token))
                            NSpace = NSpace2
                            result = NsMap(Token)
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Reads an identifier from the buffer and resolves it as a named resource, extending it one
    ''' dotted part at a time. Example: with using list {App} and App.Res.Strings as the only key,
    ''' Res.Strings.Hello fails as Res, then as Strings under Res, and hits as Hello under
    ''' Res.Strings through App.Res.Strings.
    ''' </summary>
    Private Function CheckForNamedResource(ByVal CodeBuf As MyCodeBuffer) As clsResourceString
        Dim Namespace_ As String = Nothing
        Dim Token As String = Nothing
        CheckForNamedResource = Nothing
        ' The bare token is looked up first, so a name found through the using list takes priority
        ' over a dotted reading.
        Token = CodeBuf.ExtractAlphaNumericToken()
        'Determine if we have a named resource
        CheckForNamedResource = CheckForNamedResource(Namespace_, Token)
        If CheckForNamedResource Is Nothing Then
            If CodeBuf.CheckNextChar("."c) Then
                ' if a period follows it might be a namespace:
                If mAliasMap.ContainsKey(Token) Then
                    ' Only the first part goes through the alias map. Example: after using R =
                    ' App.Res, R.Hello is looked up as Hello in App.Res.
                    Token = mAliasMap(Token)
                End If
                ' Each pass moves the last token into the namespace and reads the next one. The
                ' loop stops at the first hit, or when no period follows, leaving the buffer just
                ' after the last token read.
                Do
                    If String.IsNullOrEmpty(Namespace_) Then
                        Namespace_ = Token
                    Else
                        Namespace_ = Namespace_ & "." & Token
                    End If
                    Token = CodeBuf.ExtractAlphaNumericToken()
                    CheckForNamedResource = CheckForNamedResource(Namespace_, Token)
                    If Not CheckForNamedResource Is Nothing Then
                        Exit Do
                    End If
                Loop While CodeBuf.CheckNextChar("."c)
            End If
        End If
        ' Returns Nothing when no reading of the dotted name matched; callers then add no entry.
        Return CheckForNamedResource
    End Function



End Class
