' Records one string literal found in a source document: its raw text, its position in the editor
' both inside and outside the quotes, the flags that say which literal form it uses, and
' attribute, script and hidden-block positions that callers fill in. FabricateOuterString rebuilds
' the literal's source form from these fields. It writes a plain literal when StringId is -1, or
' wraps the text in an ml_string style call otherwise. The QuickInsert and QuickUpdate methods
' write that text over the stored outer span through a TextViewWrapper and then read the new
' positions back, so later edits on the same instance use current columns. ShiftRightOnLine keeps
' the stored columns in step when other text on a line grows or shrinks.
Imports EnvDTE

Friend Class SubStringInfo
    Dim mProgLang As enumProgrammingLanguage
    ''' <summary>
    ''' Raw text between the quotes as it appears in source, escapes included; Text unescapes it,
    ''' while FabricateOuterString writes it back unchanged.
    ''' </summary>
    Dim mText As String
    Dim mOuterText As String = Nothing
    ''' <summary>
    ''' -1 means the literal carries no ID; FabricateOuterString and QuickInsertAttribEncoding both
    ''' branch on that value.
    ''' </summary>
    Dim mStringID As Integer
    Dim mIsVerbatim As Boolean
    Dim mIsSLiteral As Boolean
    Dim mIsLLiteral As Boolean
    Dim mIsUnderscoreTMacro As Boolean
    Dim mIsAttribute As Boolean ' Is a string present in an attribute, in a tag
    ''' <summary>
    ''' Position where QuickInsertAttribEncoding checks for, adds or removes the ml_ prefix;
    ''' ShiftRightOnLine does not move it.
    ''' </summary>
    Dim mAttribPosLine As Integer
    Dim mAttribPosChar As Integer
    Dim mAttribName As String
    Dim mAttribFullName As String
    Dim mIsNamedResource As Boolean = False
    Dim mNamedResource As clsResourceString = Nothing
    ''' <summary>
    ''' The outer span, not the inner position, is what the QuickInsert methods replace in the
    ''' editor.
    ''' </summary>
    Dim mInnerPosLine As Integer
    Dim mInnerPosChar As Integer
    Dim mOuterPosLine As Integer
    Dim mOuterPosChar As Integer
    Dim mOuterEndLine As Integer
    Dim mOuterEndChar As Integer
    Dim mIsHiddenLine As Boolean = False
    Dim mIsHiddenBlock As Boolean = False
    Dim mIndexOnLine As Integer = -1 ' Used in ELMAH classes..
    Dim mStartOfStatement As Integer = -1 ' Used in ELMAH classes
    Dim mEndOfStatement As Integer = -1 ' Used in ELMAH classes
    Dim mScriptPos As PosLineCol   ' Used in WF4 classes
    Dim mScriptEnd As PosLineCol   ' Used in WF4 classes

    Dim mMlHidePos As PosLineCol        ' Start of ml_hide_begin < >, mml( )
    Dim mMlHideEnd As PosLineCol        ' End of ml_hide_begin < >, mml( )
    ''' <summary>
    ''' Used to rebuild plain JavaScript literals and to choose between the j1 and j2 forms once an
    ''' ID is applied.
    ''' </summary>
    Dim mQuoteCharacter As Char

    ''' <summary>
    ''' The outer span is made one column wider on each side of the given text range; for example
    ''' StartChar 10 and EndChar 13 give an outer span from column 9 to column 14. All form flags
    ''' start False and the ID starts at -1, so callers set them afterwards through the properties.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal StartLine As Integer, ByVal StartChar As Integer, ByVal EndLine As Integer, ByVal EndChar As Integer, ByVal ProgLang As enumProgrammingLanguage, Optional ByVal QuoteChar As Char = """"c)
        mProgLang = ProgLang
        mText = Text
        ' Value before beginning quote mark
        mInnerPosLine = StartLine
        mInnerPosChar = StartChar
        ' Value before doublequote
        mOuterPosLine = StartLine
        mOuterPosChar = StartChar - 1
        ' Value after 2nd double-quote (or apostrophe)
        mOuterEndLine = EndLine
        mOuterEndChar = EndChar + 1
        ' OuterText here is always Text between two QuoteChar; SetOuterPosStartEnd2 can later
        ' replace it with a different span and text.
        mOuterText = QuoteChar & Text & QuoteChar
        mStringID = -1
        mIsVerbatim = False
        mIsSLiteral = False
        mIsLLiteral = False
        mIsUnderscoreTMacro = False
        mIsAttribute = False
        mQuoteCharacter = QuoteChar
    End Sub

    Public ReadOnly Property InnerLine() As Integer
        Get
            Return mInnerPosLine
        End Get
    End Property
    Public ReadOnly Property InnerChar() As Integer
        Get
            Return mInnerPosChar
        End Get
    End Property
    Public ReadOnly Property OuterLine() As Integer
        Get
            Return mOuterPosLine
        End Get
    End Property
    Public ReadOnly Property OuterChar() As Integer
        Get
            Return mOuterPosChar
        End Get
    End Property
    Public ReadOnly Property OuterEndLIne() As Integer
        Get
            Return mOuterEndLine
        End Get
    End Property
    Public ReadOnly Property OuterEndChar() As Integer
        Get
            Return mOuterEndChar
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            ' Unescaping depends on the language and on IsVerbatim, so IsVerbatim must be set
            ' before Text is read.
            Return modEscape.UnEscape(mText, mProgLang, mIsVerbatim)
        End Get
    End Property
    Public ReadOnly Property OuterText() As String
        Get
            Return mOuterText
        End Get
    End Property
    Public Property StringId() As Integer
        Get
            Return mStringID
        End Get
        Set(ByVal value As Integer)
            mStringID = value
        End Set
    End Property
    Public Property IsVerbatim() As Boolean
        Get
            Return mIsVerbatim
        End Get
        Set(ByVal value As Boolean)
            mIsVerbatim = value
        End Set
    End Property
    Public Property IsSLiteral() As Boolean
        Get
            Return mIsSLiteral
        End Get
        Set(ByVal value As Boolean)
            mIsSLiteral = value
        End Set
    End Property
    ''' <summary>
    ''' Value L'string' is considered a literal string in C++.....
    ''' </summary>
    Public Property IsLLiteral() As Boolean
        Get
            Return mIsLLiteral
        End Get
        Set(ByVal value As Boolean)
            mIsLLiteral = value
        End Set
    End Property
    Public Property IsUnderscoreTMacro() As Boolean
        Get
            Return mIsUnderscoreTMacro
        End Get
        Set(ByVal value As Boolean)
            mIsUnderscoreTMacro = value
        End Set
    End Property
    Public Property IsHiddenLine() As Boolean
        Get
            Return mIsHiddenLine
        End Get
        Set(ByVal value As Boolean)
            mIsHiddenLine = value
        End Set
    End Property
    Public Property IsHiddenBlock() As Boolean
        Get
            Return mIsHiddenBlock
        End Get
        Set(ByVal value As Boolean)
            mIsHiddenBlock = value
        End Set
    End Property
    Public Property IndexOnLine() As Integer
        Get
            Return mIndexOnLine
        End Get
        Set(ByVal value As Integer)
            mIndexOnLine = value
        End Set
    End Property
    Public Property StartOfStatement() As Integer
        Get
            Return mStartOfStatement
        End Get
        Set(ByVal value As Integer)
            mStartOfStatement = value
        End Set
    End Property
    Public Property EndOfStatement() As Integer
        Get
            Return mEndOfStatement
        End Get
        Set(ByVal value As Integer)
            mEndOfStatement = value
        End Set
    End Property
    Public Property IsAttribute() As Boolean
        Get
            Return mIsAttribute
        End Get
        Set(ByVal value As Boolean)
            mIsAttribute = value
        End Set
    End Property
    Public Property AttribPosLine() As Integer
        Get
            Return mAttribPosLine
        End Get
        Set(ByVal value As Integer)
            mAttribPosLine = value
        End Set
    End Property
    Public Property AttribPosChar() As Integer
        Get
            Return mAttribPosChar
        End Get
        Set(ByVal value As Integer)
            mAttribPosChar = value
        End Set
    End Property
    Public Property AttribName() As String
        Get
            Return mAttribName
        End Get
        Set(ByVal value As String)
            mAttribName = value
        End Set
    End Property
    Public Property AttribFullName() As String
        Get
            Return mAttribFullName
        End Get
        Set(ByVal value As String)
            mAttribFullName = value
        End Set
    End Property
    ''' <summary>
    ''' ShiftRightOnLine moves ScriptPos and ScriptEnd along with the inner and outer positions when
    ''' they lie on the shifted line.
    ''' </summary>
    Public Property ScriptPos() As PosLineCol
        Get
            Return mScriptPos
        End Get
        Set(ByVal value As PosLineCol)
            mScriptPos = value
        End Set
    End Property
    Public Property ScriptEnd() As PosLineCol
        Get
            Return mScriptEnd
        End Get
        Set(ByVal value As PosLineCol)
            mScriptEnd = value
        End Set
    End Property
    Public ReadOnly Property QuoteCharacter() As Char
        Get
            Return mQuoteCharacter
        End Get
    End Property
    Public ReadOnly Property ProgrammingLanguage() As enumProgrammingLanguage
        Get
            Return mProgLang
        End Get
    End Property
    Public Property MlHidePos() As PosLineCol
        Get
            Return mMlHidePos
        End Get
        Set(ByVal value As PosLineCol)
            mMlHidePos = value
        End Set
    End Property

    Public Property MlHideEnd() As PosLineCol
        Get
            Return mMlHideEnd
        End Get
        Set(ByVal value As PosLineCol)
            mMlHideEnd = value
        End Set
    End Property

    Public Property IsNamedResource() As Boolean
        Get
            Return mIsNamedResource
        End Get
        Set(ByVal value As Boolean)
            mIsNamedResource = value
        End Set
    End Property

    Public Property NamedResource() As clsResourceString
        Get
            Return mNamedResource
        End Get
        Set(ByVal value As clsResourceString)
            mNamedResource = value
        End Set
    End Property
    ''' <summary>
    ''' Set the outer start and end positions and the outer text of this string
    ''' </summary>
    Public Sub SetOuterPosStartEnd2(ByVal OuterPosStartLine As Integer, ByVal OuterPosStartChar As Integer, _
            ByVal OuterPosEndLine As Integer, ByVal OuterPosEndChar As Integer, ByVal OuterText As String)
        ' Both ends of the outer span and OuterText are replaced together, so later QuickInsert
        ' calls overwrite this span instead of the one the constructor derived; the inner position
        ' is left as it was.
        mOuterPosLine = OuterPosStartLine
        mOuterPosChar = OuterPosStartChar
        mOuterEndLine = OuterPosEndLine
        mOuterEndChar = OuterPosEndChar
        mOuterText = OuterText
    End Sub

    ''' <summary>
    ''' Fabricate a string for this instance
    ''' </summary>
    Public Function FabricateOuterString(Optional ByVal ProjectProgLang As enumProgrammingLanguage = enumProgrammingLanguage.clVisualBasic) As String
        Dim sRet As String = Nothing
        ' No ID: a plain literal is rebuilt, and the first flag set wins in the order verbatim, S,
        ' L, _T, then JavaScript's own quote character, otherwise double quotes. For example mText
        ' abc with IsLLiteral set gives L"abc".
        If mStringID = -1 Then
            If mIsVerbatim Then
                sRet = String.Format("@""{0}""", mText)
            ElseIf mIsSLiteral Then
                sRet = String.Format("S""{0}""", mText)
            ElseIf mIsLLiteral Then
                sRet = String.Format("L""{0}""", mText)
            ElseIf mIsUnderscoreTMacro Then
                sRet = String.Format("_T(""{0}"")", mText)
            ElseIf mProgLang = enumProgrammingLanguage.clJavascript Then
                sRet = String.Format("{1}{0}{1}", mText, mQuoteCharacter)
            Else
                sRet = String.Format("""{0}""", mText)
            End If
        Else
            ' String has had ml() applied to its contents...
            Select Case Me.mProgLang
                Case enumProgrammingLanguage.clCPP, enumProgrammingLanguage.clVisualBasic
                    sRet = String.Format("ml_string({0},""{1}"")", Me.mStringID, Me.mText)
                Case enumProgrammingLanguage.clCSharp
                    ' The verbatim form is kept inside the call so text escaped for a verbatim
                    ' literal still parses as one.
                    If mIsVerbatim Then
                        sRet = String.Format("ml.ml_string({0}, @""{1}"")", Me.mStringID, Me.mText)
                    Else
                        sRet = String.Format("ml.ml_string({0}, ""{1}"")", Me.mStringID, Me.mText)
                    End If
                Case enumProgrammingLanguage.clCPPCLI
                    ' C++/CLI keeps the S, L or _T form of the literal inside ML_STRING, checked
                    ' in the same order as the plain case.
                    If mIsSLiteral Then
                        sRet = String.Format("ML_STRING({0}, S""{1}"")", Me.mStringID, Me.mText)
                    ElseIf mIsLLiteral Then
                        sRet = String.Format("ML_STRING({0}, L""{1}"")", Me.mStringID, Me.mText)
                    ElseIf mIsUnderscoreTMacro Then
                        sRet = String.Format("ML_STRING({0}, _T(""{1}""))", Me.mStringID, Me.mText)
                    Else
                        sRet = String.Format("ML_STRING({0}, ""{1}"")", Me.mStringID, Me.mText)
                    End If
                Case enumProgrammingLanguage.clJavascript
                    ' JavaScript strings become ASP.NET inline expressions, with the helper
                    ' qualified by MultiLang.ml in a C# project. An apostrophe-quoted literal
                    ' selects ml_j1_string and any other quote selects ml_j2_string, while the
                    ' text itself is always written inside double quotes.
                    If ProjectProgLang = enumProgrammingLanguage.clCSharp Then
                        If mQuoteCharacter = ("'"c) Then
                            sRet = String.Format("<%=MultiLang.ml.ml_j1_string({0},""{1}"")%>", Me.mStringID, Me.mText, Me.mQuoteCharacter)
                        Else
                            sRet = String.Format("<%=MultiLang.ml.ml_j2_string({0},""{1}"")%>", Me.mStringID, Me.mText, Me.mQuoteCharacter)
                        End If
                    Else
                        If mQuoteCharacter = ("'"c) Then
                            sRet = String.Format("<%=ml_j1_string({0},""{1}"")%>", Me.mStringID, Me.mText, Me.mQuoteCharacter)
                        Else
                            sRet = String.Format("<%=ml_j2_string({0},""{1}"")%>", Me.mStringID, Me.mText, Me.mQuoteCharacter)
                        End If
                    End If
            End Select
        End If
        Return sRet
    End Function
    ''' <summary>
    ''' Add/Change/Remove extraction information...
    ''' </summary>
    ''' <param name="NewStringID">ID # to insert, -1 for no extraction info.</param>
    Public Sub QuickInsertMlString(ByVal NewStringID As Integer, ByVal ViewWrapper As TextViewWrapper, Optional ByVal ProjectProgLang As enumProgrammingLanguage = enumProgrammingLanguage.clVisualBasic)
        ' The ID is stored before FabricateOuterString runs because that method reads mStringID;
        ' passing -1 turns a wrapped literal back into a plain one.
        mStringID = NewStringID
        Dim NewText As String = FabricateOuterString(ProjectProgLang)
        QuickInsertOuterString(NewText, ViewWrapper)
    End Sub

    ''' <summary>
    ''' Update this string. Currently used only for updating strings with existing extraction info
    ''' </summary>
    Public Sub QuickUpdateString(ByVal NewString As String, ByVal ViewWrapper As TextViewWrapper, Optional ByVal ProjectProgLang As enumProgrammingLanguage = enumProgrammingLanguage.clVisualBasic)
        ' mText is replaced first so the rebuilt literal carries the new text with the same ID and
        ' flags; NewString is written as given, with no escaping.
        mText = NewString
        Dim NewText As String = FabricateOuterString(ProjectProgLang)
        QuickInsertOuterString(NewText, ViewWrapper)
    End Sub
    ''' <summary>
    ''' Perform quick insertion of string into VS text view.
    ''' VB7 and higher.
    ''' </summary>
    Public Sub QuickInsertOuterString(ByVal OuterString As String, ByVal ViewWrapper As TextViewWrapper)
        ' Both edit points come from the stored outer span, so that span has to match the document
        ' at the time of the call.
        Dim epStart As EditPoint = ViewWrapper.EditPointAtLineAndOffset(mOuterPosLine, mOuterPosChar)
        Dim epEnd As EditPoint = ViewWrapper.EditPointAtLineAndOffset(mOuterEndLine, mOuterEndChar)
        ViewWrapper.ReplaceText(epStart, epEnd, OuterString, 0)
        ' The edit points are read back after the replace, so the stored span and OuterText
        ' describe the text now in the editor and a second call replaces the new literal.
        mOuterPosLine = epStart.Line
        mOuterPosChar = epStart.LineCharOffset
        mOuterEndLine = epEnd.Line
        mOuterEndChar = epEnd.LineCharOffset
        mOuterText = OuterString
    End Sub

    ''' <summary>
    ''' Update the text of the string to be translated, to include the attrib encoding attribute (without having to use clsTranslatableString)
    ''' </summary>
    Public Sub QuickInsertAttribEncoding(ByVal NewStringID As Integer, ByVal ViewWrapper As TextViewWrapper)
        Dim tdp As TextDocument = ViewWrapper.TextDoc

        Dim sNew As String
        sNew = Nothing
        ' The literal is built without the _T form, then prefixed with the ID and a comma; for ID
        ' 42 and text abc the result is 42,"abc", and with -1 it is just "abc".
        If mIsVerbatim Then
            sNew = String.Format("@""{0}""", mText)
        ElseIf mIsSLiteral Then
            sNew = String.Format("S""{0}""", mText)
        ElseIf mIsLLiteral Then
            sNew = String.Format("L""{0}""", mText)
        Else
            sNew = String.Format("""{0}""", mText)
        End If
        If NewStringID <> -1 Then
            sNew = String.Format("{0},{1}", NewStringID, sNew)
        End If

        Dim epStart As EditPoint = tdp.CreateEditPoint()
        epStart.MoveToLineAndOffset(mOuterPosLine, mOuterPosChar)
        Dim epEnd As EditPoint = tdp.CreateEditPoint()
        epEnd.MoveToLineAndOffset(mOuterEndLine, mOuterEndChar)
        ' The literal is replaced before the attribute prefix is edited, while its stored columns
        ' still match the document; the prefix edit changes columns on its line, which
        ' ShiftRightOnLine then corrects.
        ViewWrapper.ReplaceText(epStart, epEnd, sNew)
        mOuterPosLine = epStart.Line
        mOuterPosChar = epStart.LineCharOffset
        mOuterEndLine = epEnd.Line
        mOuterEndChar = epEnd.LineCharOffset
        ' epStart is reused to read three characters at the attribute position and compare them
        ' with ml_, so the prefix is added only when missing and removed only when present, and
        ' repeating the call changes nothing more.
        epStart.MoveToLineAndOffset(mAttribPosLine, mAttribPosChar)

        Dim bAsExpectedIs As Boolean = (epStart.GetText(3) = "ml_")
        If NewStringID = -1 Then
            If bAsExpectedIs Then
                ViewWrapper.Delete(epStart, 3)
                ' Removing or inserting the three characters moves the stored columns on that line
                ' by the same amount.
                ShiftRightOnLine(mAttribPosLine, -3)
            End If
        Else
            If bAsExpectedIs = False Then
                ViewWrapper.Insert(epStart, "ml_")
                ShiftRightOnLine(mAttribPosLine, 3)
            End If
        End If
        ' The outer positions were refreshed above; the outer text is refreshed here.
        mOuterText = sNew
    End Sub

    Public Sub ShiftRightOnLine(ByVal Line As Integer, ByVal Increment As Integer)
        If mInnerPosLine = Line Then
            mInnerPosChar += Increment
        End If
        If mOuterPosLine = Line Then
            mOuterPosChar += Increment
        End If
        If mOuterEndLine = Line Then
            mOuterEndChar += Increment
        End If
        If mScriptPos.Line = Line Then
            mScriptPos = mScriptPos.ShiftRight(Increment)
        End If
        If mScriptEnd.Line = Line Then
            mScriptEnd = mScriptEnd.ShiftRight(Increment)
        End If
    End Sub

End Class
