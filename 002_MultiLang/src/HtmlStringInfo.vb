' Models one node of an ASP.NET page for localization: plain text, a server tag, a child tag, an
' attribute, a template or a script block, with its text, its source positions and whether it can
' be translated. Shared factory methods build each kind, and AddChild links nodes into a tree in
' which attribute, text and script nodes take their tag name, id, resource key and database name
' from the nearest tag, child-tag or template ancestor. Positions are kept as PosLineCol values
' and turned into EnvDTE EditPoints by LoadEditPositions, which must run before any editing method
' touches the document. Two shared comparers order nodes by inner offset, or by outer offset when
' either inner offset is unset.
Imports EnvDTE
Imports VB = Microsoft.VisualBasic
Imports AddInDesigner = Extensibility
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.ComponentModel.Design
Imports System.Resources
Imports System.Web
Imports System.Text

'Class Html string info node
Partial Friend Class HtmlStringInfo
    ''' <summary>
    ''' Decoded, trimmed form of the text; OriginalText keeps the raw html-encoded text as it stands
    ''' in the page.
    ''' </summary>
    Private mInnerText As String = ""
    Private mOuterText As String = ""
    Private mOriginalText As String = ""
    Private mStringType As enumHtmlStringType
    Private mAspNodeType As enumAspNodeType
    Private mTagIdAttribute As String = Nothing 'Special: id attribute for the tag (used only if mAspNodeType is AspTag or Template)
    Private mAttributeName As String = Nothing 'Used only if mAspNodeType is AspAttribute
    Private mNameForExpandStore As String

    'Both inner and outer positions
    'Note that the end of <el></el> has inner pos = len(ElText),
    'And element <el /> has inner pos = 0
    Private mOuterPos As PosLineCol
    Private mOuterEnd As PosLineCol
    Private mInnerPos As PosLineCol
    Private mInnerEnd As PosLineCol
    Private mResKeyPos As PosLineCol 'Position of resourcekey attribute value

    ''' <summary>
    ''' EditPoint twins of the PosLineCol fields, filled by LoadEditPositions; the inner and
    ''' resource-key ones stay Nothing when their offset is 0.
    ''' </summary>
    Private mEpOuterPos As EditPoint
    Private mEpOuterEnd As EditPoint
    Private mEpInnerPos As EditPoint
    Private mEpInnerEnd As EditPoint
    Private mEpResKeyPos As EditPoint
    Private mResKeyLen As Integer = 0 'If we have just inserted the meta resource key or the entry ends without a quote

    Private mIndex As Integer = -1 'Index in vbz objects list; used temporarily only for rehooking on a file reload
    Private mAspTag As String = Nothing 'Used if mAspNodeType is one of the other tag types
    Private mType As Type = Nothing 'Type of asp tag
    Private mResourceKeyPresent As Boolean = False
    Private mResourceKey As String = Nothing 'ASP.NET meta resourcekey for mExpandName, if necessary
    ''' <summary>
    ''' Database Control Name Is The Control Name unless a DatabaseName meta key is present
    ''' </summary>
    ''' <remarks></remarks>
    Private mDatabaseControlName As String = Nothing 'Database info for mExpandName, if necessary."

    ''' <summary>
    ''' Filled only through AddChild, which also sets the child's mParentNode so the upward lookups
    ''' below can work.
    ''' </summary>
    Private mChildNodes As New List(Of HtmlStringInfo) 'Child nodes, contained between <% %> as script strings
    ''' <summary>
    ''' Stays Nothing until InitScriptNodes is called.
    ''' </summary>
    Private mScriptNodes As List(Of SubStringInfo) = Nothing
    Private mParentNode As HtmlStringInfo = Nothing 'Parent node, containing us between <% %> as script string

    Private mCanBeTranslated As Boolean = False 'Is localizable (i.e. can be translated)
    Private mNotOurLiteral As Boolean = False

    'For a tag node that is directly inferred, rather than being in the aspx
    Private mInferredText As Boolean = True

    ''' <summary>
    ''' Private so that nodes are only built through the shared factories, each of which sets the
    ''' fields its node type needs.
    ''' </summary>
    Private Sub New(ByVal AspNodeType As enumAspNodeType)
        mAspNodeType = AspNodeType
    End Sub

    ''' <summary>
    ''' Inner and outer ranges are the same range here, and the attribute name is "Text", so
    ''' ResourceName gives "Text" for a root node or "Key.Text" under a tag with resource key "Key".
    ''' </summary>
    Public Shared Function NewBasicText(ByVal InnerText As String, ByVal OriginalText As String, ByVal StartPos As PosLineCol, ByVal EndPos As PosLineCol) As HtmlStringInfo
        Dim HSI As New HtmlStringInfo(enumAspNodeType.Text)
        HSI.mStringType = enumHtmlStringType.Basic
        HSI.mInnerText = InnerText
        HSI.mOuterText = OriginalText
        HSI.mOriginalText = OriginalText
        HSI.mAttributeName = "Text"
        HSI.mOuterPos = StartPos
        HSI.mOuterEnd = EndPos
        HSI.mInnerPos = StartPos
        HSI.mInnerEnd = EndPos
        Return HSI
    End Function

    ''' <summary>
    ''' Translatability is decided from the tag's .NET type: with a Text property it depends on the
    ''' WebShowAllProperties setting, without one only a UserControl type qualifies; a Nothing type
    ''' leaves the node untranslatable.
    ''' </summary>
    Public Shared Function NewAspTag(ByVal ASPTag As String, ByVal TagType As Type) As HtmlStringInfo
        Dim HSI As New HtmlStringInfo(enumAspNodeType.AspTag)
        HSI.mStringType = enumHtmlStringType.NotString
        HSI.mAspTag = ASPTag
        HSI.mType = TagType
        HSI.mAttributeName = "Text"
        HSI.mCanBeTranslated = False
        If Not TagType Is Nothing Then
            Dim PropInfo = TagType.GetProperty("Text")
            If Not PropInfo Is Nothing Then
                ' With all properties shown, any String-typed Text property is accepted; otherwise
                ' IsLocalizableEx decides for the Text property.
                If AddInSettings.WebShowAllProperties Then
                    If PropInfo.PropertyType Is GetType(String) Then
                        HSI.mCanBeTranslated = True
                    End If
                Else
                    HSI.mCanBeTranslated = IsLocalizableEx(PropInfo, TagType, HSI.mAttributeName)
                End If
            Else
                ' Case-insensitive full-name match, so only the base UserControl type itself
                ' qualifies, not a class derived from it.
                If String.Compare(TagType.FullName, "System.Web.UI.UserControl", True) = 0 Then
                    HSI.mCanBeTranslated = True
                End If
            End If
        End If
        ' StringType follows the translatability result: Basic when translatable, NotString
        ' otherwise.
        If HSI.mCanBeTranslated Then
            HSI.mStringType = enumHtmlStringType.Basic
        Else
            HSI.mStringType = enumHtmlStringType.NotString
        End If

        Return HSI
    End Function

    ''' <summary>
    ''' Attribute nodes are always Basic and translatable and get no positions; their value goes
    ''' straight into the inner text without decoding.
    ''' </summary>
    Public Shared Function NewAttributeNode(ByVal AspNodeType As enumAspNodeType, ByVal ASPAttribute As String, ByVal AttributeValue As String) As HtmlStringInfo
        Dim HSI As New HtmlStringInfo(AspNodeType)
        HSI.mStringType = enumHtmlStringType.Basic
        HSI.mAttributeName = ASPAttribute
        HSI.mInnerText = AttributeValue
        HSI.mCanBeTranslated = True
        Return HSI
    End Function

    ''' <summary>
    ''' Child tags carry no text of their own; they only hold a type and the property name used in
    ''' ResourceName.
    ''' </summary>
    Public Shared Function NewChildTagNode(ByVal ASPAttribute As String, ByVal TagType As Type) As HtmlStringInfo
        Dim HSI As New HtmlStringInfo(enumAspNodeType.AspChildTag)
        HSI.mType = TagType
        HSI.mStringType = enumHtmlStringType.NotString
        HSI.mAttributeName = ASPAttribute
        Return HSI
    End Function

    ''' <summary>
    ''' Templates get only an outer range; their inner positions stay unset, so the comparers fall
    ''' back to outer offsets for them.
    ''' </summary>
    Public Shared Function NewTemplateTag(ByVal TemplateTag As String, ByVal OuterStartPos As PosLineCol, ByVal OuterEndPos As PosLineCol) As HtmlStringInfo
        Dim HSI As New HtmlStringInfo(enumAspNodeType.Template)
        HSI.mStringType = enumHtmlStringType.NotString
        HSI.mAspTag = TemplateTag
        HSI.mOuterPos = OuterStartPos
        HSI.mOuterEnd = OuterEndPos
        Return HSI
    End Function

    Public Shared Function NewScriptNode(ByVal OuterPos As PosLineCol, ByVal OuterEnd As PosLineCol, _
                                         ByVal InnerPos As PosLineCol, ByVal InnerEnd As PosLineCol, _
                                         ByVal OuterText As String, ByVal InnerText As String, _
                                         ByVal FirstChar As Char) As HtmlStringInfo
        Dim HSI As HtmlStringInfo
        Dim Atype As enumAspNodeType = enumAspNodeType.Script
        ' The character after "<%" picks the kind: "=" gives ScriptEquals, "#" gives ScriptHash,
        ' any other character plain Script.
        Select Case FirstChar
            Case "="c
                Atype = enumAspNodeType.ScriptEquals
            Case "#"c
                Atype = enumAspNodeType.ScriptHash
            Case Else
                Atype = enumAspNodeType.Script
        End Select
        HSI = New HtmlStringInfo(Atype)
        HSI.mOuterPos = OuterPos
        HSI.mOuterEnd = OuterEnd
        HSI.mInnerPos = InnerPos
        HSI.mInnerEnd = InnerEnd
        HSI.mOuterText = OuterText
        HSI.mInnerText = InnerText
        Return HSI
    End Function

    Public ReadOnly Property Text() As String 'Readonly text (with no html encoding)
        Get
            Return mInnerText
        End Get
    End Property

    Public Property OuterText() As String
        Get
            Return mOuterText
        End Get
        Set(ByVal value As String)
            mOuterText = value
        End Set
    End Property

    Public Property OriginalText() As String
        Get
            Return mOriginalText
        End Get
        Set(ByVal value As String)
            mOriginalText = value
            ' Setting the raw text also refreshes the decoded text, e.g. " a &amp; b " becomes "a
            ' & b".
            mInnerText = HttpUtility.HtmlDecode(mOriginalText).Trim
        End Set
    End Property

    Public Property StringType() As enumHtmlStringType
        Get
            Return mStringType
        End Get
        Set(ByVal value As enumHtmlStringType)
            mStringType = value
        End Set
    End Property

    Public Property TagIdAttribute() As String
        Get
            ' Only tag, child-tag and template nodes own an id; other nodes ask their parent
            ' chain, and a root non-tag node yields "".
            If mAspNodeType = enumAspNodeType.AspTag OrElse _
               mAspNodeType = enumAspNodeType.AspChildTag OrElse _
               mAspNodeType = enumAspNodeType.Template Then
                Return mTagIdAttribute
            Else
                If Not mParentNode Is Nothing Then
                    Return mParentNode.TagIdAttribute
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            mTagIdAttribute = value
        End Set
    End Property

    Public ReadOnly Property AttributeName() As String
        Get
            Return mAttributeName
        End Get
    End Property

    Public Property LineNumber() As Integer
        Get
            ' Line and column refer to the outer start position, so the setters move that position
            ' only, not the inner range or edit points.
            Return mOuterPos.Line
        End Get
        Set(ByVal value As Integer)
            mOuterPos.Line = value
        End Set
    End Property

    Public Property ColumnNumber() As Integer
        Get
            Return mOuterPos.Column
        End Get
        Set(ByVal value As Integer)
            mOuterPos.Column = value
        End Set
    End Property

    'For a string, can the translation be made automatic?
    Public Property CanBeTranslated() As Boolean
        Get
            Return mCanBeTranslated
        End Get
        Set(ByVal value As Boolean)
            mCanBeTranslated = value
        End Set
    End Property

    Public ReadOnly Property OuterPos() As PosLineCol
        Get
            Return mOuterPos
        End Get
    End Property

    Public ReadOnly Property OuterEnd() As PosLineCol
        Get
            Return mOuterEnd
        End Get
    End Property

    Public ReadOnly Property ResKeyPos() As PosLineCol
        Get
            Return mResKeyPos
        End Get
    End Property


    Public ReadOnly Property ResKeyLen() As Integer
        Get
            Return mResKeyLen
        End Get
    End Property

    Public ReadOnly Property InnerPos() As PosLineCol 'Inner start pos (i.e. epPosMetaResKey)
        Get
            Return mInnerPos
        End Get
    End Property

    Public ReadOnly Property InnerEnd() As PosLineCol 'Inner end pos (i.e. epPosResKeyEnd)
        Get
            Return mInnerEnd
        End Get
    End Property

    Public ReadOnly Property InnerPosOffset() As Integer
        Get
            Return mInnerPos.AbsoluteOffset
        End Get
    End Property

    Public ReadOnly Property InnerEndOffset() As Integer
        Get
            Return mInnerEnd.AbsoluteOffset
        End Get
    End Property

    Public ReadOnly Property InnerLen() As Integer 'Length of contained resource string
        Get
            ' Character count of the inner range, e.g. inner offsets 120 to 135 give 15; 0 when
            ' the range is empty, as for an element written as "<el />".
            Return mInnerEnd.AbsoluteOffset - mInnerPos.AbsoluteOffset
        End Get
    End Property

    Public Property Index() As Integer
        Get
            Return mIndex
        End Get
        Set(ByVal value As Integer)
            mIndex = value
        End Set
    End Property

    Public ReadOnly Property Tag() As String 'Tag name
        Get
            ' Same upward walk as TagIdAttribute, but a root non-tag node returns Nothing rather
            ' than "".
            If mAspNodeType = enumAspNodeType.AspTag OrElse _
               mAspNodeType = enumAspNodeType.AspChildTag OrElse _
               mAspNodeType = enumAspNodeType.Template Then
                Return mAspTag
            Else
                If Not mParentNode Is Nothing Then
                    Return mParentNode.Tag
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Type() As Type 'Tag type for asp text
        Get
            Return mType
        End Get
    End Property

    'True if we generated the resourcekey ourselves
    Public Property ResourceKeyPresent() As Boolean
        Get
            ' The getter delegates upward for non-tag nodes and gives False at a root; the setter
            ' always writes this node's own flag.
            If mAspNodeType = enumAspNodeType.AspTag OrElse _
               mAspNodeType = enumAspNodeType.AspChildTag OrElse _
               mAspNodeType = enumAspNodeType.Template Then
                Return mResourceKeyPresent
            Else
                If Not mParentNode Is Nothing Then
                    Return mParentNode.ResourceKeyPresent
                Else
                    Return False
                End If
            End If
        End Get
        Set(ByVal value As Boolean)
            mResourceKeyPresent = value
        End Set
    End Property

    'Actual or generated resource key
    Public Property ResourceKey() As String
        Get
            ' The setter stores the key on this node whatever its type, while the getter of a
            ' non-tag node reads from its parent chain, giving "" at a root.
            If mAspNodeType = enumAspNodeType.AspTag OrElse _
               mAspNodeType = enumAspNodeType.AspChildTag OrElse _
               mAspNodeType = enumAspNodeType.Template Then
                Return mResourceKey
            Else
                If Not mParentNode Is Nothing Then
                    Return mParentNode.ResourceKey
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            mResourceKey = value
        End Set
    End Property

    Public Property RealResourceKey() As String
        Get
            ' Reads this node's own fields without the upward lookup, giving the key only when the
            ' present flag is set, otherwise Nothing.
            Return IIf(mResourceKeyPresent, mResourceKey, Nothing)
        End Get
        Set(ByVal value As String)
            ' Setting Nothing clears the present flag; any other value sets the key and marks it
            ' present.
            ResourceKey = value
            ResourceKeyPresent = (value IsNot Nothing)
        End Set
    End Property

    Public ReadOnly Property ResourceName() As String
        Get
            ' Builds a dotted name by walking up from the node: attribute names are prefixed on
            ' the way, and the walk stops at the first tag, child tag or template, adding its key
            ' if it has one.
            Dim S As String = mAttributeName
            Dim Atag As HtmlStringInfo = Me
            ' An attribute or child tag skips itself, since its own name is already the starting
            ' text. E.g. attribute "Name" under attribute "Font" under a tag keyed "K" gives
            ' "Font.Name", then "K.Font.Name".
            If Atag.AspNodeType = enumAspNodeType.AspAttribute OrElse _
               Atag.AspNodeType = enumAspNodeType.AspChildTag Then
                Atag = Parent
            End If
            Do While Not Atag Is Nothing
                Select Case Atag.AspNodeType
                    Case enumAspNodeType.AspTag, enumAspNodeType.AspChildTag, enumAspNodeType.Template
                        ' A tag with no resource key ends the walk without adding a prefix, so the
                        ' name stays relative.
                        If Not String.IsNullOrEmpty(Atag.ResourceKey) Then
                            S = Atag.ResourceKey & "." & S
                        End If
                        Exit Do
                    Case enumAspNodeType.AspAttribute
                        S = Atag.AttributeName & "." & S
                End Select
                Atag = Atag.Parent
            Loop
            Return S
        End Get
    End Property

    'DatabaseXXX items return detemplatized strings
    Public ReadOnly Property DatabaseNameValid() As Boolean
        Get
            ' Templates are valid with a resource key, invalid when nested directly in another
            ' template, and otherwise only with an id; tags and child tags need a key or an id;
            ' other nodes ask their parent, and false at a root.
            Select Case mAspNodeType
                Case enumAspNodeType.Template
                    If mResourceKeyPresent Then
                        Return True
                    ElseIf Not mParentNode Is Nothing AndAlso _
                        mParentNode.AspNodeType = enumAspNodeType.Template Then
                        Return False
                    Else
                        Return Not String.IsNullOrEmpty(mTagIdAttribute)
                    End If
                Case enumAspNodeType.AspTag, enumAspNodeType.AspChildTag
                    Return (mResourceKeyPresent OrElse Not String.IsNullOrEmpty(mTagIdAttribute))
                Case Else
                    If Not mParentNode Is Nothing Then
                        Return mParentNode.DatabaseNameValid
                    Else
                        Return False
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property DatabaseName() As String
        Get
            ' Same walk as ResourceName, but the prefix comes from DatabaseControlName, while the
            ' test still checks that ResourceKey is non-empty.
            Dim S As String = mAttributeName
            Dim Atag As HtmlStringInfo = Me
            If Atag.AspNodeType = enumAspNodeType.AspAttribute OrElse _
               Atag.AspNodeType = enumAspNodeType.AspChildTag Then
                Atag = Parent
            End If
            Do While Not Atag Is Nothing
                Select Case Atag.AspNodeType
                    Case enumAspNodeType.AspTag, enumAspNodeType.AspChildTag, enumAspNodeType.Template
                        If Not String.IsNullOrEmpty(Atag.ResourceKey) Then
                            S = Atag.DatabaseControlName & "." & S
                        End If
                        Exit Do
                    Case enumAspNodeType.AspAttribute
                        S = Atag.AttributeName & "." & S
                End Select
                Atag = Atag.Parent
            Loop
            Return S
        End Get
    End Property

    'Detemplatized asp tag name
    Public Property DatabaseControlName() As String
        Get
            ' Stored only on tag, child-tag and template nodes; other nodes ask their parent
            ' chain, giving "" at a root.
            If mAspNodeType = enumAspNodeType.AspTag OrElse _
               mAspNodeType = enumAspNodeType.AspChildTag OrElse _
               mAspNodeType = enumAspNodeType.Template Then
                Return mDatabaseControlName
            Else
                If Not mParentNode Is Nothing Then
                    Return mParentNode.DatabaseControlName
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            mDatabaseControlName = value
        End Set
    End Property

    Public ReadOnly Property AspNodeType() As enumAspNodeType
        Get
            Return mAspNodeType
        End Get
    End Property

    Public Overloads ReadOnly Property ChildNodes() As List(Of HtmlStringInfo)
        Get
            Return mChildNodes
        End Get
    End Property

    Public ReadOnly Property AnyChildTags() As Boolean
        Get
            ' Every child whose type is not AspAttribute counts, so inferred attributes, text and
            ' script children also make this true.
            Dim H As HtmlStringInfo
            Dim B As Boolean = False
            For Each H In mChildNodes
                If H.AspNodeType <> enumAspNodeType.AspAttribute Then
                    B = True
                    Exit For
                End If
            Next
            Return B
        End Get
    End Property

    Public Property NameForExpandStore() As String
        Get
            Return mNameForExpandStore
        End Get
        Set(ByVal value As String)
            mNameForExpandStore = value
        End Set
    End Property

    Public ReadOnly Property Parent() As HtmlStringInfo
        Get
            Return mParentNode
        End Get
    End Property

    Public Property NotOurLiteral() As Boolean
        Get
            Return mNotOurLiteral
        End Get
        Set(ByVal value As Boolean)
            mNotOurLiteral = value
        End Set
    End Property

    Public Overloads ReadOnly Property ScriptNodes() As List(Of SubStringInfo)
        Get
            Return mScriptNodes
        End Get
    End Property

    Public ReadOnly Property InferredText() As Boolean
        Get
            Return mInferredText
        End Get
    End Property

    ''' <summary>
    ''' A Nothing text gives empty raw and decoded text; otherwise the text is decoded, trimmed and
    ''' each run of whitespace becomes one space, e.g. "  Hello\r\n   world " becomes "Hello world".
    ''' </summary>
    Public Sub SetInnerPositionAndText(ByVal StartPos As PosLineCol, ByVal EndPos As PosLineCol, ByVal Text As String)
        mInnerPos = StartPos
        mInnerEnd = EndPos
        If Text Is Nothing Then
            mOriginalText = ""
            mInnerText = ""
        Else
            mOriginalText = Text
            mInnerText = HttpUtility.HtmlDecode(mOriginalText).Trim
            mInnerText = mInnerText.Trim
            mInnerText = Regex.Replace(mInnerText, "\s+", " ")
        End If
    End Sub

    ''' <summary>
    ''' Counts the outer text's characters, leaving out line feeds, e.g. "a" CR LF "b" gives 3.
    ''' </summary>
    Public Function OuterTextCharacterCount() As Integer
        Dim C As Char
        Dim N As Integer = 0
        For Each C In mOuterText
            If C <> ControlChars.Lf Then
                N += 1
            End If
        Next
        Return N
    End Function

    ''' <summary>
    ''' Case-insensitive; tags and templates compare the tag name, attributes compare the attribute
    ''' name.
    ''' </summary>
    Public Function TagIs(ByVal TagName As String) As Boolean
        Select Case mAspNodeType
            Case enumAspNodeType.AspTag, enumAspNodeType.AspChildTag, _
                 enumAspNodeType.Template
                Return (String.Compare(mAspTag, TagName, True) = 0)
            Case enumAspNodeType.AspAttribute
                Return (String.Compare(mAttributeName, TagName, True) = 0)
            Case Else 'Unexpected
                Return String.Compare(mAspTag, TagName, True) = 0
        End Select
    End Function

    'This is an inferred attribute
    Public Overloads Function AddAttribute(ByVal AttributeName As String, ByVal AttributeValue As String, Optional ByVal IsInferred As Boolean = False) As HtmlStringInfo
        ' Builds the child through NewAttributeNode, so it is translatable and Basic, and AddChild
        ' sets its parent so lookups reach this tag.
        Dim cai As enumAspNodeType = enumAspNodeType.AspAttribute
        If IsInferred Then
            cai = enumAspNodeType.InferredAttribute
        End If
        Dim hsi As HtmlStringInfo = NewAttributeNode(cai, AttributeName, AttributeValue)
        AddChild(hsi)
        Return hsi
    End Function

    Public Sub SetResourceKeyPosition(ByVal Pos As PosLineCol, ByVal Length As Integer)
        mResKeyPos = Pos
        mResKeyLen = Length
    End Sub

    Public Sub SetTagPositionAndText(ByVal StartPos As PosLineCol, ByVal EndPos As PosLineCol, ByVal Text As String)
        mOuterPos = StartPos
        mOuterEnd = EndPos
        mOuterText = Text
    End Sub

    ''' <summary>
    ''' The child is appended with no duplicate check, and its parent link is replaced by this node.
    ''' </summary>
    Public Sub AddChild(ByVal Child As HtmlStringInfo)
        mChildNodes.Add(Child)
        Child.mParentNode = Me
    End Sub

    ''' <summary>
    ''' Only the tag name changes; node type, string type and type information stay as they were.
    ''' </summary>
    Public Sub ConvertToMaster()
        mAspTag = "Master"
    End Sub

    ''' <summary>
    ''' The node becomes an AspTag named "Literal" with no type, so it is not a string and not
    ''' checked for translation properties.
    ''' </summary>
    Public Sub ConvertToAspLiteral()
        mStringType = enumHtmlStringType.NotString
        mAspNodeType = enumAspNodeType.AspTag
        mAspTag = "Literal"
        mType = Nothing
    End Sub

    ''' <summary>
    ''' Turns the node back into translatable plain text, keeping its positions and text.
    ''' </summary>
    Public Sub ConvertToHtmlText()
        mStringType = enumHtmlStringType.Basic
        mAspNodeType = enumAspNodeType.Text
    End Sub

    ''' <summary>
    ''' Marks the node as a "&lt;%= %&gt;" style script node that is no longer a string.
    ''' </summary>
    Public Sub ConvertToHtmlResource()
        mStringType = enumHtmlStringType.NotString
        mAspNodeType = enumAspNodeType.ScriptEquals
    End Sub

    ''' <summary>
    ''' Each stored position becomes an EditPoint in the current view; a 0 offset is treated as
    ''' unset, and its edit points are set to Nothing.
    ''' </summary>
    Public Sub LoadEditPositions(ByVal ViewWrapper As TextViewWrapper)
        mEpOuterPos = ViewWrapper.EditPointAtLineAndOffset(mOuterPos.Line, mOuterPos.Column)
        mEpOuterEnd = ViewWrapper.EditPointAtLineAndOffset(mOuterEnd.Line, mOuterEnd.Column)
        If mInnerPos.AbsoluteOffset = 0 Then
            mEpInnerPos = Nothing
            mEpInnerEnd = Nothing
        Else
            mEpInnerPos = ViewWrapper.EditPointAtLineAndOffset(mInnerPos.Line, mInnerPos.Column)
            mEpInnerEnd = ViewWrapper.EditPointAtLineAndOffset(mInnerEnd.Line, mInnerEnd.Column)
        End If
        If mResKeyPos.AbsoluteOffset = 0 Then
            mEpResKeyPos = Nothing
        Else
            mEpResKeyPos = ViewWrapper.EditPointAtLineAndOffset(mResKeyPos.Line, mResKeyPos.Column)
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag first, loads the edit points, then inserts the meta:resourcekey attribute just
    ''' before the tag's closing characters and records where it went and how long it is.
    ''' </summary>
    Public Sub InsertMetaResourceKey(ByVal ViewWrapper As TextViewWrapper, Optional ByVal SelectString As Boolean = True)
        ResourceKeyPresent = True
        LoadEditPositions(ViewWrapper)
        Dim EpInsert As EditPoint = ViewWrapper.EditPointAtLineAndOffset(mOuterEnd.Line, mOuterEnd.Column)
        ' Steps back over "/>" or "%>" (two characters), or else over a single ">", so the
        ' attribute lands inside the tag.
        If EpInsert.GetText(-2) = "/>" Then 'VB Clean up "" <lit/>
            EpInsert.CharLeft(2)
        ElseIf EpInsert.GetText(-2) = "%>" Then 'VB Clean up "" <lit %>
            EpInsert.CharLeft(2)
        Else
            EpInsert.CharLeft(1) 'VB Clean up "" <lit>
        End If
        If EpInsert.GetText(-1) <> " " Then
            ViewWrapper.Insert(EpInsert, " ")
        End If
        ' Recorded after the space is inserted and before the attribute text, so it marks the
        ' attribute's first character, e.g. key "Label1Resource1" gives text of length 34 starting
        ' there.
        Dim ResKeyPos As PosLineCol = New PosLineCol(EpInsert.AbsoluteCharOffset, EpInsert.Line, EpInsert.LineCharOffset)
        Dim NewText As String = "meta:resourcekey=""" & ResourceKey & """"
        ViewWrapper.Insert(EpInsert, NewText)
        SaveEditPositions()
        SetResourceKeyPosition(ResKeyPos, NewText.Length)
        If SelectString Then
            Dim tsel As TextSelection = ViewWrapper.TextDoc.Selection
            ' Moves the caret to EpInsert's current point, then extends the selection back to the
            ' recorded start of the attribute, and brings the add-in tool window forward.
            tsel.MoveToLineAndOffset(EpInsert.Line, EpInsert.LineCharOffset, False)
            tsel.MoveToAbsoluteOffset(ResKeyPos.AbsoluteOffset, True)
            tsel = Nothing
            AddInToolWindow.Activate()
        End If
    End Sub

    Public Sub RemoveMetaResourceKey(ByVal ViewWrapper As TextViewWrapper)
        ' Does nothing unless a resource key length was recorded, so repeated calls are harmless.
        If mResKeyLen > 0 Then
            LoadEditPositions(ViewWrapper)
            ' Deletes exactly the recorded length at the resource-key point, then one preceding
            ' space if present, which undoes the space InsertMetaResourceKey may have added.
            ViewWrapper.Delete(mEpResKeyPos, mResKeyLen)
            If mEpResKeyPos.GetText(-1) = " " Then
                ViewWrapper.Delete(mEpResKeyPos, -1)
            End If
            SaveEditPositions()
            mResKeyLen = 0
            mResourceKeyPresent = False
        End If
    End Sub

    Public Sub InsertTextAttribute(ByVal ViewWrapper As TextViewWrapper, ByVal UnpaddedText As String)
        ' Adds a Text attribute holding the encoded text, using a copy of the outer end as
        ' insertion point when there is no inner edit point.
        Dim HtmlEncodedText As String = HttpUtility.HtmlEncode(UnpaddedText)
        'Replace last ">" with " Text="trtext">"
        If mEpInnerPos Is Nothing Then
            mEpInnerPos = mEpOuterEnd.CreateEditPoint
        End If
        ' Steps back before "/>" or ">" so the attribute lands inside the opening tag, leaving the
        ' point in place when "/>" directly follows it.
        If mEpInnerPos.GetText(2) = "/>" Then
            'We don't care
        ElseIf mEpInnerPos.GetText(-2) = "/>" Then
            mEpInnerPos.CharLeft(2)
        Else
            mEpInnerPos.CharLeft(1)
        End If
        If mEpInnerPos.GetText(-1) <> " " Then
            ViewWrapper.Insert(mEpInnerPos, " ")
        End If
        ViewWrapper.Insert(mEpInnerPos, "Text=""""")
        ' Moving one left puts the point between the two quotes; the inner end is cloned there and
        ' the encoded text goes into the quotes, e.g. Text="a &amp; b".
        mEpInnerPos.CharLeft(1)
        mEpInnerEnd = mEpInnerPos.CreateEditPoint
        ViewWrapper.Insert(mEpInnerEnd, HtmlEncodedText)
        mOriginalText = HtmlEncodedText
        mInnerText = UnpaddedText
    End Sub

    Public Sub InsertText(ByVal UnpaddedText As String, ByVal ViewWrapper As TextViewWrapper)
        Dim HtmlEncodedText As String = HttpUtility.HtmlEncode(UnpaddedText)
        ' Needs LoadEditPositions first; an empty inner range takes an insertion at its end,
        ' anything else is replaced, and the text is html-encoded, e.g. "a<b" becomes "a&lt;b".
        If mInnerPos.AbsoluteOffset = mInnerEnd.AbsoluteOffset Then
            ViewWrapper.Insert(mEpInnerEnd, HtmlEncodedText)
        Else
            ViewWrapper.ReplaceText(mEpInnerPos, mEpInnerEnd, HtmlEncodedText, 0)
        End If
    End Sub 'InsertText

    Public Sub InsertOuterText(ByVal NewText As String, ByVal ViewWrapper As TextViewWrapper)
        ' The new outer text is written as given, not encoded; empty outer text means an insertion
        ' at the outer end, otherwise the whole outer range is replaced.
        If mOuterText.Length = 0 Then
            ViewWrapper.Insert(mEpOuterEnd, NewText)
        Else
            ViewWrapper.ReplaceText(mEpOuterPos, mEpOuterEnd, NewText, 0)
        End If
    End Sub 'InsertOuterText

    Public Sub InitScriptNodes(ByVal ParserNodes As IEnumerable(Of SubStringInfo))
        ' Copies the parser's items into a new list, then sets each item's script range to this
        ' node's outer range.
        mScriptNodes = New List(Of SubStringInfo)(ParserNodes)
        For Each Script As SubStringInfo In mScriptNodes
            Script.ScriptPos = mOuterPos
            Script.ScriptEnd = mOuterEnd
        Next
    End Sub

    'Validate a tag by recursing to its children
    Public Function ResourceTagRequired(ByVal CheckHidden As Boolean) As Boolean
        ' Translate, or Hidden when CheckHidden is set, makes a node need a resource key; tags,
        ' templates and attributes also need one when any attribute or child-tag child does,
        ' stopping at the first such child; other node types return False.
        ResourceTagRequired = False
        If mStringType = enumHtmlStringType.Translate Then
            Return True
        ElseIf CheckHidden AndAlso _
               mStringType = enumHtmlStringType.Hidden Then
            Return True
        ElseIf mAspNodeType = enumAspNodeType.AspTag OrElse _
               mAspNodeType = enumAspNodeType.Template OrElse _
               mAspNodeType = enumAspNodeType.AspAttribute Then
            Dim Child As HtmlStringInfo
            For Each Child In mChildNodes
                'Only child tags and attributes are checked
                If Child.AspNodeType = enumAspNodeType.AspChildTag OrElse _
                   Child.AspNodeType = enumAspNodeType.AspAttribute Then
                    ResourceTagRequired = Child.ResourceTagRequired(CheckHidden)
                    If ResourceTagRequired Then
                        Exit For
                    End If
                End If
            Next
        End If
    End Function

    Public Sub SetInferredText(ByVal InferredText As String)
        ' The inferred text is kept unencoded as inner text and html-encoded as original text, the
        ' reverse of how parsed text is stored.
        mInferredText = True
        mOriginalText = HttpUtility.HtmlEncode(InferredText)
        mInnerText = InferredText
    End Sub

    Public Shared Function CompareInnerPosAscending(ByVal r1 As HtmlStringInfo, ByVal r2 As HtmlStringInfo) As Integer
        ' A 0 inner offset counts as unset, so both nodes are compared by outer offset then; e.g.
        ' inner offsets 120 and 80 give 40, so r2 sorts first.
        If r1.InnerPos.AbsoluteOffset = 0 OrElse r2.InnerPos.AbsoluteOffset = 0 Then
            Return r1.OuterPos.AbsoluteOffset - r2.OuterPos.AbsoluteOffset
        Else
            Return r1.InnerPos.AbsoluteOffset - r2.InnerPos.AbsoluteOffset
        End If
    End Function 'CompareInnerPos

    Public Shared Function CompareInnerPosDescending(ByVal r1 As HtmlStringInfo, ByVal r2 As HtmlStringInfo) As Integer
        ' Reversed comparison puts later nodes first; applying edits in that order leaves the
        ' offsets of earlier, not-yet-edited nodes unchanged.
        If r1.InnerPos.AbsoluteOffset = 0 OrElse r2.InnerPos.AbsoluteOffset = 0 Then
            Return r2.OuterPos.AbsoluteOffset - r1.OuterPos.AbsoluteOffset
        Else
            Return r2.InnerPos.AbsoluteOffset - r1.InnerPos.AbsoluteOffset
        End If
    End Function 'CompareInnerPosDescending

End Class
