''' <summary>
''' Lets the user merge string IDs whose original-language text is duplicated within one translation
''' store. MergeTranslations adds a column and toolbar button per active language, then
''' InitializeItems groups equal texts from the solution-level store and each project store into
''' tree nodes before the dialog is shown. The grid is virtual, so tgvMerge_CellValueNeeded computes
''' every cell from the clsMergeItem behind the row. Clicks in the target and arrow columns move
''' members between target, to-be-removed and plain translation states. On OK, each to-be-removed
''' member of a group that has a target is returned with NewStringID set to that target's ID.
''' </summary>
Friend Class frmMergeDuplicateStringIDs2
    Inherits System.Windows.Forms.Form

#Region "Private types and enumerations"
    ''' <summary>
    ''' The code uses these values as grid column indexes. Language columns are appended in
    ''' ActiveLanguages order starting at colLanguage, so column colLanguage + i shows
    ''' ActiveLanguages(i).
    ''' </summary>
    Private Enum enumMergeColumns
        colScope = 0
        colTarget
        colArrow
        colOriginal
        colComment
        colLanguage
    End Enum

#End Region

#Region "Private fields"
    ''' <summary>
    ''' Set by MergeTranslations before any InitializeItems call, which reads its Name to choose
    ''' which texts are compared.
    ''' </summary>
    Private mOriginalCulture As Globalization.CultureInfo
    ''' <summary>
    ''' Index of the first toolbar item added for a language; the items before it come from the
    ''' designer, and ShowHideAllLanguages starts its button loop here.
    ''' </summary>
    Private mFirstLanguageButton As Integer = 0
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Texts are translated once at construction and again whenever the runtime language changes;
    ''' the subscription is removed again on Disposed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Call ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' LanguageChanged is reached through the type name, so without this the event would keep
    ''' calling ml_UpdateControls on a disposed form.
    ''' </summary>
    Private Sub frmMergeDuplicateStringIDs2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
#End Region

#Region "Public methods"
    ''' <summary>
    ''' Used as the Comparison for List.Sort so that equal texts end up adjacent, which the grouping
    ''' loop in InitializeItems depends on.
    ''' </summary>
    Private Shared Function CompareTranslationByText(x As ITranslation, y As ITranslation) As Integer
        ' Sort and compare the texts in original language
        Return String.Compare(x.Text, y.Text)
    End Function

    ''' <summary>
    ''' ResultList is only assigned when the dialog returns OK; on any other result the caller's
    ''' variable keeps its previous value.
    ''' </summary>
    Public Function MergeTranslations(OriginalCulture As Globalization.CultureInfo,
                                      ByRef ResultList As IList(Of clsMergeItem)) As System.Windows.Forms.DialogResult
        Dim Result As DialogResult = DialogResult.Cancel

        mOriginalCulture = OriginalCulture

        ' Read before any language button is appended, so the count equals the index the first
        ' language button will get.
        mFirstLanguageButton = tsToolbar.Items.Count

        colTarget.ImageUnchecked = My.Resources.ImageResources.RadioButtonUnchecked
        colTarget.ImageChecked = My.Resources.ImageResources.RadioButtonChecked
        colArrow.ImageChecked = My.Resources.ImageResources.CheckedLeftArrow
        colArrow.ImageFalse = My.Resources.ImageResources.UncheckedDisabled
        ' Clicks in both image columns are handled in tgvMerge_CellContentClick.
        colTarget.RaiseClickEvent = True
        colArrow.RaiseClickEvent = True

        ' First, populate our grid with the languages
        For Each lang As MyCultureInfo In ActiveLanguages
            ' One read-only column per active language, added after the designer columns;
            ' tgvMerge_CellValueNeeded and tsToolbar_ItemClicked both rely on this order.
            Dim NewTranslationColumn As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
            NewTranslationColumn.FillWeight = 100.0F
            NewTranslationColumn.Resizable = DataGridViewTriState.True
            NewTranslationColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            NewTranslationColumn.HeaderText = lang.CultureInfo.DisplayName
            NewTranslationColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            NewTranslationColumn.ReadOnly = True   'prevents in-place editing
            tgvMerge.Columns.Add(NewTranslationColumn)

            'add new button on toobar
            Dim tsb_NewButton As New ToolStripButton()
            tsb_NewButton.DisplayStyle = ToolStripItemDisplayStyle.Text
            ' tsToolbar_ItemClicked finds the column by comparing this text with each culture
            ' Name, for example "de-DE".
            tsb_NewButton.Text = lang.CultureInfo.Name
            tsb_NewButton.ToolTipText = String.Format("Show the language column :{0}", lang.CultureInfo.DisplayName)
            ' Checked matches the column's starting visibility, since new columns are visible.
            tsb_NewButton.Checked = True
            tsb_NewButton.CheckOnClick = True
            tsToolbar.Items.Add(tsb_NewButton)
        Next

        ' Initialize controls
        If SolutionLevelTS IsNot Nothing Then
            ' The solution-level store is scanned first, with "Solution" as the scope shown in the
            ' scope column.
            Call InitializeItems(SolutionLevelTS, "Solution")
        End If
        For Each proj In ActiveProjects
            ' Projects stored as SolutionLevelXML are skipped; each other project's store is
            ' scanned with its project name as the scope.
            If proj.ProjectStorage <> enumProjectStorage.SolutionLevelXML Then
                InitializeItems(proj.TranslationStore, proj.ProjectName)
            End If
        Next
        ' Syncs the optional columns with the starting checked state of their toolbar buttons.
        colScope.Visible = tsbScope.Checked
        colComment.Visible = tsbComment.Checked
        ' Modal; the merge result below is only built after the user closes the dialog.
        Result = ShowDialog()

        If Result = DialogResult.OK Then
            ' Compose result list
            ResultList = New List(Of clsMergeItem)
            ' Each top-level node is one group built from a single store, so a target and the IDs
            ' merged into it always come from the same store.
            For Each groupnode As TreeGridViewVirtual.TreeGridNode In tgvMerge.Nodes
                ' -1 means no target was chosen; such a group adds nothing to the result.
                Dim TargetID As Integer = -1

                ' Get the target for the group node
                For Each Node As TreeGridViewVirtual.TreeGridNode In groupnode.Nodes
                    Dim Item As clsMergeItem = TryCast(Node, clsMergeItem)
                    If Item.NodeType = clsMergeItem.MergeItemType.mitTarget Then
                        TargetID = Item.Translation.ID
                        ' The first target found wins; the click handler keeps at most one target
                        ' per group.
                        Exit For
                    End If
                Next

                ' Add all the "to be removed" items to the result list and set them their "new ID"
                If TargetID <> -1 Then
                    For Each Node As TreeGridViewVirtual.TreeGridNode In groupnode.Nodes
                        Dim Item As clsMergeItem = TryCast(Node, clsMergeItem)
                        If Item.NodeType = clsMergeItem.MergeItemType.mitToBeRemoved Then
                            ' Example: a group with IDs 12 (target), 15 (to be removed) and 20
                            ' (translation) adds only the item for 15, with NewStringID 12; ID 20
                            ' is left unchanged.
                            Item.NewStringID = TargetID
                            ResultList.Add(Item)
                        End If
                    Next
                End If
            Next
        End If

        Return Result
    End Function
#End Region

#Region "Private methods"
    ''' <summary>
    ''' Walks the text-sorted list and compares each entry with the one before. Example: texts
    ''' Cancel(3), Cancel(9), Cancel(14), OK(5): ID 3 only resets the group; ID 9 creates the group
    ''' and adds 3 and 9; ID 14 joins the existing group; OK differs, so the group is closed. Texts
    ''' that occur once never produce a node.
    ''' </summary>
    Private Sub InitializeItems(ByVal ts As ITranslationStore, ByVal Scope As String)
        ' Sort translations for text
        ' Code will not work if translations are sorted for string ID.
        Dim translations As New List(Of ITranslation)(ts.TranslationsForLang(mOriginalCulture.Name, ITranslationStore.SortTranslations.stNone))

        ' Default sort order is for translation ID.
        translations.Sort(AddressOf CompareTranslationByText)

        Dim PreviousTranslation As ITranslation = Nothing
        Dim GroupNode As clsMergeItem = Nothing
        Dim Node As clsMergeItem = Nothing
        For Each translation As ITranslation In translations
            ' The first entry of the list has no predecessor and always takes the reset branch.
            If PreviousTranslation IsNot Nothing AndAlso translation.Text = PreviousTranslation.Text Then
                ' We got a new translation
                If GroupNode Is Nothing Then
                    ' The group row carries the text and the store; the earlier duplicate is only
                    ' added here, because on its own pass it had no equal predecessor.
                    GroupNode = New clsMergeItem(PreviousTranslation.Text, Scope, ts)
                    GroupNode.Expand()
                    tgvMerge.Nodes.Add(GroupNode)
                    Node = New clsMergeItem(PreviousTranslation, Scope, ts)
                    ' Members start as mitNoTarget, so their arrow cells ignore clicks until a
                    ' target is chosen.
                    Node.NodeType = clsMergeItem.MergeItemType.mitNoTarget
                    GroupNode.Nodes.Add(Node)
                End If
                Node = New clsMergeItem(translation, Scope, ts)
                Node.NodeType = clsMergeItem.MergeItemType.mitNoTarget
                GroupNode.Nodes.Add(Node)
            Else
                ' We got a new text --> Reset it
                GroupNode = Nothing
            End If

            ' Save the previous values
            PreviousTranslation = translation
        Next
    End Sub

    ''' <summary>
    ''' The target column sets a single target per group; the arrow column toggles removal, but only
    ''' within a group that already has a target.
    ''' </summary>
    Private Sub tgvMerge_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tgvMerge.CellContentClick
        If e.ColumnIndex = enumMergeColumns.colTarget Then
            ' Target checkbox
            Dim pNode As clsMergeItem = tgvMerge.GetNodeForVirtualIndex(e.RowIndex)
            Select Case pNode.NodeType
                Case clsMergeItem.MergeItemType.mitToBeRemoved, clsMergeItem.MergeItemType.mitTranslation, clsMergeItem.MergeItemType.mitNoTarget
                    ' The parent's children include pNode itself, so it is reset with its siblings
                    ' and then made the target. Any earlier to-be-removed choices in the group are
                    ' cleared by this.
                    For Each Node As TreeGridViewVirtual.TreeGridNode In pNode.Parent.Nodes
                        Dim Item As clsMergeItem = TryCast(Node, clsMergeItem)
                        If Item IsNot Nothing Then
                            Item.NodeType = clsMergeItem.MergeItemType.mitTranslation
                        End If
                    Next
                    pNode.NodeType = clsMergeItem.MergeItemType.mitTarget
                    ' The whole grid is redrawn because every sibling row may have changed state.
                    tgvMerge.Invalidate()
                Case clsMergeItem.MergeItemType.mitTarget
                    ' No action on target 
                Case Else
                    Debug.Assert(False)
            End Select
        ElseIf e.ColumnIndex = enumMergeColumns.colArrow Then
            ' Change checkbox
            Dim pNode As clsMergeItem = tgvMerge.GetNodeForVirtualIndex(e.RowIndex)
            ' Only mitTranslation and mitToBeRemoved rows toggle; mitNoTarget rows stay inert
            ' until a target exists, and the target itself cannot be marked for removal.
            Select Case pNode.NodeType
                Case clsMergeItem.MergeItemType.mitToBeRemoved
                    pNode.NodeType = clsMergeItem.MergeItemType.mitTranslation
                    tgvMerge.InvalidateRow(e.RowIndex)
                Case clsMergeItem.MergeItemType.mitTranslation
                    ' See if we have a target node
                    Dim bHasToBeRemoved As Boolean = False
                    For Each Node As TreeGridViewVirtual.TreeGridNode In pNode.Parent.Nodes
                        Dim Item As clsMergeItem = TryCast(Node, clsMergeItem)
                        If Item IsNot Nothing AndAlso Item.NodeType = clsMergeItem.MergeItemType.mitTarget Then
                            bHasToBeRemoved = True
                            Exit For
                        End If
                    Next

                    If bHasToBeRemoved Then
                        pNode.NodeType = clsMergeItem.MergeItemType.mitToBeRemoved
                        tgvMerge.InvalidateRow(e.RowIndex)
                    End If
                Case clsMergeItem.MergeItemType.mitNoTarget
                    ' No action on items without target
                Case clsMergeItem.MergeItemType.mitTarget
                    ' No action on target nodes
                Case Else
                    Debug.Assert(False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The grid calls this for each visible cell, so values are always read fresh from the node and
    ''' its store rather than stored in the grid.
    ''' </summary>
    Private Sub tgvMerge_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles tgvMerge.CellValueNeeded
        Dim pNode As clsMergeItem = tgvMerge.GetNodeForVirtualIndex(e.RowIndex)

        If pNode IsNot Nothing Then
            ' Group rows show only scope and the shared original text; their checkbox cells stay
            ' blank.
            If pNode.NodeType = clsMergeItem.MergeItemType.mitGroup Then
                Select Case CType(e.ColumnIndex, enumMergeColumns)

                    Case enumMergeColumns.colScope
                        e.Value = pNode.Scope
                    Case enumMergeColumns.colTarget
                        e.Value = enumExtendedCheckboxValue.AlwaysBlank

                    Case enumMergeColumns.colArrow
                        e.Value = enumExtendedCheckboxValue.AlwaysBlank

                    Case enumMergeColumns.colOriginal
                        e.Value = pNode.OriginalText
                    Case Else
                        ' Normally, we should never come here!
                        Debug.Assert(False)
                End Select
            Else
                ' Get the string ID
                Dim StringID As Integer = pNode.Translation.ID

                Select Case CType(e.ColumnIndex, enumMergeColumns)
                    Case enumMergeColumns.colScope
                        e.Value = pNode.Scope
                    ' The target column shows checked only for the target; every other member
                    ' shows an unchecked radio button.
                    Case enumMergeColumns.colTarget
                        Select Case pNode.NodeType
                            Case clsMergeItem.MergeItemType.mitGroup
                                e.Value = enumExtendedCheckboxValue.AlwaysBlank
                            Case clsMergeItem.MergeItemType.mitTranslation, clsMergeItem.MergeItemType.mitToBeRemoved
                                e.Value = enumExtendedCheckboxValue.Unchecked
                            Case clsMergeItem.MergeItemType.mitTarget
                                e.Value = enumExtendedCheckboxValue.Checked
                            Case Else
                                e.Value = enumExtendedCheckboxValue.Unchecked
                        End Select
                    Case enumMergeColumns.colArrow
                        Select Case pNode.NodeType
                            Case clsMergeItem.MergeItemType.mitGroup
                                e.Value = enumExtendedCheckboxValue.AlwaysBlank
                            ' AlwaysFalse marks the arrow as not selectable, and colArrow then
                            ' shows the image set as ImageFalse.
                            Case clsMergeItem.MergeItemType.mitTarget, clsMergeItem.MergeItemType.mitNoTarget
                                e.Value = enumExtendedCheckboxValue.AlwaysFalse
                            Case clsMergeItem.MergeItemType.mitToBeRemoved
                                e.Value = enumExtendedCheckboxValue.Checked
                            Case Else
                                e.Value = enumExtendedCheckboxValue.Unchecked
                        End Select
                    Case enumMergeColumns.colOriginal
                        ' On member rows the original column shows the string ID; the shared text
                        ' is already on the group row.
                        e.Value = StringID
                    Case enumMergeColumns.colComment
                        e.Value = pNode.Comment
                    Case Else
                        ' Language column

                        Dim LanguageButtonIndex As Integer = e.ColumnIndex - enumMergeColumns.colLanguage
                        Dim lang As String = ActiveLanguages(LanguageButtonIndex).CultureInfo.Name

                        ' Looked up in the member's own store; if no translation exists, the cell
                        ' stays empty.
                        Dim pTranslation As ITranslation = pNode.TranslationStore.TranslationForIDAndLang(StringID, lang)
                        If pTranslation IsNot Nothing Then
                            e.Value = pTranslation.Text
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Header cells have row index -1. For the two image columns, the background and borders are
    ''' painted without the header content, and an image is centred over the cell.
    ''' </summary>
    Private Sub tgvMerge_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles tgvMerge.CellPainting
        ' Column painting of the arrows
        If e.RowIndex = -1 Then
            If e.ColumnIndex = enumMergeColumns.colTarget Then
                ' Draw the cell with exception to its content
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)

                ' Draw the header image
                e.Graphics.DrawImageUnscaled(My.Resources.MergeTarget, CInt(e.CellBounds.X + (e.CellBounds.Width / 2) - 8), CInt(e.CellBounds.Y + (e.CellBounds.Height / 2) - 8))
                ' Handled stops the grid from painting the header again over the image.
                e.Handled = True
            ElseIf e.ColumnIndex = enumMergeColumns.colArrow Then
                ' Draw the cell with exception to its content
                e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)

                ' Draw the header image
                e.Graphics.DrawImageUnscaled(My.Resources.MergeArrow, CInt(e.CellBounds.X + (e.CellBounds.Width / 2) - 8), CInt(e.CellBounds.Y + (e.CellBounds.Height / 2) - 8))
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub tgvMerge_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tgvMerge.SelectionChanged
        ' Selection is cleared on every change, so no row is ever shown as selected; interaction
        ' happens only through the image cells.
        tgvMerge.ClearSelection()
    End Sub

    Private Sub tsbScope_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbScope.Click
        ' Column visibility follows the button's Checked value as read in this handler.
        colScope.Visible = tsbScope.Checked
    End Sub

    Private Sub tsbComment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbComment.Click
        colComment.Visible = tsbComment.Checked
    End Sub

    ''' <summary>
    ''' Raised for every toolbar item; only a ToolStripButton whose text equals an active culture
    ''' Name changes a column.
    ''' </summary>
    Private Sub tsToolbar_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsToolbar.ItemClicked
        Dim language As ToolStripButton = TryCast(e.ClickedItem, System.Windows.Forms.ToolStripButton)

        ' check if one of the language buttons was pressed
        If language IsNot Nothing Then
            ' Find the language
            For iLang As Integer = 0 To ActiveLanguages.Count - 1
                Dim culture As MyCultureInfo = ActiveLanguages(iLang)

                If culture.CultureInfo.Name = e.ClickedItem.Text Then
                    Dim col As DataGridViewColumn = tgvMerge.Columns(enumMergeColumns.colLanguage + iLang)
                    ' The column is set to the opposite of the button's Checked value as read
                    ' here.
                    col.Visible = Not (language.Checked)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Language columns run from colLanguage to the last grid column, and language buttons from
    ''' mFirstLanguageButton to the last toolbar item.
    ''' </summary>
    Private Sub ShowHideAllLanguages(ShowColumns As Boolean)
        'show or hide for all the languages (aka columns/tool buttons)
        Dim language_columns_last As Integer = tgvMerge.Columns.Count

        Dim language_buttons_last As Integer = Me.tsToolbar.Items.Count

        For idx As Integer = CInt(enumMergeColumns.colLanguage) To language_columns_last - 1
            tgvMerge.Columns(idx).Visible = ShowColumns
        Next
        'set the button state (checked in tool bar) and spread function across multiple toolbar buttons if need be
        For idx As Integer = Me.mFirstLanguageButton To language_buttons_last - 1
            Dim btn = TryCast(Me.tsToolbar.Items(idx), System.Windows.Forms.ToolStripButton)

            ' TryCast yields Nothing for toolbar items that are not buttons, and those are
            ' skipped.
            If btn IsNot Nothing Then 'watch for other toolbar items
                btn.Checked = ShowColumns
            End If
        Next
    End Sub

    Private Sub tsbAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbAll.Click
        'show all the language columns (aka toolbar buttons) in the grid
        ShowHideAllLanguages(True)
    End Sub

    Private Sub tsbNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNone.Click
        ShowHideAllLanguages(False)
    End Sub
#End Region

#Region "Multi-lingual string support"
    ''' <summary>
    ''' Called from the constructor and from the LanguageChanged event; each text is fetched again
    ''' from MLString, with the given English text passed as its default. Language columns and
    ''' buttons keep their culture names and are not touched here.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        ' This translates the controls on the form

        Text = MLString.ml_string(1894, "Merge duplicate translations")
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btHelp.Text = MLString.ml_string(44, "Help")
        btMerge.Text = MLString.ml_string(1895, "Merge")
        colArrow.ToolTipText = MLString.ml_string(1899, "Select string IDs which will be replaced by the 'target' string ID.")
        colComment.HeaderText = MLString.ml_string(1103, "Comment")
        colOriginalText.HeaderText = MLString.ml_string(876, "Original Text")
        colScope.HeaderText = MLString.ml_string(1896, "Scope")
        colScope.ToolTipText = MLString.ml_string(1897, "Indicates the project name. ""Solution"" indicates that translations are stored as solution scope.")
        colTarget.ToolTipText = MLString.ml_string(1898, "Select the 'target' string ID to be used after merging.")
        tsbAll.Text = MLString.ml_string(123, "All")
        tsbAll.ToolTipText = MLString.ml_string(1904, "Show all language columns")
        tsbComment.Text = MLString.ml_string(1103, "Comment")
        tsbComment.ToolTipText = MLString.ml_string(1903, "Show the comment column")
        tsbNone.Text = MLString.ml_string(124, "None")
        tsbNone.ToolTipText = MLString.ml_string(1905, "Hide all language columns")
        tsbScope.Text = MLString.ml_string(1896, "Scope")
        tsbScope.ToolTipText = MLString.ml_string(1902, "Show the scope column")
        tslTitle.Text = MLString.ml_string(1900, "COLUMNS:")
        tslTitle.ToolTipText = MLString.ml_string(1901, "Use buttons on the toolbar to show and hide columns")
    End Sub

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btHelp.Click
        ' An exception from ShowHelp is shown in the error form instead of leaving the click
        ' handler.
        Try
            Call Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frm As New frmError
            Call frm.ShowError(ex, "Unhandled error")
        End Try
    End Sub
#End Region


End Class
