Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions
Imports EnvDTE
Imports TreeGridViewVirtual

''' <summary>
''' Scanning: the controls (designers, XAML, HTML, .rc files), the source code and the additional
''' resource files of a project into the three grids, the caches the scans keep, what is checked
''' after a scan, and the Refresh menu with the grid commands that rescan or ignore one module.
''' </summary>
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Reads web.config and the pages of web projects. ScanHtml and RescanSingleHtmlFile call
    ''' ScanWebConfig before any page, and ScanSingleHtmlFile hands the tree this parser returns to
    ''' AddHtmlRows.
    ''' </summary>
    Private HtmlParser As New clsHtmlParser
    ''' <summary>
    ''' One parser instance serves every XAML scan of this control. The application resources given
    ''' to it before the loop in ScanControls are therefore still there while each window is parsed,
    ''' and when PostScan runs after the loop.
    ''' </summary>
    Private XamlParser As New clsXamlParser
    ''' <summary>
    ''' Gives control rows their toolbox picture: from the component itself in a designer scan, or
    ''' from the stored type name when the tree comes from the cache. A Nothing result falls back to
    ''' the generic control image.
    ''' </summary>
    Private tbc2 As New clsToolboxBitmapCacheXml2
    ''' <summary>
    ''' Which rows of the controls grid ("component|full name") were expanded before a controls scan;
    ''' taken by ActionPreScanProperties, put back by ActionPostScanControls.
    ''' </summary>
    Private mControlsExpandStatus As Dictionary(Of String, Boolean)
    ''' <summary>Expand state and texts of the HTML rows of each web project, kept over a rescan.</summary>
    Private mHtmlScanResults As New Dictionary(Of clsProject, HtmlScanResultsCache)

#Region "Controls scan"

    ''' <summary>
    ''' Controls of all forms and controls through their designers; XAML windows (all of a WPF
    ''' project) through the XAML parser.
    ''' </summary>
    Private Sub ScanControls(ByVal MLProject As clsProject)
        Log("ScanControls()")
        ' Files are saved first, so designers and resx files on disk agree.
        ' ActionPreScanProperties must run before ActionPreScanControlsClearGrid: it records the
        ' expand state of the rows still in the grid, and that state would be gone once the tree
        ' is emptied. ActionPreScanProperties also suspends renumbering, and
        ' ActionPostScanControls resumes it.
        oDte.ExecuteCommand("File.SaveAll", "")
        ActionPreScanProperties(MLProject)
        ActionPreScanControlsClearGrid(MLProject)
        ActionPreScanControlsProgressBar(MLProject, String.Format(ml_string(245, "Scanning Controls: {0}"), MLProject.ProjectName), True)
        ' Reset before the loop; ScanControlsSingleComponent sets it again when a scanned
        ' component's type name starts with the prefix it tests, so the flag reflects this scan
        ' only.
        MLProject.UsesInfragistics = False

        ' In a WPF project the parser receives the application resources (when the project has an
        ' application definition item) and the resources for the scan before any window is parsed.
        ' PostScan follows after the loop.
        If MLProject.WPFProject Then
            Dim AppPit As ProjectItem = MLProject.GetApplicationDefinitionPit()
            If AppPit IsNot Nothing Then XamlParser.GetApplicationResources(AppPit, MLProject)
            XamlParser.GetResourcesForWindowsStoreScan(MLProject)
        End If

        ' Each branch advances the progress bar by one step per component: the explicit call for
        ' ignored ones, ScanSingleXamlFile, ScanControlsSingleComponent at its end, or the Else
        ' branch below. This keeps the count equal to the WithDesignerCount total that was set
        ' with AllComponents True.
        For Each foc As clsFormOrControl In MLProject.FormsAndControls.WithDesigner
            If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
                IgnoreControlsSingleComponent(foc)
                IncrementProgressBar()
            ElseIf foc.UiType = enumFormOrControl.Window Then
                ScanSingleXamlFile(foc)
            Else
                Log("Open the designer window for " + foc.InternalName)
                ' The designer is opened only to be read. SaveOnClose is turned off before the
                ' Using block disposes dw.
                Using dw As clsDesignerWindowInfo = GetDesignerWindowInfo(foc.MainPit, False)
                    ' A designer whose root is not a form, control or web page, or an item without
                    ' a designer, adds no rows but still takes its progress step.
                    If dw.HasDesigner AndAlso modCodeModel.RootIsFormControlWebPage(dw.IDH) Then
                        ' foc.RescanResourceNames decides between comparing with the stored
                        ' resource names and reading the defaults from the resx.
                        ScanControlsSingleComponent(foc, dw.IDH, dw.Doc, foc.RescanResourceNames)
                    Else
                        IncrementProgressBar()
                    End If
                    dw.SaveOnClose = False
                End Using
            End If
        Next

        If MLProject.WPFProject Then XamlParser.PostScan()
        ActionPostScanControls(MLProject)
    End Sub

    ''' <summary>
    ''' One form or control from its open designer: a component row, below it a row per component
    ''' of the designer (the root first) with its localizable properties (AddPropertyNodes). With
    ''' ScanResourceNames the texts are compared with the stored ones, else the defaults are read
    ''' from the form's resx.
    ''' </summary>
    Private Sub ScanControlsSingleComponent(ByVal foc As clsFormOrControl, ByVal IDH As IDesignerHost, ByVal Doc As Document, ByVal ScanResourceNames As Boolean)
        Dim MLProject As clsProject = foc.MLProject
        Dim CompName As String = foc.InternalName
        Dim Root As IComponent = IDH.RootComponent
        Dim VB As Boolean = MLProject.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic
        ' Self is the prefix of the compiler names: "Me." for Visual Basic and "this." for any
        ' other language. The brackets set in Info follow the same split, "(" ")" against "[" "]".
        Dim Self As String = If(VB, "Me.", "this.")
        Log("ScanControlsSingleComponent() for {0} ({1})", CompName, If(Doc Is Nothing, "", Doc.FullName))

        Dim Info As New typeControlsScanInfo
        Info.ScanResourceNames = ScanResourceNames
        Info.LeftBracket = If(VB, "(", "[")
        Info.RightBracket = If(VB, ")", "]")
        ' The resx is looked for beside the first file of the main project item and named after
        ' the component without its extension. A component "Form1.vb" whose main file lies in
        ' "Forms" gives "Forms\Form1.resx".
        Dim ResXFileName As String = Path.Combine(Path.GetDirectoryName(foc.MainPit.FileNames(0)), Path.GetFileNameWithoutExtension(CompName) & ".resx")
        ' The resx is read only when names are not rescanned and the file exists; otherwise
        ' Info.ResSet stays Nothing, and the Nothing test after the loop skips disposing it.
        If Not ScanResourceNames AndAlso File.Exists(ResXFileName) Then
            Using Reader As New ResXResourceReader(ResXFileName, MLProject.TypeResolver)
                ' BasePath lets file references inside the resx resolve relative to the resx's own
                ' folder.
                Reader.BasePath = Path.GetDirectoryName(ResXFileName)
                ' A ResourceSet reads all entries of its reader while it is built. The reader can
                ' therefore be disposed at the end of the Using block, while ResSet stays usable
                ' until it is disposed after the loop.
                Info.ResSet = New ResourceSet(Reader)
            End Using
        End If

        ' The component row is collapsed here. ActionPostScanControls applies the recorded expand
        ' state after the whole scan.
        Dim ComponentNode As clsLanguageGridRow = FindOrCreateEmptyComponentNodeInControlsTree(MLProject, CompName)
        SetComponentNodeImageControls(ComponentNode, Root.GetType.FullName)
        ComponentNode.Collapse()
        ComponentNode.AssociatedObject = New ControlsNodeInfo With {.SimpleName = CompName, .ArrayIndexOrCount = -1, .ResourceName = ""}
        ' The component sorts by its root's site name. FromDbControls later finds the root control
        ' among the children by comparing their names with this SortKey.
        ComponentNode.SortKey = Root.Site.Name

        For Each Comp As IComponent In IDH.Container.Components
            ' A component without a site has no name and gets no row.
            If Comp.Site Is Nothing Then Continue For
            Dim IsRoot As Boolean = Comp Is Root
            Dim Name As String = Comp.Site.Name
            ' The root gets the resource name "$this", the key prefix the Windows Forms designer
            ' writes for the root into the resx, and the compiler name "Me" or "this" with the dot
            ' trimmed. Any other component uses its site name: "Button1" gets the compiler name
            ' "Me.Button1" in Visual Basic.
            Dim CtrlInfo As New ControlsNodeInfo With {.SimpleName = Name, .ArrayIndexOrCount = -1, .ResourceName = If(IsRoot, "$this", Name), _
                                                       .ProgID = Comp.GetType.FullName, .CompilerName = If(IsRoot, Self.TrimEnd("."c), Self & Name)}
            Dim CtrlNode As New clsLanguageGridRow(enumNodeType.ntControl, MLProject, Name, CompName, CtrlInfo)
            ' The root sorts before its children, as in the InitializeComponent scan.
            CtrlNode.SortKey = If(IsRoot, "A", "B") & Name
            ComponentNode.Nodes.Add(CtrlNode)
            CtrlNode.Image = If(tbc2.ToolboxPicture(Comp), My.Resources.ImageResources.Control)
            ' A type name with this prefix sets the project flag that ScanControls reset before
            ' the loop.
            If CtrlInfo.ProgID.StartsWith("Infragistics") Then MLProject.UsesInfragistics = True
            Try
                ' For Button1 in a Visual Basic project the arguments are "Button1." as name
                ' prefix, "Button1." as resource prefix, 'B' as sort prefix and "Me.Button1." as
                ' code prefix. For the root they are "$this." for resources, 'A' for sorting and
                ' "Me." for code.
                AddPropertyNodes(Name & ".", CtrlNode, Comp, foc, If(IsRoot, "$this.", Name & "."), If(IsRoot, "A"c, "B"c), If(IsRoot, Self, Self & Name & "."), Info)
            Catch ex As Exception
                ' A failing component is only logged, and the scan goes on with the next one. Its
                ' row keeps whatever property rows were added before the exception.
                Log("{0} reading the properties of {1} in {2}", ex.GetType.ToString, Name, CompName)
            End Try
            ' A control without any localizable property leaves no row under its component.
            If CtrlNode.Nodes.Count = 0 Then ComponentNode.Nodes.Remove(CtrlNode)
        Next
        If Info.ResSet IsNot Nothing Then Info.ResSet.Dispose()
        ' One progress step for the whole component, however many controls it holds.
        IncrementProgressBar()
    End Sub

    ''' <summary>
    ''' An ignored module is not scanned: its component row stays, empty, and is hidden with the
    ''' hidden texts when the settings hide ignored modules.
    ''' </summary>
    Private Sub IgnoreControlsSingleComponent(ByVal foc As clsFormOrControl)
        Log("Ignoring " & foc.InternalName)
        Dim ComponentNode As clsLanguageGridRow = FindOrCreateEmptyComponentNodeInControlsTree(foc.MLProject, foc.InternalName)
        ' Sorts by the file name without extension ("Form1.vb" gives "Form1"), while a scanned
        ' component sorts by the site name of its root.
        ComponentNode.SortKey = Path.GetFileNameWithoutExtension(foc.InternalName)
        ComponentNode.IsHidden = AddInSettings.HideIgnoredModules
    End Sub

    Private Sub ScanSingleXamlFile(ByVal foc As clsFormOrControl)
        ' The parser reads the CLR namespaces of the XAML prefixes from the project's metadata.
        If foc.MLProject.MetaData Is Nothing Then foc.MLProject.LoadMetaData()
        ' A Nothing result leaves nothing to collapse, but the file still takes its progress step.
        Dim ComponentNode As clsLanguageGridRow = XamlParser.ScanSingleXamlFile(foc)
        If ComponentNode IsNot Nothing Then ComponentNode.Collapse()
        IncrementProgressBar()
    End Sub

    ''' <summary>
    ''' New x:Uid values ("ML_nnnn") of the XAML scan start above the highest one of the project.
    ''' </summary>
    Private Sub GetMaxMLIdForXaml(ByVal MLProject As clsProject)
        ' Metadata is loaded only when the project has at least one window. Without windows, or
        ' without such ids in them, MaxID stays 0 and NextMLIdForXaml becomes 1; a highest id of
        ' 41 gives 42.
        Dim MaxID As Integer = 0
        For Each foc As clsFormOrControl In MLProject.FormsAndControls
            If foc.UiType = enumFormOrControl.Window Then
                If MLProject.MetaData Is Nothing Then MLProject.LoadMetaData()
                MaxID = Math.Max(MaxID, XamlParser.GetMaxMLIdForXamlInFile(foc))
            End If
        Next
        MLProject.NextMLIdForXaml = MaxID + 1
    End Sub

    ''' <summary>Dialogs, menus and strings of the .rc files of a native project.</summary>
    Private Sub RcFileScan(ByVal MLProject As clsProject)
        ' LanguageAdded is passed by reference and is set by the rc scan.
        Dim LanguageAdded As Boolean = False
        Log("RcFileScan()")
        ActionPreScanProperties(MLProject)
        ActionPreScanControlsClearGrid(MLProject)
        ' The Finally runs ActionPostScanControls, which sorts the tree and resumes renumbering,
        ' even when the rc scan throws. In that case the language reinit below does not run.
        Try
            MLProject.RcUtil.RcFileScan(LanguageAdded)
        Finally
            ActionPostScanControls(MLProject)
        End Try
        ' Languages found in the .rc files were added to the project.
        If LanguageAdded Then ReinitAfterAddingLanguage(MLProject, False)
    End Sub

    ''' <summary>Start of a controls scan: its tab, the expand state to keep, the XAML ids.</summary>
    Private Sub ActionPreScanProperties(ByVal MLProject As clsProject)
        Tabber.SelectedIndex = CInt(enumTabNumbers.tnControls)
        ' A fresh dictionary per scan. Its keys are "component|full name", the same form that
        ' CollectExpandStatus, ApplyExpandStatus and the cache rows use.
        mControlsExpandStatus = New Dictionary(Of String, Boolean)
        ' Rows still in the grid take precedence. The cache is read only when the tree is empty
        ' and caching is switched on; otherwise the dictionary stays empty.
        If MLProject.RootNodeControls.Nodes.Count > 0 Then
            CollectExpandStatus(MLProject.RootNodeControls.Nodes, mControlsExpandStatus)
        ElseIf AddInSettings.CacheAdditionalInformation Then
            ' A project just opened has no rows yet: the state saved with the last scan is used.
            For Each Row As ControlsScanResultsCache.ControlsScanResultsRow In MLProject.GetControlsScanResults()
                ' A cache row lacking any of the three fields gives no usable key and is skipped.
                If Not Row.IsExpandedNull AndAlso Not Row.IsComponentNull AndAlso Not Row.IsFullNameNull Then
                    mControlsExpandStatus(Row.Component & "|" & Row.FullName) = Row.Expanded
                End If
            Next
        End If
        ' The next x:Uid number is worked out before every controls scan, including the scan of
        ' .rc files.
        GetMaxMLIdForXaml(MLProject)
        ' Any scan that starts here must end in ActionPostScanControls, which resumes the
        ' renumbering.
        tgvControls.SuspendRenumbering()
    End Sub

    ''' <summary>A scan of all components starts with an empty controls tree.</summary>
    Private Sub ActionPreScanControlsClearGrid(ByVal MLProject As clsProject)
        MLProject.RootNodeControls.ClearNodes()
    End Sub

    Private Sub ActionPreScanControlsProgressBar(ByVal MLProject As clsProject, ByVal Caption As String, ByVal AllComponents As Boolean)
        With MLProject.FormsAndControls
            ' The total counts all components with a designer when AllComponents is True, else
            ' only the selected ones.
            InitProgressBar(If(AllComponents, .WithDesignerCount, .WithDesignerSelectedCount), Caption)
        End With
    End Sub

    ''' <summary>
    ''' End of a controls scan: components in order, the tree into the cache (before a flat list is
    ''' made of it, as FromDbControls expects), the expand state back, the properties saved.
    ''' </summary>
    Private Sub ActionPostScanControls(ByVal MLProject As clsProject)
        Dim Root As clsLanguageGridRow = MLProject.RootNodeControls
        Try
            ' The root is collapsed while its children are sorted, stored and flattened, and it is
            ' expanded again afterwards.
            Root.Collapse()
            Root.Nodes.Sort(AddressOf MLProject.SortControls)
            ' Stored while the tree is still nested, so each cache row gets its level and
            ' pre-order ID from AddControlsScanRows.
            If AddInSettings.CacheAdditionalInformation Then StoreControlsScanResults(MLProject)
            If AddInSettings.FlatPropertiesList Then MakeFlatPropertiesList3(Root.Nodes, True)
            Root.Expand()
            ' Applied once the root is expanded. Only rows with children whose key was recorded
            ' change state; the rest keep the state the scan left.
            If mControlsExpandStatus IsNot Nothing Then ApplyExpandStatus(Root.Nodes, mControlsExpandStatus)
            ' Cleared, so a later post-scan without its own pre-scan does not reuse this state.
            mControlsExpandStatus = Nothing
        Finally
            tgvControls.ResumeRenumbering()
        End Try
        ' Properties are saved only when the tree work above ends without an exception; the
        ' Finally itself only resumes renumbering.
        MLProject.ProjectInfo.SaveProperties()
    End Sub

    ''' <summary>The controls tree of the last scan, from the cache; no designer is opened.</summary>
    Private Sub FromDbControls(ByVal MLProject As clsProject)
        Log("FromDbControls")
        Tabber.SelectedIndex = CInt(enumTabNumbers.tnControls)
        ' Sorting by ControlsScanID restores the pre-order that AddControlsScanRows numbered, so
        ' every row comes after its parent.
        Dim Rows() As DataRow = MLProject.GetControlsScanResults().Select("", "ControlsScanID")
        InitProgressBar(Rows.Length, String.Format(ml_string(245, "Scanning Controls: {0}"), MLProject.ProjectName))

        Dim Expanded As New List(Of clsLanguageGridRow)
        Try
            tgvControls.SuspendRenumbering()
            MLProject.RootNodeControls.ClearNodes()
            ' Parents(n) is the last row restored on level n; a row of level n goes below Parents(n - 1).
            Dim Parents As New List(Of clsLanguageGridRow) From {MLProject.RootNodeControls}
            For Each Row As ControlsScanResultsCache.ControlsScanResultsRow In Rows
                Dim Level As Integer = If(Row.IsItemLevelNull, 1, Row.ItemLevel)
                ' Levels 1, 2, 3, 2 for rows A, B, C, D: A goes under the root, and Parents
                ' becomes [root, A]. B goes under A, giving [root, A, B]. C goes under B, giving
                ' [root, A, B, C]. D (level 2) goes under Parents(1) = A, RemoveRange(2, 2) trims
                ' the list to [root, A], and adding D gives [root, A, D]. A level of 0, or one
                ' deeper than Parents allows, skips the row, and its descendants fail the same
                ' test.
                If Level >= 1 AndAlso Level <= Parents.Count Then
                    Dim Node As clsLanguageGridRow = RestoreControlsRow(MLProject, Row)
                    Parents(Level - 1).Nodes.Add(Node)
                    Parents.RemoveRange(Level, Parents.Count - Level)
                    Parents.Add(Node)
                    ' Expanded rows are only noted here. They are expanded after the whole tree
                    ' and its images are in place and the root is expanded.
                    If Not Row.IsExpandedNull AndAlso Row.Expanded Then Expanded.Add(Node)
                End If
                IncrementProgressBar()
            Next
            ' A component takes the picture of its root control (the child named like it).
            For Each ComponentNode As clsLanguageGridRow In MLProject.RootNodeControls.Nodes
                For Each Child As clsLanguageGridRow In ComponentNode.Nodes
                    ' Only the first control child whose name equals the component's SortKey (its
                    ' root's site name) supplies the type name for the picture.
                    If Child.NodeType = enumNodeType.ntControl AndAlso Child.Name = ComponentNode.SortKey Then
                        SetComponentNodeImageControls(ComponentNode, DirectCast(Child.AssociatedObject, ControlsNodeInfo).ProgID)
                        Exit For
                    End If
                Next
            Next
            MLProject.RootNodeControls.Expand()
            For Each Node As clsLanguageGridRow In Expanded
                Node.Expand()
            Next
        Finally
            tgvControls.ResumeRenumbering()
        End Try
    End Sub

    ''' <summary>A row of the controls cache as grid row; the string ID comes from the project store.</summary>
    Private Function RestoreControlsRow(ByVal MLProject As clsProject, ByVal Row As ControlsScanResultsCache.ControlsScanResultsRow) As clsLanguageGridRow
        ' A cache row without a node type is restored as a component row.
        Dim NodeType As enumNodeType = If(Row.IsNodeTypeNull, enumNodeType.ntComponent, CType(Row.NodeType, enumNodeType))
        Dim ShortName As String = If(Row.IsShortNameNull, "", Row.ShortName)
        Dim Component As String = If(Row.IsComponentNull, "", Row.Component)
        ' ResourceName starts as the short name and is replaced below when the store returns a
        ' name of its own.
        Dim Info As New ControlsNodeInfo With {.SimpleName = ShortName, .ResourceName = ShortName, .ControlsScanID = Row.ControlsScanID, _
                                               .ArrayIndexOrCount = If(Row.IsArrayIndexOrCountNull, -1, Row.ArrayIndexOrCount), _
                                               .ProgID = If(Row.IsProgIDNull, "", Row.ProgID), .CompilerName = If(Row.IsCompilerNameNull, "", Row.CompilerName)}
        Dim Node As New clsLanguageGridRow(NodeType, MLProject, ShortName, Component, Info)
        Node.FullName = If(Row.IsFullNameNull, "", Row.FullName)
        Node.SortKey = If(Row.IsSortKeyNull, ShortName, Row.SortKey)
        Node.OriginalText = If(Row.IsOriginalTextNull, "", Row.OriginalText)
        If IsTranslatable(NodeType) Then
            Dim ResourceName As String = Nothing
            Dim Selected, Hidden, InProjectDB As Boolean
            ' The cache holds no string ID. GetStringID supplies it and fills ResourceName,
            ' Selected, Hidden and InProjectDB by reference.
            Node.StringId = GetStringID(MLProject, Component, Node.FullName, ResourceName, Selected, Hidden, InProjectDB, False, Node.OriginalText.Length = 0, False)
            ' The project store, not the cache, tells whether the property is selected.
            If InProjectDB Then Node.NodeType = If(Selected, NodeType Or enumNodeType.ntEnabledBit, NodeType And Not enumNodeType.ntEnabledBit)
            If Not String.IsNullOrEmpty(ResourceName) Then Info.ResourceName = ResourceName
            Node.IsHidden = Hidden
        ElseIf NodeType = enumNodeType.ntControl Then
            ' No component is at hand here, so the picture comes from the stored type name.
            Node.Image = If(tbc2.ToolboxPictureFromProgID(Info.ProgID), My.Resources.ImageResources.Control)
        ElseIf NodeType = enumNodeType.ntChildObject Then
            Node.ImageIndex = 87
        End If
        Return Node
    End Function

    ''' <summary>The controls tree of a project into its cache file, one row per grid row in tree order.</summary>
    Private Sub StoreControlsScanResults(ByVal MLProject As clsProject)
        Dim Table As ControlsScanResultsCache.ControlsScanResultsDataTable = MLProject.GetControlsScanResults()
        ' The table is emptied and refilled completely, with IDs starting at 0 and the root's
        ' children on level 1.
        Table.Clear()
        AddControlsScanRows(Table, MLProject.RootNodeControls.Nodes, 1, 0)
        MLProject.SaveControlsScanResults()
    End Sub

    ''' <summary>
    ''' Numbers rows in pre-order and returns the next free ID. For children A (with A1 and A2) and
    ''' B of the root, A gets 0, A1 1, A2 2 and B 3, and the call returns 4.
    ''' </summary>
    Private Function AddControlsScanRows(ByVal Table As ControlsScanResultsCache.ControlsScanResultsDataTable, ByVal Nodes As TreeGridNodeCollection, ByVal Level As Integer, ByVal NextID As Integer) As Integer
        For Each Node As clsLanguageGridRow In Nodes
            Dim Info As ControlsNodeInfo = TryCast(Node.AssociatedObject, ControlsNodeInfo)
            Dim XamlNode As clsXamlNode = TryCast(Node, clsXamlNode)
            ' XPath is stored only for XAML rows. A row without ControlsNodeInfo is stored with an
            ' empty type name and compiler name and -1 as index.
            Table.AddControlsScanResultsRow(NextID, Node.ComponentName, If(Node.FullName, ""), Node.Name, If(XamlNode Is Nothing, "", XamlNode.XPath), _
                                            If(Info Is Nothing, "", Info.ProgID), Node.OriginalText, Node.SortKey, CInt(Node.NodeType), Node.IsExpanded, Level, _
                                            If(Info Is Nothing, -1, Info.ArrayIndexOrCount), If(Info Is Nothing, "", Info.CompilerName))
            ' The ID is written back, so the grid row knows its cache row.
            If Info IsNot Nothing Then Info.ControlsScanID = NextID
            NextID = AddControlsScanRows(Table, Node.Nodes, Level + 1, NextID + 1)
        Next
        Return NextID
    End Function

    ''' <summary>The expand state of the controls rows into the cache, for the next restore.</summary>
    Private Sub StoreControlsExpandStatus(ByVal MLProject As clsProject)
        ' Only the Expanded column of rows already cached is updated. Leaf rows, and rows whose
        ' key is no longer in the grid, keep their stored value, and nothing is saved when the
        ' cache is empty.
        If MLProject.RootNodeControls Is Nothing Then Exit Sub
        Dim Table As ControlsScanResultsCache.ControlsScanResultsDataTable = MLProject.GetControlsScanResults()
        If Table.Count = 0 Then Exit Sub
        Dim Status As New Dictionary(Of String, Boolean)
        CollectExpandStatus(MLProject.RootNodeControls.Nodes, Status)
        For Each Row As ControlsScanResultsCache.ControlsScanResultsRow In Table
            Dim IsExpanded As Boolean
            If Not Row.IsComponentNull AndAlso Not Row.IsFullNameNull AndAlso Status.TryGetValue(Row.Component & "|" & Row.FullName, IsExpanded) Then Row.Expanded = IsExpanded
        Next
        MLProject.SaveControlsScanResults()
    End Sub

    Private Sub CollectExpandStatus(ByVal Nodes As TreeGridNodeCollection, ByVal Status As Dictionary(Of String, Boolean))
        For Each Node As clsLanguageGridRow In Nodes
            ' Only rows with children are recorded, since leaves cannot be expanded. When two rows
            ' share a key, the later one in tree order wins.
            If Node.Nodes.Count > 0 Then
                Status(Node.ComponentName & "|" & Node.FullName) = Node.IsExpanded
                CollectExpandStatus(Node.Nodes, Status)
            End If
        Next
    End Sub

    Private Sub ApplyExpandStatus(ByVal Nodes As TreeGridNodeCollection, ByVal Status As Dictionary(Of String, Boolean))
        For Each Node As clsLanguageGridRow In Nodes
            Dim IsExpanded As Boolean
            ' Recursion goes only into rows whose key was recorded, so the subtree of an
            ' unrecorded row keeps its state.
            If Node.Nodes.Count > 0 AndAlso Status.TryGetValue(Node.ComponentName & "|" & Node.FullName, IsExpanded) Then
                If IsExpanded Then Node.Expand() Else Node.Collapse()
                ApplyExpandStatus(Node.Nodes, Status)
            End If
        Next
    End Sub

#End Region

#Region "HTML scan"

    ''' <summary>All pages and user controls of a web project (after the controls of web.config).</summary>
    Private Sub ScanHtml(ByVal MLProject As clsProject)
        Log("ScanHtml()")
        oDte.ExecuteCommand("File.SaveAll", "")
        Tabber.SelectedIndex = CInt(enumTabNumbers.tnControls)
        ' The total is one step per component with a designer; each one takes its step in the loop
        ' below, ignored ones included.
        InitProgressBar(MLProject.FormsAndControls.WithDesignerCount, String.Format(ml_string(1637, "Scanning HTML: {0}"), MLProject.ProjectName))
        Try
            ' BulkUpdate stays on for the whole scan and is switched off in the Finally, also when
            ' the scan fails.
            MLProject.TranslationStore.BulkUpdate = True
            tgvControls.SuspendRenumbering()
            MLProject.RootNodeControls.ClearNodes()
            ' After the tree is cleared, the controls of web.config come in before any page.
            HtmlParser.ScanWebConfig(MLProject)
            For Each foc As clsFormOrControl In MLProject.FormsAndControls.WithDesigner
                If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then
                    IgnoreControlsSingleComponent(foc)
                Else
                    ScanSingleHtmlFile(foc)
                End If
                IncrementProgressBar()
            Next
            SortAndExpandHtml(MLProject)
        Finally
            MLProject.TranslationStore.BulkUpdate = False
            tgvControls.ResumeRenumbering()
            MLProject.ProjectInfo.SaveProperties()
        End Try
    End Sub

    Private Sub SortAndExpandHtml(ByVal MLProject As clsProject)
        MLProject.RootNodeControls.Collapse()
        MLProject.RootNodeControls.Nodes.Sort(AddressOf MLProject.SortControls)
        If AddInSettings.FlatPropertiesList Then MakeFlatPropertiesList3(MLProject.RootNodeControls.Nodes, True)
        MLProject.RootNodeControls.Expand()
        ' Restores from the entry that StoreHtmlExpandStatusAndOriginalText last put into
        ' mHtmlScanResults for this project. ScanHtml does not fill that entry itself, so a full
        ' scan restores the state kept before the last single-page rescan, if there was one.
        If AddInSettings.CacheAdditionalInformation Then RestoreHtmlExpandStatus(MLProject)
    End Sub

    ''' <summary>
    ''' One page or user control: its component row in the controls grid, refilled from the page.
    ''' </summary>
    Private Function ScanSingleHtmlFile(ByVal foc As clsFormOrControl) As clsLanguageGridRow
        Log("ScanSingleHtmlFile() for " & foc.InternalName)
        Dim ComponentNode As clsLanguageGridRow = FindOrCreateEmptyComponentNodeInControlsTree(foc.MLProject, foc.InternalName)
        ' Sorts by the full internal name with its extension, unlike an ignored component, which
        ' sorts without it.
        ComponentNode.SortKey = foc.InternalName
        Select Case foc.UiType
            Case enumFormOrControl.WebControl : SetComponentNodeImageControls(ComponentNode, "System.Web.UI.UserControl")
            Case enumFormOrControl.MasterPage : SetComponentNodeImageControls(ComponentNode, "System.Web.UI.MasterPage")
            Case Else : SetComponentNodeImageControls(ComponentNode, "System.Web.UI.Page")
        End Select
        ComponentNode.Collapse()
        ' A new set per page, so the "#n" suffixes are counted within one page, not across the
        ' project.
        AddHtmlRows(foc, ComponentNode, HtmlParser.ScanHtmlFile(foc), New HashSet(Of String))
        Return ComponentNode
    End Function

    ''' <summary>
    ''' Rows for the child nodes of a page node, nested as the nodes are. A text gets its string ID
    ''' as a control property does: the stored one, else a new one holding the text in the original
    ''' language. It is enabled when its tag has a meta:resourcekey, hidden when marked MLHIDE or
    ''' hidden in the store. A full name already taken in the page gets a "#n" suffix.
    ''' </summary>
    Private Sub AddHtmlRows(ByVal foc As clsFormOrControl, ByVal ParentRow As clsLanguageGridRow, ByVal Parent As HtmlStringInfo, ByVal Names As HashSet(Of String))
        For Each hsi As HtmlStringInfo In Parent.ChildNodes
            Dim IsTag As Boolean = hsi.AspNodeType = enumAspNodeType.AspTag OrElse hsi.AspNodeType = enumAspNodeType.Template
            ' A tag or template is named by its id attribute, or by its tag when it has no id; an
            ' attribute by the attribute name. When both are empty, the node type's enum name is
            ' used.
            Dim Name As String = If(IsTag, If(String.IsNullOrEmpty(hsi.TagIdAttribute), hsi.Tag, hsi.TagIdAttribute), hsi.AttributeName)
            If String.IsNullOrEmpty(Name) Then Name = hsi.AspNodeType.ToString()
            ' Directly under the component row the name is the full name. Deeper down the parent's
            ' full name is prefixed: attribute "Text" of tag "lblTitle" inside "pnlMain" gives
            ' "pnlMain.lblTitle.Text".
            Dim FullName As String = If(ParentRow.NodeType = enumNodeType.ntComponent, Name, ParentRow.FullName & "." & Name)
            Dim n As Integer = 1
            ' Add fails on a name already in the set. A second "pnlMain.Label1" becomes
            ' "pnlMain.Label1#2", a third "#3", and children of the second continue from
            ' "pnlMain.Label1#2".
            Do While Not Names.Add(If(n = 1, FullName, FullName & "#" & n))
                n += 1
            Loop
            If n > 1 Then FullName &= "#" & n
            ' Nodes that are no string or have an empty text become inert tag rows. They still get
            ' a row, so the nesting below them is kept.
            Dim Translatable As Boolean = hsi.StringType <> enumHtmlStringType.NotString AndAlso Not String.IsNullOrEmpty(hsi.Text)
            Dim NodeType As enumNodeType = enumNodeType.ntAspInertTag
            ' An inferred attribute and a tag text get different disabled types, and the enabled
            ' bit is added when the tag has a resource key.
            If Translatable Then NodeType = If(hsi.AspNodeType = enumAspNodeType.InferredAttribute, enumNodeType.ntAspTagInferredTextDisabled, enumNodeType.ntAspTagDisabled) Or If(hsi.ResourceKeyPresent, enumNodeType.ntEnabledBit, 0)
            Dim Row As New clsLanguageGridRow(NodeType, foc.MLProject, Name, foc.InternalName, hsi)
            Row.FullName = FullName
            Row.OriginalText = If(hsi.Text, "")
            If Translatable Then
                Dim ResourceName As String = hsi.ResourceName
                Dim Selected, Hidden, InProjectDB As Boolean
                Row.StringId = modDbUtil.GetStringID(foc.MLProject, foc.InternalName, FullName, ResourceName, Selected, Hidden, InProjectDB, False, False, False)
                ' A new property with its text is made only when the store lacks the full name and
                ' an original language is defined; otherwise the ID from GetStringID stays.
                If Not InProjectDB AndAlso foc.MLProject.OriginalLanguageDefined Then Row.StringId = modDbUtil.NewPropertyWithString(foc.MLProject, foc.InternalName, FullName, hsi.ResourceName, hsi.Text, foc)
                Row.IsHidden = Hidden OrElse hsi.StringType = enumHtmlStringType.Hidden
            End If
            ParentRow.Nodes.Add(Row)
            ' Recursion uses the new row as parent, even for inert tags, with the same set of
            ' names.
            AddHtmlRows(foc, Row, hsi, Names)
        Next
    End Sub

    ''' <summary>A single page again, with the expand state and texts of the other rows kept.</summary>
    Private Function RescanSingleHtmlFile(ByVal foc As clsFormOrControl, ByVal Progress As enumProgress) As clsLanguageGridRow
        Dim MLProject As clsProject = foc.MLProject
        Dim ComponentNode As clsLanguageGridRow
        If Progress = enumProgress.WithProgress Then InitProgressBar(1, String.Format(ml_string(1637, "Scanning HTML: {0}"), foc.InternalName))
        ' The state is stored before the scan changes the rows, and SortAndExpandHtml restores it
        ' from there.
        If AddInSettings.CacheAdditionalInformation Then StoreHtmlExpandStatusAndOriginalText(MLProject)
        Try
            tgvControls.SuspendRenumbering()
            ' web.config is read again on each single-page rescan too.
            HtmlParser.ScanWebConfig(MLProject)
            ComponentNode = ScanSingleHtmlFile(foc)
            SortAndExpandHtml(MLProject)
        Finally
            tgvControls.ResumeRenumbering()
            MLProject.ProjectInfo.SaveProperties()
        End Try
        ' One step, matching the total of 1 set above.
        If Progress = enumProgress.WithProgress Then IncrementProgressBar()
        Return ComponentNode
    End Function

    ''' <summary>
    ''' Expand state of the HTML rows before a rescan; also their texts and the language each page
    ''' was shown in, for a page shown in a translation holds no original texts.
    ''' </summary>
    Private Sub StoreHtmlExpandStatusAndOriginalText(ByVal MLProject As clsProject)
        If MLProject.RootNodeControls Is Nothing Then Exit Sub
        Dim Cache As New HtmlScanResultsCache
        StoreHtmlRows(Cache.HtmlScanResults, MLProject, MLProject.RootNodeControls.Nodes)
        mHtmlScanResults(MLProject) = Cache
    End Sub

    Private Sub StoreHtmlRows(ByVal Table As HtmlScanResultsCache.HtmlScanResultsDataTable, ByVal MLProject As clsProject, ByVal Nodes As TreeGridNodeCollection)
        For Each Node As clsLanguageGridRow In Nodes
            Dim Key As String = Node.ComponentName & "|" & Node.FullName
            ' Only the first row with a given key is stored. Every row is stored, leaves included,
            ' because their texts are kept as well.
            If Table.FindByNodeName(Key) Is Nothing Then
                Dim foc As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(Node.ComponentName)
                ' The language is Nothing when no form or control has this component name or none
                ' is shown in a language. RestoreHtmlRows then finds a null language and keeps the
                ' scanned text.
                Dim Language As String = If(foc Is Nothing OrElse foc.CurrentLanguage Is Nothing, Nothing, foc.CurrentLanguage.IetfTag)
                Table.AddHtmlScanResultsRow(Key, Node.IsExpanded, Node.OriginalText, Language)
            End If
            StoreHtmlRows(Table, MLProject, Node.Nodes)
        Next
    End Sub

    Private Sub RestoreHtmlExpandStatus(ByVal MLProject As clsProject)
        Dim Cache As HtmlScanResultsCache = Nothing
        If mHtmlScanResults.TryGetValue(MLProject, Cache) Then RestoreHtmlRows(Cache.HtmlScanResults, MLProject, MLProject.RootNodeControls.Nodes)
    End Sub

    Private Sub RestoreHtmlRows(ByVal Table As HtmlScanResultsCache.HtmlScanResultsDataTable, ByVal MLProject As clsProject, ByVal Nodes As TreeGridNodeCollection)
        For Each Node As clsLanguageGridRow In Nodes
            Dim Row As HtmlScanResultsCache.HtmlScanResultsRow = Table.FindByNodeName(Node.ComponentName & "|" & Node.FullName)
            If Row IsNot Nothing Then
                ' A stored expanded state expands the row; a stored collapsed state changes
                ' nothing.
                If Row.Expanded Then Node.Expand()
                ' The page was shown in a translation: its original text is the one from before.
                If IsTranslatable(Node.NodeType) AndAlso Not Row.IsCurrentLanguageNull AndAlso Not Row.IsOriginalTextNull _
                        AndAlso Not MLProject.IsOriginalLanguage(Row.CurrentLanguage) Then Node.OriginalText = Row.OriginalText
            End If
            RestoreHtmlRows(Table, MLProject, Node.Nodes)
        Next
    End Sub

#End Region

#Region "Source code scan"

    ''' <summary>
    ''' The strings of one code file into the source grid (and the source scan cache): ml_string
    ''' calls enabled, other literals disabled, named resources with the ID of their resource.
    ''' Strings of InitializeComponent and ml_UpdateControls are left out. Returns the component
    ''' row, Nothing when the file has no strings.
    ''' </summary>
    Private Function ScanSourceCodeSingleComponent(ByVal cf As clsFile, ByVal ProgressSteps As Integer) As clsLanguageGridRow
        Dim MLProject As clsProject = cf.MLProject
        Dim ModuleName As String = cf.InternalName
        Log("ScanSourceCodeSingleComponent() for " & ModuleName)

        ' The component row is found or made first, so the Return for ignored modules below still
        ' leaves a row in the grid.
        Dim ComponentNode As clsLanguageGridRow = FindOrCreateEmptyComponentNodeInSourceTree(MLProject, ModuleName)
        ComponentNode.AssociatedObject = New SourceNodeInfo()
        Dim ssrDataTable As SourceScanResultsCache.SourceScanResultsDataTable = Nothing
        Dim NextID As Integer = 0
        ' Cache rows of this module are removed before the rescan. NextID continues after the
        ' highest ID left: rows 0 to 7 of other modules give 8, and an empty cache starts at 0.
        If AddInSettings.CacheAdditionalInformation Then
            ssrDataTable = MLProject.GetSourceScanResults()
            ' Quotes are doubled for the filter expression: a module named O'Brien.vb gives
            ' 'O''Brien.vb'. Select returns an array, so rows can be removed while it is walked.
            For Each Row As SourceScanResultsCache.SourceScanResultsRow In ssrDataTable.Select("ModuleName = '" & Replace(ModuleName, "'", "''") & "'")
                ssrDataTable.Rows.Remove(Row)
            Next
            For Each Row As SourceScanResultsCache.SourceScanResultsRow In ssrDataTable
                NextID = Math.Max(NextID, Row.SourceScanID + 1)
            Next
        End If

        ' An ignored module keeps its row with no children and no cache rows, and it skips the
        ' empty-row removal at the end.
        If MLProject.ProjectInfo.IsIgnoredModule(ModuleName) Then
            ComponentNode.IsHidden = AddInSettings.HideIgnoredModules
            Return ComponentNode
        End If

        Dim Functions As FunctionsInProjectItem = Nothing
        ' The project's map is keyed by the lower-cased full path. When it has no entry, a map is
        ' made from the project item for this scan only and is not stored.
        If MLProject.FunctionsInSourceFiles IsNot Nothing Then MLProject.FunctionsInSourceFiles.TryGetValue(cf.FullPath.ToLower, Functions)
        If Functions Is Nothing Then Functions = CreateFunctionNameMap(cf.Pit)

        Dim Parser As New clsSourceParser(cf.ProgLang, MLProject.MlHideCommentString)
        Using View As New TextViewWrapper(cf.Pit)
            If View.TextDoc Is Nothing Then
                Log("{0} cannot be opened", ModuleName)
            Else
                Dim Attributes As Wintellect.PowerCollections.OrderedMultiDictionary(Of Integer, CodeAttribute) = Nothing
                ' Attributes are collected only for Visual Basic and C# files; for other languages
                ' the parser gets Nothing.
                If cf.ProgLang = enumProgrammingLanguage.clVisualBasic OrElse cf.ProgLang = enumProgrammingLanguage.clCSharp Then Attributes = GetAttributesMap(cf.Pit)
                Parser.Parse(New MyCodeBuffer(View, 1, Math.Max(1, View.LineCount())), MLProject, cf, True, Attributes)
            End If
        End Using

        ' With 45 strings and 10 steps, StepEvery is 4, so the bar moves at strings 4, 8, … 44.
        ' With 3 strings, 3 \ 10 = 0 is raised to 1, so every string moves it. The inner Max
        ' guards against 0 steps.
        Dim StepEvery As Integer = Math.Max(1, Parser.SubStrings.Count \ Math.Max(1, ProgressSteps))
        Dim Counter As Integer = 0
        For Each ss As SubStringInfo In Parser.SubStrings
            Counter += 1
            If Counter Mod StepEvery = 0 Then IncrementProgressBar()
            Dim Line As Integer = ss.InnerLine
            ' Strings on lines within any blocked range, both ends included, get no row.
            If Functions.Blocked.Any(Function(b) Line >= b.StartLine AndAlso Line <= b.EndLine) Then Continue For

            Dim Text As String = ss.Text
            Dim StringID As Integer = ss.StringId
            Dim NamedResource As String = Nothing
            Dim NodeType As enumNodeType
            If ss.IsNamedResource Then
                NodeType = enumNodeType.ntNamedResourceEnabled
                NamedResource = ss.NamedResource.ResourceName
                Text = ss.NamedResource.Text
                ' A named resource takes its text and ID from its resource row, so the ID written
                ' in the code is not used. When no row matches, the ID is -1 but the type stays
                ' enabled.
                StringID = NamedResourceStringID(MLProject, ss.NamedResource)
            ElseIf ss.IsAttribute Then
                NodeType = If(StringID = -1, enumNodeType.ntAttributeStringDisabled, enumNodeType.ntAttributeStringEnabled)
            Else
                NodeType = If(StringID = -1, enumNodeType.ntSourceCodeStringDisabled, enumNodeType.ntSourceCodeStringEnabled)
            End If
            ' Only IDs written in the source are made sure of in the store; named resources
            ' already have theirs.
            If StringID <> -1 AndAlso Not ss.IsNamedResource Then EnsureStringID(MLProject, StringID, Text)

            ' The code element (class, function ...) the string is in, by the lines they start on.
            Dim CodeElement As String = ""
            Dim RelativeLine As Integer = -1
            ' The loop stops at the first element starting after the string's line, so it keeps
            ' the last element starting at or before that line. This relies on Functions being
            ' ordered by start line.
            For Each Element As KeyValuePair(Of Integer, String) In Functions.Functions
                If Element.Key > Line Then Exit For
                CodeElement = Element.Value
                RelativeLine = Line - Element.Key
            Next
            Dim NodeText As String
            If CodeElement.Length = 0 Then
                NodeText = String.Format(ml_string(1211, "Line {0}"), Line)
            ElseIf RelativeLine <= 0 Then
                NodeText = CodeElement
            Else
                NodeText = String.Format("{0}+{1}", CodeElement, RelativeLine)
            End If

            Dim Info As New SourceNodeInfo With {.LineNumber = Line, .IndexOnLine = ss.IndexOnLine, .StartOfStatement = ss.StartOfStatement, _
                                                 .EndOfStatement = ss.EndOfStatement, .FunctionName = CodeElement, .RelativeLineNumber = RelativeLine}
            Dim Row As New clsLanguageGridRow(NodeType, MLProject, NodeText, ModuleName, Info)
            ComponentNode.Nodes.Add(Row)
            Row.OriginalText = Text
            Row.StringId = StringID
            Row.IsVerbatim = ss.IsVerbatim
            Row.FullName = NamedResource
            Row.IsHidden = ss.IsHiddenLine
            Row.IsHiddenBlock = ss.IsHiddenBlock
            Row.SortKey = String.Format("{0}_{1}_{2:D5}_{3:D5}", MLProject.ProjectName, ModuleName, Line, ss.IndexOnLine)

            ' Cache rows are written only when caching is on; ssrDataTable is Nothing otherwise.
            If ssrDataTable IsNot Nothing Then
                Info.SourceScanID = NextID
                Dim CacheRow As SourceScanResultsCache.SourceScanResultsRow = ssrDataTable.AddSourceScanResultsRow(NextID, ModuleName, Line, ss.InnerChar, StringID, Text, _
                        ss.IsHiddenLine, ss.IndexOnLine, ss.StartOfStatement, ss.EndOfStatement, ss.IsVerbatim, ss.IsHiddenBlock, CodeElement, RelativeLine, NamedResource)
                ' The typed row is first added with plain values, then -1 and Nothing are turned
                ' into database nulls.
                If StringID = -1 Then CacheRow.SetStringIDNull()
                If NamedResource Is Nothing Then CacheRow.SetNamedResourceNull()
                NextID += 1
            End If
        Next

        ' A file without strings leaves no row in the source grid, and the caller gets Nothing.
        If ComponentNode.Nodes.Count = 0 Then
            MLProject.RootNodeSource.Nodes.Remove(ComponentNode)
            Return Nothing
        End If
        ' The component is hidden only when every string row under it is hidden.
        ComponentNode.IsHidden = ComponentNode.Nodes.Cast(Of clsLanguageGridRow).All(Function(n) n.IsHidden)
        Return ComponentNode
    End Function

    ''' <summary>
    ''' An ID written in the source (ml_string) that the project store lacks is added, with the
    ''' text as its original text.
    ''' </summary>
    Private Sub EnsureStringID(ByVal MLProject As clsProject, ByVal StringID As Integer, ByVal Text As String)
        ' A read-only store is left as it is, and the ID is used anyway.
        If MLProject.TranslationStore.IsReadOnly Then Exit Sub
        If MLProject.TranslationStore.GetStringID(StringID) Is Nothing Then
            Log("Adding new StringID {0} to project database", StringID)
            MLProject.TranslationStore.NewStringID(StringID)
        End If
        ' A text already stored for the original language is not changed here;
        ' CheckForModifiedTexts deals with changed texts.
        If MLProject.OriginalLanguageDefined AndAlso MLProject.TranslationStore.TranslationForIDAndLang(StringID, MLProject.OriginalIetfTag) Is Nothing Then
            MLProject.StoreText(StringID, MLProject.OriginalLanguage, Text, ITranslation.enumTranslationStatus.tsOriginalText)
        End If
    End Sub

    ''' <summary>The string ID of a named resource: that of its row in the additional resources.</summary>
    Private Function NamedResourceStringID(ByVal MLProject As clsProject, ByVal Resource As clsResourceString) As Integer
        For Each foc As clsFormOrControl In MLProject.FormsAndControls.GlobalResources
            ' Files are matched by full path, ignoring case. The first global resource file with a
            ' property of that name gives the ID; -1 when none has one.
            If String.Equals(foc.MainFile.FullPath, Resource.ResourceFile.FileName, StringComparison.OrdinalIgnoreCase) Then
                Dim Prop As IControlProperty = MLProject.ProjectInfo.FindProperty(foc.InternalName, Resource.ResourceName)
                If Prop IsNot Nothing Then Return Prop.StringID
            End If
        Next
        Return -1
    End Function

    ''' <summary>One code file again (its code elements anew), sorted into the source grid.</summary>
    Private Function RescanSourceSingleComponent(ByVal cf As clsFile) As clsLanguageGridRow
        Dim MLProject As clsProject = cf.MLProject
        Dim ComponentNode As clsLanguageGridRow
        ' The main file of a resource file is no code.
        If Not cf.CodeFile Then Return Nothing
        Tabber.SelectedIndex = CInt(enumTabNumbers.tnSource)
        InitProgressBar(10, String.Format(ml_string(238, "Scanning Source Code: {0}"), cf.InternalName))
        ' The function map is rebuilt here only when the project keeps such maps; otherwise
        ' ScanSourceCodeSingleComponent makes a temporary one itself.
        If MLProject.FunctionsInSourceFiles IsNot Nothing Then MLProject.FunctionsInSourceFiles(cf.FullPath.ToLower) = CreateFunctionNameMap(cf.Pit)
        Try
            MLProject.TranslationStore.BulkUpdate = True
            tgvSource.SuspendRenumbering()
            ' Ten progress steps, matching the total of 10 set above.
            ComponentNode = ScanSourceCodeSingleComponent(cf, 10)
            If AddInSettings.CacheAdditionalInformation Then MLProject.SaveSourceScanResults()
            ' All components of the source tree are sorted again, but only the rescanned one is
            ' expanded fully.
            MLProject.RootNodeSource.Nodes.Sort(AddressOf MLProject.SortSource)
            If ComponentNode IsNot Nothing Then tgvSource.ExpandAll(ComponentNode)
        Finally
            MLProject.TranslationStore.BulkUpdate = False
            tgvSource.ResumeRenumbering()
        End Try
        Return ComponentNode
    End Function

#End Region

#Region "Additional resources"

    ''' <summary>The strings of the project's global resource files into the resources grid.</summary>
    Private Sub ScanAdditionalResourceFiles(ByVal MLProject As clsProject)
        Log("ScanAdditionalResourceFiles()")
        Dim Resources As List(Of clsFormOrControl) = MLProject.FormsAndControls.GlobalResources
        ' One progress step per resource file.
        InitProgressBar(Resources.Count, ml_string(1335, "Additional resources"))
        Try
            tgvResources.SuspendRenumbering()
            MLProject.RootNodeResources.ClearNodes()
            For Each foc As clsFormOrControl In Resources
                ScanAdditionalResourceFile(foc)
                IncrementProgressBar()
            Next
            MLProject.RootNodeResources.Nodes.Sort(AddressOf MLProject.SortSource)
            ' The resource tree is shown fully expanded after each full scan.
            tgvResources.ExpandAll(MLProject.RootNodeResources)
        Finally
            tgvResources.ResumeRenumbering()
        End Try
        MLProject.ProjectInfo.SaveProperties()
    End Sub

    ''' <summary>
    ''' A row per string of the resx file (with its comment); a string met for the first time is
    ''' entered as property of the file with its text as original text.
    ''' </summary>
    Private Sub ScanAdditionalResourceFile(ByVal foc As clsFormOrControl)
        Dim MLProject As clsProject = foc.MLProject
        Dim CompName As String = foc.InternalName
        Dim ComponentNode As clsLanguageGridRow = FindOrCreateEmptyComponentNodeInResourcesTree(MLProject, CompName)
        If MLProject.ProjectInfo.IsIgnoredModule(CompName) Then
            ' An ignored file keeps an empty row, hidden when the settings hide ignored modules.
            ComponentNode.IsHidden = AddInSettings.HideIgnoredModules
            Exit Sub
        End If
        Dim FileName As String = foc.MainFile.FullPath
        ' A file missing on disk leaves its row empty.
        If Not File.Exists(FileName) Then Exit Sub
        Using Reader As New ResXResourceReader(FileName, MLProject.TypeResolver)
            Reader.BasePath = Path.GetDirectoryName(FileName)
            ' With data nodes the values are not converted while enumerating, and each entry's
            ' comment is available. GetValue below converts one entry at a time.
            Reader.UseResXDataNodes = True
            For Each Entry As DictionaryEntry In Reader
                Dim DataNode As ResXDataNode = DirectCast(Entry.Value, ResXDataNode)
                Dim Text As String
                Try
                    ' A value that is not a string, or fails to convert, gives Nothing, and its
                    ' entry gets no row.
                    Text = TryCast(DataNode.GetValue(MLProject.TypeResolver), String)
                Catch ex As Exception
                    Text = Nothing
                End Try
                If Text Is Nothing Then Continue For
                Dim Key As String = CStr(Entry.Key)
                ' The resx key serves both as full name and as resource name, and GetStringID may
                ' replace the resource name.
                Dim ResourceName As String = Key
                Dim Selected, Hidden, InProjectDB As Boolean
                Dim StringID As Integer = GetStringID(MLProject, CompName, Key, ResourceName, Selected, Hidden, InProjectDB, False, Text.Length = 0, False)
                ' Only non-empty texts become new properties. Selected is set, so a new entry
                ' starts enabled.
                If Not InProjectDB AndAlso MLProject.OriginalLanguageDefined AndAlso Text.Length > 0 Then
                    StringID = NewPropertyWithString(MLProject, CompName, Key, Key, Text, foc)
                    Selected = True
                    ' The file is written again from the store, with the comment of the string ID.
                    If Not String.IsNullOrEmpty(DataNode.Comment) AndAlso String.IsNullOrEmpty(MLProject.TranslationStore.GetStringID(StringID).Comment) Then MLProject.TranslationStore.SetComment(StringID, DataNode.Comment)
                End If
                ' The row is enabled only when the property is selected and has a valid string ID.
                Dim NodeType As enumNodeType = If(Selected AndAlso StringID <> -1, enumNodeType.ntAdditionalResourceEnabled, enumNodeType.ntAdditionalResourceDisabled)
                Dim Node As New clsLanguageGridRow(NodeType, MLProject, Key, CompName)
                ComponentNode.Nodes.Add(Node)
                Node.SortKey = Key
                Node.OriginalText = Text
                Node.StringId = StringID
                Node.Comment = If(DataNode.Comment, "")
                Node.IsHidden = Hidden
            Next
        End Using
    End Sub

    ''' <summary>The string entries of a resx file by name.</summary>
    Private Function ReadResxStrings(ByVal FileName As String, ByVal MLProject As clsProject) As Dictionary(Of String, String)
        Dim Texts As New Dictionary(Of String, String)
        Using Reader As New ResXResourceReader(FileName, MLProject.TypeResolver)
            Reader.BasePath = Path.GetDirectoryName(FileName)
            For Each Entry As DictionaryEntry In Reader
                ' Only string values are kept, and a repeated key keeps its last value. Without
                ' data nodes, every value is converted while it is read.
                If TypeOf Entry.Value Is String Then Texts(CStr(Entry.Key)) = CStr(Entry.Value)
            Next
        End Using
        Return Texts
    End Function

    ''' <summary>
    ''' Translations of the named resources found in the language files beside their resource file
    ''' (e.g. Strings.de-DE.resx) come into the project store where it has none.
    ''' </summary>
    Private Sub ImportNamedResources(ByVal MLProject As clsProject)
        For Each foc As clsFormOrControl In MLProject.FormsAndControls.GlobalResources
            ' Ignored files are skipped, and so is the original language below.
            If MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then Continue For
            Dim BaseName As String = Path.Combine(Path.GetDirectoryName(foc.MainFile.FullPath), Path.GetFileNameWithoutExtension(foc.MainFile.FullPath))
            For Each mci As MyCultureInfo In MLProject.Languages
                If MLProject.IsOriginalLanguage(mci) Then Continue For
                Dim FileName As String = BaseName & "." & mci.IetfTag & ".resx"
                ' The IETF tag is tried first, then the culture name; when neither file exists the
                ' language is skipped.
                If Not File.Exists(FileName) Then FileName = BaseName & "." & mci.CultureInfo.Name & ".resx"
                If Not File.Exists(FileName) Then Continue For
                For Each Entry As KeyValuePair(Of String, String) In ReadResxStrings(FileName, MLProject)
                    Dim Prop As IControlProperty = MLProject.ProjectInfo.FindProperty(foc.InternalName, Entry.Key)
                    ' Only entries whose name is a known property of the file with a valid string
                    ' ID are imported.
                    If Prop Is Nothing OrElse Prop.StringID = -1 Then Continue For
                    ' An existing translation is never overwritten by the import.
                    If MLProject.TranslationStore.TranslationForIDAndLang(Prop.StringID, mci.IetfTag) IsNot Nothing Then Continue For
                    ' A Cancelled answer ends the whole import, not only this file.
                    If MLProject.StoreText(Prop.StringID, mci, Entry.Value, ITranslation.enumTranslationStatus.tsImportedLocalization) = ITranslationStore.AddTranslationStatus.Cancelled Then Exit Sub
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Translations of the controls from the language resx files of the selected forms (e.g.
    ''' Form1.de-DE.resx, made with a localizable form), matched by resource name.
    ''' </summary>
    Private Sub ImportLocalResxForWindowsForms(ByVal MLProject As clsProject, ByVal Languages As MyCultureInfoCollection)
        For Each foc As clsFormOrControl In MLProject.FormsAndControls.WithDesignerSelected
            Dim ComponentNode As clsLanguageGridRow = FindComponentNodeInControlsTree(MLProject, foc.InternalName)
            ' Only selected forms whose component row is in the controls grid and that are not
            ' ignored are imported.
            If ComponentNode Is Nothing OrElse MLProject.ProjectInfo.IsIgnoredModule(foc.InternalName) Then Continue For
            Dim Nodes As New List(Of clsLanguageGridRow)
            ' The translatable rows are collected once per form and matched against each language
            ' file in turn.
            GetTranslatableNodes(ComponentNode.Nodes, Nodes)
            Dim BaseName As String = Path.Combine(Path.GetDirectoryName(foc.MainPit.FileNames(0)), Path.GetFileNameWithoutExtension(foc.InternalName))
            For Each mci As MyCultureInfo In Languages
                ' Only the culture name is tried here, e.g. de-DE.
                Dim FileName As String = BaseName & "." & mci.CultureInfo.Name & ".resx"
                If MLProject.IsOriginalLanguage(mci) OrElse Not File.Exists(FileName) Then Continue For
                Log(String.Format(ml_string(1406, "Importing strings from {0}"), FileName))
                Dim Texts As Dictionary(Of String, String) = ReadResxStrings(FileName, MLProject)
                For Each Node As clsLanguageGridRow In Nodes
                    Dim Info As ControlsNodeInfo = TryCast(Node.AssociatedObject, ControlsNodeInfo)
                    Dim Text As String = Nothing
                    ' Rows without ControlsNodeInfo, without a string ID or resource name, or
                    ' whose resource name is absent from the file are skipped.
                    If Info Is Nothing OrElse Node.StringId = -1 OrElse Info.ResourceName Is Nothing OrElse Not Texts.TryGetValue(Info.ResourceName, Text) Then Continue For
                    ' Here StoreText is called without first looking for an existing translation.
                    ' A Cancelled answer ends the whole import.
                    If MLProject.StoreText(Node.StringId, mci, Text, ITranslation.enumTranslationStatus.tsImportedLocalization) = ITranslationStore.AddTranslationStatus.Cancelled Then Exit Sub
                Next
            Next
        Next
    End Sub

#End Region

#Region "After a scan"

    ''' <summary>
    ''' Texts changed in the project since they were stored: the new text becomes the original
    ''' text, the translations of the old one are out of date and the old text is kept in the
    ''' comment ("Previous text:", removed by CheckPreviousTextComment once all are updated).
    ''' </summary>
    Private Sub CheckForModifiedTexts(ByVal MLProject As clsProject)
        ' Nothing is compared when the store is read-only or no original language is set.
        If MLProject.TranslationStore.IsReadOnly OrElse Not MLProject.OriginalLanguageDefined Then Exit Sub
        Dim Checked As New HashSet(Of Integer)
        For Each Node As clsLanguageGridRow In GetEnabledNodesForProjectAllGrids(MLProject)
            Dim NewText As String = Node.OriginalText
            ' Each string ID is checked once, with the first enabled row in the grids that has a
            ' non-empty text; later rows sharing the ID are skipped.
            If String.IsNullOrEmpty(NewText) OrElse Not Checked.Add(Node.StringId) Then Continue For
            Dim foc As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(Node.ComponentName)
            ' A page or form shown in a translation (alternative support) holds no original texts.
            If foc IsNot Nothing AndAlso foc.CurrentLanguage IsNot Nothing AndAlso Not MLProject.IsOriginalLanguage(foc.CurrentLanguage) Then Continue For
            Dim Original As ITranslation = MLProject.TranslationStore.TranslationForIDAndLang(Node.StringId, MLProject.OriginalIetfTag)
            ' A missing original text is simply stored; no translation is marked.
            If Original Is Nothing Then
                MLProject.StoreText(Node.StringId, MLProject.OriginalLanguage, NewText, ITranslation.enumTranslationStatus.tsOriginalText)
            ElseIf Original.Text <> NewText Then
                Dim OldText As String = Original.Text
                Log("Text of string {0} changed from ""{1}"" to ""{2}""", Node.StringId, OldText, NewText)
                MLProject.StoreText(Node.StringId, MLProject.OriginalLanguage, NewText, ITranslation.enumTranslationStatus.tsOriginalText)
                Dim Translated As Boolean = False
                ' The list is copied, as statuses are changed while it is walked.
                For Each t As ITranslation In MLProject.TranslationStore.TranslationsForID(Node.StringId).ToList()
                    If MLProject.IsOriginalLanguage(t.IetfTag) Then Continue For
                    Translated = True
                    ' Each translation other than the original is marked out of date, and its
                    ' language is marked dirty so StoreDirtyResources writes it again.
                    If t.Status <> ITranslation.enumTranslationStatus.tsOutOfDate Then MLProject.TranslationStore.SetTranslationStatus(t, ITranslation.enumTranslationStatus.tsOutOfDate)
                    If foc IsNot Nothing Then foc.SetDirtyLanguage(t.IetfTag)
                Next
                Dim sID As IStringID = MLProject.TranslationStore.GetStringID(Node.StringId)
                ' The comment is extended only when at least one translation exists. An empty
                ' comment with old text "Save" becomes "Previous text: Save" after the Trim.
                If Translated AndAlso sID IsNot Nothing Then
                    MLProject.TranslationStore.SetComment(sID, (If(sID.Comment, "") & " Previous text: " & OldText).Trim())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resource rows whose string the code reads by name (named resources in the source grid) are
    ''' marked required; the others lose the mark.
    ''' </summary>
    Private Sub MarkRequiredResources(ByVal MLProject As clsProject)
        ' Collects the IDs of enabled named resources in the source grid, then sets or clears the
        ' required bit on every translatable resource row.
        Dim Used As New HashSet(Of Integer)
        Dim SourceNodes As New List(Of clsLanguageGridRow)
        GetTranslatableNodes(MLProject.RootNodeSource.Nodes, SourceNodes)
        For Each Node As clsLanguageGridRow In SourceNodes
            If IsNamedResourceEnabled(Node.NodeType) AndAlso Node.StringId <> -1 Then Used.Add(Node.StringId)
        Next
        Dim ResourceNodes As New List(Of clsLanguageGridRow)
        GetTranslatableNodes(MLProject.RootNodeResources.Nodes, ResourceNodes)
        For Each Node As clsLanguageGridRow In ResourceNodes
            If Node.StringId <> -1 AndAlso Used.Contains(Node.StringId) Then
                Node.NodeType = Node.NodeType Or enumNodeType.ntRequiredBit
            Else
                Node.NodeType = Node.NodeType And Not enumNodeType.ntRequiredBit
            End If
        Next
    End Sub

    ''' <summary>Hidden rows are shown in the grids as the settings ask.</summary>
    Private Sub SetHiddenStateOfNodes()
        tgvControls.ShowHiddenNodes = AddInSettings.ShowHiddenProperties
        tgvSource.ShowHiddenNodes = AddInSettings.ShowHiddenProperties
        tgvResources.ShowHiddenNodes = AddInSettings.ShowHiddenProperties
    End Sub

    ''' <summary>
    ''' The translations that changed (the dirty languages of each form, control or resource file)
    ''' are written to its resource files: language resx files, the .rc files of a native project.
    ''' </summary>
    Private Sub StoreDirtyResources(ByVal MLProject As clsProject, ByVal WithProgress As Boolean)
        ' Components count as dirty when they have dirty languages or deleted resources; with
        ' none, nothing is written.
        Dim Dirty As List(Of clsFormOrControl) = MLProject.FormsAndControls.Where(Function(f) f.AnyDirtyLanguages OrElse f.AnyDeletedResources).ToList()
        If Dirty.Count = 0 Then Exit Sub
        Log("StoreDirtyResources() for {0} component(s)", Dirty.Count)
        ' A native project writes all its strings to the .rc files at once and clears the dirty
        ' marks of every dirty component.
        If Not MLProject.ManagedCode Then
            MLProject.RcUtil.ExportRcStrings()
            For Each foc As clsFormOrControl In Dirty
                foc.ClearAllDirtyLanguages()
                foc.ClearDeletedResources()
            Next
            Exit Sub
        End If

        If WithProgress Then
            ShowProgressBar()
            ' The total is the number of dirty languages over all dirty components, one step per
            ' language.
            InitProgressBar(Dirty.Sum(Function(f) f.DirtyLanguages.Count), ml_string(338, "Exporting"))
        End If
        ' The list of the project's resx items is built once and passed to every AddResx call.
        Dim ResxPitArray As New clsProjectItemArray(MLProject.Project, clsProjectItemArray.enumFilter.OnlyResX)
        For Each foc As clsFormOrControl In Dirty
            Dim DirName As String = Path.GetDirectoryName(foc.MainPit.FileNames(0))
            Dim IsWindow As Boolean = foc.UiType = enumFormOrControl.Window
            ' Read before the loop, because the loop clears each dirty language as it goes.
            Dim OriginalDirty As Boolean = foc.DirtyLanguages.Contains(MLProject.OriginalIetfTag)
            ' Copied with ToList, since ClearDirtyLanguage changes the set while it is walked.
            For Each IetfTag As String In foc.DirtyLanguages.ToList()
                Dim mci As MyCultureInfo = MLProject.Languages.GetByIetfTag(IetfTag)
                If mci IsNot Nothing Then
                    Dim FileName As String
                    ' A global resource file "Strings.resx" gives "Strings.de-DE.resx" by IETF
                    ' tag. A web page "Default.aspx" gives
                    ' "App_LocalResources\Default.aspx.de-DE.resx", keeping the extension. A form
                    ' "Form1.vb" gives "Form1.de-DE.resx" by culture name.
                    If foc.UiType = enumFormOrControl.GlobalResourceFile Then
                        FileName = Path.Combine(DirName, Path.GetFileNameWithoutExtension(foc.InternalName) & "." & IetfTag & ".resx")
                    ElseIf MLProject.WebProject Then
                        FileName = Path.Combine(DirName, "App_LocalResources", Path.GetFileName(foc.InternalName) & "." & mci.CultureInfo.Name & ".resx")
                        ' The App_LocalResources folder is created when it does not yet exist.
                        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
                    Else
                        FileName = Path.Combine(DirName, Path.GetFileNameWithoutExtension(foc.InternalName) & "." & mci.CultureInfo.Name & ".resx")
                    End If
                    Log("Exporting to " & FileName)
                    ' The file is added to the project only when the export reports success.
                    If MLProject.ResXUtil.ExportToResxSingleCulture(FileName, foc.InternalName, IetfTag, False, foc.DeletedResources) Then
                        If MLProject.WebProject Then
                            MLProject.ResXUtil.AddResxToProjectItems(ResxPitArray, MLProject.Project.ProjectItems, False, FileName, False, foc.UiType <> enumFormOrControl.GlobalResourceFile)
                        Else
                            MLProject.ResXUtil.AddResxToProject(ResxPitArray, foc.MainPit, IsWindow, FileName, False, foc.UiType <> enumFormOrControl.GlobalResourceFile)
                        End If
                    End If
                End If
                ' Cleared even when the tag names no language of the project, so an unknown tag
                ' does not stay dirty.
                foc.ClearDirtyLanguage(IetfTag)
                If WithProgress Then IncrementProgressBar()
            Next
            ' The neutral file of a global resource file is written again when resources were
            ' deleted or the original language was dirty.
            If (foc.AnyDeletedResources OrElse OriginalDirty) AndAlso foc.UiType = enumFormOrControl.GlobalResourceFile Then
                ' Resources deleted in the grid leave the neutral file too; it takes new current texts
                ' (the original language), as the scan reads them there.
                MLProject.ResXUtil.ExportToResxSingleCulture(foc.MainFile.FullPath, foc.InternalName, "", False, foc.DeletedResources)
            End If
            ' Deleted resources are cleared after all languages are written, since every export
            ' above needs the list.
            foc.ClearDeletedResources()
        Next
        If WithProgress Then ShowProjectsList()
    End Sub

    ''' <summary>
    ''' Projects of the old database format called the MlString function without underscore: the
    ''' calls (and the function) in the code files become ml_string.
    ''' </summary>
    Private Sub UpdateMlStringToUseUnderscore(ByVal MLProject As clsProject)
        ' Static, so the regex is built once per instance. The lookbehind keeps "xmlstring(" out,
        ' the lookahead needs an opening bracket after optional spaces, and IgnoreCase also
        ' catches "MlString (". "Me.mlstring(" matches because the dot is no word character.
        Static OldCall As New Regex("(?<![\w])mlstring(?=\s*\()", RegexOptions.IgnoreCase)
        For Each Pit As ProjectItem In New clsProjectItemArray(MLProject.Project, clsProjectItemArray.enumFilter.WithFileCodeModel)
            Using View As New TextViewWrapper(Pit)
                If View.TextDoc IsNot Nothing Then
                    Dim Text As String = View.FullText
                    ' Only files that hold an old call are rewritten and saved.
                    If OldCall.IsMatch(Text) Then
                        Log("Updating the ml_string calls in {0}", Pit.Name)
                        View.FullText = OldCall.Replace(Text, "ml_string")
                        View.SaveConditional()
                    End If
                End If
            End Using
        Next
    End Sub

#End Region

#Region "Refresh menu and grid commands"

    Private Sub tsbRefreshMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles tsbRefreshMenu.DropDownOpening
        Try
            Dim Pit As ProjectItem = Nothing
            ' Fills Pit and MenuCommandProject by reference. The click handlers of the menu work
            ' on the MenuCommandProject set here, and their items are disabled when it is Nothing.
            GetCurrentProjectItemAndProject(Pit, MenuCommandProject)
            Dim ProjectOK As Boolean = MenuCommandProject IsNot Nothing
            Dim ProjectName As String = If(ProjectOK, String.Format("({0})", MenuCommandProject.ProjectName), ml_string(1658, "(Current project)"))
            ' Rescanning all projects needs at least one active project.
            tsmiFullRescanAllProjects.Enabled = ActiveProjects.Count > 0
            For Each Item As ToolStripMenuItem In New ToolStripMenuItem() {tsmiFullRescanCurrentProject, tsmiRescanControlsCurrentProject, tsmiRescanSourceCodeCurrentProject, _
                                                                           tsmiRescanAdditionalResourcesCurrentProject, tsmiRescanSelectedComponents}
                ' The project name is shown in the shortcut column of each item for the current
                ' project.
                Item.ShortcutKeyDisplayString = ProjectName
                Item.Enabled = ProjectOK
            Next
            ' Additional resources are the resx files of .NET projects.
            tsmiRescanAdditionalResourcesCurrentProject.Enabled = ProjectOK AndAlso MenuCommandProject.ManagedCode
            ' The current component is the active document, when it belongs to an active project.
            tsmiRescanCurrentComponent.Enabled = ProjectOK AndAlso Pit IsNot Nothing AndAlso MenuCommandProject.FormsAndControls.FindByProjectItem(Pit, True) IsNot Nothing
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiFullRescanAllProjects_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiFullRescanAllProjects.Click
        Try
            ' Both passes of the double scan rescan instead of restoring from the cache.
            DoubleScanAllProjects(enumScanRestore.Rescan, enumScanRestore.Rescan, True)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiFullRescanCurrentProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiFullRescanCurrentProject.Click
        Try
            Try
                ' Both stores are in bulk mode for the whole double scan; the Finally switches
                ' them back also on failure.
                MenuCommandProject.TranslationStore.BulkUpdate = True
                MenuCommandProject.ProjectInfo.BulkUpdate = True
                DoubleScan(MenuCommandProject, enumScanRestore.Rescan, enumScanRestore.Rescan, True)
            Finally
                MenuCommandProject.TranslationStore.BulkUpdate = False
                MenuCommandProject.ProjectInfo.BulkUpdate = False
            End Try
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiRescanControlsCurrentProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiRescanControlsCurrentProject.Click
        Try
            ' For a web project the controls are the pages, so the HTML scan runs instead of the
            ' designer scan.
            If MenuCommandProject.WebProject Then
                HtmlScanOnly(MenuCommandProject)
            Else
                ControlsScanOnly(MenuCommandProject)
            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiRescanSourceCodeCurrentProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiRescanSourceCodeCurrentProject.Click
        Try
            SourceScanOnly(MenuCommandProject)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiRescanAdditionalResourcesCurrentProject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiRescanAdditionalResourcesCurrentProject.Click
        Try
            AdditionalResourcesScanOnly(MenuCommandProject)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>The additional resource files of a project anew, with what follows a scan.</summary>
    Private Sub AdditionalResourcesScanOnly(ByVal MLProject As clsProject)
        ' The user interface stays disabled until the end. The forms and the resource map are set
        ' up before the scan, and the import runs after it, because it needs the properties the
        ' scan enters.
        CompareToResXMode = False
        EnableUserInterface(False, True)
        ShowProgressBar()
        Tabber.SelectedIndex = CInt(enumTabNumbers.tnResources)
        MLProject.InitialiseFormsAndControls()
        MLProject.CreateNamespaceResourceMap()
        ScanAdditionalResourceFiles(MLProject)
        ImportNamedResources(MLProject)
        ' Modified texts are checked before the required marks are set and the dirty languages are
        ' written.
        CheckForModifiedTexts(MLProject)
        MarkRequiredResources(MLProject)
        StoreDirtyResources(MLProject, True)
        ShowProjectsList()
        EnableUserInterface(True, True)
    End Sub

    Private Sub tsmiRescanCurrentComponent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiRescanCurrentComponent.Click
        Try
            RescanCurrentComponent()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub tsmiRescanSelectedComponents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiRescanSelectedComponents.Click
        Try
            RescanSelectedComponents(MenuCommandProject)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>The module of the row the context menu was opened on, rescanned.</summary>
    Private Sub cmiRescanThisModule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiRescanThisModule.Click
        Try
            If MouseClickNode IsNot Nothing Then RescanModule(MouseClickNode.MLProject, MouseClickNode.ComponentName, MouseClickGrid Is tgvResources)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The module of the row the context menu was opened on is ignored from now on, or no longer
    ''' ignored; it is rescanned either way.
    ''' </summary>
    Private Sub cmiIgnoreThisComponent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiIgnoreThisComponent.Click
        Try
            If MouseClickNode Is Nothing Then Exit Sub
            Dim MLProject As clsProject = MouseClickNode.MLProject
            Dim Name As String = MouseClickNode.ComponentName
            ' Toggles the "IgnoredModule:" attribute of the module and saves it before the rescan,
            ' so the rescan already sees the new state.
            MLProject.ProjectInfo.SetBooleanAttribute("IgnoredModule:" & Name, Not MLProject.ProjectInfo.IsIgnoredModule(Name))
            MLProject.ProjectInfo.SaveProperties()
            RescanModule(MLProject, Name, MouseClickGrid Is tgvResources)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' A form, control or code file (controls and source), or a resource file of the resources grid.
    ''' </summary>
    Private Sub RescanModule(ByVal MLProject As clsProject, ByVal ComponentName As String, ByVal ResourceFile As Boolean)
        ' A form or control from the controls or source grid goes to RescanSingleComponent. A
        ' resource file, or any row of the resources grid, is scanned here, and a name with no
        ' form or control is looked up as a code file.
        Dim foc As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(ComponentName)
        If foc IsNot Nothing AndAlso Not ResourceFile AndAlso foc.UiType <> enumFormOrControl.GlobalResourceFile Then
            RescanSingleComponent(foc)
            Exit Sub
        End If
        EnableUserInterface(False, True)
        ShowProgressBar()
        If foc IsNot Nothing Then
            InitProgressBar(1, ml_string(1335, "Additional resources"))
            Try
                tgvResources.SuspendRenumbering()
                ScanAdditionalResourceFile(foc)
                MLProject.RootNodeResources.Nodes.Sort(AddressOf MLProject.SortSource)
            Finally
                tgvResources.ResumeRenumbering()
            End Try
            MLProject.ProjectInfo.SaveProperties()
            ' Required marks are set again after the resource file was read anew.
            MarkRequiredResources(MLProject)
        Else
            ' A code file that belongs to no form or control.
            Dim cf As clsFile = MLProject.FormsAndControls.Files.FindByInternalName(ComponentName)
            ' A name matching no code file rescans nothing, but the checks below still run.
            If cf IsNot Nothing Then RescanSourceSingleComponent(cf)
        End If
        CheckForModifiedTexts(MLProject)
        StoreDirtyResources(MLProject, True)
        ShowProjectsList()
        EnableUserInterface(True, True)
    End Sub

#End Region

End Class
