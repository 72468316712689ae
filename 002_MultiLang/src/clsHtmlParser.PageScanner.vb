Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' The driver of the page scanner: reads a page (.aspx, .ascx, .master) character by character,
''' turns each character or character sequence into an hpEvent, runs the action of
''' StateEventTable(state, event) and moves to its state. The result is a tree of HtmlStringInfo
''' nodes under the page node: texts between tags, ASP tags with their translatable attributes,
''' and script blocks with the strings found in them.
''' </summary>
Partial Class clsHtmlParser

    ''' <summary>States saved by hpaPushState for a "&lt;%" inside a tag, restored at its "%&gt;".</summary>
    Private mStateStack As New Stack(Of hpState)
    ''' <summary>Tag names of the nodes on mAspStack above the page node, to match closing tags.</summary>
    Private mTagNameStack As New Stack(Of String)
    ''' <summary>
    ''' Number of characters taken by the current event, set by GetEvent. Advance, PosAfterEvent and
    ''' the accumulate actions use it to step past or copy the event's text.
    ''' </summary>
    Private mEventLen As Integer
    ''' <summary>
    ''' State the main loop moves to after the action. It starts as the table's state, but an action
    ''' may override it, for example a popped state or hpsInsideScriptTags at a script tag.
    ''' </summary>
    Private mNextState As hpState
    ''' <summary>
    ''' Node of the opening tag being read. For a plain HTML tag it stays Nothing until TagAttribute
    ''' finds a translatable attribute.
    ''' </summary>
    Private mCurrentTagNode As HtmlStringInfo
    ''' <summary>
    ''' Set only when EndOfTagName made a node. Only such a tag is pushed on mAspStack at its
    ''' '&gt;'. A node made later by TagAttribute is never pushed.
    ''' </summary>
    Private mTagPushable As Boolean
    ''' <summary>
    ''' MLHIDE state taken at the tag name; it hides the tag's node and its attributes.
    ''' </summary>
    Private mTagHidden As Boolean
    ''' <summary>
    ''' Whether any character of the current attribute value has been accumulated. If not,
    ''' TagAttribute treats the value as absent.
    ''' </summary>
    Private mValueStarted As Boolean
    ''' <summary>
    ''' Set when a "&lt;%" appears inside an attribute value; such a value is never made
    ''' translatable.
    ''' </summary>
    Private mValueHasScript As Boolean
    ''' <summary>
    ''' Position after the last value character seen.
    ''' </summary>
    Private mEndOfValue As PosLineCol

    ''' <summary>
    ''' Scans the markup of one page and returns its node tree. ScanWebConfig must have run for the
    ''' project first (it registers the asp prefix); the page's own Register directives are added
    ''' for this page only.
    ''' </summary>
    Public Function ScanHtmlFile(ByVal foc As clsFormOrControl) As HtmlStringInfo
        mFoc = foc
        mAllResouceKeys.Clear()
        mHtmlFileText = File.ReadAllText(foc.MainFile.FullPath)
        ' Each list is copied, so this page's Register directives added through ScanDirective
        ' never reach the lists in mTagMap that later pages start from.
        mPageTagMap = New SortedDictionary(Of String, List(Of RegisteredComponent))
        If mTagMap IsNot Nothing Then
            For Each kv As KeyValuePair(Of String, List(Of RegisteredComponent)) In mTagMap
                mPageTagMap.Add(kv.Key, New List(Of RegisteredComponent)(kv.Value))
            Next
        End If
        ' Script language starts at Visual Basic for each page until a page, control or master
        ' directive sets one.
        mScriptLanguage = enumProgrammingLanguage.clVisualBasic
        ' The root node has an empty tag name and no type. It stays at the bottom of mAspStack,
        ' because pops only happen for names on mTagNameStack, which holds one entry per node
        ' pushed above it.
        mAspTree = HtmlStringInfo.NewAspTag("", Nothing)
        If foc.UiType = enumFormOrControl.MasterPage Then mAspTree.ConvertToMaster()
        mAspStack = New Stack(Of HtmlStringInfo)
        mAspStack.Push(mAspTree)
        mTagNameStack.Clear()
        mStateStack.Clear()
        mInScript = False : mInStyle = False : mInHead = False : mInTitle = False
        mInFormattingTag = False : mMlHideComment = False : mAspTitleNode = Nothing
        ' Lines count from 1. mLineFileOffset is the offset of the first character of the current
        ' line, from which CurrentPos derives the column.
        mCurrentIndex = 0 : mLineNumber = 1 : mLineFileOffset = 0
        mStartOfText = CurrentPos() : mEndOfTextPos = mStartOfText
        mState = hpState.hpsBasicText

        ' Order matters in each pass. The action runs before Advance, so it sees mCurrentIndex at
        ' the event's first character. mState changes after the action, so the action still sees
        ' the state the event arrived in.
        Do While mCurrentIndex < mHtmlFileText.Length
            Dim Ev As hpEvent = GetEvent(mEventLen)
            Dim Cell As state_event = StateEventTable(mState, Ev)
            Dim OldState As hpState = mState
            mNextState = Cell.State
            DoAction(Cell.Action, Ev)
            Advance(mEventLen)
            mState = mNextState
            If mState = hpState.hpsBasicText AndAlso OldState <> hpState.hpsBasicText Then
                ' Back in text: after a formatting tag the text run goes on across it, after any
                ' other markup a new run starts here.
                If mInFormattingTag Then
                    mEndOfTextPos = CurrentPos()
                    mInFormattingTag = False
                Else
                    mStartOfText = CurrentPos()
                    mEndOfTextPos = mStartOfText
                End If
            End If
        Loop
        ' A file that ends inside a tag or script leaves its pending text unclosed; only text in
        ' progress is closed here.
        If mState = hpState.hpsBasicText Then EndText()
        AssignMLSpanIDsAndMore(mAspTree)
        Return mAspTree
    End Function

    Private Function CurrentPos() As PosLineCol
        ' Example: index 25 on a line starting at offset 20 gives column 25 - 20 + 1 = 6.
        Return New PosLineCol(mCurrentIndex, mLineNumber, mCurrentIndex - mLineFileOffset + 1)
    End Function

    ''' <summary>Position after the current event (events longer than one character hold no line break).</summary>
    Private Function PosAfterEvent() As PosLineCol
        If mHtmlFileText.Chars(mCurrentIndex) = ControlChars.Lf Then Return New PosLineCol(mCurrentIndex + 1, mLineNumber + 1, 1)
        Return New PosLineCol(mCurrentIndex + mEventLen, mLineNumber, mCurrentIndex + mEventLen - mLineFileOffset + 1)
    End Function

    Private Sub Advance(ByVal Len As Integer)
        ' Only LF is counted, so CRLF advances the line once and a lone CR never does.
        For i As Integer = mCurrentIndex To mCurrentIndex + Len - 1
            If mHtmlFileText.Chars(i) = ControlChars.Lf Then
                mLineNumber += 1
                mLineFileOffset = i + 1
            End If
        Next
        mCurrentIndex += Len
    End Sub

    Private Function IsAt(ByVal Text As String) As Boolean
        Return String.CompareOrdinal(mHtmlFileText, mCurrentIndex, Text, 0, Text.Length) = 0
    End Function

    ''' <summary>The event at the current character, and how many characters it takes.</summary>
    Private Function GetEvent(ByRef Len As Integer) As hpEvent
        ' Longer tokens are tested first, so "<%--" is not read as "<%" and "-->" not as "--". Len
        ' is set before each group so it always matches the returned event.
        Len = 4
        If IsAt("<%--") Then Return hpEvent.hpeStartServerSideComment
        If IsAt("--%>") Then Return hpEvent.hpeEndServerSideComment
        Len = 3
        If IsAt("-->") Then Return hpEvent.hpeDoubleMinusEndTag
        Len = 2
        If IsAt("<%") Then Return hpEvent.hpeStartPercentTag
        If IsAt("%>") Then Return hpEvent.hpeEndPercentTag
        If IsAt("<!") Then Return hpEvent.hpeStartCommentTag
        If IsAt("</") Then Return hpEvent.hpeStartClosingTag
        If IsAt("/>") Then Return hpEvent.hpeQuickClosingTag
        If IsAt("--") Then Return hpEvent.hpeDoubleMinus
        Len = 1
        Dim C As Char = mHtmlFileText.Chars(mCurrentIndex)
        Select Case C
            Case "<"c : Return hpEvent.hpeStartTag
            Case ">"c : Return hpEvent.hpeEndTag
            Case """"c : Return hpEvent.hpeQuote
            Case "'"c : Return hpEvent.hpeSingleQuote
            Case "="c : Return hpEvent.hpeEquals
            Case ":"c : Return hpEvent.hpeColon
        End Select
        If Char.IsWhiteSpace(C) Then Return hpEvent.hpeWhiteSpace
        ' '_', '-' and '.' join letters and digits, so names such as "data-id" accumulate as one
        ' name. ':' is its own event, and SplitTagName splits on it later.
        If Char.IsLetterOrDigit(C) OrElse C = "_"c OrElse C = "-"c OrElse C = "."c Then Return hpEvent.hpeAlphaNumeric
        Return hpEvent.hpeOther
    End Function

    Private Sub DoAction(ByVal Action As hpAction, ByVal Ev As hpEvent)
        Select Case Action
            Case hpAction.hpaAccumulateText
                ' Only non-space characters move the end. Inner spaces are kept once a later
                ' character follows them; trailing spaces are left out. For example, "  a b  "
                ' gives the run "a b".
                mEndOfTextPos = PosAfterEvent()
            Case hpAction.hpaAccumulateSpace
                ' Leading white space is not part of a text run.
                If mEndOfTextPos.AbsoluteOffset = mStartOfText.AbsoluteOffset Then
                    mStartOfText = PosAfterEvent()
                    mEndOfTextPos = mStartOfText
                End If
            Case hpAction.hpaAccumulateTagName
                mTagText &= mHtmlFileText.Substring(mCurrentIndex, mEventLen)
            Case hpAction.hpaAccumulateAttrib
                ' mState is still the previous state here. A name character arriving from any
                ' other state starts a new name and records where it begins.
                If mState <> hpState.hpsAttributeName Then
                    mAttribNameText = ""
                    mStartOfAttrib = CurrentPos()
                End If
                mAttribNameText &= mHtmlFileText.Substring(mCurrentIndex, mEventLen)
            Case hpAction.hpaAccumulateValue
                If Not mValueStarted Then
                    mStartOfValue = CurrentPos()
                    mValueStarted = True
                End If
                mEndOfValue = PosAfterEvent()
            Case hpAction.hpaEndOfBasic_Defered
                ' The text ends at the tag only if the tag is not a formatting tag; that is known
                ' at the end of the tag name.
                StartTag(Ev = hpEvent.hpeStartClosingTag)
            Case hpAction.hpaEndOfBasicText, hpAction.hpaEndOfBasicText_PS
                EndText()
                StartTag(False)
                ' mState is still the text state at this point, so that state is what a later pop
                ' returns to.
                If Action = hpAction.hpaEndOfBasicText_PS Then mStateStack.Push(mState)
            Case hpAction.hpaEndOfTagName
                EndOfTagName()
            Case hpAction.hpaEndOfClosingTagName
                EndOfClosingTagName()
            Case hpAction.hpaEndTagName_EOT
                EndOfTagName()
                EndOfTag(Ev)
            ' A closing tag needs nothing further at its '>'.
            Case hpAction.hpaEndClosingName_EOT
                EndOfClosingTagName()
            Case hpAction.hpaEndOfAttrib
                StartValue()
            Case hpAction.hpaEndAttrib_EOT
                EndOfTag(Ev)
            Case hpAction.hpaEndOfValue
                EndOfValue()
            Case hpAction.hpaEndValue_EOT
                EndOfValue()
                EndOfTag(Ev)
            Case hpAction.hpa_EOT
                ' Only an opening tag is finished at its '>'.
                If Not mInClosingTag Then EndOfTag(Ev)
            Case hpAction.hpaPushState
                If mState = hpState.hpsAttributeValue OrElse mState = hpState.hpsQuotedAttributeValue OrElse mState = hpState.hpsSingleQuotedAttrib Then mValueHasScript = True
                mStateStack.Push(mState)
            Case hpAction.hpaPopState, hpAction.hpaEndPercentTag_PS
                ' With an empty stack, an unbalanced "%>", the table's state stays.
                If mStateStack.Count > 0 Then mNextState = mStateStack.Pop()
            Case hpAction.hpaEndScriptCode
                ' mStartOfTag is at "<%", so offset + 2 is the first character after it, and "@"
                ' there marks a directive. For example, in "<%@ Page %>" at offset 0 with "%>" at
                ' 9, Substring(3, 6) passes " Page ".
                If mHtmlFileText.Chars(mStartOfTag.AbsoluteOffset + 2) = "@"c Then
                    ScanDirective(mHtmlFileText.Substring(mStartOfTag.AbsoluteOffset + 3, mCurrentIndex - mStartOfTag.AbsoluteOffset - 3))
                Else
                    Action_ScanASPScript()
                End If
            Case hpAction.hpaEndServerComment
                ' The text between the 4-character "<%--" and the current "--%>". It becomes a
                ' pending MLHIDE only when the regex match covers all of it.
                Dim Inner As String = mHtmlFileText.Substring(mStartOfTag.AbsoluteOffset + 4, mCurrentIndex - mStartOfTag.AbsoluteOffset - 4)
                If RegExMlHide.Match(Inner).Length = Inner.Length Then
                    mMlHideComment = True
                    mStartOfMlHide = mStartOfTag
                    mEndOfMlHide = PosAfterEvent()
                End If
            Case hpAction.hpaSaveEndOfScriptPos
                ' Candidate end of the script content. The tag text is cleared to collect the name
                ' that follows "</".
                mEndOfTextPos = CurrentPos()
                mTagText = ""
            Case hpAction.hpaCheckEndScriptTag
                ' Only "</script" ends the block. Any other "</", such as one inside a script
                ' string, sends the scanner back to reading script.
                If String.Compare(mTagText, "script", True) = 0 Then
                    Action_ScanScriptInScriptTags()
                Else
                    mNextState = hpState.hpsInsideScriptTags
                End If
        End Select
    End Sub

    ''' <summary>Text run ended; a pending MLHIDE hides the text node it makes.</summary>
    Private Sub EndText()
        ' The child count is compared before and after, so MLHIDE is used up only when a text node
        ' was actually added. Empty text leaves it pending for the next node.
        Dim Parent As HtmlStringInfo = mAspStack.Peek
        Dim Count As Integer = Parent.ChildNodes.Count
        Action_EndOfBasicText()
        If mMlHideComment AndAlso Parent.ChildNodes.Count > Count Then
            Parent.ChildNodes(Parent.ChildNodes.Count - 1).StringType = enumHtmlStringType.Hidden
            mMlHideComment = False
        End If
    End Sub

    Private Sub StartTag(ByVal Closing As Boolean)
        ' Resets all per-tag state for the tag that starts here.
        mStartOfTag = CurrentPos()
        mTagText = ""
        mInClosingTag = Closing
        mCurrentTagNode = Nothing
        mTagPushable = False
        mAttribNameText = ""
    End Sub

    Private Sub SplitTagName()
        ' Splits at most once: "asp:Label" gives "asp" and "Label", and "a:b:c" gives "a" and
        ' "b:c".
        Dim Parts() As String = mTagText.Split(mDelimiterColon, 2)
        mMainTagText = Parts(0)
        mSubTagText = If(Parts.Length > 1, Parts(1), "")
    End Sub

    Private Function IsFormatting() As Boolean
        ' A prefixed name such as "asp:Label" is never treated as formatting.
        Return mTagText.Length > 0 AndAlso mTagText.IndexOf(":"c) < 0 AndAlso IsFormattingTag(mTagText.ToUpper)
    End Function

    Private Sub EndOfTagName()
        ' A formatting tag leaves the text run open; ScanHtmlFile extends the run past it when
        ' text resumes.
        If IsFormatting() Then
            mInFormattingTag = True
            Return
        End If
        EndText()
        SplitTagName()
        Dim Parent As HtmlStringInfo = mAspStack.Peek
        Select Case mTagText.ToUpper
            Case "HEAD" : mInHead = True
            Case "STYLE" : mInStyle = True
            Case "SCRIPT" : mScriptTagLanguage = mScriptLanguage
            Case "TITLE"
                mInTitle = True
                ' A title inside head gets a Title attribute node on the page root, kept in
                ' mAspTitleNode until "</title>".
                If mInHead Then mAspTitleNode = mAspTree.AddAttribute("Title", "", True)
        End Select
        mTagHidden = mMlHideComment
        If mSubTagText.Length > 0 Then
            Dim TagType As Type = GetTypeForTag(mMainTagText.ToUpper, mSubTagText)
            ' A prefixed tag gets a node when its type is found or its prefix is registered for
            ' this page (keys compared in upper case); the type may then be Nothing.
            If TagType IsNot Nothing OrElse mPageTagMap.ContainsKey(mMainTagText.ToUpper) Then
                mCurrentTagNode = HtmlStringInfo.NewAspTag(mSubTagText, TagType)
            End If
        ElseIf Parent.Type IsNot Nothing AndAlso mTagText.Length > 0 AndAlso _
               (Parent.AspNodeType = enumAspNodeType.AspTag OrElse Parent.AspNodeType = enumAspNodeType.AspChildTag) Then
            ' An inner tag of an ASP control: a template or a property of the control
            Dim PropInfo As PropertyInfo = Parent.Type.GetProperty(mTagText, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            ' The property is looked up on the parent's type, ignoring case. An ITemplate property
            ' gives a template node, any other property gives a child node of the property's type,
            ' and no property gives no node.
            If PropInfo IsNot Nothing Then
                If GetType(System.Web.UI.ITemplate).IsAssignableFrom(PropInfo.PropertyType) Then
                    mCurrentTagNode = HtmlStringInfo.NewTemplateTag(mTagText, mStartOfTag, mStartOfTag)
                Else
                    mCurrentTagNode = HtmlStringInfo.NewChildTagNode(mTagText, PropInfo.PropertyType)
                End If
            End If
        End If
        If mCurrentTagNode IsNot Nothing Then
            mTagPushable = True
            ' The node joins the current open node now; it is pushed only at its '>'.
            Parent.AddChild(mCurrentTagNode)
            If mTagHidden Then mCurrentTagNode.StringType = enumHtmlStringType.Hidden
        End If
    End Sub

    Private Sub EndOfClosingTagName()
        If IsFormatting() Then
            mInFormattingTag = True
            Return
        End If
        EndText()
        SplitTagName()
        Select Case mTagText.ToUpper
            Case "HEAD" : mInHead = False
            Case "STYLE" : mInStyle = False
            Case "TITLE" : mInTitle = False : mAspTitleNode = Nothing
        End Select
        Dim Name As String = If(mSubTagText.Length > 0, mSubTagText, mTagText)
        ' A closing name with no open node of that name is ignored. Otherwise nodes are popped
        ' down to the match, so unclosed inner tags end here too; for example, "</asp:Panel>" also
        ' pops an open Label inside it.
        If mTagNameStack.Contains(Name, StringComparer.OrdinalIgnoreCase) Then
            Dim Node As HtmlStringInfo
            Dim NodeName As String
            Do
                Node = mAspStack.Pop()
                NodeName = mTagNameStack.Pop()
            Loop Until String.Compare(NodeName, Name, True) = 0
            ' The inner text of a translatable tag is the tag's text (<asp:Label>text</asp:Label>).
            If Node.CanBeTranslated AndAlso Node.InnerPos.AbsoluteOffset < mStartOfTag.AbsoluteOffset Then
                Node.SetInnerPositionAndText(Node.InnerPos, mStartOfTag, mHtmlFileText.Substring(Node.InnerPos.AbsoluteOffset, mStartOfTag.AbsoluteOffset - Node.InnerPos.AbsoluteOffset))
            End If
        End If
    End Sub

    ''' <summary>The '&gt;' or '/&gt;' of an opening tag.</summary>
    Private Sub EndOfTag(ByVal Ev As hpEvent)
        If mInClosingTag OrElse mInFormattingTag Then Return
        Dim AfterTag As PosLineCol = PosAfterEvent()
        Dim SelfClosed As Boolean = (Ev = hpEvent.hpeQuickClosingTag)
        If mCurrentTagNode IsNot Nothing Then
            mCurrentTagNode.SetTagPositionAndText(mStartOfTag, AfterTag, mHtmlFileText.Substring(mStartOfTag.AbsoluteOffset, AfterTag.AbsoluteOffset - mStartOfTag.AbsoluteOffset))
            ' A "/>" tag has no inner content, so it is never pushed and needs no closing tag.
            If mTagPushable AndAlso Not SelfClosed Then
                mCurrentTagNode.SetInnerPositionAndText(AfterTag, AfterTag, Nothing)
                mAspStack.Push(mCurrentTagNode)
                mTagNameStack.Push(If(mSubTagText.Length > 0, mSubTagText, mTagText))
            End If
            ' MLHIDE is used up only by a tag with a node. A plain tag without translatable
            ' attributes leaves it pending.
            If mTagHidden Then mMlHideComment = False
        End If
        If String.Compare(mTagText, "script", True) = 0 AndAlso Not SelfClosed Then
            mInScript = True
            mStartOfText = AfterTag
            mNextState = hpState.hpsInsideScriptTags
        End If
    End Sub

    Private Sub StartValue()
        mValueStarted = False
        mValueHasScript = False
    End Sub

    Private Sub EndOfValue()
        If mAttribNameText.Length > 0 Then
            Dim Value As String = ""
            ' With no value character accumulated, the value is "".
            If mValueStarted Then Value = mHtmlFileText.Substring(mStartOfValue.AbsoluteOffset, mEndOfValue.AbsoluteOffset - mStartOfValue.AbsoluteOffset)
            mAttribValueText = Value
            TagAttribute(mAttribNameText, Value)
        End If
        mAttribNameText = ""
        StartValue()
    End Sub

    ''' <summary>One attribute of the current tag: id, resource key, script language or a translatable value.</summary>
    Private Sub TagAttribute(ByVal Name As String, ByVal Value As String)
        ' Attributes of formatting tags are ignored.
        If mInFormattingTag Then Return
        Dim Node As HtmlStringInfo = mCurrentTagNode
        Select Case Name.ToLower
            Case "id"
                If Node IsNot Nothing Then Node.TagIdAttribute = Value
                Return
            Case "meta:resourcekey"
                If Node IsNot Nothing Then
                    Node.RealResourceKey = Value
                    Node.SetResourceKeyPosition(mStartOfValue, Value.Length)
                End If
                Return
            Case "language", "type"
                If String.Compare(mTagText, "script", True) = 0 Then
                    SetScriptLanguage(Value, mFoc, False)
                    Return
                End If
        End Select
        If Node IsNot Nothing AndAlso Node.AspNodeType = enumAspNodeType.AspTag AndAlso Node.TagIs("Literal") AndAlso Not RegExOurLiteral.IsMatch(Name) Then
            Node.NotOurLiteral = True
        End If
        ' Absent, blank and script-bearing values are never translatable.
        If Not mValueStarted OrElse mValueHasScript OrElse Value.Trim.Length = 0 Then Return
        Dim Translatable As Boolean
        ' A typed node accepts only String properties that are localizable or allowed by
        ' WebShowAllProperties; an untyped node accepts only the four fixed names below.
        If Node IsNot Nothing AndAlso Node.Type IsNot Nothing Then
            Dim PropInfo As PropertyInfo = Node.Type.GetProperty(Name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            Translatable = PropInfo IsNot Nothing AndAlso PropInfo.PropertyType Is GetType(String) AndAlso _
                           (AddInSettings.WebShowAllProperties OrElse IsLocalizableEx(PropInfo, Node.Type, PropInfo.Name))
        Else
            Select Case Name.ToLower
                Case "text", "tooltip", "title", "alt"
                    Translatable = True
            End Select
        End If
        If Not Translatable Then Return
        If Node Is Nothing Then
            ' A plain HTML tag gets a node only for its translatable attributes.
            Node = HtmlStringInfo.NewAspTag(mTagText, Nothing)
            mAspStack.Peek.AddChild(Node)
            mCurrentTagNode = Node
            mTagHidden = mMlHideComment
        End If
        Dim Attrib As HtmlStringInfo = Node.AddAttribute(Name, Value)
        Attrib.SetInnerPositionAndText(mStartOfValue, mEndOfValue, Value)
        If mTagHidden Then Attrib.StringType = enumHtmlStringType.Hidden
    End Sub

    ''' <summary>"&lt;%@ ... %&gt;": the page language and the Register directives of the page.</summary>
    Private Sub ScanDirective(ByVal Text As String)
        ' Directive name: the first word after optional white space, in lower case.
        Dim Directive As String = Regex.Match(Text, "^\s*(\w+)").Groups(1).Value.ToLower
        Dim Language As String = Nothing
        ' Cleared for each directive so no value carries over from an earlier Register.
        mRegisterTagPrefix = "" : mRegisterNamespace = "" : mRegisterAssembly = "" : mRegisterTagName = "" : mRegisterSource = ""
        ' Each match fills only one of groups 2 to 4, so joining them gives the value. For
        ' example, Language="VB" gives "VB" and src=x.ascx gives "x.ascx".
        For Each m As Match In Regex.Matches(Text, "([\w:]+)\s*=\s*(?:""([^""]*)""|'([^']*)'|(\S+))")
            Dim Value As String = m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value
            Select Case m.Groups(1).Value.ToLower
                Case "language" : Language = Value
                Case "tagprefix" : mRegisterTagPrefix = Value
                Case "namespace" : mRegisterNamespace = Value
                Case "assembly" : mRegisterAssembly = Value
                Case "tagname" : mRegisterTagName = Value
                Case "src" : mRegisterSource = Value
            End Select
        Next
        Select Case Directive
            Case "page", "control", "master"
                If Language IsNot Nothing Then SetScriptLanguage(Language, mFoc, True)
            Case "register"
                ' A Register without a TagPrefix is ignored.
                If mRegisterTagPrefix.Length > 0 Then
                    AddRegistedControl(mPageTagMap, mRegisterTagPrefix, mRegisterAssembly, mRegisterNamespace, mRegisterTagName, mRegisterSource, mFoc.MLProject)
                End If
        End Select
    End Sub

End Class
