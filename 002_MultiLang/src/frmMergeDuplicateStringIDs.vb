' Shows a modal tree grid that groups translations with identical original-language text, lets the
' user choose which entry in each group survives, and returns the entries to be redirected to it.
' MergeTranslations builds one column per active language and fills the grid through
' InitializeItems, once per translation store. It then shows the form and, on OK, reads the
' rearranged tree. The grid is virtual: CellValueNeeded supplies every cell from the node behind a
' row. The four arrow buttons move or nest translation nodes and repaint only the rows they shift
' where they can.
Imports System.Globalization
Imports TreeGridViewVirtual

Friend Class frmMergeDuplicateStringIDs

    ''' <summary>
    ''' Set by MergeTranslations before any InitializeItems call, which reads its Name to fetch
    ''' original-language texts.
    ''' </summary>
    Private mOriginalCulture As CultureInfo

    ''' <summary>
    ''' Sort comparison that makes equal texts adjacent for InitializeItems. String.Compare without
    ''' options is culture-sensitive and case-sensitive.
    ''' </summary>
    Private Shared Function CompareTranslationByText(x As ITranslation, y As ITranslation) As Integer
        Return String.Compare(x.Text, y.Text)
    End Function

    ''' <summary>
    ''' ResultList is assigned only when the dialog ends with OK; on any other result the caller's
    ''' list is left as it was.
    ''' </summary>
    Public Function MergeTranslations(OriginalCulture As CultureInfo, ByRef ResultList As IList(Of clsMergeItem)) As DialogResult
        Dim Result As DialogResult = DialogResult.Cancel

        mOriginalCulture = OriginalCulture
        ' Language columns follow the two designer columns, so grid column index minus 2 is the
        ' index into ActiveLanguages that CellValueNeeded relies on.
        For Each lang As MyCultureInfo In ActiveLanguages
            Dim NewColumn As New DataGridViewTextBoxColumn
            NewColumn.FillWeight = 100
            NewColumn.Resizable = DataGridViewTriState.True
            NewColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            NewColumn.HeaderText = lang.CultureInfo.DisplayName
            NewColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            NewColumn.ReadOnly = True
            tgvMerge.Columns.Add(NewColumn)
        Next

        ' Add items from Solution-Level-TS to the list
        If SolutionLevelTS IsNot Nothing Then
            ' Solution-level entries get the scope "Solution"; project entries are labelled with
            ' their project name.
            InitializeItems(SolutionLevelTS, "Solution")
        End If

        ' Now do the same for the Project-Level items
        For Each Proj As clsProject In ActiveProjects
            ' Projects stored in the solution-level XML are skipped because their entries are
            ' already in SolutionLevelTS.
            If Not Proj.ProjectStorage = enumProjectStorage.SolutionLevelXML Then
                InitializeItems(Proj.TranslationStore, Proj.ProjectName)
            End If
        Next

        ' Blocks until the form closes, while the arrow buttons reshape the tree.
        Result = ShowDialog()

        ' Tree shape at this point: group node, then translation items, then items marked for
        ' removal beneath the item that survives.
        If Result = DialogResult.OK Then
            ' build and return a result list
            ResultList = New List(Of clsMergeItem)
            For Each n As TreeGridNode In tgvMerge.Nodes
                For Each ItemNode As TreeGridNode In n.Nodes
                    ' Only a translation item with children has been chosen as a merge target;
                    ' childless items are kept unchanged and not reported.
                    If ItemNode.HasChildren Then
                        Dim MergeItem As clsMergeItem = TryCast(ItemNode, clsMergeItem)
                        ' Every child takes the surviving item's ID. For example, survivor ID 17
                        ' with children 23 and 41 gives two result entries whose NewStringID is
                        ' 17.
                        Dim NewStringID As Integer = MergeItem.Translation.ID
                        For Each ChildNode As TreeGridNode In ItemNode.Nodes
                            Dim ChildMergeItem As clsMergeItem = TryCast(ChildNode, clsMergeItem)
                            ' The result list holds the child nodes themselves, so it also carries
                            ' each child's Translation and store.
                            ChildMergeItem.NewStringID = NewStringID
                            ResultList.Add(ChildMergeItem)
                        Next
                    End If
                Next
            Next
        End If
        ' The DialogResult is returned as is, so callers must check for OK before using
        ' ResultList.
        Return Result
    End Function

    Private Sub InitializeItems(ts As ITranslationStore, Scope As String)

        ' Fetched unsorted and then sorted by text here, so identical texts sit next to each other
        ' for the single pass below.
        Dim translations As New List(Of ITranslation)(ts.TranslationsForLang(mOriginalCulture.Name, ITranslationStore.SortTranslations.stNone))
        ' sort the list
        translations.Sort(AddressOf CompareTranslationByText)

        ' The pass compares each entry only with its predecessor. parentItem is non-null exactly
        ' while a run of equal texts is in progress.
        Dim previousTranslation As ITranslation = Nothing
        Dim parentItem As clsMergeItem = Nothing
        Dim activeItem As clsMergeItem = Nothing

        ' and start adding entries
        For Each aTranslation As ITranslation In translations
            If previousTranslation IsNot Nothing Then
                ' Texts A, B, B, B, C give one group "B" with three children. A and C appear
                ' nowhere, because only texts found at least twice create nodes.
                If aTranslation.Text = previousTranslation.Text Then
                    ' The first duplicate of a run creates the group and also adds the previous
                    ' entry, which was skipped when it was visited.
                    If parentItem Is Nothing Then
                        parentItem = New clsMergeItem(previousTranslation.Text, Scope, ts)
                        parentItem.Expand()
                        tgvMerge.Nodes.Add(parentItem)
                        ' activeItem is reassigned here and below but never read afterwards.
                        activeItem = New clsMergeItem(previousTranslation, Scope, ts)
                        parentItem.Nodes.Add(activeItem)
                    End If
                    ' Add to existing parent
                    activeItem = New clsMergeItem(aTranslation, Scope, ts)
                    ' Later duplicates in the same run join the group created for its first pair.
                    parentItem.Nodes.Add(activeItem)
                Else
                    ' not a duplicate item
                    parentItem = Nothing
                End If

            End If

            ' Also runs after a mismatch, so the next run starts comparing from this entry.
            previousTranslation = aTranslation
        Next
    End Sub

    ''' <summary>
    ''' Rows hold no stored values; each cell is resolved on demand from the node at that virtual
    ''' row index.
    ''' </summary>
    Private Sub tgvMerge_CellValueNeeded(sender As Object, e As DataGridViewCellValueEventArgs) Handles tgvMerge.CellValueNeeded
        Dim RelevantItem As clsMergeItem = CType(tgvMerge.GetNodeForVirtualIndex(e.RowIndex), clsMergeItem)
        If RelevantItem IsNot Nothing Then
            ' Group rows show the shared text in column 1. Translation and to-be-removed rows show
            ' the string ID there instead.
            If RelevantItem.NodeType = clsMergeItem.MergeItemType.mitGroup Then
                If e.ColumnIndex = 1 Then
                    e.Value = RelevantItem.OriginalText
                ElseIf e.ColumnIndex = 0 Then
                    e.Value = RelevantItem.Scope
                End If
            Else
                ' Language cells look up the same ID in the item's own store, so items from
                ' different projects read from their respective stores.
                Dim stringID As Integer = RelevantItem.Translation.ID
                If e.ColumnIndex = 1 Then
                    e.Value = stringID
                ElseIf e.ColumnIndex = 0 Then
                    e.Value = RelevantItem.Scope
                Else
                    ' Column 2 maps to ActiveLanguages(0), matching the order in which
                    ' MergeTranslations added the columns.
                    Dim langID As Integer = e.ColumnIndex - 2
                    Dim cultureName As String = ActiveLanguages(langID).CultureInfo.Name
                    Dim aTranslation As ITranslation = RelevantItem.TranslationStore.TranslationForIDAndLang(stringID, cultureName)
                    ' With no translation in that language, the cell stays empty.
                    If aTranslation IsNot Nothing Then
                        e.Value = aTranslation.Text
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps a translation item with its previous sibling inside its group; group rows and
    ''' to-be-removed rows are ignored.
    ''' </summary>
    Private Sub btUp_Click(sender As Object, e As EventArgs) Handles btUp.Click
        If tgvMerge.CurrentRow Is Nothing Then Exit Sub
        Dim currentIndex As Integer = tgvMerge.CurrentRow.Index
        ' Row 0 is always the first group node, so excluding it loses no movable item.
        If currentIndex > 0 Then
            Dim RelevantItem As clsMergeItem = CType(tgvMerge.GetNodeForVirtualIndex(currentIndex), clsMergeItem)
            If RelevantItem.NodeType = clsMergeItem.MergeItemType.mitTranslation Then
                Dim CurrPos As Integer = RelevantItem.Index
                Dim ParentNode As TreeGridNode = RelevantItem.Parent
                ' Position 0 is already first in its group.
                If CurrPos > 0 Then
                    ParentNode.Nodes.RemoveAt(CurrPos)
                    ParentNode.Nodes.Insert(CurrPos - 1, RelevantItem)
                    ' After the move, the item's new row is the lowest changed row. The item's own
                    ' children moved with it.
                    Dim fromIndex As Integer = RelevantItem.VirtualIndex
                    ' Previous sibling at row 4, item at row 5 with 2 children: the item goes to
                    ' 4, its children to 5 and 6, the sibling to 7, so rows 4 to 5+2 are
                    ' repainted. The upper bound is clamped to the last grid row.
                    For x As Integer = fromIndex To Math.Min(currentIndex + RelevantItem.Nodes.Count, tgvMerge.RowCount - 1)
                        tgvMerge.InvalidateRow(x)
                    Next

                    SelectNode(RelevantItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btUp_Click: swaps the item with its next sibling and repaints from its old row to
    ''' its new row plus its children.
    ''' </summary>
    Private Sub btDown_Click(sender As Object, e As EventArgs) Handles btDown.Click
        If tgvMerge.CurrentRow Is Nothing Then Exit Sub
        Dim currentIndex As Integer = tgvMerge.CurrentRow.Index
        If currentIndex > 0 Then
            Dim RelevantItem As clsMergeItem = CType(tgvMerge.GetNodeForVirtualIndex(currentIndex), clsMergeItem)
            If RelevantItem.NodeType = clsMergeItem.MergeItemType.mitTranslation Then
                Dim CurrPos As Integer = RelevantItem.Index
                Dim ParentNode As TreeGridNode = RelevantItem.Parent
                ' The last child of a group cannot move further down.
                If CurrPos < ParentNode.Nodes.Count - 1 Then
                    ParentNode.Nodes.RemoveAt(CurrPos)
                    ParentNode.Nodes.Insert(CurrPos + 1, RelevantItem)
                    Dim toIndex As Integer = RelevantItem.VirtualIndex
                    For x As Integer = currentIndex To Math.Min(toIndex + RelevantItem.Nodes.Count, tgvMerge.RowCount - 1)
                        tgvMerge.InvalidateRow(x)
                    Next

                    SelectNode(RelevantItem)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left undoes a nesting for a to-be-removed row, or gathers siblings under a translation row.
    ''' </summary>
    Private Sub btLeft_Click(sender As Object, e As EventArgs) Handles btLeft.Click
        If tgvMerge.CurrentRow Is Nothing Then Exit Sub
        Dim currentIndex As Integer = tgvMerge.CurrentRow.Index
        If currentIndex > 0 Then
            Dim RelevantItem As clsMergeItem = CType(tgvMerge.GetNodeForVirtualIndex(currentIndex), clsMergeItem)
            ' A to-be-removed node lives under a translation item, so it is re-inserted into the
            ' group directly after that item and becomes a normal translation again.
            If RelevantItem.NodeType = clsMergeItem.MergeItemType.mitToBeRemoved Then
                ' set back to translation status
                Dim ancestorNode As TreeGridNode = RelevantItem.Parent
                Dim ancestorNodeParent As TreeGridNode = ancestorNode.Parent
                Dim currentPos As Integer = RelevantItem.Index
                Dim ancestorPos As Integer = ancestorNode.Index
                ' Remove Node from ancestor
                ancestorNode.Nodes.RemoveAt(currentPos)
                ' add Node to Grandparent at ancestorpos+1
                ancestorNodeParent.Nodes.Insert(ancestorPos + 1, RelevantItem)
                ' The type changes after the move, and the repaint below covers the old row
                ' through the new row.
                RelevantItem.NodeType = clsMergeItem.MergeItemType.mitTranslation
                Dim fromIndex As Integer = RelevantItem.VirtualIndex
                For x As Integer = currentIndex To fromIndex
                    tgvMerge.InvalidateRow(x)
                Next
                SelectNode(RelevantItem)
            ElseIf RelevantItem.NodeType = clsMergeItem.MergeItemType.mitTranslation Then
                ' Every childless sibling is moved under this item as to-be-removed. Siblings that
                ' already have children are other merge targets and stay in place.
                Dim parentNode As TreeGridNode = RelevantItem.Parent
                Dim parentNodeChildCount As Integer = parentNode.Nodes.Count
                ' Insertion point for siblings after this item: behind its existing children. It
                ' drops to 0 once the loop passes the item, so earlier siblings go in front.
                Dim selfNodeChildcount As Integer = RelevantItem.Nodes.Count
                ' Walking backwards keeps RemoveAt from shifting unvisited indexes. Siblings A, B,
                ' Self(child X), C, D leave Self with children A, B, X, C, D, in the original
                ' order.
                For i As Integer = parentNodeChildCount - 1 To 0 Step -1
                    Dim aChildNode As TreeGridNode = parentNode.Nodes(i)
                    Dim aMergeNode As clsMergeItem = TryCast(aChildNode, clsMergeItem)
                    If aChildNode Is RelevantItem Then
                        selfNodeChildcount = 0
                    ElseIf aChildNode.HasChildren Then
                        Continue For
                    Else
                        parentNode.Nodes.RemoveAt(i)
                        RelevantItem.Nodes.Insert(selfNodeChildcount, aChildNode)
                        aMergeNode.NodeType = clsMergeItem.MergeItemType.mitToBeRemoved
                    End If
                Next
                RelevantItem.Expand()
                ' Many rows shift at once, so the whole grid is repainted instead of a row range.
                tgvMerge.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right nests a childless translation under its previous sibling, or releases all children of
    ''' a merge target.
    ''' </summary>
    Private Sub btRight_Click(sender As Object, e As EventArgs) Handles btRight.Click
        If tgvMerge.CurrentRow Is Nothing Then Exit Sub
        Dim currentIndex As Integer = tgvMerge.CurrentRow.Index
        If currentIndex > 0 Then
            Dim RelevantItem As clsMergeItem = CType(tgvMerge.GetNodeForVirtualIndex(currentIndex), clsMergeItem)
            If RelevantItem.NodeType = clsMergeItem.MergeItemType.mitTranslation Then
                If Not RelevantItem.HasChildren Then
                    Dim currentpos As Integer = RelevantItem.Index
                    Dim ParentNode As TreeGridNode = RelevantItem.Parent
                    ' The first item of a group has no previous sibling to nest under.
                    If currentpos > 0 Then
                        ' The previous sibling becomes the merge target. Its row, taken before the
                        ' removal, is where the repaint starts.
                        Dim NewParent As clsMergeItem = CType(ParentNode.Nodes(currentpos - 1), clsMergeItem)
                        Dim toIndex As Integer = NewParent.VirtualIndex
                        ParentNode.Nodes.RemoveAt(currentpos)
                        ' Add Node to NewParent
                        NewParent.Nodes.Add(RelevantItem)
                        NewParent.Expand()
                        ' The item is appended as the target's last child and is then reported as
                        ' a removal on OK.
                        RelevantItem.NodeType = clsMergeItem.MergeItemType.mitToBeRemoved
                        For x As Integer = toIndex To currentIndex
                            tgvMerge.InvalidateRow(x)
                        Next
                        SelectNode(RelevantItem)
                    End If

                Else
                    ' try to upgrade a child Node
                    Dim selfNodeChildcount As Integer = RelevantItem.Nodes.Count
                    ' Children are re-inserted as siblings directly after this item.
                    Dim TargetIndex = RelevantItem.Index + 1
                    Dim TargetNode = RelevantItem.Parent
                    ' asume that last child Node is a textentry
                    For i As Integer = selfNodeChildcount - 1 To 0 Step -1
                        ' Inserting each child at the same TargetIndex while walking backwards
                        ' keeps them in their original order.
                        Dim aChildNode As TreeGridNode = RelevantItem.Nodes(i)
                        Dim aMergeNode As clsMergeItem = TryCast(aChildNode, clsMergeItem)
                        RelevantItem.Nodes.RemoveAt(i)
                        TargetNode.Nodes.Insert(TargetIndex, aChildNode)
                        ' and change its type
                        aMergeNode.NodeType = clsMergeItem.MergeItemType.mitTranslation
                    Next
                    ' Every released child changes row, so the whole grid is repainted.
                    tgvMerge.Invalidate()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ancestors are expanded first so the node has a visible row. Otherwise its VirtualIndex could
    ''' not be scrolled to.
    ''' </summary>
    Private Sub SelectNode(Node As TreeGridNode)
        ' make node visible
        Node.ExpandParent()
        ' Clearing first leaves the moved node as the only selected row.
        tgvMerge.ClearSelection()
        Node.Selected = True
        ' Uses the node's row after the move, not the row that was current before it.
        EnsureRowVisible(tgvMerge, Node.VirtualIndex)
    End Sub

#Region "Multilanguage Functionality"

    ' Updates all the GUI elements
    ' MLHIDE
    Protected Overridable Sub ml_UpdateControls()
        ' Runs at construction and again on every LanguageChanged event, so captions follow the
        ' active UI language.
        Me.Text = MLString.ml_string(1894, "Merge duplicate translations")
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btMerge.Text = MLString.ml_string(1895, "Merge")
        colOriginalText.HeaderText = MLString.ml_string(876, "Original Text")
        colScope.HeaderText = MLString.ml_string(1896, "Scope")
    End Sub

#End Region

    ''' <summary>
    ''' The language handler is attached after InitializeComponent, because ml_UpdateControls
    ''' touches designer controls.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        ' MLHIDE
        ml_UpdateControls()
        ' Register update events triggered when language changes
        ' MLHIDE
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    ''' <summary>
    ''' Detaches the language handler so language changes no longer call into this form after it is
    ''' disposed.
    ''' </summary>
    Private Sub frmMergeDuplicateStringIDs_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' MLHIDE
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
