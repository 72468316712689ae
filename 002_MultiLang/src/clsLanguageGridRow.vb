' Tree-grid node for one text in a project's language grid, such as a control property, a web page
' text or a source code string. Each node carries its text, IDs, sort keys and a kind-specific
' info object. Setting the node type picks the row's image and, together with three hidden flags,
' decides whether the base grid hides the row. PrePaint fills the row's tooltips, and the shared
' Compare functions give name, sort-key and page-position orders for sorting rows.
Imports System.Text

Friend Class clsLanguageGridRow
    Inherits TreeGridViewVirtual.TreeGridNode

    Private mNodeType As enumNodeType = enumNodeType.ntUndefined
    Private mStringID As Integer = -1
    Private mOriginalText As String = ""
    ''' <summary>
    ''' PrePaint reads this as ControlsNodeInfo for control nodes and as HtmlStringInfo for ASP
    ''' nodes, and GetLineCol also accepts a SubStringInfo. The cast in PrePaint throws if the node
    ''' kind and the object disagree.
    ''' </summary>
    Protected mAssociatedObject As Object = Nothing
    Private mSortKey As String = ""
    Private mName As String = ""
    Private mComponentName As String
    Private mFullName As String = ""
    Private mProject As clsProject
    Private mTextForUpdate As String
    Private mOnSameLine As List(Of clsLanguageGridRow) = Nothing
    Private mIsVerbatim As Boolean = False
    Private mContainsLineBreak As Boolean = False
    Private mComment As String = ""
    ''' <summary>
    ''' The base IsHidden is true only when nothing is pending, the node is not enabled, and either
    ''' the hidden flag or the block flag is set.
    ''' </summary>
    Private mNodeHiddenPending As Boolean = False
    Private mNodeIsHidden As Boolean = False
    Private mNodeIsHiddenBlock As Boolean = False

    ''' <summary>
    ''' Goes through the NodeType property instead of the field so the image index and base hidden
    ''' state are set at once. SortKey and FullName both start equal to Name.
    ''' </summary>
    Sub New(ByVal NType As enumNodeType, _
            ByVal Project As clsProject, _
            ByVal Name As String, _
            ByVal ComponentName As String, _
            Optional ByVal AssociatedObject As Object = Nothing)
        NodeType = NType
        mProject = Project
        mName = Name
        mSortKey = Name
        mFullName = Name
        mComponentName = ComponentName
        mAssociatedObject = AssociatedObject
    End Sub

    Public Property StringId() As Integer
        Get
            StringId = mStringID
        End Get
        Set(ByVal Value As Integer)
            mStringID = Value
        End Set
    End Property

    Public Property OriginalText() As String
        Get
            OriginalText = mOriginalText
        End Get
        Set(ByVal Value As String)
            ' Nothing is stored as an empty string, and the line-break flag is kept in step with
            ' every assignment.
            If Value Is Nothing Then
                mOriginalText = ""
                mContainsLineBreak = False
            Else
                mOriginalText = Value
                ' A CR or an LF counts on its own, so "a" & vbLf & "b" sets the flag just as a
                ' full CR LF pair does.
                mContainsLineBreak = mOriginalText.IndexOfAny(vbCrLf.ToCharArray) >= 0
            End If
        End Set
    End Property

    Public Property TextForUpdate() As String
        Get
            Return mTextForUpdate
        End Get
        Set(ByVal value As String)
            mTextForUpdate = value
        End Set
    End Property

    Public Property NodeType() As enumNodeType
        Get
            Return mNodeType
        End Get
        Set(ByVal Value As enumNodeType)
            mNodeType = Value
            ' Only translatable types change the image: 108 if required, else 89 if enabled, else
            ' 88. Other types keep whatever ImageIndex they had.
            If IsTranslatable(mNodeType) Then
                If IsRequired(mNodeType) Then
                    ImageIndex = 108
                ElseIf IsEnabled(mNodeType) Then
                    ImageIndex = 89
                Else
                    ImageIndex = 88
                End If
            End If
            ' For example, a row with the hidden flag set, not enabled and nothing pending is
            ' hidden. Enabling it or setting pending shows it again, because an enabled row is
            ' never hidden in the base grid.
            MyBase.IsHidden = Not mNodeHiddenPending _
            AndAlso Not IsEnabled(mNodeType) _
            AndAlso (mNodeIsHidden OrElse mNodeIsHiddenBlock)
        End Set
    End Property

    Public Property AssociatedObject() As Object
        Get
            AssociatedObject = mAssociatedObject
        End Get
        Set(ByVal Value As Object)
            mAssociatedObject = Value
        End Set
    End Property

    Public Property SortKey() As String
        Get
            SortKey = mSortKey
        End Get
        Set(ByVal Value As String)
            mSortKey = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property FullName() As String
        Get
            FullName = mFullName
        End Get
        Set(ByVal Value As String)
            mFullName = Value
        End Set
    End Property
    Public Property ComponentName() As String
        Get
            Return mComponentName
        End Get
        Set(ByVal Value As String)
            mComponentName = Value
        End Set
    End Property
    Public Property IsVerbatim() As Boolean
        Get
            Return mIsVerbatim
        End Get
        Set(ByVal Value As Boolean)
            mIsVerbatim = Value
        End Set
    End Property
    Public Property Comment() As String
        Get
            Return mComment
        End Get
        Set(ByVal value As String)
            mComment = value
        End Set
    End Property
    Public ReadOnly Property ContainsLineBreak() As Boolean
        Get
            Return mContainsLineBreak
        End Get
    End Property

    Public Property OnSameLine() As List(Of clsLanguageGridRow)
        Get
            Return mOnSameLine
        End Get
        Set(ByVal Value As List(Of clsLanguageGridRow))
            mOnSameLine = Value
        End Set
    End Property
    Public ReadOnly Property MLProject() As clsProject
        Get
            Return mProject
        End Get
    End Property
    ''' <summary>
    ''' There is no enabled field: the value is read from the node type through IsEnabled and
    ''' changed through SetEnabled or ClearEnabled on NodeType.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return IsEnabled(mNodeType)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                SetEnabled(NodeType)
            Else
                ClearEnabled(NodeType)
            End If
        End Set
    End Property
    Public Property HiddenPending() As Boolean
        Get
            Return mNodeHiddenPending
        End Get
        Set(ByVal Value As Boolean)
            ' Changing only the pending flag recomputes the base hidden state with the same rule
            ' NodeType uses.
            mNodeHiddenPending = Value
            MyBase.IsHidden = (Not mNodeHiddenPending _
            AndAlso Not IsEnabled(mNodeType) _
            AndAlso (mNodeIsHidden OrElse mNodeIsHiddenBlock))
        End Set
    End Property
    ''' <summary>
    ''' Reports hidden when the hidden flag or the pending flag is set, so a pending row counts as
    ''' hidden here while the base grid still shows it. The block flag is not counted.
    ''' </summary>
    Public Overrides Property IsHidden() As Boolean
        Get
            Return mNodeIsHidden OrElse mNodeHiddenPending
        End Get

        Set(ByVal value As Boolean)
            mNodeIsHidden = value
            ' Pending follows the new value only inside a grid whose renumbering is not suspended;
            ' otherwise it is cleared so the base state applies at once. For example, in a live
            ' grid setting True leaves the row shown but pending, while with no grid an unenabled
            ' row hides straight away.
            mNodeHiddenPending = If(_grid Is Nothing OrElse _grid.RenumberingSuspended, False, value)
            MyBase.IsHidden = Not mNodeHiddenPending AndAlso Not IsEnabled(mNodeType) AndAlso (mNodeIsHidden OrElse mNodeIsHiddenBlock)
        End Set
    End Property
    Public Property IsHiddenBlock() As Boolean
        Get
            Return mNodeIsHiddenBlock
        End Get

        Set(ByVal value As Boolean)
            mNodeIsHiddenBlock = value
            ' The block flag overwrites pending with its own value under the same grid rule,
            ' whatever the hidden flag says.
            mNodeHiddenPending = If(_grid Is Nothing OrElse _grid.RenumberingSuspended, False, value)
            MyBase.IsHidden = Not mNodeHiddenPending AndAlso Not IsEnabled(mNodeType) AndAlso (mNodeIsHidden OrElse mNodeIsHiddenBlock)
        End Set
    End Property
    ''' <summary>
    ''' Fills two tooltips on the row's grid line. Cell 1 gets hints on enabling, hiding and
    ''' ignoring plus details for the node's kind, and cell 0 gets the hiding hints alone. Needs a
    ''' project and an attached grid, and uses mVirtualIndex as the grid row.
    ''' </summary>
    Public Sub PrePaint()


        'Store the fullname of the component in the tool tip
        Dim ResourceInfo As ControlsNodeInfo
        Dim ProjectIgnoresModule As Boolean

        ' Whether this component's whole file is ignored chooses between the ignore and
        ' stop-ignoring hints in both tooltips.
        ProjectIgnoresModule = mProject.ProjectInfo.IsIgnoredModule(ComponentName)

        Dim s As New StringBuilder
        If IsTranslatable(mNodeType) Then
            ' Uses the IsHidden override, so a pending row already gets the unhide hint.
            If IsHidden Then
                s.AppendLine(ml_string(1648, "Click on check box to enable translation of this text (Space)"))
                s.AppendLine(ml_string(1649, "Click on moon symbol to unhide the text (Shift+Space)"))
            ElseIf IsEnabled(mNodeType) Then
                s.AppendLine(ml_string(1650, "Click on check box to disable translation of this text (Space)"))
            Else
                s.AppendLine(ml_string(1648, "Click on check box to enable translation of this text (Space)"))
                s.AppendLine(ml_string(1651, "Click on sun symbol to hide the text (Shift+Space)"))
            End If
            If ProjectIgnoresModule Then
                s.AppendLine(ml_string(1652, "Use the context menu to stop ignoring this file (Ctrl+Shift+Space)"))
            Else
                s.AppendLine(ml_string(1653, "Use the context menu to ignore the whole file (Ctrl+Shift+Space)"))
            End If
            s.AppendLine()
        ElseIf mNodeType = enumNodeType.ntComponent Then
            If ProjectIgnoresModule Then
                s.AppendLine(ml_string(1652, "Use the context menu to stop ignoring this file (Ctrl+Shift+Space)"))
            Else
                s.AppendLine(ml_string(1653, "Use the context menu to ignore the whole file (Ctrl+Shift+Space)"))
            End If
            s.AppendLine()
        End If

        If IsControls(mNodeType) Then
            ' Control nodes must carry a ControlsNodeInfo; both branches below read it.
            ResourceInfo = CType(mAssociatedObject, ControlsNodeInfo)
            ' Managed-code projects show compiler and resource names, with the resource only once
            ' enabled. Other projects show the class from ProgID instead.
            If mProject.ManagedCode Then
                If IsTranslatable(mNodeType) Then
                    s.AppendLine(ml_string(2179, "Component: ") & ComponentName)
                    s.AppendLine(ml_string(2180, "Property: ") & FullName)
                    If IsEnabled(mNodeType) Then
                        s.AppendLine(ml_string(2181, "Resource: ") & ResourceInfo.ResourceName)
                    End If
                    ' Append adds no line break, so the XAML branch adds one before the path.
                    s.Append(ml_string(2182, "Compiler: ") & ResourceInfo.CompilerName)

                    Dim xamlNode = TryCast(Me, clsXamlNode)
                    If xamlNode IsNot Nothing Then
                        s.AppendLine()
                        'This is a Xaml node - show the path
                        s.Append("XPath: " & xamlNode.XPath)
                    End If
                End If
            Else                ' if Standard !!! 
                If IsTranslatable(mNodeType) Then
                    s.AppendLine(ml_string(2179, "Component: ") & ComponentName)
                    s.AppendLine(ml_string(2180, "Property: ") & FullName)
                    s.Append(ml_string(2183, "Class: ") & ResourceInfo.ProgID)
                    If IsEnabled(mNodeType) Then
                        s.AppendLine()
                        s.Append(ml_string(2181, "Resource: ") & ResourceInfo.ResourceName)
                    End If
                End If
            End If
        ElseIf IsAsp(mNodeType) Then
            Dim HtmlInfo As HtmlStringInfo = CType(mAssociatedObject, HtmlStringInfo)
            s.AppendLine(ml_string(2179, "Component: ") & ComponentName)
            If IsEnabled(mNodeType) Then
                s.AppendLine(ml_string(2180, "Property: ") & FullName)
                s.AppendLine(ml_string(2181, "Resource: ") & HtmlInfo.ResourceName)
            End If
            s.Append("Tag: " & HtmlInfo.Tag)
        ElseIf IsSourceCode(mNodeType) Then
            s.Append(ml_string(2179, "Component: ") & ComponentName)
        End If
        ' Overwrites any earlier tooltip of this cell, even with an empty string.
        _grid.Rows(mVirtualIndex).Cells(1).ToolTipText = s.ToString

        s = New StringBuilder
        ' Covers only translatable rows that are hidden or not enabled; an enabled visible row
        ' gets an empty string, which clears the old tooltip.
        If IsTranslatable(mNodeType) Then
            If IsHidden Then
                s.AppendLine(ml_string(1649, "Click on moon symbol to unhide the text (Shift+Space)"))
                s.AppendLine(If(ProjectIgnoresModule, ml_string(1652, "Use the context menu to stop ignoring this file (Ctrl+Shift+Space)"), ml_string(1653, "Use the context menu to ignore the whole file (Ctrl+Shift+Space)")))
            ElseIf IsNotEnabled(mNodeType) Then
                s.AppendLine(ml_string(1651, "Click on sun symbol to hide the text (Shift+Space)"))
                s.AppendLine(If(ProjectIgnoresModule, ml_string(1652, "Use the context menu to stop ignoring this file (Ctrl+Shift+Space)"), ml_string(1653, "Use the context menu to ignore the whole file (Ctrl+Shift+Space)")))
            End If
        End If
        _grid.Rows(mVirtualIndex).Cells(0).ToolTipText = s.ToString
    End Sub

    ''' <summary>
    ''' String.Compare is culture-sensitive and case-sensitive; Nothing sorts before any string.
    ''' </summary>
    Public Shared Function CompareSortKeys(ByVal r1 As clsLanguageGridRow, ByVal r2 As clsLanguageGridRow) As Integer
        Return String.Compare(r1.SortKey, r2.SortKey)
    End Function

    Public Shared Function CompareNames(ByVal r1 As clsLanguageGridRow, ByVal r2 As clsLanguageGridRow) As Integer
        Return String.Compare(r1.Name, r2.Name)
    End Function

    ''' <summary>Order of a flat property list: by name, without regard to case.</summary>
    Public Shared Function CompareAlphaLSorted(ByVal n1 As TreeGridViewVirtual.TreeGridNode, ByVal n2 As TreeGridViewVirtual.TreeGridNode) As Integer
        ' Both nodes must be clsLanguageGridRow; DirectCast throws on any other node.
        Return String.Compare(DirectCast(n1, clsLanguageGridRow).Name, DirectCast(n2, clsLanguageGridRow).Name, StringComparison.CurrentCultureIgnoreCase)
    End Function

    ''' <summary>Order of the flat list of a web page: as the texts stand in the page.</summary>
    Public Shared Function WebSort(ByVal n1 As TreeGridViewVirtual.TreeGridNode, ByVal n2 As TreeGridViewVirtual.TreeGridNode) As Integer
        Return CompareInnerPosAscending2(DirectCast(n1, clsLanguageGridRow), DirectCast(n2, clsLanguageGridRow))
    End Function

    ''' <summary>
    ''' Reads the position from an HtmlStringInfo or a SubStringInfo. For any other associated
    ''' object, Line and Column stay as the caller set them.
    ''' </summary>
    Private Sub GetLineCol(ByRef Line As Integer, ByRef Column As Integer)
        Dim hsi As HtmlStringInfo = TryCast(mAssociatedObject, HtmlStringInfo)
        If hsi IsNot Nothing Then
            Line = hsi.InnerPos.Line
            Column = hsi.InnerPos.Column
        Else
            Dim ssi As SubStringInfo = TryCast(mAssociatedObject, SubStringInfo)
            If ssi IsNot Nothing Then
                Line = ssi.InnerLine
                Column = ssi.InnerChar
            End If
        End If
    End Sub

    Public Shared Function CompareInnerPosAscending2(ByVal r1 As clsLanguageGridRow, ByVal r2 As clsLanguageGridRow) As Integer
        Dim r1Line As Integer = 0, r2Line As Integer = 0, r1Column As Integer = 0, r2Column As Integer = 0
        r1.GetLineCol(r1Line, r1Column)
        r2.GetLineCol(r2Line, r2Column)

        If r1Line = r2Line Then
            Return r1Column - r2Column
        Else
            Return r1Line - r2Line
        End If
    End Function

    Public Shared Function CompareInnerPosDescending2(ByVal r1 As clsLanguageGridRow, ByVal r2 As clsLanguageGridRow) As Integer
        Dim r1Line As Integer = 0, r2Line As Integer = 0, r1Column As Integer = 0, r2Column As Integer = 0
        r1.GetLineCol(r1Line, r1Column)
        r2.GetLineCol(r2Line, r2Column)

        If r1Line = r2Line Then
            Return r2Column - r1Column
        Else
            Return r2Line - r1Line
        End If
    End Function
End Class
