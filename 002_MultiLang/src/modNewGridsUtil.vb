Module modNewGridsUtil
    ''' <summary>
    ''' find a component node in a controls or source tree
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="ComponentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindComponentNodeInNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal ComponentName As String) As clsLanguageGridRow
        Dim lgr As clsLanguageGridRow
        ' Only the direct children of Nodes are checked, not deeper levels; the first component
        ' with the name wins.
        For Each lgr In Nodes
            If lgr.NodeType = enumNodeType.ntComponent AndAlso lgr.Name = ComponentName Then
                Return lgr
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' find or create a component node in a controls or source tree
    ''' if the component node already exists, its child nodes will be removed
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="ComponentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindOrCreateEmptyComponentNodeInNodes(ByVal MLProject As clsProject, ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal ComponentName As String) As clsLanguageGridRow
        Dim ComponentNode As clsLanguageGridRow
        ' The lookup does not descend, so a component nested deeper under Nodes is not found, and
        ' a second one would be created at the top level.
        ComponentNode = FindComponentNodeInNodes(Nodes, ComponentName)
        ' An existing component keeps its place and its ImageIndex but loses all children and is
        ' made visible again, so the caller can refill it.
        If ComponentNode IsNot Nothing Then
            ComponentNode.ClearNodes()
            ComponentNode.IsHidden = False
        Else
            ' The name and full name are both ComponentName. A new component gets image 87, the
            ' same fallback SetComponentNodeImageControls uses for unlisted root types, and is
            ' placed in name order.
            ComponentNode = New clsLanguageGridRow(enumNodeType.ntComponent, MLProject, ComponentName, ComponentName, Nothing)
            ComponentNode.ImageIndex = 87
            InsertNodeAlphabetically(Nodes, ComponentNode)
        End If
        Return ComponentNode
    End Function
    ''' <summary>
    ''' find or create a component node in a controls or source tree
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="ComponentName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindOrCreateComponentNodeInNodes(ByVal MLProject As clsProject, ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal ComponentName As String) As clsLanguageGridRow
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInNodes(Nodes, ComponentName)
        ' Unlike the Empty variant, an existing component is returned unchanged, with its children
        ' and hidden state kept.
        If ComponentNode Is Nothing Then
            ComponentNode = New clsLanguageGridRow(enumNodeType.ntComponent, MLProject, ComponentName, ComponentName, Nothing)
            ComponentNode.ImageIndex = 87
            InsertNodeAlphabetically(Nodes, ComponentNode)
        End If
        Return ComponentNode
    End Function
    Friend Function FindComponentNodeInSourceTree(ByVal MLProject As clsProject, ByVal ComponentName As String) As clsLanguageGridRow
        Return FindComponentNodeInNodes(MLProject.RootNodeSource.Nodes, ComponentName)
    End Function
    Friend Function FindComponentNodeInResourcesTree(ByVal MLProject As clsProject, ByVal ComponentName As String) As clsLanguageGridRow
        Return FindComponentNodeInNodes(MLProject.RootNodeResources.Nodes, ComponentName)
    End Function
    Friend Function FindComponentNodeInControlsTree(ByVal MLProject As clsProject, ByVal ComponentName As String) As clsLanguageGridRow
        Return FindComponentNodeInNodes(MLProject.RootNodeControls.Nodes, ComponentName)
    End Function
    Friend Function FindOrCreateEmptyComponentNodeInSourceTree(ByVal MLProject As clsProject, ByVal ComponentName As String) As clsLanguageGridRow
        Return FindOrCreateEmptyComponentNodeInNodes(MLProject, MLProject.RootNodeSource.Nodes, ComponentName)
    End Function
    Friend Function FindOrCreateEmptyComponentNodeInResourcesTree(ByVal MLProject As clsProject, ByVal ComponentName As String) As clsLanguageGridRow
        Return FindOrCreateEmptyComponentNodeInNodes(MLProject, MLProject.RootNodeResources.Nodes, ComponentName)
    End Function
    Friend Function FindOrCreateEmptyComponentNodeInControlsTree(ByVal MLProject As clsProject, ByVal ComponentName As String) As clsLanguageGridRow
        Return FindOrCreateEmptyComponentNodeInNodes(MLProject, MLProject.RootNodeControls.Nodes, ComponentName)
    End Function
    Friend Function FindNodeWithFullName(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FullName As String) As clsLanguageGridRow
        Dim lgr, lgr2 As clsLanguageGridRow
        ' The search is depth-first, parent before children. The first row whose FullName matches
        ' is returned, and a miss walks the whole tree.
        For Each lgr In Nodes
            If lgr.FullName = FullName Then Return lgr
            If lgr.Nodes.Count > 0 Then
                lgr2 = FindNodeWithFullName(lgr.Nodes, FullName)
                If lgr2 IsNot Nothing Then Return lgr2
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' create a list of all control names in a grid. for ASP.NET these are prefixed with “ctl00$”, 
    ''' which must be removed before adding them into the list.
    ''' </summary>
    ''' <param name="Nodes">collection of nodes to look through</param>
    ''' <param name="Names">names to be collected</param>
    ''' <remarks></remarks>
    Friend Sub GetControlNames(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal Names As Wintellect.PowerCollections.Set(Of String))
        Dim lgr As clsLanguageGridRow
        Dim Text As String, Len As Integer
        For Each lgr In Nodes
            If IsTranslatable(lgr.NodeType) Then
                Text = lgr.FullName
                ' The name is the part of FullName before the first dot: "Button1.Text" gives
                ' "Button1". A FullName with no dot, or one starting with a dot, contributes
                ' nothing. The set keeps each name once.
                Len = Text.IndexOf("."c)
                If Len > 0 Then
                    Text = Text.Substring(0, Len)
                    Names.Add(Text)
                End If
            End If
            If lgr.Nodes.Count > 0 Then
                GetControlNames(lgr.Nodes, Names)
            End If
        Next
    End Sub
    Friend Function GetControlNames(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection) As Wintellect.PowerCollections.Set(Of String)
        Dim Names As New Wintellect.PowerCollections.Set(Of String)
        GetControlNames(Nodes, Names)
        Return Names
    End Function
    ''' <summary>
    ''' Find all enabled nodes that represent control properties or subproperties (in the controls grid) or strings (in the source code grid)
    ''' and whose StringId equals the given <paramref name="StringId"/>.
    ''' </summary>
    ''' <param name="TransStore">translations store</param>
    ''' <param name="StringId">String Id to find</param>
    ''' <param name="NodesForStringID">all nodes for the given String Id. This is an [out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNodesForStringId(ByVal TransStore As ITranslationStore, ByVal StringId As Integer, ByRef NodesForStringID As Generic.List(Of clsLanguageGridRow))
        ' The ByRef list is always replaced by a new one, so anything the caller passed in is
        ' discarded rather than appended to. Results come in source, controls, resources order,
        ' covering every project in the global grids.
        NodesForStringID = New Generic.List(Of clsLanguageGridRow)
        GetNodesForStringIdRecursive(tgvSourceGlobal.Nodes, TransStore, StringId, NodesForStringID)
        GetNodesForStringIdRecursive(tgvControlsGlobal.Nodes, TransStore, StringId, NodesForStringID)
        GetNodesForStringIdRecursive(tgvResourcesGlobal.Nodes, TransStore, StringId, NodesForStringID)
    End Sub
    Private Sub GetNodesForStringIdRecursive(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal TransStore As ITranslationStore, ByVal StringId As Integer, ByRef NodesForStringID As Generic.List(Of clsLanguageGridRow))
        Dim lgr As clsLanguageGridRow
        For Each lgr In Nodes
            If IsEnabled(lgr.NodeType) AndAlso lgr.StringId = StringId AndAlso lgr.MLProject.TranslationStore Is TransStore Then
                NodesForStringID.Add(lgr)
            End If
            ' Recursion passes through rows with no project and through projects using TransStore.
            ' Subtrees of projects with another store are not visited.
            If lgr.MLProject Is Nothing OrElse lgr.MLProject.TranslationStore Is TransStore Then
                GetNodesForStringIdRecursive(lgr.Nodes, TransStore, StringId, NodesForStringID)
            End If
        Next
    End Sub
    ''' <summary>
    ''' find all enabled nodes that represent control properties or subproperties in the controls or 
    ''' source code grids whose StringId equals the given <paramref name="StringId"/>.
    ''' Nodes that represent resources won’t be found.
    ''' </summary>
    ''' <param name="Node"></param>
    ''' <param name="StringId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Sub GetNodesForStringId(ByVal MLProject As clsProject, ByVal StringId As Integer _
        , ByRef NodesForStringID As Generic.List(Of clsLanguageGridRow))
        ' As in the translation-store overload, the caller's list is replaced. Only this project's
        ' trees are searched, and its resources tree is included.
        NodesForStringID = New Generic.List(Of clsLanguageGridRow)
        GetNodesForStringIdRecursive(MLProject.RootNodeSource.Nodes, StringId, NodesForStringID)
        GetNodesForStringIdRecursive(MLProject.RootNodeControls.Nodes, StringId, NodesForStringID)
        GetNodesForStringIdRecursive(MLProject.RootNodeResources.Nodes, StringId, NodesForStringID)
    End Sub
    Friend Sub GetNodesForStringIdWithoutResources(ByVal MLProject As clsProject, ByVal StringId As Integer _
    , ByRef NodesForStringID As Generic.List(Of clsLanguageGridRow))
        ' Same as GetNodesForStringId for a project, but without the resources tree.
        NodesForStringID = New Generic.List(Of clsLanguageGridRow)
        GetNodesForStringIdRecursive(MLProject.RootNodeSource.Nodes, StringId, NodesForStringID)
        GetNodesForStringIdRecursive(MLProject.RootNodeControls.Nodes, StringId, NodesForStringID)
    End Sub
    Private Sub GetNodesForStringIdRecursive(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal StringId As Integer, ByRef NodesForStringID As Generic.List(Of clsLanguageGridRow))
        Dim lgr As clsLanguageGridRow
        For Each lgr In Nodes
            If IsEnabled(lgr.NodeType) AndAlso lgr.StringId = StringId Then
                NodesForStringID.Add(lgr)
            End If
            GetNodesForStringIdRecursive(lgr.Nodes, StringId, NodesForStringID)
        Next
    End Sub
    ''' <summary>
    ''' invalidate the given rows so that the grid re-calls the grid’s CellValueNeeded event
    ''' handler to refresh the contents
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <remarks></remarks>
    Friend Sub InvalidateNodes(ByVal Nodes As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim lgr As clsLanguageGridRow
        For Each lgr In Nodes
            lgr.InvalidateRow()
        Next
    End Sub
    ''' <summary>
    ''' invalidate the rows for a given StringID so that the grid re-calls 
    ''' the grid’s CellValueNeeded event handler to refresh the contents
    ''' </summary>
    ''' <param name="TransStore"></param>
    ''' <param name="StringID"></param>
    ''' <remarks></remarks>
    Friend Sub InvalidateNodesForStringId(ByVal TransStore As ITranslationStore, ByVal StringID As Integer)
        ' GetNodesForStringId replaces this list, so the instance created here is not the one that
        ' gets filled.
        Dim NodesForStringID As New Generic.List(Of clsLanguageGridRow)
        GetNodesForStringId(TransStore, StringID, NodesForStringID)
        InvalidateNodes(NodesForStringID)
    End Sub
    ''' <summary>
    ''' The selection is read from the module-level CopyInfo: Scope1 picks the node, component,
    ''' project or all projects, and Scope2 picks the grid. A combination not listed returns an
    ''' empty list. When all grids are combined, results come controls first, then source, then
    ''' resources.
    ''' </summary>
    Friend Function GetNodesForCopyOperation() As Generic.List(Of clsLanguageGridRow)
        Dim FoundNodes As New Generic.List(Of clsLanguageGridRow)
        Select Case CopyInfo.Scope1
            Case enumCopyScope.csSingleText
                'one node (the current node)
                FoundNodes.Add(CopyInfo.CurrentNode)
            Case enumCopyScope.csComponent
                Select Case CopyInfo.Scope2
                    Case enumSearchMode.smControls
                        'the current component in the controls grid
                        GetEnabledNodesForComponentInControlsTree(CopyInfo.MLProject, CopyInfo.ComponentName, FoundNodes)
                    Case enumSearchMode.smSourceCode
                        'the current component in the source grid
                        GetEnabledNodesForComponentInSourceTree(CopyInfo.MLProject, CopyInfo.ComponentName, FoundNodes)
                    Case enumSearchMode.smAdditionalResources
                        'the current component in the resources grid
                        GetEnabledNodesForComponentInResourcesTree(CopyInfo.MLProject, CopyInfo.ComponentName, FoundNodes)
                    Case enumSearchMode.smAll
                        'the current component in all grids
                        GetEnabledNodesForComponentInControlsTree(CopyInfo.MLProject, CopyInfo.ComponentName, FoundNodes)
                        GetEnabledNodesForComponentInSourceTree(CopyInfo.MLProject, CopyInfo.ComponentName, FoundNodes)
                        GetEnabledNodesForComponentInResourcesTree(CopyInfo.MLProject, CopyInfo.ComponentName, FoundNodes)
                End Select
            Case enumCopyScope.csProject
                Select Case CopyInfo.Scope2
                    Case enumSearchMode.smControls
                        'the current project in the controls grid
                        GetEnabledNodes(CopyInfo.MLProject.RootNodeControls, FoundNodes)
                    Case enumSearchMode.smSourceCode
                        'the current project in the source code grid
                        GetEnabledNodes(CopyInfo.MLProject.RootNodeSource, FoundNodes)
                    Case enumSearchMode.smAdditionalResources
                        'the current project in the resources grid
                        GetEnabledNodes(CopyInfo.MLProject.RootNodeResources, FoundNodes)
                    Case enumSearchMode.smAll
                        'the current project in all grids
                        GetEnabledNodes(CopyInfo.MLProject.RootNodeControls, FoundNodes)
                        GetEnabledNodes(CopyInfo.MLProject.RootNodeSource, FoundNodes)
                        GetEnabledNodes(CopyInfo.MLProject.RootNodeResources, FoundNodes)
                End Select
            Case enumCopyScope.csAllProjects
                Select Case CopyInfo.Scope2
                    Case enumSearchMode.smControls
                        'all projects in the controls grid
                        GetEnabledNodes(tgvControlsGlobal.Nodes, FoundNodes)
                    Case enumSearchMode.smSourceCode
                        'all projects in the source code grid
                        GetEnabledNodes(tgvSourceGlobal.Nodes, FoundNodes)
                    Case enumSearchMode.smAdditionalResources
                        'all projects in the resources grid
                        GetEnabledNodes(tgvResourcesGlobal.Nodes, FoundNodes)
                    Case enumSearchMode.smAll
                        'all projects in all grids
                        GetEnabledNodes(tgvControlsGlobal.Nodes, FoundNodes)
                        GetEnabledNodes(tgvSourceGlobal.Nodes, FoundNodes)
                        GetEnabledNodes(tgvResourcesGlobal.Nodes, FoundNodes)
                End Select
        End Select
        Return FoundNodes
    End Function
    ''' <summary>
    ''' get the enabled nodes for a component in the controls grid recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="ComponentName"></param>
    ''' <param name="NodesForComponent">all enabled nodes for the component. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForComponentInControlsTree(ByVal MLProject As clsProject _
        , ByVal ComponentName As String, ByVal NodesForComponent As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInControlsTree(MLProject, ComponentName)
        If ComponentNode IsNot Nothing Then
            GetEnabledNodes(ComponentNode, NodesForComponent)
        End If
    End Sub
    ''' <summary>
    ''' get the enabled nodes for a component in the source grid recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="ComponentName"></param>
    ''' <param name="NodesForComponent">all enabled nodes for the component. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForComponentInSourceTree(ByVal MLProject As clsProject _
        , ByVal ComponentName As String, ByVal NodesForComponent As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInSourceTree(MLProject, ComponentName)
        If ComponentNode IsNot Nothing Then
            GetEnabledNodes(ComponentNode, NodesForComponent)
        End If
    End Sub
    ''' <summary>
    ''' get the enabled nodes for a component in the resources grid recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="ComponentName"></param>
    ''' <param name="NodesForComponent">all enabled nodes for the component. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForComponentInResourcesTree(ByVal MLProject As clsProject _
        , ByVal ComponentName As String, ByVal NodesForComponent As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInResourcesTree(MLProject, ComponentName)
        If ComponentNode IsNot Nothing Then
            GetEnabledNodes(ComponentNode, NodesForComponent)
        End If
    End Sub
    ''' <summary>
    ''' get the nodes with a given StringID for a component in the controls grid recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="ComponentName"></param>
    ''' <param name="StringIDs"></param>
    ''' <param name="SelectedNodes">nodes whose StringId is part of <paramref name="StringIDs"/>. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForComponentStringIDsInControlsTree(ByVal MLProject As clsProject _
        , ByVal ComponentName As String, ByVal StringIDs As System.Collections.Generic.ICollection(Of Integer), ByVal SelectedNodes As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInControlsTree(MLProject, ComponentName)
        If ComponentNode IsNot Nothing Then
            ' Only the component's descendants are tested, not the component row.
            ' StringIDs.Contains is called once per enabled row, so a hash-based set keeps large
            ' selections cheap.
            GetEnabledNodesForStringIDs(ComponentNode.Nodes, StringIDs, SelectedNodes)
        End If
    End Sub
    ''' <summary>
    ''' get the nodes with a given StringID for a component in the source grid recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="ComponentName"></param>
    ''' <param name="StringIDs"></param>
    ''' <param name="SelectedNodes">nodes whose StringId is part of <paramref name="StringIDs"/>. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForComponentStringIDsInSourceTree(ByVal MLProject As clsProject _
        , ByVal ComponentName As String, ByVal StringIDs As System.Collections.Generic.ICollection(Of Integer), ByVal SelectedNodes As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInSourceTree(MLProject, ComponentName)
        If ComponentNode IsNot Nothing Then
            GetEnabledNodesForStringIDs(ComponentNode.Nodes, StringIDs, SelectedNodes)
        End If
    End Sub
    ''' <summary>
    ''' get the nodes with a given StringID for a component in the resources grid recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="ComponentName"></param>
    ''' <param name="StringIDs"></param>
    ''' <param name="SelectedNodes">nodes whose StringId is part of <paramref name="StringIDs"/>. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForComponentStringIDsInResourcesTree(ByVal MLProject As clsProject _
        , ByVal ComponentName As String, ByVal StringIDs As System.Collections.Generic.ICollection(Of Integer), ByVal SelectedNodes As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInResourcesTree(MLProject, ComponentName)
        If ComponentNode IsNot Nothing Then
            GetEnabledNodesForStringIDs(ComponentNode.Nodes, StringIDs, SelectedNodes)
        End If
    End Sub
    ''' <summary>
    ''' get the nodes with a given StringID for a project recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="Nodes"></param>
    ''' <param name="StringIDs"></param>
    ''' <param name="SelectedNodes">nodes whose StringId is part of <paramref name="StringIDs"/>. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForProjectStringIDs(ByVal MLProject As clsProject _
        , ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal StringIDs As System.Collections.Generic.ICollection(Of Integer), ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.MLProject Is MLProject AndAlso IsEnabled(lgrNode.NodeType) AndAlso StringIDs.Contains(lgrNode.StringId) Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                ' Rows without a project are crossed with the project filter kept; below a row of
                ' MLProject, the filter is dropped; subtrees of other projects are skipped.
                If lgrNode.MLProject Is Nothing Then
                    GetEnabledNodesForProjectStringIDs(MLProject _
                    , lgrNode.Nodes, StringIDs, SelectedNodes)
                ElseIf lgrNode.MLProject Is MLProject Then
                    GetEnabledNodesForStringIDs(lgrNode.Nodes, StringIDs, SelectedNodes)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the nodes with a given StringID recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="StringIDs"></param>
    ''' <param name="SelectedNodes">nodes whose StringId is part of <paramref name="StringIDs"/>. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForStringIDs(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal StringIDs As System.Collections.Generic.ICollection(Of Integer) _
        , ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If IsEnabled(lgrNode.NodeType) AndAlso StringIDs.Contains(lgrNode.StringId) Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetEnabledNodesForStringIDs(lgrNode.Nodes, StringIDs, SelectedNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the enabled nodes for a project in all grids recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <remarks></remarks>
    Friend Function GetEnabledNodesForProjectAllGrids(ByVal MLProject As clsProject) As System.Collections.Generic.List(Of clsLanguageGridRow)
        Dim SelectedNodes As New System.Collections.Generic.List(Of clsLanguageGridRow)
        GetEnabledNodes(MLProject.RootNodeControls, SelectedNodes)
        GetEnabledNodes(MLProject.RootNodeSource, SelectedNodes)
        GetEnabledNodes(MLProject.RootNodeResources, SelectedNodes)
        Return SelectedNodes
    End Function
    ''' <summary>
    ''' get the nodes for a project recursively
    ''' </summary>
    ''' <param name="MLProject">multi language project</param>
    ''' <param name="Nodes"></param>
    ''' <param name="SelectedNodes">nodes of project. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForProject(ByVal MLProject As clsProject _
        , ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.MLProject Is MLProject AndAlso IsEnabled(lgrNode.NodeType) Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                ' Rows without a project, such as grid-level containers, are walked through with
                ' the project filter still applied. Subtrees of other projects are skipped
                ' entirely.
                If lgrNode.MLProject Is Nothing Then
                    GetEnabledNodesForProject(MLProject, lgrNode.Nodes, SelectedNodes)
                ElseIf lgrNode.MLProject Is MLProject Then
                    ' Below a row that belongs to MLProject, the general search takes over, so
                    ' membership is not checked again and the StringId -1 filter applies. The
                    ' matching row itself was added above without that filter.
                    GetEnabledNodes(lgrNode.Nodes, SelectedNodes)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the nodes shared with a given translation store recursively
    ''' </summary>
    ''' <param name="TransStore">translations store</param>
    ''' <param name="Nodes"></param>
    ''' <param name="SelectedNodes">nodes of project. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodesForTranslationStore(ByVal TransStore As ITranslationStore _
        , ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.MLProject IsNot Nothing AndAlso lgrNode.MLProject.TranslationStore Is TransStore AndAlso IsEnabled(lgrNode.NodeType) Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                ' Rows without a project are crossed with the store filter kept. Below a row of a
                ' project using TransStore, the general search takes over, so several projects
                ' sharing one store are all included.
                If lgrNode.MLProject Is Nothing Then
                    GetEnabledNodesForTranslationStore(TransStore, lgrNode.Nodes, SelectedNodes)
                ElseIf lgrNode.MLProject.TranslationStore Is TransStore Then
                    GetEnabledNodes(lgrNode.Nodes, SelectedNodes)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the enabled nodes recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="SelectedNodes">nodes enabled. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' Rows with StringId -1 are left out here. The other enabled-row searches in this
            ' module do not apply this filter.
            If IsEnabled(lgrNode.NodeType) AndAlso lgrNode.StringId <> -1 Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetEnabledNodes(lgrNode.Nodes, SelectedNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the enabled nodes for a ParentNode recursively
    ''' </summary>
    ''' <param name="ParentNode"></param>
    ''' <param name="SelectedNodes">nodes enabled. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledNodes(ByVal ParentNode As clsLanguageGridRow, ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        GetEnabledNodes(ParentNode.Nodes, SelectedNodes)
    End Sub
    Friend Function GetEnabledNodes(ByVal ParentNode As clsLanguageGridRow) As Generic.List(Of clsLanguageGridRow)
        Dim SelectedNodes As New Generic.List(Of clsLanguageGridRow)
        GetEnabledNodes(ParentNode.Nodes, SelectedNodes)
        Return SelectedNodes
    End Function
    ''' <summary>
    ''' get the translatable nodes (including hidden, inherited and disabled nodes) 
    ''' recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="SelectedNodes">nodes translatable. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetTranslatableNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal SelectedNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If IsTranslatable(lgrNode.NodeType) Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetTranslatableNodes(lgrNode.Nodes, SelectedNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the non hidden non enabled nodes in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">non hidden non enabled nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNonHiddenNonEnabledNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' Rows inside a hidden block are skipped as well as rows that are hidden themselves.
            ' The hidden-row searches below test IsHidden only.
            If Not lgrNode.IsHidden AndAlso Not lgrNode.IsHiddenBlock AndAlso IsTranslatableDisabled(lgrNode.NodeType) Then
                FoundNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetNonHiddenNonEnabledNodes(lgrNode.Nodes, FoundNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the non enabled non hidden nodes that equal to the given string 
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNonHiddenNonEnabledWithTextNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal WithText As String)
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If Not lgrNode.IsHidden AndAlso Not lgrNode.IsHiddenBlock AndAlso IsTranslatableDisabled(lgrNode.NodeType) _
                AndAlso lgrNode.OriginalText = WithText Then
                FoundNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetNonHiddenNonEnabledWithTextNodes(lgrNode.Nodes, FoundNodes, WithText)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the non hidden nodes that equal to the given string 
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledWithTextNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal WithText As String)
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' The text is compared with the VB = operator against OriginalText, with no trimming;
            ' Option Compare decides how case is treated.
            If IsEnabled(lgrNode.NodeType) AndAlso lgrNode.OriginalText = WithText Then
                FoundNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetEnabledWithTextNodes(lgrNode.Nodes, FoundNodes, WithText)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the hidden nodes that equal to the given string 
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetHiddenWithTextNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal WithText As String)
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.IsHidden AndAlso IsTranslatable(lgrNode.NodeType) AndAlso lgrNode.OriginalText = WithText Then
                FoundNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetHiddenWithTextNodes(lgrNode.Nodes, FoundNodes, WithText)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the hidden nodes in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">hidden nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetHiddenNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' Any translatable type counts here, enabled or disabled, and IsHiddenBlock is not
            ' consulted.
            If lgrNode.IsHidden AndAlso IsTranslatable(lgrNode.NodeType) Then
                FoundNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetHiddenNodes(lgrNode.Nodes, FoundNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get all hidden nodes of a given project in all grids
    ''' </summary>
    ''' <param name="MLProject">project</param>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">hidden nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetHiddenNodesForProject(ByVal MLProject As clsProject _
        , ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.IsHidden AndAlso IsTranslatable(lgrNode.NodeType) Then
                FoundNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                If lgrNode.MLProject Is Nothing Then
                    GetHiddenNodesForProject(MLProject, lgrNode.Nodes, FoundNodes)
                ElseIf lgrNode.MLProject Is MLProject Then
                    GetHiddenNodes(lgrNode.Nodes, FoundNodes)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the non hidden non enabled nodes that represent properties (not subproperties) with the given name
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNonHiddenNonEnabledPropertyNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal PropName As String)
        Dim lgrNode As clsLanguageGridRow
        Dim CNI As ControlsNodeInfo
        For Each lgrNode In Nodes
            If Not lgrNode.IsHidden AndAlso Not lgrNode.IsHiddenBlock AndAlso IsTranslatableDisabled(lgrNode.NodeType) Then
                ' Rows whose associated object is not a ControlsNodeInfo are ignored instead of
                ' failing a cast. The match is on SimpleName only.
                CNI = TryCast(lgrNode.AssociatedObject, ControlsNodeInfo)
                If CNI IsNot Nothing AndAlso CNI.SimpleName = PropName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetNonHiddenNonEnabledPropertyNodes(lgrNode.Nodes, FoundNodes, PropName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get enabled nodes that represent properties (not subproperties) in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledPropertyNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal PropName As String)
        Dim lgrNode As clsLanguageGridRow
        Dim CNI As ControlsNodeInfo
        For Each lgrNode In Nodes
            If IsEnabled(lgrNode.NodeType) Then
                CNI = TryCast(lgrNode.AssociatedObject, ControlsNodeInfo)
                If CNI IsNot Nothing AndAlso CNI.SimpleName = PropName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetEnabledPropertyNodes(lgrNode.Nodes, FoundNodes, PropName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get hidden nodes that represent properties (not subproperties) in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetHiddenPropertyNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal PropName As String)
        Dim lgrNode As clsLanguageGridRow
        Dim CNI As ControlsNodeInfo
        For Each lgrNode In Nodes
            If lgrNode.IsHidden AndAlso IsTranslatable(lgrNode.NodeType) Then
                CNI = TryCast(lgrNode.AssociatedObject, ControlsNodeInfo)
                If CNI IsNot Nothing AndAlso CNI.SimpleName = PropName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetHiddenPropertyNodes(lgrNode.Nodes, FoundNodes, PropName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the non hidden non enabled nodes that represent the named attribute
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNonHiddenNonEnabledAttributeNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal PropName As String)
        Dim lgrNode As clsLanguageGridRow
        Dim HSI As HtmlStringInfo
        For Each lgrNode In Nodes
            If Not lgrNode.IsHidden AndAlso Not lgrNode.IsHiddenBlock AndAlso IsTranslatableDisabled(lgrNode.NodeType) Then
                ' The same pattern, using HtmlStringInfo and matching on AttributeName.
                HSI = TryCast(lgrNode.AssociatedObject, HtmlStringInfo)
                If HSI IsNot Nothing AndAlso HSI.AttributeName = PropName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetNonHiddenNonEnabledAttributeNodes(lgrNode.Nodes, FoundNodes, PropName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the nodes that represent the named attribute in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetEnabledAttributeNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal PropName As String)
        Dim lgrNode As clsLanguageGridRow
        Dim HSI As HtmlStringInfo
        For Each lgrNode In Nodes
            If IsEnabled(lgrNode.NodeType) Then
                HSI = TryCast(lgrNode.AssociatedObject, HtmlStringInfo)
                If HSI IsNot Nothing AndAlso HSI.AttributeName = PropName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetEnabledAttributeNodes(lgrNode.Nodes, FoundNodes, PropName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the hidden nodes that represent the named attribute in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetHiddenAttributeNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal PropName As String)
        Dim lgrNode As clsLanguageGridRow
        Dim HSI As HtmlStringInfo
        For Each lgrNode In Nodes
            If lgrNode.IsHidden AndAlso IsTranslatable(lgrNode.NodeType) Then
                HSI = TryCast(lgrNode.AssociatedObject, HtmlStringInfo)
                If HSI IsNot Nothing AndAlso HSI.AttributeName = PropName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetHiddenAttributeNodes(lgrNode.Nodes, FoundNodes, PropName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the enabled nodes that represent named resources (like Labels) 
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNodesForNamedResource(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection _
        , ByVal FoundNodes As Generic.List(Of clsLanguageGridRow), ByVal FullResourceName As String)

        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' Only enabled named-resource rows are compared, and every row with that full name is
            ' collected, not just the first.
            If IsNamedResourceEnabled(lgrNode.NodeType) Then
                If lgrNode.FullName = FullResourceName Then
                    FoundNodes.Add(lgrNode)
                End If
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetNodesForNamedResource(lgrNode.Nodes, FoundNodes, FullResourceName)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the component nodes in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">component nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetComponentNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' The search stops at a component row, so components nested below another component
            ' are not collected. Every other row is descended into.
            If lgrNode.NodeType = enumNodeType.ntComponent Then
                FoundNodes.Add(lgrNode)
            Else
                GetComponentNodes(lgrNode.Nodes, FoundNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the nodes in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="FoundNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetAllNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal FoundNodes As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            FoundNodes.Add(lgrNode)
            If lgrNode.Nodes.Count > 0 Then
                GetAllNodes(lgrNode.Nodes, FoundNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get the nodes with the type enabled source code string 
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="SelectedNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetMlStringNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal SelectedNodes As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            ' Only enabled source-code strings count; disabled ones are left out.
            If lgrNode.NodeType = enumNodeType.ntSourceCodeStringEnabled Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetMlStringNodes(lgrNode.Nodes, SelectedNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get nodes with the type enabled source code string of a given project recursively
    ''' </summary>
    ''' <param name="MLProject">project</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetMlStringNodes(ByVal MLProject As clsProject) As System.Collections.Generic.List(Of clsLanguageGridRow)
        Dim FoundNodes As New System.Collections.Generic.List(Of clsLanguageGridRow)
        GetMlStringNodes(MLProject.RootNodeSource.Nodes, FoundNodes)
        Return FoundNodes
    End Function
    ''' <summary>
    ''' determines if there are any mlstring nodes in the given nodes or subnodes
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AnyMlStringNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection) As Boolean
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.NodeType = enumNodeType.ntSourceCodeStringEnabled Then
                Return True
            End If
            If lgrNode.Nodes.Count > 0 Then
                If AnyMlStringNodes(lgrNode.Nodes) Then Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' determines if there are any mlstring nodes in the given project
    ''' </summary>
    ''' <param name="MLProject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AnyMlStringNodes(ByVal MLProject As clsProject) As Boolean
        Return AnyMlStringNodes(MLProject.RootNodeSource.Nodes)
    End Function
    ''' <summary>
    ''' determines if there are any named resource nodes in the given nodes or subnodes
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AnyNamedResourceNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection) As Boolean
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.NodeType = enumNodeType.ntNamedResourceEnabled Then
                Return True
            End If
            If lgrNode.Nodes.Count > 0 Then
                If AnyNamedResourceNodes(lgrNode.Nodes) Then Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' determines if there are any named resource nodes in the given project
    ''' </summary>
    ''' <param name="MLProject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function AnyNamedResourceNodes(ByVal MLProject As clsProject) As Boolean
        ' Only the project's source tree is searched; named-resource rows in its other trees do
        ' not count.
        Return AnyNamedResourceNodes(MLProject.RootNodeSource.Nodes)
    End Function
    ''' <summary>
    ''' get the nodes with the type enabled named resource 
    ''' in the given nodes collection recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="SelectedNodes">nodes found. This is an [in/out] parameter.</param>
    ''' <remarks></remarks>
    Friend Sub GetNamedResourceNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal SelectedNodes As System.Collections.Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.NodeType = enumNodeType.ntNamedResourceEnabled Then
                SelectedNodes.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                GetNamedResourceNodes(lgrNode.Nodes, SelectedNodes)
            End If
        Next
    End Sub
    ''' <summary>
    ''' get nodes with the type enabled named resource of a given project recursively
    ''' </summary>
    ''' <param name="MLProject">project</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetNamedResourceNodes(ByVal MLProject As clsProject) As System.Collections.Generic.List(Of clsLanguageGridRow)
        Dim FoundNodes As New System.Collections.Generic.List(Of clsLanguageGridRow)
        ' As in AnyNamedResourceNodes, only the source tree is searched.
        GetNamedResourceNodes(MLProject.RootNodeSource.Nodes, FoundNodes)
        Return FoundNodes
    End Function
    ''' <summary>
    ''' check if a row in a sourcecode grid could be found by the first strategy
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="LineNumber"></param>
    ''' <param name="OldId"></param>
    ''' <param name="NewID"></param>
    ''' <param name="OriginalText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindSourceGridIndex_Strategy_1(ByVal ComponentNode As clsLanguageGridRow, ByVal LineNumber As Integer, ByVal OldId As Integer, ByVal NewID As Integer, ByVal OriginalText As String) As clsLanguageGridRow

        Dim InRange As Boolean = False
        Dim SNI As SourceNodeInfo
        Dim Result As clsLanguageGridRow
        ' The children must be ordered so that rows from the same source line are adjacent. Once a
        ' run of rows on LineNumber has been seen, the first row on another line ends the search.
        ' One line can hold several strings, so each row in the run is tested against both ids.
        ' Every child row must carry a SourceNodeInfo, because its LineNumber is read without a
        ' check.
        For Each Result In ComponentNode.Nodes
            SNI = CType(Result.AssociatedObject, SourceNodeInfo)
            If LineNumber = SNI.LineNumber Then
                InRange = True
                If Result.StringId = OldId Then
                    Log("Match found in source code grid at index {0}, line number {1} and (old) String ID {2}", Result.VirtualIndex, LineNumber, OldId)
                    Return Result
                ElseIf Result.StringId = NewID Then
                    Log("Match found in source code grid at index {0}, line number {1} and (new) String ID {2}", Result.VirtualIndex, LineNumber, NewID)
                    Return Result
                End If
            ElseIf InRange Then
                Exit For
            End If
        Next
        Log("Strategy 1 failed. Line number probably changed since export.")
        Return Nothing
    End Function
    ''' <summary>
    ''' check if a row in a sourcecode grid could be found by the second strategy
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="LineNumber"></param>
    ''' <param name="OldId"></param>
    ''' <param name="NewID"></param>
    ''' <param name="OriginalText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindSourceGridIndex_Strategy_2(ByVal ComponentNode As clsLanguageGridRow, ByVal LineNumber As Integer, ByVal OldId As Integer, ByVal NewID As Integer, ByVal OriginalText As String) As clsLanguageGridRow

        'This time, we can’t use the line number as a hint to locate the string because 
        'the line number has changed since the export. Instead, we’ll use the original text.
        Dim Result As clsLanguageGridRow
        'Well, we’ll search for the original text, but
        'because it often happens 
        '(e. g. after browsing through the code editor, a frequent developer activity) 
        'that the user changed literals in the code that shouldn't be translated, we'll 
        'look for the original text as a main text (see PrintMainText for creaating the main texts). 
        'I don't want to check the (old) StringId, because we've already seen that this is not reliable.
        '
        'The line number might have changed since the export, but it is less 
        'likely that the order of the extracted strings has changed. So we also compare the count:
        'Hence, we will accept a match if and only if exactly one string matches the main text. 
        Dim MatchCount As Integer = 0, MatchedRow As clsLanguageGridRow = Nothing
        ' Position and ids play no part here; every enabled row of the component is compared
        ' against the text. Example: if two enabled rows both read "Cancel", MatchCount ends at 2
        ' and no row is returned. A guess between them could attach a translation to the wrong
        ' string.
        For Each Result In ComponentNode.Nodes
            If IsEnabled(Result.NodeType) Then
                Dim MainText As String = Result.OriginalText
                If MainText = OriginalText Then
                    MatchedRow = Result
                    MatchCount += 1
                End If
            End If
        Next
        ' Zero matches and more than one match both count as failure, so the caller gets Nothing
        ' in either case.
        If MatchCount = 1 Then
            Log("Text {0} found in source code grid at index {1}", OriginalText, MatchedRow.VirtualIndex)
            Return MatchedRow
        Else
            Log("Strategy 2 failed.")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' check if a row in a sourcecode grid could be found by the first strategy
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="ElementName"></param>
    ''' <param name="LineOffset"></param>
    ''' <param name="OldId"></param>
    ''' <param name="NewID"></param>
    ''' <param name="OriginalText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindSourceGridIndex_Strategy_1(ByVal ComponentNode As clsLanguageGridRow, ByVal ElementName As String, ByVal LineOffset As Integer, ByVal OldId As Integer, ByVal NewID As Integer, ByVal OriginalText As String) As clsLanguageGridRow

        Dim InRange As Boolean = False
        Dim SNI As SourceNodeInfo
        Dim Result As clsLanguageGridRow
        ' Rows for one function at one offset must sit next to each other: once a run of rows
        ' matching ElementName and LineOffset has been seen, the first row with another function
        ' or offset ends the search. Every child row must carry a SourceNodeInfo, because the cast
        ' result is read without a check.
        For Each Result In ComponentNode.Nodes
            SNI = CType(Result.AssociatedObject, SourceNodeInfo)
            If (SNI.FunctionName = ElementName AndAlso SNI.RelativeLineNumber = LineOffset) Then
                InRange = True
                If Result.StringId = OldId Then
                    Log("Match found in source code grid at index {0}, function {1}+{2:D3} and (old) String ID {3}", Result.VirtualIndex, ElementName, LineOffset, OldId)
                    Return Result
                ElseIf Result.StringId = NewID Then
                    Log("Match found in source code grid at index {0}, function {1}+{2:D3} and (new) String ID {3}", Result.VirtualIndex, ElementName, LineOffset, NewID)
                    Return Result
                End If
            ElseIf InRange Then
                Exit For
            End If
        Next
        Log("Strategy 1 failed. Function probably edited since export.")
        Return Nothing
    End Function
    ''' <summary>
    ''' Check if row in a sourcecode grid could be found by the second strategy.
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="ElementName"></param>
    ''' <param name="LineOffset"></param>
    ''' <param name="OldId"></param>
    ''' <param name="NewID"></param>
    ''' <param name="OriginalText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindSourceGridIndex_Strategy_2(ByVal ComponentNode As clsLanguageGridRow, ByVal ElementName As String, ByVal LineOffset As Integer, ByVal OldId As Integer, ByVal NewID As Integer, ByVal OriginalText As String) As clsLanguageGridRow

        'This time, we can’t use the line number as a hint to locate the string because 
        'the line number has changed since the export. Instead, we’ll use the original text.
        Dim Result As clsLanguageGridRow
        'Well, we’ll search for the original text, but
        'because it often happens 
        '(e. g. after browsing through the code editor, a frequent developer activity) 
        'that the user changed literals in the code that shouldn't be translated, we'll 
        'look for the original text as a main text (see PrintMainText for creaating the main texts). 
        'I don't want to check the (old) StringId, because we've already seen that this is not reliable.
        '
        'The line number might have changed since the export, but it is less 
        'likely that the order of the extracted strings has changed. So we also compare the count:
        'Hence, we will accept a match if and only if exactly one string matches the main text. 
        Dim MatchCount As Integer = 0, MatchedRow As clsLanguageGridRow = Nothing
        Dim InRange As Boolean = False
        ' Only enabled rows take part. The rows for ElementName are assumed to be contiguous:
        ' after the first enabled row of that function, the next enabled row of another function
        ' ends the loop. Disabled rows in between neither match nor end the run.
        For Each Result In ComponentNode.Nodes
            With CType(Result.AssociatedObject, SourceNodeInfo)
                If IsEnabled(Result.NodeType) Then
                    If .FunctionName = ElementName Then
                        InRange = True
                        Dim MainText As String = Result.OriginalText
                        If MainText = OriginalText Then
                            MatchedRow = Result
                            MatchCount += 1
                        End If
                    ElseIf InRange Then
                        Exit For
                    End If
                End If
            End With
        Next Result

        ' As in the line-number variant, exactly one matching row is required, but here only rows
        ' inside the function are counted.
        If MatchCount = 1 Then
            Log("Text {0} found in source code grid at index {1}", OriginalText, MatchedRow.VirtualIndex)
            Return MatchedRow
        Else
            Log("Strategy 2 failed.")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' check if a row in a scripts grid could be found by the first strategy
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="LineNumber"></param>
    ''' <param name="OldId"></param>
    ''' <param name="NewID"></param>
    ''' <param name="OriginalText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindScriptGridIndex_Strategy_1(ByVal ComponentNode As clsLanguageGridRow, ByVal LineNumber As Integer, ByVal OldId As Integer, ByVal NewID As Integer, ByVal OriginalText As String) As clsLanguageGridRow

        Dim InRange As Boolean = False
        Dim SJI As SubStringInfo
        Dim Result As clsLanguageGridRow
        For Each Result In ComponentNode.Nodes
            ' Only ASP script rows are examined. Other rows neither match nor end a run, so script
            ' rows on the same OuterLine may be separated by rows of other types. Every script row
            ' must carry a SubStringInfo.
            If IsAspScript(Result.NodeType) Then
                SJI = CType(Result.AssociatedObject, SubStringInfo)
                If LineNumber = SJI.OuterLine Then
                    InRange = True
                    If Result.StringId = OldId Then
                        Log("Match found in source code grid at index {0}, line number {1} and (old) String ID {2}", Result.VirtualIndex, LineNumber, OldId)
                        Return Result
                    ElseIf Result.StringId = NewID Then
                        Log("Match found in source code grid at index {0}, line number {1} and (new) String ID {2}", Result.VirtualIndex, LineNumber, NewID)
                        Return Result
                    End If
                ElseIf InRange Then
                    Exit For
                End If
            End If
        Next
        Log("Strategy 1 failed. Line number probably changed since export.")
        Return Nothing
    End Function
    ''' <summary>
    ''' check if a row in a scripts grid could be found by the second strategy
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="LineNumber"></param>
    ''' <param name="OldId"></param>
    ''' <param name="NewID"></param>
    ''' <param name="OriginalText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function FindScriptGridIndex_Strategy_2(ByVal ComponentNode As clsLanguageGridRow, ByVal LineNumber As Integer, ByVal OldId As Integer, ByVal NewID As Integer, ByVal OriginalText As String) As clsLanguageGridRow

        'This time, we can’t use the line number as a hint to locate the string because 
        'the line number has changed since the export. Instead, we’ll use the original text.
        Dim Result As clsLanguageGridRow
        'Well, we’ll search for the original text, but
        'because it often happens 
        '(e. g. after browsing through the code editor, a frequent developer activity) 
        'that the user changed literals in the code that shouldn't be translated, we'll 
        'look for the original text as a main text (see PrintMainText for creaating the main texts). 
        'I don't want to check the (old) StringId, because we've already seen that this is not reliable.
        '
        'The line number might have changed since the export, but it is less 
        'likely that the order of the extracted strings has changed. So we also compare the count:
        'Hence, we will accept a match if and only if exactly one string matches the main text. 
        Dim MatchCount As Integer = 0, MatchedRow As clsLanguageGridRow = Nothing
        ' Unlike strategy 1 for scripts, this counts every enabled row of the component, not only
        ' script rows. A matching text on a non-script row therefore also makes the match
        ' ambiguous.
        For Each Result In ComponentNode.Nodes
            If IsEnabled(Result.NodeType) Then
                Dim MainText As String = Result.OriginalText
                If MainText = OriginalText Then
                    MatchedRow = Result
                    MatchCount += 1
                End If
            End If
        Next
        If MatchCount = 1 Then
            Log("Text {0} found in source code grid at index {1}", OriginalText, MatchedRow.VirtualIndex)
            Return MatchedRow
        Else
            Log("Strategy 2 failed.")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' update a StringId for a component in the source grid after interchanging StringIds
    ''' </summary>
    ''' <param name="MLProject">project</param>
    ''' <param name="OldId"></param>
    ''' <param name="NewId"></param>
    ''' <param name="Component">name of the component</param>
    ''' <param name="LineNumber">line number</param>
    ''' <remarks></remarks>
    Friend Sub UpdateStringIdForSource(ByVal MLProject As clsProject, ByVal OldId As Integer, ByVal NewId As Integer, ByVal Component As String, ByVal LineNumber As Integer)
        ' Find the component node in the source tree.
        Dim ComponentNode As clsLanguageGridRow
        ' Only the top-level component rows of this project's source tree are searched. If the
        ' component is not there, the method does nothing.
        ComponentNode = FindComponentNodeInSourceTree(MLProject, Component)

        ' Find the row to be updated. It is in the component subtree.
        If ComponentNode IsNot Nothing Then
            Dim OldText As String
            ' The old text is the original-language translation of OldId. Any exception from the
            ' lookup is caught, including one from a missing translation, so the search still
            ' runs. Strategy 1 locates rows by position and ids alone.
            Try
                Dim DefaultLanguage As String = MLProject.OriginalIetfTag
                Dim Translation As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(OldId, DefaultLanguage)
                OldText = Translation.Text
            Catch ex As Exception
                OldText = ""
            End Try
            ' Strategy 1 relies on the line number and the ids; only if it finds nothing does
            ' strategy 2 fall back on the text.
            Dim result As clsLanguageGridRow = FindSourceGridIndex_Strategy_1(ComponentNode, LineNumber, OldId, NewId, OldText)
            If result Is Nothing Then
                result = FindSourceGridIndex_Strategy_2(ComponentNode, LineNumber, OldId, NewId, OldText)
            End If
            If result IsNot Nothing Then
                ' A row that already carries NewId needs no update, so repeating the same
                ' renumbering changes nothing.
                If result.StringId <> NewId Then
                    Dim SelectedNodeList As New System.Collections.Generic.List(Of clsLanguageGridRow)
                    SelectedNodeList.Add(result)
                    Dim NodesForNamedResource As New Generic.List(Of clsLanguageGridRow)
                    ' Named-resource rows whose full name equals the found row's are gathered from
                    ' the source and controls trees, then renumbered together with it. The
                    ' resources tree is not searched for them.
                    GetNodesForNamedResource(MLProject.RootNodeSource.Nodes, NodesForNamedResource, result.FullName)
                    GetNodesForNamedResource(MLProject.RootNodeControls.Nodes, NodesForNamedResource, result.FullName)
                    controlToolWindow.UpdateStringIdsInSourceCodeForNodes(SelectedNodeList, NewId, Nothing, NodesForNamedResource)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' update a StringId for an element in a component in the source grid after interchanging StringIds
    ''' </summary>
    ''' <param name="MLProject">project</param>
    ''' <param name="OldId"></param>
    ''' <param name="NewId"></param>
    ''' <param name="Component">name of the Component</param>
    ''' <param name="ElementName">name of the element</param>
    ''' <param name="LineOffset"></param>
    ''' <remarks></remarks>
    Friend Sub UpdateStringIdForSourceElement(ByVal MLProject As clsProject, ByVal OldId As Integer, ByVal NewId As Integer, ByVal Component As String, ByVal ElementName As String, ByVal LineOffset As Integer)
        ' find the component node in the source tree.
        Dim ComponentNode As clsLanguageGridRow
        ComponentNode = FindComponentNodeInSourceTree(MLProject, Component)

        ' Find the row to be updated. It is in the component subtree.
        If ComponentNode IsNot Nothing Then
            Dim OldText As String
            Try
                Dim DefaultLanguage As String = MLProject.OriginalIetfTag
                Dim Translation As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(OldId, DefaultLanguage)
                OldText = Translation.Text
            Catch ex As Exception
                OldText = ""
            End Try
            ' Same sequence as UpdateStringIdForSource, but rows are located by function name and
            ' offset within the function rather than by absolute line number.
            Dim result As clsLanguageGridRow = FindSourceGridIndex_Strategy_1(ComponentNode, ElementName, LineOffset, OldId, NewId, OldText)
            If result Is Nothing Then
                result = FindSourceGridIndex_Strategy_2(ComponentNode, ElementName, LineOffset, OldId, NewId, OldText)
            End If
            If result IsNot Nothing Then
                If result.StringId <> NewId Then
                    Dim SelectedNodeList As New System.Collections.Generic.List(Of clsLanguageGridRow)
                    SelectedNodeList.Add(result)
                    Dim NodesForNamedResource As New Generic.List(Of clsLanguageGridRow)
                    GetNodesForNamedResource(MLProject.RootNodeSource.Nodes, NodesForNamedResource, result.FullName)
                    GetNodesForNamedResource(MLProject.RootNodeControls.Nodes, NodesForNamedResource, result.FullName)
                    controlToolWindow.UpdateStringIdsInSourceCodeForNodes(SelectedNodeList, NewId, Nothing, NodesForNamedResource)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' update a StringId for a component in the controls grid after interchanging StringIds
    ''' </summary>
    ''' <param name="MLProject">project</param>
    ''' <param name="OldId"></param>
    ''' <param name="NewId"></param>
    ''' <param name="Component">name of the component</param>
    ''' <param name="LineNumber">line number</param>
    ''' <remarks></remarks>
    Friend Sub UpdateStringIdForScript(ByVal MLProject As clsProject, ByVal OldId As Integer, ByVal NewId As Integer, ByVal Component As String, ByVal LineNumber As Integer)
        ' Find the component node in the controls tree.
        Dim ComponentNode As clsLanguageGridRow
        ' Script rows live in the controls tree, so the component is looked up there and not in
        ' the source tree.
        ComponentNode = FindComponentNodeInControlsTree(MLProject, Component)

        ' Find the row to be updated. It is in the component subtree.
        If ComponentNode IsNot Nothing Then
            Dim OldText As String
            Try
                Dim DefaultLanguage As String = MLProject.OriginalIetfTag
                Dim Translation As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(OldId, DefaultLanguage)
                OldText = Translation.Text
            Catch ex As Exception
                OldText = ""
            End Try
            Dim result As clsLanguageGridRow = FindScriptGridIndex_Strategy_1(ComponentNode, LineNumber, OldId, NewId, OldText)
            If result Is Nothing Then
                result = FindScriptGridIndex_Strategy_2(ComponentNode, LineNumber, OldId, NewId, OldText)
            End If
            If result IsNot Nothing Then
                If result.StringId <> NewId Then
                    Dim SelectedNodeList As New System.Collections.Generic.List(Of clsLanguageGridRow)
                    SelectedNodeList.Add(result)
                    ' Renumbering goes through the properties path rather than the source-code
                    ' path, and no named-resource rows are gathered for it.
                    controlToolWindow.UpdateStringIdsInPropertiesForNodes(SelectedNodeList, NewId)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every control row is compared against every row in RoguesGallery, so the cost grows with
    ''' controls times child objects. Children are visited before their parent. Because
    ''' RoguesGallery is complete beforehand, the visiting order does not change the result. A
    ''' child-object row that matches several control rows is added to RealRoguesGallery once per
    ''' match.
    ''' </summary>
    Private Sub FindTheSidekicks(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal RoguesGallery As Generic.List(Of clsLanguageGridRow), ByVal RealRoguesGallery As Generic.List(Of clsLanguageGridRow), ByVal SidekicksGallery As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode, ChildObjectNode As clsLanguageGridRow
        Dim CNI As ControlsNodeInfo
        Dim FoundParent As Boolean
        For Each lgrNode In Nodes
            If lgrNode.Nodes.Count > 0 Then
                FindTheSidekicks(lgrNode.Nodes, RoguesGallery, RealRoguesGallery, SidekicksGallery)
            End If
            If lgrNode.NodeType = enumNodeType.ntControl Then
                FoundParent = False
                For Each ChildObjectNode In RoguesGallery
                    ' Every row in RoguesGallery must carry a ControlsNodeInfo; the cast result is
                    ' read without a check.
                    CNI = CType(ChildObjectNode.AssociatedObject, ControlsNodeInfo)
                    If lgrNode.FullName = CNI.ResourceName Then
                        FoundParent = True
                        RealRoguesGallery.Add(ChildObjectNode)
                    End If
                Next
                If FoundParent Then SidekicksGallery.Add(lgrNode)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Child-object rows nested below other child-object rows are collected too, because the
    ''' recursion does not stop at a match.
    ''' </summary>
    Private Sub FindTheRogues(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal RoguesGallery As Generic.List(Of clsLanguageGridRow))
        Dim lgrNode As clsLanguageGridRow
        For Each lgrNode In Nodes
            If lgrNode.NodeType = enumNodeType.ntChildObject Then
                RoguesGallery.Add(lgrNode)
            End If
            If lgrNode.Nodes.Count > 0 Then
                FindTheRogues(lgrNode.Nodes, RoguesGallery)
            End If
        Next
    End Sub
    ''' <summary>
    ''' All child-object rows are collected first, then paired with control rows whose FullName
    ''' equals their ResourceName; only after that are rows removed. Removing after both scans means
    ''' no node collection changes while it is being enumerated.
    ''' </summary>
    Friend Sub RemoveRogues2(ByVal MLProject As clsProject, ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection)
        Dim RoguesGallery As New Generic.List(Of clsLanguageGridRow)
        Dim RealRoguesGallery As New Generic.List(Of clsLanguageGridRow)
        Dim SidekicksGallery As New Generic.List(Of clsLanguageGridRow)
        FindTheRogues(Nodes, RoguesGallery)
        FindTheSidekicks(Nodes, RoguesGallery, RealRoguesGallery, SidekicksGallery)
        ' With ComponentsAtTopLevel set, the matched child-object rows are removed and their
        ' control rows stay. Otherwise the control rows are removed and the child-object rows
        ' stay. Unmatched rows of either kind are never removed.
        If AddInSettings.ComponentsAtTopLevel Then
            For Each lgrRow As clsLanguageGridRow In RealRoguesGallery
                Dim lgrSidekick, lgrParent As clsLanguageGridRow
                lgrSidekick = lgrRow
                ' Each row is removed from its own parent's collection, so rows at any depth can
                ' be removed.
                lgrParent = lgrSidekick.Parent
                lgrParent.Nodes.Remove(lgrSidekick)
            Next
        Else
            For Each lgrRow As clsLanguageGridRow In SidekicksGallery
                Dim lgrSidekick, lgrParent As clsLanguageGridRow
                lgrSidekick = lgrRow
                lgrParent = lgrSidekick.Parent
                lgrParent.Nodes.Remove(lgrSidekick)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sets the ImageIndex of a given ComponentNode depending on the type of source file.
    ''' </summary>
    ''' <param name="ComponentNode"></param>
    ''' <param name="RootName"></param>
    ''' <remarks></remarks>
    Friend Sub SetComponentNodeImageControls(ByVal ComponentNode As clsLanguageGridRow, ByVal RootName As String)
        Try
            ' Root type names must match in full. Any name not listed falls back to 87, the same
            ' image new component rows receive elsewhere in this module. "Dialog" shares its image
            ' with the Windows Forms form.
            If RootName = "System.Windows.Forms.Form" Then
                ComponentNode.ImageIndex = 32
            ElseIf RootName = "System.Windows.Forms.UserControl" Then
                ComponentNode.ImageIndex = 81
            ElseIf RootName = "System.Web.UI.Page" Then
                ComponentNode.ImageIndex = 83
            ElseIf RootName = "System.Web.UI.UserControl" Then
                ComponentNode.ImageIndex = 82
            ElseIf RootName = "System.Web.UI.MasterPage" Then
                ComponentNode.ImageIndex = 84
            ElseIf RootName = "Prodige.Drawing.Picture" Then
                ComponentNode.ImageIndex = 71
            ElseIf RootName = "DevExpress.XtraReports.UI.XtraReport" Then
                ComponentNode.ImageIndex = 74
            ElseIf RootName = "Dialog" Then
                ComponentNode.ImageIndex = 32
            ElseIf RootName = "Menu" Then
                ComponentNode.ImageIndex = 85
            ElseIf RootName = "System.Windows.Controls.Page" Then
                ComponentNode.ImageIndex = 99
            ElseIf RootName = "System.Windows.Controls.UserControl" Then
                ComponentNode.ImageIndex = 100
            ElseIf RootName = "System.Windows.Window" Then
                ComponentNode.ImageIndex = 101
            ElseIf RootName = "System.Windows.Application" Then
                ComponentNode.ImageIndex = 102
            Else
                ComponentNode.ImageIndex = 87
            End If
        Catch ex As Exception
            ' A failure is shown in an error dialog and not rethrown, so the caller carries on and
            ' the node keeps whatever image it had.
            Using frmError As New frmError
                frmError.ShowError(ex, "Error setting ItemPicture")
            End Using
        End Try
    End Sub
    ''' <summary>
    ''' insert a node in a nodes collection by keeping the nodes sorted
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <param name="Node"></param>
    ''' <remarks></remarks>
    Friend Sub InsertNodeAlphabetically(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection, ByVal Node As clsLanguageGridRow)
        Dim I As Integer
        For I = 0 To Nodes.Count - 1
            Dim CurrentNode As clsLanguageGridRow = CType(Nodes.Item(I), clsLanguageGridRow)
            ' String.Compare uses the current culture and is case-sensitive. The collection stays
            ' sorted only if it was already sorted by this same comparison.
            If String.Compare(Node.Name, CurrentNode.Name) < 0 Then
                Exit For
            End If
        Next
        Nodes.Insert(I, Node)
    End Sub
    ''' <summary>
    ''' insert the project root node to the controls grid
    ''' </summary>
    ''' <param name="MLProject">the project</param>
    ''' <remarks></remarks>
    Friend Sub CreateProjectRootNodeControls(ByVal MLProject As clsProject)
        Dim lgrNewProjectNode As clsLanguageGridRow = Nothing
        ' Project rows carry the project name and an empty full name.
        lgrNewProjectNode = New clsLanguageGridRow(enumNodeType.ntProject, MLProject, MLProject.ProjectName, "", Nothing)
        lgrNewProjectNode.ImageIndex = 87
        Dim CNI As New ControlsNodeInfo
        lgrNewProjectNode.AssociatedObject = CNI
        With CNI
            .SimpleName = MLProject.ProjectName
            .ArrayIndexOrCount = -1
            .ResourceName = ""
        End With
        ' The row is placed among all projects' roots by name. Only then is it recorded as
        ' RootNodeControls, from which later lookups for this project start.
        InsertNodeAlphabetically(tgvControlsGlobal.Nodes, lgrNewProjectNode)
        MLProject.RootNodeControls = lgrNewProjectNode
    End Sub
    ''' <summary>
    ''' insert the project root node to the source code grid
    ''' </summary>
    ''' <param name="MLProject">the project</param>
    ''' <remarks></remarks>
    Friend Sub CreateProjectRootNodeSource(ByVal MLProject As clsProject)
        Dim lgrNewProjectNode As clsLanguageGridRow = Nothing
        lgrNewProjectNode = New clsLanguageGridRow(enumNodeType.ntProject, MLProject, MLProject.ProjectName, "", Nothing)
        lgrNewProjectNode.ImageIndex = 87
        Dim SNI As New SourceNodeInfo
        ' The source root carries an empty SourceNodeInfo. The resources root below gets no
        ' associated object at all, so a TryCast on it yields Nothing.
        lgrNewProjectNode.AssociatedObject = SNI
        InsertNodeAlphabetically(tgvSourceGlobal.Nodes, lgrNewProjectNode)
        MLProject.RootNodeSource = lgrNewProjectNode
    End Sub
    ''' <summary>
    ''' insert the project root node to the resource grid
    ''' </summary>
    ''' <param name="MLProject">the project</param>
    ''' <remarks></remarks>
    Friend Sub CreateProjectRootNodeResources(ByVal MLProject As clsProject)
        Dim lgrNewProjectNode As clsLanguageGridRow = Nothing
        lgrNewProjectNode = New clsLanguageGridRow(enumNodeType.ntProject, MLProject, MLProject.ProjectName, "", Nothing)
        lgrNewProjectNode.ImageIndex = 87
        InsertNodeAlphabetically(tgvResourcesGlobal.Nodes, lgrNewProjectNode)
        MLProject.RootNodeResources = lgrNewProjectNode
    End Sub
    ''' <summary>
    ''' clear the hiddenpending status of the given nodes and subnodes recursively
    ''' </summary>
    ''' <param name="Nodes"></param>
    ''' <remarks></remarks>
    Friend Sub ClearHiddenPendingNodes(ByVal Nodes As TreeGridViewVirtual.TreeGridNodeCollection)
        Dim Node As TreeGridViewVirtual.TreeGridNode
        Dim lgrNode As clsLanguageGridRow
        For Each Node In Nodes
            ' Children are cleared before their parent. Rows that are not clsLanguageGridRow are
            ' skipped, but their children are still visited.
            ClearHiddenPendingNodes(Node.Nodes)
            lgrNode = TryCast(Node, clsLanguageGridRow)
            If lgrNode IsNot Nothing Then
                lgrNode.HiddenPending = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' clear the hiddenpending status of the nodes recursively
    ''' </summary>
    ''' <param name="tgv"></param>
    ''' <remarks></remarks>
    Friend Sub ClearHiddenPendingNodes(ByVal tgv As TreeGridViewVirtual.TreeGridView)
        ClearHiddenPendingNodes(tgv.Nodes)
    End Sub
    ''' <summary>
    ''' ensure that the first currently visible cell will be the given Index
    ''' </summary>
    ''' <param name="tgv"></param>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Friend Sub EnsureRowVisible(ByVal tgv As TreeGridViewVirtual.TreeGridView, ByVal Index As Integer)
        ' An index outside the grid's rows is ignored rather than raising an exception.
        If Index >= 0 AndAlso Index < tgv.RowCount Then
            ' Last is exclusive, and DisplayedRowCount(False) counts only fully shown rows, so a
            ' partly visible row at the bottom counts as outside. Example: First = 10 with 20
            ' whole rows shown gives Last = 30, so Index 30 is scrolled to the top.
            Dim First As Integer = tgv.FirstDisplayedScrollingRowIndex, Last As Integer = First + tgv.DisplayedRowCount(False)
            ' A row that is already fully visible is left alone: neither the scroll position nor
            ' the current cell changes.
            If Index < First OrElse Index >= Last Then
                tgv.FirstDisplayedScrollingRowIndex = Index
                ' This moves the grid's current cell, and with it the selection, to the first
                ' column of the row.
                tgv.CurrentCell = tgv.Rows(Index).Cells(0)
            End If
        End If
    End Sub
End Module
