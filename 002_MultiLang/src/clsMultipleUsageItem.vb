''' <summary>
''' Row of the multiple usage dialog: one grid node using the edited string ID. The edited node
''' itself is always included (AlwaysTrue, not editable); the others start unticked.
''' </summary>
Friend Class clsMultipleUsageItem

    Private mNode As clsLanguageGridRow
    Private mECBVal As enumExtendedCheckboxValue

    Public Sub New(ByVal Node As clsLanguageGridRow, ByVal IsEditedNode As Boolean)
        mNode = Node
        mECBVal = If(IsEditedNode, enumExtendedCheckboxValue.AlwaysTrue, enumExtendedCheckboxValue.Unchecked)
    End Sub

    Public ReadOnly Property Node() As clsLanguageGridRow
        Get
            Return mNode
        End Get
    End Property

    Public Property ECBVal() As enumExtendedCheckboxValue
        Get
            Return mECBVal
        End Get
        Set(ByVal value As enumExtendedCheckboxValue)
            mECBVal = value
        End Set
    End Property

    Public ReadOnly Property ProjectName() As String
        Get
            If mNode.MLProject Is Nothing Then Return ""
            Return mNode.MLProject.ProjectName
        End Get
    End Property

    ''' <summary>
    ''' The grid the node belongs to.
    ''' </summary>
    Public ReadOnly Property Type() As String
        Get
            If IsSourceCode(mNode.NodeType) Then
                Return ml_string(27, "Source Code")
            ElseIf IsAdditionalResources(mNode.NodeType) Then
                Return ml_string(80, "Resources")
            Else
                Return ml_string(25, "Controls")
            End If
        End Get
    End Property

    Public ReadOnly Property Component() As String
        Get
            Return mNode.ComponentName
        End Get
    End Property

    ''' <summary>
    ''' Line (or function and line within it) for code and markup, the property name for controls.
    ''' </summary>
    Public ReadOnly Property Location() As String
        Get
            Dim Info As Object = mNode.AssociatedObject
            If TypeOf Info Is SourceNodeInfo Then
                Dim sni As SourceNodeInfo = CType(Info, SourceNodeInfo)
                If sni.FunctionName.Length = 0 Then Return String.Format(ml_string(1211, "Line {0}"), sni.LineNumber)
                If sni.RelativeLineNumber <= 0 Then Return sni.FunctionName
                Return String.Format("{0}+{1:D3}", sni.FunctionName, sni.RelativeLineNumber)
            ElseIf TypeOf Info Is SubStringInfo Then
                Return String.Format(ml_string(1211, "Line {0}"), CType(Info, SubStringInfo).OuterLine)
            ElseIf TypeOf Info Is HtmlStringInfo Then
                Return String.Format(ml_string(1211, "Line {0}"), CType(Info, HtmlStringInfo).LineNumber)
            End If
            Return mNode.FullName
        End Get
    End Property

End Class
