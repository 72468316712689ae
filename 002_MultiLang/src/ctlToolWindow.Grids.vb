Imports System.Text.RegularExpressions
Imports TreeGridViewVirtual

''' <summary>
''' The three translation grids of the tool window: cell values and edits, painting, the context
''' menus, the plus/minus menu, search, filter and go-to-line, and the changes of selection, hiding
''' and string IDs that reach the source code, the designers and the project store.
''' </summary>
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Status that the translation memory put into the cell being edited; tsUnknown when the user
    ''' typed the text.
    ''' </summary>
    Private mPendingEditStatus As ITranslation.enumTranslationStatus = ITranslation.enumTranslationStatus.tsUnknown

#Region "Cell values"

    ''' <summary>
    ''' The grids are virtual: a language column shows the row's translation of its string ID (or
    ''' the text of the fallback language, or the current text in the original language), a comment
    ''' column the comment of the string ID. The other columns format their text themselves.
    ''' </summary>
    Friend Sub tgv_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) _
        Handles tgvControls.CellValueNeeded, tgvSource.CellValueNeeded, tgvResources.CellValueNeeded
        Dim Grid As DataGridView = DirectCast(sender, DataGridView)
        Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, e.RowIndex), clsLanguageGridRow)
        If Node Is Nothing OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim Column As DataGridViewColumn = Grid.Columns(e.ColumnIndex)
        If TypeOf Column Is clsDgvLanguageTextColumn Then
            Dim Translation As ITranslation = Nothing
            Dim IsFallback As Boolean
            Dim Text As String = CellTranslation(Node, DirectCast(Column, clsDgvLanguageTextColumn).LanguageIetfTag, Translation, IsFallback)
            If Text IsNot Nothing AndAlso ShowsEscapes(Node) Then Text = Escape(Text, Node.MLProject.ProgrammingLanguage, Node.IsVerbatim)
            e.Value = Text
        ElseIf TypeOf Column Is clsDgvCommentColumn Then
            e.Value = NodeComment(Node)
        End If
    End Sub

    ''' <summary>
    ''' The text a language cell shows. Translation is the stored translation (Nothing when the
    ''' text is the current text or comes from the fallback language, then IsFallback is True).
    ''' Nothing when the row has no text in that language.
    ''' </summary>
    Friend Function CellTranslation(ByVal Node As clsLanguageGridRow, ByVal IetfTag As String, ByRef Translation As ITranslation, ByRef IsFallback As Boolean) As String
        Translation = Nothing
        IsFallback = False
        If Node.MLProject Is Nothing OrElse Not IsTranslatable(Node.NodeType) Then Return Nothing
        Dim p As clsProject = Node.MLProject
        Dim mci As MyCultureInfo = p.Languages.GetByIetfTag(IetfTag)
        If mci Is Nothing Then Return Nothing
        Dim Enabled As Boolean = IsEnabled(Node.NodeType) AndAlso Node.StringId <> -1
        If Enabled Then
            Translation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, IetfTag)
            If Translation IsNot Nothing Then Return Translation.Text
        End If
        If p.IsOriginalLanguage(IetfTag) Then Return Node.OriginalText
        If Enabled Then
            ' de-CH falls back on de, when the project has it; a chain ends after as many steps
            ' as the project has languages.
            Dim Tag As String = mci.FallbackIetfTagInProject(p)
            For i As Integer = 1 To p.Languages.Count
                If Tag.Length = 0 Then Exit For
                Dim t As ITranslation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, Tag)
                If t IsNot Nothing Then
                    IsFallback = True
                    Return t.Text
                End If
                Tag = p.Languages.GetByIetfTag(Tag).FallbackIetfTagInProject(p)
            Next
        End If
        Return Nothing
    End Function

    Private Function NodeComment(ByVal Node As clsLanguageGridRow) As String
        If Node.MLProject IsNot Nothing AndAlso IsEnabled(Node.NodeType) AndAlso Node.StringId <> -1 Then
            Dim sid As IStringID = Node.MLProject.TranslationStore.GetStringID(Node.StringId)
            If sid IsNot Nothing AndAlso Not String.IsNullOrEmpty(sid.Comment) Then Return sid.Comment
        End If
        Return Node.Comment
    End Function

    ''' <summary>
    ''' Texts of source code (and of every string of a native project) are shown and edited with
    ''' escape sequences when the project shows them; the same rule as the current-text cell.
    ''' </summary>
    Private Function ShowsEscapes(ByVal Node As clsLanguageGridRow) As Boolean
        Dim p As clsProject = Node.MLProject
        Return p IsNot Nothing AndAlso (IsSourceCode(Node.NodeType) OrElse Not p.ManagedCode) AndAlso p.ReallyShowEscapeSequences
    End Function

    ''' <summary>
    ''' Only the language cells and the comment of a selected string can be edited, and only in a
    ''' language the row's project has.
    ''' </summary>
    Private Sub tgv_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) _
        Handles tgvControls.CellBeginEdit, tgvSource.CellBeginEdit, tgvResources.CellBeginEdit
        Dim Grid As DataGridView = DirectCast(sender, DataGridView)
        Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, e.RowIndex), clsLanguageGridRow)
        Dim CanEdit As Boolean = Node IsNot Nothing AndAlso IsEnabled(Node.NodeType) AndAlso Node.StringId <> -1
        If CanEdit AndAlso Not TypeOf Grid.Columns(e.ColumnIndex) Is clsDgvCommentColumn Then
            CanEdit = LanguageOfColumn(Grid, e.ColumnIndex, Node) IsNot Nothing
        End If
        e.Cancel = Not CanEdit
        mPendingEditStatus = ITranslation.enumTranslationStatus.tsUnknown
    End Sub

    ''' <summary>
    ''' Stores an edited cell: a language cell through UpdateLanguageString (an emptied cell
    ''' removes the translation), a comment cell as the comment of the string ID.
    ''' </summary>
    Friend Sub tgv_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) _
        Handles tgvControls.CellValuePushed, tgvSource.CellValuePushed, tgvResources.CellValuePushed
        Try
            If mEditCancelled Then
                ' The edit was abandoned (Escape or a closing solution); its text is not stored.
                mEditCancelled = False
                Exit Sub
            End If
            Dim Grid As DataGridView = DirectCast(sender, DataGridView)
            Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, e.RowIndex), clsLanguageGridRow)
            If Node Is Nothing OrElse Not IsEnabled(Node.NodeType) OrElse Node.StringId = -1 Then Exit Sub
            Dim NewText As String = If(e.Value Is Nothing, "", e.Value.ToString)
            If TypeOf Grid.Columns(e.ColumnIndex) Is clsDgvCommentColumn Then
                Node.MLProject.TranslationStore.SetComment(Node.StringId, NewText)
                Exit Sub
            End If
            Dim mci As MyCultureInfo = LanguageOfColumn(Grid, e.ColumnIndex, Node)
            If mci Is Nothing Then Exit Sub
            If ShowsEscapes(Node) Then NewText = UnEscape(NewText, Node.MLProject.ProgrammingLanguage, Node.IsVerbatim)
            StoreCellText(Node, mci, NewText, mPendingEditStatus)
            mPendingEditStatus = ITranslation.enumTranslationStatus.tsUnknown
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the text of one language cell and writes the resource files it changed. An empty text
    ''' removes the translation; a text the user typed gets tsEdited (tsOriginalText in the original
    ''' language), a text from the translation memory the status it came with. Returns False when
    ''' nothing was stored.
    ''' </summary>
    Friend Function StoreCellText(ByVal Node As clsLanguageGridRow, ByVal mci As MyCultureInfo, ByVal NewText As String, ByVal Status As ITranslation.enumTranslationStatus) As Boolean
        Dim p As clsProject = Node.MLProject
        Dim Existing As ITranslation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, mci.IetfTag)
        Dim Cancelled As Boolean = False
        MultiUseInfo.ApplyToAll = False
        If String.IsNullOrEmpty(NewText) Then
            If Existing Is Nothing Then Return False
            UpdateLanguageString(Node, "", Existing.Status, mci, True, enumMultipleUsageBehaviour.MultipleUsageAsk, True, Cancelled)
        Else
            If Status = ITranslation.enumTranslationStatus.tsUnknown Then
                Status = If(p.IsOriginalLanguage(mci), ITranslation.enumTranslationStatus.tsOriginalText, ITranslation.enumTranslationStatus.tsEdited)
            End If
            If Existing IsNot Nothing AndAlso Existing.Text = NewText AndAlso Existing.Status = Status Then Return False
            UpdateLanguageString(Node, NewText, Status, mci, True, enumMultipleUsageBehaviour.MultipleUsageAsk, False, Cancelled)
        End If
        ' The resource files of the rows take the text now, as after a menu command.
        If Not Cancelled Then StoreDirtyResources(p, False)
        Return Not Cancelled
    End Function

    ''' <summary>
    ''' Stores (or with TranslationRemoved removes) the text of the node's string ID in one
    ''' language. Where other rows use the same string ID, MultipleUsageAsk lets the user choose the
    ''' rows (the chosen rows get a string ID of their own when not all of them are chosen); for
    ''' texts from the global database or a translator all rows take it. Cancelled is set when the
    ''' user cancels or the unlicensed limit refuses the text; a caller working through many texts
    ''' stops then.
    ''' </summary>
    Friend Sub UpdateLanguageString(ByVal Node As clsLanguageGridRow, ByVal NewText As String, ByVal Status As ITranslation.enumTranslationStatus, ByVal lng As MyCultureInfo, ByVal InvalidateRows As Boolean, ByVal Behaviour As enumMultipleUsageBehaviour, ByVal TranslationRemoved As Boolean, ByRef Cancelled As Boolean)
        Dim p As clsProject = Node.MLProject
        Dim Nodes As List(Of clsLanguageGridRow) = Nothing
        Cancelled = False
        If Node.StringId = -1 Then Exit Sub
        If Behaviour = enumMultipleUsageBehaviour.MultipleUsageAsk Then
            GetNodesForStringIdWithLineCheck(p.TranslationStore, Node.StringId, Node, Nodes)
            Dim Shown As String = NewText
            If TranslationRemoved Then
                Dim Translation As ITranslation = Nothing
                Dim IsFallback As Boolean
                Shown = CellTranslation(Node, lng.IetfTag, Translation, IsFallback)
                If Translation IsNot Nothing Then Shown = ""
            End If
            Nodes = CheckForMultipleUse2(Node, Nodes, lng.VisibleName, Shown, False, TranslationRemoved, Cancelled)
            If Cancelled Then Exit Sub
        Else
            GetNodesForStringId(p.TranslationStore, Node.StringId, Nodes)
            If Not Nodes.Contains(Node) Then Nodes.Add(Node)
        End If

        If TranslationRemoved Then
            p.DropText(Node.StringId, lng)
        Else
            Dim Old As ITranslation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, lng.IetfTag)
            ' The store may change the translation object itself, so its old text is kept here.
            Dim OldText As String = If(Old Is Nothing, Nothing, Old.Text)
            If p.StoreText(Node.StringId, lng, NewText, Status) = ITranslationStore.AddTranslationStatus.Cancelled Then
                Cancelled = True
                If Behaviour = enumMultipleUsageBehaviour.MultipleUsageAsk Then
                    clsMessage.ShowMessage(String.Format(ml_string(266, "Unlicensed version is limited to {0} translations."), 100), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                Exit Sub
            End If
            ' A new current text puts the translations made from the old one out of date.
            If p.IsOriginalLanguage(lng) AndAlso OldText IsNot Nothing AndAlso OldText <> NewText Then
                For Each t As ITranslation In p.TranslationStore.TranslationsForID(Node.StringId)
                    If Not p.IsOriginalLanguage(t.IetfTag) Then p.TranslationStore.SetTranslationStatus(t, ITranslation.enumTranslationStatus.tsOutOfDate)
                Next
            End If
        End If

        ' The resources of the components that use the text must be written again.
        For Each n As clsLanguageGridRow In Nodes
            SetComponentDirty(n, lng.IetfTag)
        Next
        If InvalidateRows Then InvalidateNodes(Nodes)
    End Sub

    Private Sub SetComponentDirty(ByVal Node As clsLanguageGridRow, ByVal IetfTag As String)
        Dim p As clsProject = Node.MLProject
        If p Is Nothing Then Exit Sub
        Dim Component As String = If(Node.NodeType = enumNodeType.ntNamedResourceEnabled, p.FileForNamedResources, Node.ComponentName)
        Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName(Component)
        If foc IsNot Nothing Then foc.SetDirtyLanguage(IetfTag)
    End Sub

    ''' <summary>
    ''' All rows of the store that use the string ID, the edited row among them, with the lines of
    ''' the source code rows checked against the code as it is now (the usage dialog shows them).
    ''' </summary>
    Friend Sub GetNodesForStringIdWithLineCheck(ByVal TransStore As ITranslationStore, ByVal StringId As Integer, ByVal Node As clsLanguageGridRow, ByRef Nodes As List(Of clsLanguageGridRow))
        GetNodesForStringId(TransStore, StringId, Nodes)
        If Not Nodes.Contains(Node) Then Nodes.Insert(0, Node)
        If Nodes.Count > 1 Then
            Dim SourceRows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) TypeOf n.AssociatedObject Is SourceNodeInfo)
            ForEachSourceComponent(SourceRows, Nothing, Sub(p, cf, ptv, Rows) LineNumberCorrectMultiple(Rows, p, cf.InternalName, ptv, cf, True, Nothing))
        End If
    End Sub

    ''' <summary>
    ''' Asks which of the rows sharing the edited row's string ID take the change (no question for a
    ''' single row, or once the user chose "apply to all" for the current operation). When only some
    ''' rows are chosen, they get a new string ID with a copy of the translations, so the change
    ''' leaves the others alone. Returns the chosen rows; Cancelled when the user cancels.
    ''' </summary>
    Friend Function CheckForMultipleUse2(ByVal EditedNode As clsLanguageGridRow, ByVal Nodes As List(Of clsLanguageGridRow), ByVal WhatWasEdited As String, ByVal NewText As String, ByVal AllowPersistent As Boolean, ByVal TranslationRemoved As Boolean, ByRef Cancelled As Boolean) As List(Of clsLanguageGridRow)
        Cancelled = False
        If Nodes Is Nothing Then Nodes = New List(Of clsLanguageGridRow)
        If Not Nodes.Contains(EditedNode) Then Nodes.Insert(0, EditedNode)
        If Nodes.Count = 1 OrElse MultiUseInfo.ApplyToAll Then Return Nodes

        Dim Selected As List(Of clsLanguageGridRow) = Nothing
        Dim ApplyToAll As Boolean = False
        Dim Response As enumMultipleUsage
        Using frm As New frmMultipleUsage2
            UsageForm = frm
            Try
                Response = frm.ShowMultipleUsage(EditedNode, Nodes, AllowPersistent, TranslationRemoved, WhatWasEdited, NewText, Selected, ApplyToAll)
            Finally
                UsageForm = Nothing
            End Try
        End Using
        Select Case Response
            Case enumMultipleUsage.muCancel
                Cancelled = True
                Return New List(Of clsLanguageGridRow)
            Case enumMultipleUsage.muEverywhere
                If AllowPersistent AndAlso ApplyToAll Then MultiUseInfo.ApplyToAll = True
            Case Else
                If Selected.Count < Nodes.Count Then SplitStringId(Selected)
        End Select
        Return Selected
    End Function

    ''' <summary>
    ''' Moves the rows to a new string ID that gets the comment and all translations of their
    ''' current one.
    ''' </summary>
    Private Sub SplitStringId(ByVal Rows As List(Of clsLanguageGridRow))
        If Rows.Count = 0 Then Exit Sub
        Dim p As clsProject = Rows(0).MLProject
        Dim OldId As Integer = Rows(0).StringId
        Dim NewId As Integer = p.CloneStringId(OldId)
        For Each t As ITranslation In New List(Of ITranslation)(p.TranslationStore.TranslationsForID(OldId))
            Dim mci As MyCultureInfo = p.Languages.GetByIetfTag(t.IetfTag)
            If mci IsNot Nothing Then p.StoreText(NewId, mci, t.Text, t.Status)
        Next
        Log("String ID {0} split: {1} row(s) moved to {2}", OldId, Rows.Count, NewId)
        UpdateStringIdsInSourceCodeForNodes(Rows.FindAll(Function(n) IsSourceCode(n.NodeType)), NewId)
        UpdateStringIdsInResourcesForNodes(Rows.FindAll(Function(n) IsAdditionalResources(n.NodeType)), NewId)
        UpdateStringIdsInPropertiesForNodes(Rows.FindAll(Function(n) Not IsSourceCode(n.NodeType) AndAlso Not IsAdditionalResources(n.NodeType)), NewId)
    End Sub

    ''' <summary>
    ''' Shows in its grid the row the user clicked in the multiple-usage dialog.
    ''' </summary>
    Private Sub UsageForm_NodeClicked(ByVal Node As clsLanguageGridRow) Handles UsageForm.NodeClicked
        Try
            ' While the edit that opened the usage dialog is still being committed, moving the current
            ' cell would commit it again and open the dialog once more.
            If Node.Grid IsNot Nothing AndAlso Node.Grid.IsCurrentCellInEditMode Then Exit Sub
            ShowNodeInGrid(Node, -1)
        Catch ex As Exception
            Log("NodeClicked: {0}", ex.Message)
        End Try
    End Sub

    Private Sub tgv_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) _
        Handles tgvControls.DataError, tgvSource.DataError, tgvResources.DataError
        ' A value the grid cannot format or parse is logged, not thrown into the paint loop.
        Log("Grid {0}, row {1}, column {2}: {3}", DirectCast(sender, Control).Name, e.RowIndex, e.ColumnIndex, If(e.Exception Is Nothing, "", e.Exception.Message))
        e.ThrowException = False
    End Sub

#End Region

#Region "Painting"

    Private Sub tgv_RowPrePaint(ByVal sender As Object, ByVal e As DataGridViewRowPrePaintEventArgs) _
        Handles tgvControls.RowPrePaint, tgvSource.RowPrePaint, tgvResources.RowPrePaint
        Dim Grid As DataGridView = DirectCast(sender, DataGridView)
        ' Mono sizes no rows by DisplayedCells and draws no text line lower than its font: as a row is
        ' shown, it is fitted to its cells (without word wrap: made room for a line in the largest font),
        ' with room below the last line.
        Dim Row As DataGridViewRow = Grid.Rows(e.RowIndex)
        If Grid.AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.None Then
            Row.Height = Row.GetPreferredHeight(e.RowIndex, DataGridViewAutoSizeRowMode.AllCells, True) + 6
        Else
            Row.Height = Math.Max(Row.Height, Grid.Columns.Cast(Of DataGridViewColumn)().Max(Function(c) If(c.DefaultCellStyle.Font, Grid.Font).Height) + 6)
        End If
        Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, e.RowIndex), clsLanguageGridRow)
        If Node Is Nothing OrElse Node.MLProject Is Nothing Then Exit Sub
        Try
            ' The help texts of the hide and name cells depend on the row's state.
            Node.PrePaint()
        Catch ex As Exception
            Log("PrePaint of {0}: {1}", Node.FullName, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Colours of a cell: non-selected texts grey, hidden texts dim, fallback texts in the fallback
    ''' colours, translations in their status colour (when the option is on).
    ''' </summary>
    Private Sub tgv_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) _
        Handles tgvControls.CellPainting, tgvSource.CellPainting, tgvResources.CellPainting
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Dim Grid As DataGridView = DirectCast(sender, DataGridView)
        Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, e.RowIndex), clsLanguageGridRow)
        If Node Is Nothing OrElse Node.MLProject Is Nothing Then Exit Sub
        Dim s As clsAddInSettings = AddInSettings
        Dim Fore As Color = s.PlainTextForeground, Back As Color = s.PlainTextBackground
        If IsTranslatable(Node.NodeType) AndAlso Not IsEnabled(Node.NodeType) Then
            Fore = s.NotSelectedForeground
            Back = s.NotSelectedBackground
        ElseIf IsTranslatable(Node.NodeType) AndAlso TypeOf Grid.Columns(e.ColumnIndex) Is clsDgvLanguageTextColumn Then
            Dim Translation As ITranslation = Nothing
            Dim IsFallback As Boolean
            CellTranslation(Node, DirectCast(Grid.Columns(e.ColumnIndex), clsDgvLanguageTextColumn).LanguageIetfTag, Translation, IsFallback)
            If IsFallback Then
                Fore = s.FallbackForeground
                Back = s.FallbackBackground
            ElseIf Translation IsNot Nothing AndAlso s.TranslationStatusColours Then
                Dim StatusColour As Color = GetStatusColourExcel(Translation.Status)
                If StatusColour <> Color.White Then Back = StatusColour
                If Translation.Status = ITranslation.enumTranslationStatus.tsOutOfDate Then Fore = Color.Red
            End If
        End If
        If Node.IsHidden OrElse Node.IsHiddenBlock Then Fore = Color.Gray
        e.CellStyle.ForeColor = Fore
        e.CellStyle.BackColor = Back
        e.CellStyle.SelectionForeColor = s.SelectedTextForeground
        e.CellStyle.SelectionBackColor = s.SelectedTextBackground
    End Sub

    Private Sub tgv_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs) _
        Handles tgvControls.CellToolTipTextNeeded, tgvSource.CellToolTipTextNeeded, tgvResources.CellToolTipTextNeeded
        Dim Status As String = StatusToolTip(DirectCast(sender, DataGridView), e.RowIndex, e.ColumnIndex)
        If Status IsNot Nothing Then e.ToolTipText = Status
    End Sub

    ''' <summary>
    ''' A grid that shows no cell tooltips of its own (Mono's, which also raise no CellToolTipTextNeeded)
    ''' gets the status shown by the tool window's tooltip as the mouse enters a cell.
    ''' </summary>
    Private Sub tgv_CellMouseEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles tgvControls.CellMouseEnter, tgvSource.CellMouseEnter, tgvResources.CellMouseEnter
        Dim Grid As DataGridView = DirectCast(sender, DataGridView)
        If Grid.ShowCellToolTips Then Exit Sub
        Dim Status As String = StatusToolTip(Grid, e.RowIndex, e.ColumnIndex)
        If Status Is Nothing Then
            TT.Hide(Grid)
        Else
            TT.Show(Status, Grid, Grid.PointToClient(MousePosition) + New Size(12, 20), TT.AutoPopDelay)
        End If
    End Sub

    ''' <summary>The translation status of a language cell, when status tooltips are on; otherwise Nothing.</summary>
    Private Function StatusToolTip(ByVal Grid As DataGridView, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As String
        If Not AddInSettings.TranslationStatusTooltips OrElse RowIndex < 0 OrElse ColumnIndex < 0 Then Return Nothing
        Dim Column As clsDgvLanguageTextColumn = TryCast(Grid.Columns(ColumnIndex), clsDgvLanguageTextColumn)
        Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, RowIndex), clsLanguageGridRow)
        If Column Is Nothing OrElse Node Is Nothing OrElse Not IsEnabled(Node.NodeType) Then Return Nothing
        Dim Translation As ITranslation = Nothing
        Dim IsFallback As Boolean
        Dim Text As String = CellTranslation(Node, Column.LanguageIetfTag, Translation, IsFallback)
        If IsFallback Then Return ml_string(1399, "Fallback text")
        If Translation Is Nothing Then Return If(Text Is Nothing, ml_string(1497, "Missing translation"), Nothing)
        Return StatusName(Translation.Status)
    End Function

    Private Function StatusName(ByVal Status As ITranslation.enumTranslationStatus) As String
        Select Case Status
            Case ITranslation.enumTranslationStatus.tsOriginalText : Return ml_string(1262, "Original text")
            Case ITranslation.enumTranslationStatus.tsEdited : Return ml_string(1263, "Edited")
            Case ITranslation.enumTranslationStatus.tsGlobalDatabase : Return ml_string(1508, "Global database")
            Case ITranslation.enumTranslationStatus.tsExcelImport : Return ml_string(1510, "Excel Import")
            Case ITranslation.enumTranslationStatus.tsOnlineTranslation : Return ml_string(1509, "Online translation")
            Case ITranslation.enumTranslationStatus.tsImportedLocalization : Return ml_string(1502, "Imported")
            Case ITranslation.enumTranslationStatus.tsOutOfDate : Return ml_string(1428, "Out of date")
            Case Else : Return ""
        End Select
    End Function

#End Region

#Region "Cell editor"

    Private Sub tgv_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) _
        Handles tgvControls.EditingControlShowing, tgvSource.EditingControlShowing, tgvResources.EditingControlShowing
        LangEdit = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        ' As on .NET, the editor of a wrapping cell is multi-line, so Shift+Enter types a line break
        ' (Enter still ends the edit); Mono's text cell leaves it single-line.
        If LangEdit IsNot Nothing Then LangEdit.Multiline = e.CellStyle.WrapMode = DataGridViewTriState.True
        mEditCancelled = False
        ' A right click on the cell being edited opens the grid menu, not the text box's own.
        e.Control.ContextMenu = Nothing
        e.Control.ContextMenuStrip = cmGrids
    End Sub

    Private Sub cmGrids_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmGrids.Opening
        If LangEdit Is Nothing OrElse cmGrids.SourceControl IsNot LangEdit Then Exit Sub
        Dim Grid As TreeGridView = DirectCast(LangEdit.EditingControlDataGridView, TreeGridView)
        SetMouseClick(Grid, LangEdit.EditingControlRowIndex, Grid.CurrentCell.ColumnIndex)
        If MouseClickNode Is Nothing Then e.Cancel = True Else PrepareContextMenus()
    End Sub

    ''' <summary>
    ''' A command chosen from a menu abandons the edit that was open (a right click opens the
    ''' cell's editor): its text is not stored afterwards, on a row the command may have changed.
    ''' </summary>
    Private Sub cmGrids_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles cmGrids.Closed, cmCheckBox.Closed, cmSunMoon.Closed
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then Exit Sub
        For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
            If Not Grid.IsCurrentCellInEditMode Then Continue For
            mEditCancelled = True
            Grid.EndEdit()
        Next
    End Sub

    ''' <summary>
    ''' A cell being edited shows the text a menu command just stored.
    ''' </summary>
    Private Sub RefreshEditor()
        For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
            If Grid.IsCurrentCellInEditMode Then Grid.RefreshEdit()
        Next
    End Sub

    Private Sub LangEdit_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles LangEdit.Enter
        mEditCancelled = False
        mPendingEditStatus = ITranslation.enumTranslationStatus.tsUnknown
    End Sub

    ''' <summary>
    ''' Escape abandons the edit; F3 and F12 open the translation memory for the cell, whose text
    ''' then replaces the edited one.
    ''' </summary>
    Private Sub LangEdit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles LangEdit.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    mEditCancelled = True
                Case Keys.F3, Keys.F12
                    Dim Grid As DataGridView = LangEdit.EditingControlDataGridView
                    Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, LangEdit.EditingControlRowIndex), clsLanguageGridRow)
                    Dim mci As MyCultureInfo = LanguageOfColumn(Grid, Grid.CurrentCell.ColumnIndex, Node)
                    If mci IsNot Nothing Then OpenTranslationMemory(Node, mci, True)
                    e.Handled = True
                    e.SuppressKeyPress = True
            End Select
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub LangEdit_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LangEdit.TextChanged
        ' Text typed after the translation memory filled the cell is the user's own.
        If mEditCancelled OrElse bInternalUpdate Then Exit Sub
        mPendingEditStatus = ITranslation.enumTranslationStatus.tsUnknown
    End Sub

    ''' <summary>
    ''' Shows the translation memory for the row's text in the language. While the cell is edited
    ''' the chosen text goes into the editor (and is stored when the edit ends), otherwise it is
    ''' stored at once.
    ''' </summary>
    Private Sub OpenTranslationMemory(ByVal Node As clsLanguageGridRow, ByVal mci As MyCultureInfo, ByVal InEditor As Boolean)
        If Node Is Nothing OrElse Not IsEnabled(Node.NodeType) OrElse Node.StringId = -1 Then Exit Sub
        Dim p As clsProject = Node.MLProject
        If gdb Is Nothing Then
            clsMessage.ShowMessage(ml_string(867, "Global database not available. Database file or connection string must be configured via the Add-In setup dialog."), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim Existing As ITranslation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, mci.IetfTag)
        Dim Translation As String = If(InEditor, LangEdit.Text, If(Existing Is Nothing, "", Existing.Text))
        Dim Status As ITranslation.enumTranslationStatus = If(Existing Is Nothing, ITranslation.enumTranslationStatus.tsUnknown, Existing.Status)
        Using frm As New frmTranslationMemory
            If frm.ShowTranslationMemory(p, p.OriginalLanguage, mci, Node.OriginalText, Translation, Status) <> DialogResult.OK Then Exit Sub
        End Using
        If InEditor AndAlso LangEdit IsNot Nothing Then
            LangEdit.Text = Translation
            LangEdit.EditingControlDataGridView.NotifyCurrentCellDirty(True)
            mPendingEditStatus = Status
        Else
            StoreCellText(Node, mci, Translation, Status)
        End If
    End Sub

#End Region

#Region "Keys and clicks"

    ''' <summary>
    ''' Space selects or deselects the selected rows for translation, Shift+Space hides or shows
    ''' them, Ctrl+Shift+Space ignores (or stops ignoring) the row's component; F3 and F12 open the
    ''' translation memory.
    ''' </summary>
    Private Sub tgv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
        Handles tgvControls.KeyDown, tgvSource.KeyDown, tgvResources.KeyDown
        Try
            Dim Grid As TreeGridView = DirectCast(sender, TreeGridView)
            If Grid.CurrentCell Is Nothing Then Exit Sub
            Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, Grid.CurrentCell.RowIndex), clsLanguageGridRow)
            If Node Is Nothing Then Exit Sub
            Select Case e.KeyData
                Case Keys.Control Or Keys.Shift Or Keys.Space
                    ' The same as the context menu's "Ignore this component" on the current row.
                    SetMouseClick(Grid, Grid.CurrentCell.RowIndex, Grid.CurrentCell.ColumnIndex)
                    cmiIgnoreThisComponent_Click(cmiIgnoreThisComponent, EventArgs.Empty)
                Case Keys.Shift Or Keys.Space
                    ToggleHidden(Grid, Node)
                Case Keys.Space
                    ToggleSelected(Grid, Node)
                Case Keys.F3, Keys.F12
                    Dim mci As MyCultureInfo = LanguageOfColumn(Grid, Grid.CurrentCell.ColumnIndex, Node)
                    If mci IsNot Nothing Then OpenTranslationMemory(Node, mci, False)
                Case Else
                    Exit Sub
            End Select
            e.Handled = True
            e.SuppressKeyPress = True
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The sun/moon column hides or shows the clicked text (with all selected rows, when it is one
    ''' of them); a check box column selects or deselects it.
    ''' </summary>
    Private Sub tgv_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) _
        Handles tgvControls.CellContentClick, tgvSource.CellContentClick, tgvResources.CellContentClick
        Try
            Dim Grid As TreeGridView = DirectCast(sender, TreeGridView)
            Dim Node As clsLanguageGridRow = TryCast(GetVirtualNode(Grid, e.RowIndex), clsLanguageGridRow)
            If Node Is Nothing OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim Column As DataGridViewColumn = Grid.Columns(e.ColumnIndex)
            If TypeOf Column Is clsDgvSunMoonStarsColumn Then
                ToggleHidden(Grid, Node)
            ElseIf TypeOf Column Is clsDgvCheckboxColumn OrElse TypeOf Column Is DataGridViewCheckBoxColumn Then
                ToggleSelected(Grid, Node)
            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The image of a text row is its check box: a click selects or deselects it.
    ''' </summary>
    Private Sub tgv_TreeGridCellImageClick(ByVal sender As Object, ByVal e As TreeGridCellImageClickEventArgs) _
        Handles tgvControls.TreeGridCellImageClick, tgvSource.TreeGridCellImageClick, tgvResources.TreeGridCellImageClick
        Try
            Dim Node As clsLanguageGridRow = TryCast(e.Node, clsLanguageGridRow)
            If Node IsNot Nothing AndAlso e.Button = MouseButtons.Left Then ToggleSelected(DirectCast(sender, TreeGridView), Node)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The rows an action on Node takes: all selected rows when Node is one of them, else Node.
    ''' </summary>
    Private Function RowsForAction(ByVal Grid As TreeGridView, ByVal Node As clsLanguageGridRow) As List(Of clsLanguageGridRow)
        Dim Rows As New List(Of clsLanguageGridRow)
        If Node.Selected Then
            For Each r As DataGridViewRow In Grid.SelectedRows
                Dim n As clsLanguageGridRow = TryCast(Grid.GetNodeForVirtualIndex(r.Index), clsLanguageGridRow)
                If n IsNot Nothing AndAlso IsTranslatable(n.NodeType) Then Rows.Add(n)
            Next
        End If
        If Rows.Count = 0 AndAlso IsTranslatable(Node.NodeType) Then Rows.Add(Node)
        Return Rows
    End Function

    Friend Sub ToggleSelected(ByVal Grid As TreeGridView, ByVal Node As clsLanguageGridRow)
        If Not IsTranslatable(Node.NodeType) Then Exit Sub
        SelectOrDeselectNodes(RowsForAction(Grid, Node), Not IsEnabled(Node.NodeType))
    End Sub

    Friend Sub ToggleHidden(ByVal Grid As TreeGridView, ByVal Node As clsLanguageGridRow)
        ' Selected texts and texts of a hidden block have no sun/moon of their own.
        If Not IsTranslatableDisabled(Node.NodeType) OrElse Node.IsHiddenBlock Then Exit Sub
        ShowOrHideNodes(RowsForAction(Grid, Node).FindAll(Function(n) Not IsEnabled(n.NodeType)), Not Node.IsHidden)
    End Sub

#End Region

#Region "Context menus"

    ''' <summary>
    ''' A right click remembers the row and column and opens the menu of the column: the sun/moon
    ''' menu, the check box menu on the names, else the grid menu.
    ''' </summary>
    Private Sub tgv_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles tgvControls.MouseUp, tgvSource.MouseUp, tgvResources.MouseUp
        Try
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim Grid As TreeGridView = DirectCast(sender, TreeGridView)
            Dim hti As DataGridView.HitTestInfo = Grid.HitTest(e.X, e.Y)
            If hti.RowIndex < 0 OrElse hti.ColumnIndex < 0 Then Exit Sub
            Dim Node As clsLanguageGridRow = TryCast(Grid.GetNodeForVirtualIndex(hti.RowIndex), clsLanguageGridRow)
            If Node Is Nothing Then Exit Sub
            SetMouseClick(Grid, hti.RowIndex, hti.ColumnIndex)
            If Not Grid.Rows(hti.RowIndex).Selected Then
                Grid.ClearSelection()
                Grid.Rows(hti.RowIndex).Selected = True
            End If
            Dim Menu As ContextMenuStrip
            If TypeOf Grid.Columns(hti.ColumnIndex) Is clsDgvSunMoonStarsColumn Then
                Menu = cmSunMoon
            ElseIf TypeOf Grid.Columns(hti.ColumnIndex) Is TreeGridColumn Then
                Menu = cmCheckBox
            Else
                Menu = cmGrids
            End If
            PrepareContextMenus()
            Menu.Show(Grid, e.Location)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Friend Sub SetMouseClick(ByVal Grid As TreeGridView, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer)
        MouseClickGrid = Grid
        MouseClickIndex = RowIndex
        MouseClickColumn = ColumnIndex
        MouseClickRow = Grid.Rows(RowIndex)
        MouseClickCell = MouseClickRow.Cells(ColumnIndex)
        MouseClickNode = TryCast(Grid.GetNodeForVirtualIndex(RowIndex), clsLanguageGridRow)
        MouseClickLang = LanguageOfColumn(Grid, ColumnIndex, MouseClickNode)
        MouseClickIetfTag = If(MouseClickLang Is Nothing, Nothing, MouseClickLang.IetfTag)
        If MouseClickNode IsNot Nothing AndAlso MouseClickNode.MLProject IsNot Nothing Then MenuCommandProject = MouseClickNode.MLProject
    End Sub

    Private Sub PrepareContextMenus()
        Dim Node As clsLanguageGridRow = MouseClickNode
        Dim p As clsProject = Node.MLProject
        Dim Enabled As Boolean = IsEnabled(Node.NodeType) AndAlso Node.StringId <> -1
        Dim InLanguage As Boolean = Enabled AndAlso MouseClickLang IsNot Nothing
        Dim IsOriginal As Boolean = InLanguage AndAlso p.IsOriginalLanguage(MouseClickLang)
        Dim Translation As ITranslation = Nothing
        Dim IsFallback As Boolean
        If InLanguage Then CellTranslation(Node, MouseClickIetfTag, Translation, IsFallback)

        cmiTranslationStatus.Enabled = InLanguage
        Dim StatusItems() As ToolStripMenuItem = {cmiOriginalText, cmiEdited, cmiGlobalDatabase, cmiSpreadsheetImport, cmiOnlineTranslation, cmiImportedLocalization, cmiOutOfDate}
        For Each Item As ToolStripMenuItem In StatusItems
            Item.Enabled = Translation IsNot Nothing
            Item.Checked = Translation IsNot Nothing AndAlso Translation.Status = StatusOfMenuItem(Item)
        Next
        cmiFallback.Checked = IsFallback
        cmiFallback.Enabled = InLanguage AndAlso Not IsOriginal AndAlso Translation IsNot Nothing AndAlso MouseClickLang.FallbackIetfTagInProject(p).Length > 0
        cmiUseBackgroundColours.Checked = AddInSettings.TranslationStatusColours
        cmiUseStatusTooltip.Checked = AddInSettings.TranslationStatusTooltips
        cmiLanguage.Enabled = MouseClickLang IsNot Nothing

        ' SetCurrentText writes the current text of code, resources and forms; that of ASP.NET pages
        ' and XAML files stays where their scans read it.
        cmiCopyToCurrentText.Enabled = InLanguage AndAlso Not IsOriginal AndAlso Translation IsNot Nothing AndAlso Not IsAsp(Node.NodeType) AndAlso Not TypeOf Node Is clsXamlNode
        cmiCopyFromCurrentText.Enabled = InLanguage AndAlso Not IsOriginal
        cmiCopyFromResourceString.Enabled = InLanguage AndAlso (IsControls(Node.NodeType) OrElse IsAsp(Node.NodeType) OrElse IsAdditionalResources(Node.NodeType) OrElse Node.NodeType = enumNodeType.ntNamedResourceEnabled)
        cmiRemoveTranslation.Enabled = Translation IsNot Nothing
        cmiDeleteResource.Enabled = IsAdditionalResources(Node.NodeType)
        cmiTranslationMemory.Enabled = InLanguage AndAlso Not IsOriginal
        cmiSelectDifferentStringID.Enabled = Enabled
        cmiSyncWithGlobalDatabase.Enabled = Enabled AndAlso gdb IsNot Nothing

        Dim Translatable As Boolean = IsTranslatable(Node.NodeType)
        Dim ByProperty As Boolean = Translatable AndAlso (TypeOf Node.AssociatedObject Is ControlsNodeInfo OrElse TypeOf Node.AssociatedObject Is HtmlStringInfo)
        Dim InSource As Boolean = MouseClickGrid Is tgvSource
        cmiCBSelectProperty.Visible = ByProperty
        cmiCBDeselectProperty.Visible = ByProperty
        cmiCBPropertySep.Visible = ByProperty
        cmiSMHideProperty.Visible = ByProperty
        cmiSMShowProperty.Visible = ByProperty
        cmiSMPropertySep.Visible = ByProperty
        For Each Item As ToolStripItem In New ToolStripItem() {cmiCBSelectText, cmiCBDeselectText, cmiSMHideText, cmiSMShowText}
            Item.Enabled = Translatable
        Next
        For Each Item As ToolStripItem In New ToolStripItem() {cmiFilterUsingRegex, cmiCBFilterRegEx, cmiCBSourceOnlySep, cmiSMFilterRegEx, cmiSMSourceOnlySep}
            Item.Visible = InSource
        Next
    End Sub

    Private Function StatusOfMenuItem(ByVal Item As ToolStripMenuItem) As ITranslation.enumTranslationStatus
        If Item Is cmiOriginalText Then Return ITranslation.enumTranslationStatus.tsOriginalText
        If Item Is cmiEdited Then Return ITranslation.enumTranslationStatus.tsEdited
        If Item Is cmiGlobalDatabase Then Return ITranslation.enumTranslationStatus.tsGlobalDatabase
        If Item Is cmiSpreadsheetImport Then Return ITranslation.enumTranslationStatus.tsExcelImport
        If Item Is cmiOnlineTranslation Then Return ITranslation.enumTranslationStatus.tsOnlineTranslation
        If Item Is cmiImportedLocalization Then Return ITranslation.enumTranslationStatus.tsImportedLocalization
        If Item Is cmiOutOfDate Then Return ITranslation.enumTranslationStatus.tsOutOfDate
        Return ITranslation.enumTranslationStatus.tsUnknown
    End Function

    ''' <summary>
    ''' The language of a language column in the row's project; Nothing for another column or a
    ''' language the project does not have.
    ''' </summary>
    Private Function LanguageOfColumn(ByVal Grid As DataGridView, ByVal ColumnIndex As Integer, ByVal Node As clsLanguageGridRow) As MyCultureInfo
        If ColumnIndex < 0 OrElse Node Is Nothing OrElse Node.MLProject Is Nothing Then Return Nothing
        Dim Column As clsDgvLanguageTextColumn = TryCast(Grid.Columns(ColumnIndex), clsDgvLanguageTextColumn)
        If Column Is Nothing Then Return Nothing
        Return Node.MLProject.Languages.GetByIetfTag(Column.LanguageIetfTag)
    End Function

    ''' <summary>
    ''' A status item gives the clicked translation that status.
    ''' </summary>
    Private Sub cmiStatus_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmiOriginalText.Click, cmiEdited.Click, cmiGlobalDatabase.Click, cmiSpreadsheetImport.Click, cmiOnlineTranslation.Click, cmiImportedLocalization.Click, cmiOutOfDate.Click
        Try
            Dim Translation As ITranslation = MouseClickTranslation()
            If Translation Is Nothing Then Exit Sub
            MouseClickNode.MLProject.TranslationStore.SetTranslationStatus(Translation, StatusOfMenuItem(DirectCast(sender, ToolStripMenuItem)))
            InvalidateNodesForStringId(MouseClickNode.MLProject.TranslationStore, MouseClickNode.StringId)
            RefreshEditor()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Function MouseClickTranslation() As ITranslation
        If MouseClickNode Is Nothing OrElse MouseClickLang Is Nothing OrElse MouseClickNode.StringId = -1 Then Return Nothing
        Return MouseClickNode.MLProject.TranslationStore.TranslationForIDAndLang(MouseClickNode.StringId, MouseClickIetfTag)
    End Function

    ''' <summary>
    ''' Fallback: the translation of its own is removed, so the cell shows the fallback text.
    ''' </summary>
    Private Sub cmiFallback_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiFallback.Click, cmiRemoveTranslation.Click
        Try
            If MouseClickTranslation() IsNot Nothing Then StoreCellText(MouseClickNode, MouseClickLang, "", ITranslation.enumTranslationStatus.tsUnknown)
            RefreshEditor()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiUseBackgroundColours_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiUseBackgroundColours.Click, cmiUseStatusTooltip.Click
        Try
            If sender Is cmiUseBackgroundColours Then
                AddInSettings.TranslationStatusColours = Not AddInSettings.TranslationStatusColours
            Else
                AddInSettings.TranslationStatusTooltips = Not AddInSettings.TranslationStatusTooltips
            End If
            AddInSettings.SaveToRegistry()
            InvalidateGrids()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiCopy_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmiCopyToCurrentText.Click, cmiCopyFromCurrentText.Click, cmiCopyFromResourceString.Click
        Try
            If MouseClickNode Is Nothing OrElse MouseClickLang Is Nothing Then Exit Sub
            CopyInfo.Scope1 = enumCopyScope.csSingleText
            CopyInfo.CurrentNode = MouseClickNode
            CopyInfo.MLProject = MouseClickNode.MLProject
            CopyInfo.ComponentName = MouseClickNode.ComponentName
            CopyInfo.StringID = MouseClickNode.StringId
            If sender Is cmiCopyToCurrentText Then
                CopyInfo.SourceSelect = enumCopySelect.ctSelectedLang
                CopyInfo.SourceLang = MouseClickLang
                CopyInfo.DestSelect = enumCopySelect.ctCurrentText
            Else
                CopyInfo.SourceSelect = If(sender Is cmiCopyFromCurrentText, enumCopySelect.ctCurrentText, enumCopySelect.ctResources)
                CopyInfo.DestSelect = enumCopySelect.ctSelectedLang
                CopyInfo.DestLang = MouseClickLang
            End If
            DoCopyOperation()
            StoreDirtyResources(MouseClickNode.MLProject, True)
            RefreshEditor()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiAdvancedCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiAdvancedCopy.Click
        ' The toolbar button does the same for the current row of the clicked grid.
        If MouseClickGrid IsNot Nothing Then
            MouseClickGrid.CurrentCell = MouseClickGrid.Rows(MouseClickIndex).Cells(1)
            Tabber.SelectedIndex = TabOfGrid(MouseClickGrid)
        End If
        tsbAdvancedCopy_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Deletes the clicked string of an additional resource file: it leaves the file when the
    ''' resources are stored next, the project store and the grid.
    ''' </summary>
    Private Sub cmiDeleteResource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiDeleteResource.Click
        Try
            Dim Node As clsLanguageGridRow = MouseClickNode
            If Node Is Nothing OrElse Not IsAdditionalResources(Node.NodeType) Then Exit Sub
            Dim p As clsProject = Node.MLProject
            If clsMessage.ShowMessage(ml_string(2450, "Do you really want to delete this resource?") & vbCrLf & Node.FullName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
            Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName(Node.ComponentName)
            If foc IsNot Nothing Then
                foc.DeleteResource(Node.FullName)
                For Each mci As MyCultureInfo In p.Languages
                    foc.SetDirtyLanguage(mci.IetfTag)
                Next
            End If
            p.ProjectInfo.RemoveSingleProperty(Node.ComponentName, Node.FullName)
            p.ProjectInfo.SaveProperties()
            If Node.Parent IsNot Nothing Then Node.Parent.Nodes.Remove(Node)
            StoreDirtyResources(p, True)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiTranslationMemory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiTranslationMemory.Click
        Try
            If MouseClickLang IsNot Nothing Then OpenTranslationMemory(MouseClickNode, MouseClickLang, False)
            RefreshEditor()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The row takes the string ID (and with it the texts) the user picks; in source code the
    ''' call gets the new ID and its current text.
    ''' </summary>
    Private Sub cmiSelectDifferentStringID_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiSelectDifferentStringID.Click
        Try
            Dim Node As clsLanguageGridRow = MouseClickNode
            If Node Is Nothing OrElse Not IsEnabled(Node.NodeType) Then Exit Sub
            Dim p As clsProject = Node.MLProject
            Dim NewId As Integer = Node.StringId
            Dim Result As DialogResult
            Using frm As New frmSelectDifferentString
                Result = frm.SelectDifferentString(p, CType(TabOfGrid(MouseClickGrid), enumTabNumbers), Node.ComponentName, If(IsSourceCode(Node.NodeType), Node.Name, Node.FullName), Node.StringId, NewId)
            End Using
            If Result <> DialogResult.OK OrElse NewId = Node.StringId Then Exit Sub
            Dim Rows As New List(Of clsLanguageGridRow) From {Node}
            If IsSourceCode(Node.NodeType) Then
                UpdateStringIdsInSourceCodeForNodes(Rows, NewId)
            ElseIf IsAdditionalResources(Node.NodeType) Then
                UpdateStringIdsInResourcesForNodes(Rows, NewId)
            Else
                UpdateStringIdsInPropertiesForNodes(Rows, NewId)
            End If
            Dim Original As ITranslation = p.TranslationStore.TranslationForIDAndLang(NewId, p.OriginalIetfTag)
            If Original IsNot Nothing Then SetCurrentText(Node, Original.Text, False)
            If Not TypeOf Node.AssociatedObject Is SourceNodeInfo OrElse Node.NodeType = enumNodeType.ntNamedResourceEnabled Then
                ' The row's resource files take the texts of the new string ID in every language.
                For Each mci As MyCultureInfo In p.Languages
                    SetComponentDirty(Node, mci.IetfTag)
                Next
                StoreDirtyResources(p, True)
            End If
            Node.InvalidateRow()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiSyncWithGlobalDatabase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmiSyncWithGlobalDatabase.Click
        Try
            Dim Node As clsLanguageGridRow = MouseClickNode
            If Node Is Nothing OrElse Not IsEnabled(Node.NodeType) OrElse gdb Is Nothing Then Exit Sub
            Using frm As New frmGlobalSyncString
                frm.SyncSingle(Node.MLProject, Node, Node.MLProject.OriginalLanguage.GdbLanguageId)
            End Using
            InvalidateNodesForStringId(Node.MLProject.TranslationStore, Node.StringId)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub cmiGotoNext_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmiGotoNextMissingTranslation.Click, cmiGotoNextOutOfDate.Click, cmiGotoNextLineBreakConflict.Click
        Try
            If MouseClickNode Is Nothing Then Exit Sub
            Dim Kind As enumGotoNext = If(sender Is cmiGotoNextMissingTranslation, enumGotoNext.gnMissing, If(sender Is cmiGotoNextOutOfDate, enumGotoNext.gnOutOfDate, enumGotoNext.gnLineBreakConflict))
            Dim Found As clsLanguageGridRow = FindNextNode(MouseClickGrid, MouseClickNode, Kind, MouseClickIetfTag)
            If Found Is Nothing Then
                clsMessage.ShowMessage(ml_string(847, "Not found"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                ShowNodeInGrid(Found, If(MouseClickLang Is Nothing, -1, MouseClickColumn))
            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Friend Enum enumGotoNext
        gnMissing
        gnOutOfDate
        gnLineBreakConflict
    End Enum

    ''' <summary>
    ''' The next selected text after Node (in tree order, collapsed rows included, hidden ones only
    ''' when the grid shows them) that lacks a translation, has one out of date, or whose line
    ''' breaks differ from the current text: in the language IetfTag, or in any language of the
    ''' project when IetfTag is Nothing. The search wraps around once.
    ''' </summary>
    Friend Function FindNextNode(ByVal Grid As TreeGridView, ByVal Node As clsLanguageGridRow, ByVal Kind As enumGotoNext, ByVal IetfTag As String) As clsLanguageGridRow
        Dim All As New List(Of clsLanguageGridRow)
        GetAllNodes(Grid.Nodes, All)
        Dim Start As Integer = All.IndexOf(Node)
        For k As Integer = 1 To All.Count
            Dim n As clsLanguageGridRow = All((Start + k) Mod All.Count)
            If Not IsEnabled(n.NodeType) OrElse n.StringId = -1 OrElse n.MLProject Is Nothing Then Continue For
            If Not Grid.ShowHiddenNodes AndAlso (n.IsHidden OrElse n.IsHiddenBlock) Then Continue For
            For Each mci As MyCultureInfo In n.MLProject.Languages
                If IetfTag IsNot Nothing AndAlso mci.IetfTag <> IetfTag Then Continue For
                If n.MLProject.IsOriginalLanguage(mci) Then Continue For
                Dim t As ITranslation = n.MLProject.TranslationStore.TranslationForIDAndLang(n.StringId, mci.IetfTag)
                Select Case Kind
                    Case enumGotoNext.gnMissing
                        If t Is Nothing OrElse t.Text.Length = 0 Then Return n
                    Case enumGotoNext.gnOutOfDate
                        If t IsNot Nothing AndAlso t.Status = ITranslation.enumTranslationStatus.tsOutOfDate Then Return n
                    Case enumGotoNext.gnLineBreakConflict
                        If t IsNot Nothing AndAlso t.Text.IndexOfAny(vbCrLf.ToCharArray) >= 0 <> n.ContainsLineBreak Then Return n
                End Select
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Selects the row in its grid (on its tab), expanding its parents and showing hidden rows when
    ''' it is hidden; the cell of ColumnIndex becomes current (the name cell for -1).
    ''' </summary>
    Friend Sub ShowNodeInGrid(ByVal Node As clsLanguageGridRow, ByVal ColumnIndex As Integer)
        Dim Grid As TreeGridView = Node.Grid
        If Grid Is Nothing Then Exit Sub
        Tabber.SelectedIndex = TabOfGrid(Grid)
        If (Node.IsHidden OrElse Node.IsHiddenBlock) AndAlso Not Grid.ShowHiddenNodes Then ShowHiddenTexts(True)
        Node.ExpandParent()
        If Node.VirtualIndex < 0 Then Exit Sub
        Grid.ClearSelection()
        EnsureRowVisible(Grid, Node.VirtualIndex)
        Grid.CurrentCell = Grid.Rows(Node.VirtualIndex).Cells(If(ColumnIndex < 0, 1, ColumnIndex))
        Node.Selected = True
    End Sub

    Private Function TabOfGrid(ByVal Grid As DataGridView) As Integer
        If Grid Is tgvSource Then Return enumTabNumbers.tnSource
        If Grid Is tgvResources Then Return enumTabNumbers.tnResources
        Return enumTabNumbers.tnControls
    End Function

    Private Function CurrentGrid() As TreeGridView
        Select Case Tabber.SelectedIndex
            Case enumTabNumbers.tnSource : Return tgvSource
            Case enumTabNumbers.tnResources : Return tgvResources
            Case Else : Return tgvControls
        End Select
    End Function

    ''' <summary>
    ''' The texts of the clicked row's project in the clicked grid.
    ''' </summary>
    Private Function MouseClickProjectNodes() As TreeGridNodeCollection
        Dim p As clsProject = MouseClickNode.MLProject
        If p Is Nothing Then Return MouseClickGrid.Nodes
        If MouseClickGrid Is tgvSource Then Return p.RootNodeSource.Nodes
        If MouseClickGrid Is tgvResources Then Return p.RootNodeResources.Nodes
        Return p.RootNodeControls.Nodes
    End Function

    Private Function MouseClickPropertyName() As String
        Dim cni As ControlsNodeInfo = TryCast(MouseClickNode.AssociatedObject, ControlsNodeInfo)
        If cni IsNot Nothing Then Return cni.SimpleName
        Dim hsi As HtmlStringInfo = TryCast(MouseClickNode.AssociatedObject, HtmlStringInfo)
        If hsi IsNot Nothing Then Return hsi.AttributeName
        Return Nothing
    End Function

    ''' <summary>
    ''' The select, deselect, hide and show items of the three menus: they collect the texts of the
    ''' clicked row's project in the clicked grid (all of them, those of the same property, or those
    ''' with the same text) and change them together.
    ''' </summary>
    Private Sub cmiSelectHide_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles cmiSelectAllNonHidden.Click, cmiHideAllNonSelected.Click, cmiSMHideAllNonSelected.Click,
                cmiCBSelectProperty.Click, cmiCBDeselectProperty.Click, cmiCBSelectText.Click, cmiCBDeselectText.Click,
                cmiSMHideProperty.Click, cmiSMShowProperty.Click, cmiSMHideText.Click, cmiSMShowText.Click
        Try
            If MouseClickNode Is Nothing Then Exit Sub
            Dim Nodes As TreeGridNodeCollection = MouseClickProjectNodes()
            Dim Found As New List(Of clsLanguageGridRow)
            Dim Text As String = MouseClickNode.OriginalText
            Dim PropName As String = MouseClickPropertyName()
            Dim ByAttribute As Boolean = TypeOf MouseClickNode.AssociatedObject Is HtmlStringInfo
            If sender Is cmiSelectAllNonHidden OrElse sender Is cmiHideAllNonSelected OrElse sender Is cmiSMHideAllNonSelected Then
                GetNonHiddenNonEnabledNodes(Nodes, Found)
            ElseIf sender Is cmiCBSelectProperty OrElse sender Is cmiSMHideProperty Then
                If ByAttribute Then GetNonHiddenNonEnabledAttributeNodes(Nodes, Found, PropName) Else GetNonHiddenNonEnabledPropertyNodes(Nodes, Found, PropName)
            ElseIf sender Is cmiCBDeselectProperty Then
                If ByAttribute Then GetEnabledAttributeNodes(Nodes, Found, PropName) Else GetEnabledPropertyNodes(Nodes, Found, PropName)
            ElseIf sender Is cmiSMShowProperty Then
                If ByAttribute Then GetHiddenAttributeNodes(Nodes, Found, PropName) Else GetHiddenPropertyNodes(Nodes, Found, PropName)
            ElseIf sender Is cmiCBSelectText OrElse sender Is cmiSMHideText Then
                GetNonHiddenNonEnabledWithTextNodes(Nodes, Found, Text)
            ElseIf sender Is cmiCBDeselectText Then
                GetEnabledWithTextNodes(Nodes, Found, Text)
            ElseIf sender Is cmiSMShowText Then
                GetHiddenWithTextNodes(Nodes, Found, Text)
            End If
            If sender Is cmiSelectAllNonHidden OrElse sender Is cmiCBSelectProperty OrElse sender Is cmiCBSelectText Then
                SelectOrDeselectNodes(Found, True)
            ElseIf sender Is cmiCBDeselectProperty OrElse sender Is cmiCBDeselectText Then
                SelectOrDeselectNodes(Found, False)
            Else
                ShowOrHideNodes(Found, Not (sender Is cmiSMShowProperty OrElse sender Is cmiSMShowText))
            End If
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

#End Region

#Region "Selecting and hiding texts"

    ''' <summary>
    ''' Selects (NewState) or deselects texts of any grid, each kind in its own way.
    ''' </summary>
    Friend Sub SelectOrDeselectNodes(ByVal Nodes As List(Of clsLanguageGridRow), ByVal NewState As Boolean)
        Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) IsTranslatable(n.NodeType) AndAlso IsEnabled(n.NodeType) <> NewState AndAlso n.MLProject IsNot Nothing)
        If Rows.Count = 0 Then Exit Sub
        SelectOrDeselectSourceNodes(NewState, Rows.FindAll(Function(n) IsSourceCode(n.NodeType)), True, Rows.Count > 20)
        For Each p As clsProject In Rows.Select(Function(n) n.MLProject).Distinct().ToList()
            Dim pp As clsProject = p
            SelectOrDeselectHtmlNodes(p, NewState, Rows.FindAll(Function(n) n.MLProject Is pp AndAlso IsAsp(n.NodeType)))
            SelectOrDeselectControlsNodes(p, NewState, Rows.FindAll(Function(n) n.MLProject Is pp AndAlso Not IsAsp(n.NodeType) AndAlso Not IsSourceCode(n.NodeType)))
            StoreDirtyResources(p, True)
        Next
    End Sub

    ''' <summary>
    ''' Hides (NewHidden) or shows texts of any grid: source code texts by an MLHIDE comment on their
    ''' line, the others in the project store.
    ''' </summary>
    Friend Sub ShowOrHideNodes(ByVal Nodes As List(Of clsLanguageGridRow), ByVal NewHidden As Boolean)
        Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) IsTranslatable(n.NodeType) AndAlso n.MLProject IsNot Nothing)
        ShowOrHideSourceNodes(NewHidden, Rows.FindAll(Function(n) TypeOf n.AssociatedObject Is SourceNodeInfo), True)
        ShowOrHideControlsAndHtmlNodes(NewHidden, Rows.FindAll(Function(n) Not TypeOf n.AssociatedObject Is SourceNodeInfo))
    End Sub

    ''' <summary>
    ''' Selecting a source code text puts it into an ml_string() call (or makes it a named resource,
    ''' or adds the ID to an attribute parameter) under a string ID, deselecting turns it back into a
    ''' plain literal. Interactive rows are repainted; ShowProgress shows the progress bar.
    ''' </summary>
    Friend Sub SelectOrDeselectSourceNodes(ByVal NewState As Boolean, ByVal Nodes As List(Of clsLanguageGridRow), ByVal Interactive As Boolean, ByVal ShowProgress As Boolean)
        Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) IsTranslatable(n.NodeType) AndAlso (IsEnabled(n.NodeType) <> NewState))
        If Rows.Count = 0 Then Exit Sub
        If ShowProgress Then
            ShowProgressBar()
            InitProgressBar(Rows.Count, If(NewState, ml_string(772, "SELECT the string"), ml_string(773, "DESELECT the string")))
        End If
        Try
            ' Strings of ASP.NET script blocks are changed where the page scan found them.
            Dim ScriptRows As List(Of clsLanguageGridRow) = Rows.FindAll(Function(n) TypeOf n.AssociatedObject Is SubStringInfo)
            For Each Row As clsLanguageGridRow In ScriptRows
                Dim foc As clsFormOrControl = Row.MLProject.FormsAndControls.FindByInternalName(Row.ComponentName)
                If foc Is Nothing Then Continue For
                Using ptv As New TextViewWrapper(foc.MainPit, True)
                    If NewState AndAlso Not AssignStringId(Row) Then Continue For
                    DirectCast(Row.AssociatedObject, SubStringInfo).QuickInsertMlString(If(NewState, Row.StringId, -1), ptv, Row.MLProject.ProgrammingLanguage)
                    If NewState Then Row.MLProject.AddMlStringModule(Nothing)
                    ptv.SaveConditional()
                End Using
                SetRowEnabled(Row, NewState)
            Next
            ' C# files that get ml.ml_string calls need "using MultiLang;", added once their strings are done.
            Dim UsingPits As New List(Of EnvDTE.ProjectItem)
            ForEachSourceNode(Rows.FindAll(Function(n) TypeOf n.AssociatedObject Is SourceNodeInfo), Nothing,
                Sub(Row, Parser, ptv)
                    Dim p As clsProject = Row.MLProject
                    Dim sni As SourceNodeInfo = DirectCast(Row.AssociatedObject, SourceNodeInfo)
                    Dim Str As SubStringInfo = Parser.Item(sni.IndexOnLine)
                    If NewState Then
                        If Not AssignStringId(Row) Then Exit Sub
                        If IsAttributes(Row.NodeType) Then
                            Str.QuickInsertAttribEncoding(Row.StringId, ptv)
                        ElseIf p.UseNamedResources Then
                            Dim FullName As String = Nothing
                            p.GetOrFabricateResourceName(Row.StringId, Row.OriginalText, FullName)
                            Str.QuickInsertOuterString(p.OuterTestForNamedResources(FullName), ptv)
                            Row.FullName = FullName
                            Row.NodeType = enumNodeType.ntNamedResourceEnabled
                        Else
                            Str.QuickInsertMlString(Row.StringId, ptv, p.ProgrammingLanguage)
                            p.AddMlStringModule(Nothing)
                            If p.ProgrammingLanguage = enumProgrammingLanguage.clCSharp AndAlso Not UsingPits.Contains(ptv.ProjectItem) Then UsingPits.Add(ptv.ProjectItem)
                        End If
                    ElseIf IsAttributes(Row.NodeType) Then
                        Str.QuickInsertAttribEncoding(-1, ptv)
                    Else
                        Str.QuickInsertMlString(-1, ptv, p.ProgrammingLanguage)
                        If Row.NodeType = enumNodeType.ntNamedResourceEnabled Then Row.NodeType = enumNodeType.ntSourceCodeStringEnabled
                    End If
                    SetRowEnabled(Row, NewState)
                    If Not NewState Then Row.StringId = -1
                    UpdateSourceCache(Row, Sub(ssr)
                                               If Row.StringId = -1 Then ssr.SetStringIDNull() Else ssr.StringID = Row.StringId
                                               If Row.NodeType = enumNodeType.ntNamedResourceEnabled Then ssr.NamedResource = Row.FullName Else ssr.SetNamedResourceNull()
                                           End Sub)
                    If ShowProgress Then IncrementProgressBar()
                End Sub)
            UsingPits.ForEach(AddressOf CheckForUsingMultiLang)
        Finally
            If ShowProgress Then ShowProjectsList()
        End Try
        If Interactive Then InvalidateNodes(Rows)
    End Sub

    ''' <summary>
    ''' A text that is selected needs a string ID: the one of an equal current text, else a new one
    ''' that gets the text in the original language. False when the project cannot give it one.
    ''' </summary>
    Private Function AssignStringId(ByVal Row As clsLanguageGridRow) As Boolean
        Dim p As clsProject = Row.MLProject
        If Row.StringId = -1 Then
            Row.StringId = GetExistingStringIdForText(p, Row.OriginalText)
            If Row.StringId = -1 Then
                If p.TranslationStore.IsReadOnly OrElse Not p.OriginalLanguageDefined Then Return False
                Row.StringId = p.GetNewStringIDValue(Nothing)
            End If
        End If
        If p.OriginalLanguageDefined AndAlso p.TranslationStore.TranslationForIDAndLang(Row.StringId, p.OriginalIetfTag) Is Nothing Then
            p.StoreText(Row.StringId, p.OriginalLanguage, Row.OriginalText, ITranslation.enumTranslationStatus.tsOriginalText)
        End If
        Return True
    End Function

    Private Sub SetRowEnabled(ByVal Row As clsLanguageGridRow, ByVal NewState As Boolean)
        Dim nt As enumNodeType = Row.NodeType
        If NewState Then SetEnabled(nt) Else ClearEnabled(nt)
        Row.NodeType = nt
        If Row.StringId <> -1 Then
            For Each t As ITranslation In Row.MLProject.TranslationStore.TranslationsForID(Row.StringId)
                SetComponentDirty(Row, t.IetfTag)
            Next
        End If
    End Sub

    Private Sub UpdateSourceCache(ByVal Row As clsLanguageGridRow, ByVal Change As Action(Of SourceScanResultsCache.SourceScanResultsRow))
        Dim sni As SourceNodeInfo = TryCast(Row.AssociatedObject, SourceNodeInfo)
        If sni Is Nothing OrElse Not AddInSettings.CacheAdditionalInformation OrElse sni.SourceScanID < 0 Then Exit Sub
        Dim ssr As SourceScanResultsCache.SourceScanResultsRow = Row.MLProject.FindBySourceScanID(sni.SourceScanID)
        If ssr IsNot Nothing Then Change(ssr)
    End Sub

    ''' <summary>
    ''' Hides (NewHidden) or shows the lines of source code texts by adding or removing the MLHIDE
    ''' comment; every text of such a line changes with it.
    ''' </summary>
    Friend Sub ShowOrHideSourceNodes(ByVal NewHidden As Boolean, ByVal Nodes As List(Of clsLanguageGridRow), ByVal Interactive As Boolean)
        Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) TypeOf n.AssociatedObject Is SourceNodeInfo)
        If Rows.Count = 0 Then Exit Sub
        Dim Changed As New List(Of clsLanguageGridRow)
        ForEachSourceNode(Rows, Nothing,
            Sub(Row, Parser, ptv)
                Parser.QuickSetHidden(NewHidden, ptv)
                Dim Statement As Integer = DirectCast(Row.AssociatedObject, SourceNodeInfo).StartOfStatement
                For Each n As clsLanguageGridRow In Row.Parent.Nodes
                    Dim sni As SourceNodeInfo = TryCast(n.AssociatedObject, SourceNodeInfo)
                    If sni IsNot Nothing AndAlso sni.StartOfStatement = Statement AndAlso n.IsHidden <> NewHidden Then
                        n.IsHidden = NewHidden
                        UpdateSourceCache(n, Sub(ssr) ssr.IsHidden = NewHidden)
                        Changed.Add(n)
                    End If
                Next
            End Sub)
        If Interactive Then InvalidateNodes(Changed)
    End Sub

    ''' <summary>
    ''' Hides (NewHidden) or shows texts of the controls and resources grids; the state is kept with
    ''' the property in the project store.
    ''' </summary>
    Friend Sub ShowOrHideControlsAndHtmlNodes(ByVal NewHidden As Boolean, ByVal Nodes As List(Of clsLanguageGridRow))
        Dim Projects As New List(Of clsProject)
        For Each Row As clsLanguageGridRow In Nodes
            If Not IsTranslatable(Row.NodeType) OrElse Row.MLProject Is Nothing Then Continue For
            Dim pi As IProjectInfo = Row.MLProject.ProjectInfo
            Dim Prop As IControlProperty = pi.FindProperty(Row.ComponentName, Row.FullName)
            ' IProjectInfo keeps the hidden flag only when a property is added.
            If Prop IsNot Nothing Then
                If Prop.Hidden <> NewHidden Then
                    pi.RemoveSingleProperty(Row.ComponentName, Row.FullName)
                    pi.AddProperty(Row.ComponentName, Row.FullName, Prop.StringID, Prop.Selected, Prop.ResourceName, NewHidden)
                End If
            ElseIf NewHidden Then
                pi.AddProperty(Row.ComponentName, Row.FullName, Row.StringId, False, ResourceNameOf(Row), True)
            End If
            Row.IsHidden = NewHidden
            Row.InvalidateRow()
            If Not Projects.Contains(Row.MLProject) Then Projects.Add(Row.MLProject)
        Next
        For Each p As clsProject In Projects
            p.ProjectInfo.SaveProperties()
        Next
    End Sub

    Private Function ResourceNameOf(ByVal Row As clsLanguageGridRow) As String
        Dim cni As ControlsNodeInfo = TryCast(Row.AssociatedObject, ControlsNodeInfo)
        If cni IsNot Nothing AndAlso Not String.IsNullOrEmpty(cni.ResourceName) Then Return cni.ResourceName
        Dim hsi As HtmlStringInfo = TryCast(Row.AssociatedObject, HtmlStringInfo)
        If hsi IsNot Nothing Then Return hsi.ResourceName
        Dim xn As clsXamlNode = TryCast(Row, clsXamlNode)
        If xn IsNot Nothing AndAlso Not String.IsNullOrEmpty(xn.ResourceName) Then Return xn.ResourceName
        Return Row.FullName
    End Function

    ''' <summary>
    ''' Selects or deselects properties of forms and controls (and strings of additional resources)
    ''' in the project store; XAML files get or lose their references to the resources.
    ''' </summary>
    Friend Sub SelectOrDeselectControlsNodes(ByVal MLProject As clsProject, ByVal NewState As Boolean, ByVal Nodes As List(Of clsLanguageGridRow))
        Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) IsTranslatable(n.NodeType) AndAlso n.MLProject Is MLProject)
        If Rows.Count = 0 Then Exit Sub
        Dim Changed As New List(Of clsLanguageGridRow)
        For Each Row As clsLanguageGridRow In Rows
            If SetPropertySelected(Row, NewState) Then Changed.Add(Row)
        Next
        For Each Component As String In Changed.Where(Function(n) TypeOf n Is clsXamlNode).Select(Function(n) n.ComponentName).Distinct().ToList()
            Dim foc As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(Component)
            If foc IsNot Nothing Then
                Dim c As String = Component
                Dim Parser As New clsXamlParser
                Parser.SelectOrDeselectNodes(NewState, Changed.FindAll(Function(n) n.ComponentName = c), foc)
            End If
        Next
        MLProject.ProjectInfo.SaveProperties()
        InvalidateNodes(Changed)
    End Sub

    ''' <summary>
    ''' Selection of one property in the project store; a selected property gets a string ID with
    ''' its text in the original language. False when it cannot be selected (no text).
    ''' </summary>
    Private Function SetPropertySelected(ByVal Row As clsLanguageGridRow, ByVal NewState As Boolean) As Boolean
        Dim p As clsProject = Row.MLProject
        Dim pi As IProjectInfo = p.ProjectInfo
        If NewState Then
            If String.IsNullOrEmpty(Row.OriginalText) OrElse Not AssignStringId(Row) Then Return False
        End If
        Dim Prop As IControlProperty = pi.FindProperty(Row.ComponentName, Row.FullName)
        If Prop Is Nothing Then
            pi.AddProperty(Row.ComponentName, Row.FullName, Row.StringId, NewState, ResourceNameOf(Row), False)
        Else
            pi.SetSelected(Prop, NewState)
            If NewState AndAlso Prop.StringID <> Row.StringId Then pi.SetStringID(Prop, Row.StringId)
        End If
        SetRowEnabled(Row, NewState)
        Return True
    End Function

    ''' <summary>
    ''' Selects or deselects texts of ASP.NET pages: the tag gets (or loses, when none of its texts
    ''' stays selected) its meta:resourcekey attribute.
    ''' </summary>
    Friend Sub SelectOrDeselectHtmlNodes(ByVal MLProject As clsProject, ByVal NewState As Boolean, ByVal Nodes As List(Of clsLanguageGridRow))
        Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) IsAsp(n.NodeType) AndAlso IsTranslatable(n.NodeType) AndAlso n.MLProject Is MLProject)
        If Rows.Count = 0 Then Exit Sub
        Dim Changed As New List(Of clsLanguageGridRow)
        For Each Row As clsLanguageGridRow In Rows
            If Row.NodeType <> enumNodeType.ntHtmlStringResource AndAlso SetPropertySelected(Row, NewState) Then Changed.Add(Row)
        Next
        For Each Component As String In Changed.Select(Function(n) n.ComponentName).Distinct().ToList()
            Dim c As String = Component
            Dim foc As clsFormOrControl = MLProject.FormsAndControls.FindByInternalName(Component)
            If foc Is Nothing Then Continue For
            Dim Tags As New List(Of HtmlStringInfo)
            For Each Row As clsLanguageGridRow In Changed.FindAll(Function(n) n.ComponentName = c)
                Dim Tag As HtmlStringInfo = OwningTag(TryCast(Row.AssociatedObject, HtmlStringInfo))
                If Tag Is Nothing OrElse Tags.Contains(Tag) OrElse Tag.ResourceKeyPresent = NewState Then Continue For
                ' A tag keeps its key while another of its texts is still selected.
                If Not NewState AndAlso Row.Parent IsNot Nothing AndAlso Row.Parent.Nodes.Cast(Of clsLanguageGridRow).Any(Function(n) IsEnabled(n.NodeType) AndAlso OwningTag(TryCast(n.AssociatedObject, HtmlStringInfo)) Is Tag) Then Continue For
                Tags.Add(Tag)
            Next
            If Tags.Count = 0 Then Continue For
            ' From the end of the page backwards, so the positions still to be used stay valid.
            Tags.Sort(Function(a, b) b.OuterPos.AbsoluteOffset.CompareTo(a.OuterPos.AbsoluteOffset))
            CheckOutProjectItem(foc.MainPit)
            Using ptv As New TextViewWrapper(foc.MainPit, True)
                For Each Tag As HtmlStringInfo In Tags
                    If NewState Then Tag.InsertMetaResourceKey(ptv, False) Else Tag.RemoveMetaResourceKey(ptv)
                Next
                ptv.SaveConditional()
            End Using
        Next
        MLProject.ProjectInfo.SaveProperties()
        InvalidateNodes(Changed)
    End Sub

    Private Function OwningTag(ByVal hsi As HtmlStringInfo) As HtmlStringInfo
        Do While hsi IsNot Nothing AndAlso hsi.AspNodeType <> enumAspNodeType.AspTag AndAlso hsi.AspNodeType <> enumAspNodeType.AspChildTag AndAlso hsi.AspNodeType <> enumAspNodeType.Template
            hsi = hsi.Parent
        Loop
        Return hsi
    End Function

#End Region

#Region "Source code rows"

    ''' <summary>
    ''' Calls Work for each group of rows of one source file, with the file open in a text view
    ''' (ViewWrapper when it shows that file); the file is saved afterwards.
    ''' </summary>
    Private Sub ForEachSourceComponent(ByVal Rows As List(Of clsLanguageGridRow), ByVal ViewWrapper As TextViewWrapper, ByVal Work As Action(Of clsProject, clsFile, TextViewWrapper, List(Of clsLanguageGridRow)))
        Dim Groups As New Dictionary(Of String, List(Of clsLanguageGridRow))
        For Each Row As clsLanguageGridRow In Rows
            If Row.MLProject Is Nothing Then Continue For
            Dim Key As String = Row.MLProject.ProjectName & vbTab & Row.ComponentName
            If Not Groups.ContainsKey(Key) Then Groups.Add(Key, New List(Of clsLanguageGridRow))
            Groups(Key).Add(Row)
        Next
        For Each Group As List(Of clsLanguageGridRow) In Groups.Values
            Dim p As clsProject = Group(0).MLProject
            Dim cf As clsFile = p.FormsAndControls.Files.FindByInternalName(Group(0).ComponentName)
            If cf Is Nothing Then
                Log("Source file {0} not found", Group(0).ComponentName)
                Continue For
            End If
            Dim ptv As TextViewWrapper = If(ViewWrapper IsNot Nothing AndAlso ViewWrapper.ProjectItem Is cf.Pit, ViewWrapper, New TextViewWrapper(cf.Pit, False))
            Try
                If ptv.TextDoc Is Nothing Then Continue For
                Work(p, cf, ptv, Group)
                ptv.SaveConditional()
            Finally
                If ptv IsNot ViewWrapper Then ptv.Dispose()
            End Try
            If AddInSettings.CacheAdditionalInformation Then p.SaveSourceScanResults()
        Next
    End Sub

    ''' <summary>
    ''' Calls Work for each source code row with the parser over its statement, after the rows'
    ''' positions are checked against the code; the rows of a file from its end backwards, so the
    ''' changes leave the positions still to be used valid.
    ''' </summary>
    Private Sub ForEachSourceNode(ByVal Rows As List(Of clsLanguageGridRow), ByVal ViewWrapper As TextViewWrapper, ByVal Work As Action(Of clsLanguageGridRow, clsSourceParser, TextViewWrapper))
        ForEachSourceComponent(Rows, ViewWrapper,
            Sub(p, cf, ptv, Group)
                Dim NotFound As New List(Of clsLanguageGridRow)
                LineNumberCorrectMultiple(Group, p, cf.InternalName, ptv, cf, True, NotFound)
                Group.Sort(Function(a, b)
                               Dim sa As SourceNodeInfo = DirectCast(a.AssociatedObject, SourceNodeInfo), sb As SourceNodeInfo = DirectCast(b.AssociatedObject, SourceNodeInfo)
                               If sa.StartOfStatement <> sb.StartOfStatement Then Return sb.StartOfStatement.CompareTo(sa.StartOfStatement)
                               Return sb.IndexOnLine.CompareTo(sa.IndexOnLine)
                           End Function)
                CheckOutProjectItem(cf.Pit)
                For Each Row As clsLanguageGridRow In Group
                    If NotFound.Contains(Row) Then Continue For
                    Dim sni As SourceNodeInfo = DirectCast(Row.AssociatedObject, SourceNodeInfo)
                    Work(Row, ParseStatement(p, cf, ptv, sni.StartOfStatement, sni.EndOfStatement), ptv)
                Next
            End Sub)
    End Sub

    Private Function ParseStatement(ByVal p As clsProject, ByVal cf As clsFile, ByVal ptv As TextViewWrapper, ByVal FirstLine As Integer, ByVal LastLine As Integer) As clsSourceParser
        Dim Parser As New clsSourceParser(cf.ProgLang, p.MlHideCommentString)
        ' Without the line break after the statement, so that the parser ends on its last line
        ' (QuickSetHidden writes the MLHIDE comment on that line).
        Dim epEnd As EnvDTE.EditPoint = ptv.EditPointAtLineAndOffset(LastLine, 1)
        epEnd.EndOfLine()
        Parser.Parse(New MyCodeBuffer(ptv.EditPointAtLineAndOffset(FirstLine, 1).GetText(epEnd), FirstLine, 1), p, cf, False, Nothing)
        Return Parser
    End Function

    ''' <summary>
    ''' Checks that each source code row of the component still finds its text at the statement and
    ''' index it was scanned at. A row whose code moved is looked for line by line, nearest first
    ''' (rows often move together, so the last move found is tried first); its position then
    ''' follows the code, and with UpdateCache the scan cache too. Rows not found are added to
    ''' NotFound (when given).
    ''' </summary>
    Friend Sub LineNumberCorrectMultiple(ByVal Rows As List(Of clsLanguageGridRow), ByVal MLProject As clsProject, ByVal ComponentName As String, ByVal ptv As TextViewWrapper, ByVal cf As clsFile, ByVal UpdateCache As Boolean, ByVal NotFound As List(Of clsLanguageGridRow))
        Dim LineCount As Integer = -1
        Dim LastMove As Integer = 0
        For Each Row As clsLanguageGridRow In Rows
            Dim sni As SourceNodeInfo = TryCast(Row.AssociatedObject, SourceNodeInfo)
            If sni Is Nothing OrElse Row.MLProject IsNot MLProject OrElse Row.ComponentName <> ComponentName Then Continue For
            If sni.StartOfStatement > 0 AndAlso TextAt(ParseStatement(MLProject, cf, ptv, sni.StartOfStatement, Math.Max(sni.StartOfStatement, sni.EndOfStatement)), sni.IndexOnLine, Row) Then Continue For
            If LineCount < 0 Then LineCount = ptv.LineCount()
            Dim Found As Boolean = False
            Dim Origin As Integer = If(sni.StartOfStatement > 0, sni.StartOfStatement, sni.LineNumber)
            Dim Tries As New List(Of Integer) From {Origin + LastMove}
            For d As Integer = 0 To LineCount
                Tries.Add(Origin + d)
                Tries.Add(Origin - d)
            Next
            For Each Line As Integer In Tries
                If Line < 1 OrElse Line > LineCount Then Continue For
                Dim Parser As clsSourceParser = ParseStatement(MLProject, cf, ptv, Line, Line)
                For i As Integer = 0 To Parser.SubStrings.Count - 1
                    If TextAt(Parser, i, Row) Then
                        Dim Index As Integer = i
                        LastMove = Line - Origin
                        Log("{0}: text of line {1} found at line {2}", ComponentName, sni.LineNumber, Line)
                        sni.LineNumber = Line
                        sni.StartOfStatement = Line
                        sni.EndOfStatement = Line
                        sni.IndexOnLine = Index
                        If UpdateCache Then
                            UpdateSourceCache(Row, Sub(ssr)
                                                       ssr.LineNumber = Line
                                                       ssr.StartOfStatement = Line
                                                       ssr.EndOfStatement = Line
                                                       ssr.IndexOnLine = Index
                                                   End Sub)
                        End If
                        Found = True
                        Exit For
                    End If
                Next
                If Found Then Exit For
            Next
            If Not Found Then
                Log("{0}: text of line {1} not found in the code: {2}", ComponentName, sni.LineNumber, Row.OriginalText)
                If NotFound IsNot Nothing Then NotFound.Add(Row)
            End If
        Next
    End Sub

    Private Function TextAt(ByVal Parser As clsSourceParser, ByVal Index As Integer, ByVal Row As clsLanguageGridRow) As Boolean
        If Index < 0 OrElse Index >= Parser.SubStrings.Count Then Return False
        Dim Str As SubStringInfo = Parser.Item(Index)
        Return Str.Text = Row.OriginalText OrElse UnEscape(Str.Text, Str.ProgrammingLanguage, Str.IsVerbatim) = Row.OriginalText
    End Function

#End Region

#Region "String IDs"

    ''' <summary>
    ''' Gives source code rows the string ID NewId: the ID in the ml_string() call (or the
    ''' attribute parameter) is changed in the code, a named resource keeps its name and takes the
    ''' ID in the project store, like the rows listed in NodesForNamedResource.
    ''' </summary>
    Friend Sub UpdateStringIdsInSourceCodeForNodes(ByVal Nodes As List(Of clsLanguageGridRow), ByVal NewId As Integer, Optional ByVal ViewWrapper As TextViewWrapper = Nothing, Optional ByVal NodesForNamedResource As List(Of clsLanguageGridRow) = Nothing)
        If Nodes Is Nothing OrElse Nodes.Count = 0 Then Exit Sub
        Dim Named As New List(Of clsLanguageGridRow)
        If NodesForNamedResource IsNot Nothing Then Named.AddRange(NodesForNamedResource)
        Named.AddRange(Nodes.FindAll(Function(n) n.NodeType = enumNodeType.ntNamedResourceEnabled))
        ForEachSourceNode(Nodes.FindAll(Function(n) n.NodeType <> enumNodeType.ntNamedResourceEnabled AndAlso TypeOf n.AssociatedObject Is SourceNodeInfo), ViewWrapper,
            Sub(Row, Parser, ptv)
                Dim Str As SubStringInfo = Parser.Item(DirectCast(Row.AssociatedObject, SourceNodeInfo).IndexOnLine)
                If IsAttributes(Row.NodeType) Then Str.QuickInsertAttribEncoding(NewId, ptv) Else Str.QuickInsertMlString(NewId, ptv, Row.MLProject.ProgrammingLanguage)
                Row.StringId = NewId
                UpdateSourceCache(Row, Sub(ssr) ssr.StringID = NewId)
            End Sub)
        For Each Row As clsLanguageGridRow In Nodes.FindAll(Function(n) TypeOf n.AssociatedObject Is SubStringInfo)
            Dim foc As clsFormOrControl = Row.MLProject.FormsAndControls.FindByInternalName(Row.ComponentName)
            If foc Is Nothing Then Continue For
            Using ptv As New TextViewWrapper(foc.MainPit, True)
                DirectCast(Row.AssociatedObject, SubStringInfo).QuickInsertMlString(NewId, ptv, Row.MLProject.ProgrammingLanguage)
                ptv.SaveConditional()
            End Using
            Row.StringId = NewId
        Next
        For Each Row As clsLanguageGridRow In Named.Distinct().ToList()
            Dim p As clsProject = Row.MLProject
            Dim Prop As IControlProperty = p.ProjectInfo.FindProperty(p.FileForNamedResources, Row.FullName)
            If Prop IsNot Nothing Then p.ProjectInfo.SetStringID(Prop, NewId)
            Row.StringId = NewId
            UpdateSourceCache(Row, Sub(ssr) ssr.StringID = NewId)
            p.ProjectInfo.SaveProperties()
        Next
        InvalidateNodes(Nodes)
    End Sub

    ''' <summary>
    ''' Gives properties of forms and controls the string ID NewId in the project store; their
    ''' resources are written again in every language of the ID.
    ''' </summary>
    Friend Sub UpdateStringIdsInPropertiesForNodes(ByVal Nodes As List(Of clsLanguageGridRow), ByVal NewId As Integer)
        If Nodes Is Nothing Then Exit Sub
        For Each p As clsProject In Nodes.Select(Function(n) n.MLProject).Distinct().ToList()
            Dim pi As IProjectInfo = p.ProjectInfo
            For Each Row As clsLanguageGridRow In Nodes.Where(Function(n) n.MLProject Is p)
                Dim Prop As IControlProperty = pi.FindProperty(Row.ComponentName, Row.FullName)
                If Prop Is Nothing Then
                    pi.AddProperty(Row.ComponentName, Row.FullName, NewId, IsEnabled(Row.NodeType), ResourceNameOf(Row), Row.IsHidden)
                Else
                    pi.SetStringID(Prop, NewId)
                End If
                Row.StringId = NewId
                For Each t As ITranslation In p.TranslationStore.TranslationsForID(NewId)
                    SetComponentDirty(Row, t.IetfTag)
                Next
            Next
            pi.SaveProperties()
        Next
        InvalidateNodes(Nodes)
    End Sub

    ''' <summary>
    ''' The same for strings of additional resource files, whose names are kept in the project
    ''' store like properties.
    ''' </summary>
    Friend Sub UpdateStringIdsInResourcesForNodes(ByVal Nodes As List(Of clsLanguageGridRow), ByVal NewId As Integer)
        UpdateStringIdsInPropertiesForNodes(Nodes, NewId)
    End Sub

#End Region

#Region "Copy"

    ''' <summary>
    ''' Copies texts as CopyInfo says (the copy dialog or a context menu item): for the rows of the
    ''' scope, from the current text, a language or the resource files, to the current text, a
    ''' language, every language, or the designer (preview of a language).
    ''' </summary>
    Friend Sub DoCopyOperation()
        Dim Nodes As List(Of clsLanguageGridRow) = GetNodesForCopyOperation()
        Dim Cancelled As Boolean = False
        Dim Preview As New List(Of clsLanguageGridRow)
        MultiUseInfo.ApplyToAll = False
        For Each Node As clsLanguageGridRow In Nodes
            If Node Is Nothing OrElse Not IsEnabled(Node.NodeType) OrElse Node.StringId = -1 OrElse Node.MLProject Is Nothing Then Continue For
            Dim p As clsProject = Node.MLProject
            Select Case CopyInfo.DestSelect
                Case enumCopySelect.ctCurrentText
                    Dim Text As String = CopySourceText(Node, If(CopyInfo.SourceLang Is Nothing, Nothing, p.Languages.GetByIetfTag(CopyInfo.SourceLang.IetfTag)))
                    If Text IsNot Nothing Then SetCurrentText(Node, Text, True)
                Case enumCopySelect.ctCopyToPreview
                    Preview.Add(Node)
                Case Else
                    For Each mci As MyCultureInfo In p.Languages
                        If p.IsOriginalLanguage(mci) Then Continue For
                        If CopyInfo.DestSelect = enumCopySelect.ctSelectedLang AndAlso (CopyInfo.DestLang Is Nothing OrElse mci.IetfTag <> CopyInfo.DestLang.IetfTag) Then Continue For
                        Dim Text As String = CopySourceText(Node, mci)
                        If String.IsNullOrEmpty(Text) Then Continue For
                        Dim Existing As ITranslation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, mci.IetfTag)
                        If Existing IsNot Nothing AndAlso Existing.Text = Text Then Continue For
                        Dim Status As ITranslation.enumTranslationStatus = If(CopyInfo.SourceSelect = enumCopySelect.ctResources, ITranslation.enumTranslationStatus.tsImportedLocalization, ITranslation.enumTranslationStatus.tsEdited)
                        UpdateLanguageString(Node, Text, Status, mci, True, enumMultipleUsageBehaviour.MultipleUsageAlwaysForGlobalOrOnline, False, Cancelled)
                        If Cancelled Then
                            clsMessage.ShowMessage(String.Format(ml_string(266, "Unlicensed version is limited to {0} translations."), 100), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If
                    Next
            End Select
        Next
        If Preview.Count > 0 Then CopyToPreview(Preview)
    End Sub

    ''' <summary>
    ''' The text a copy takes for the row: its current text, its translation in the source
    ''' language, or (for the language Target) the string in the resource file. Nothing when there
    ''' is none.
    ''' </summary>
    Private Function CopySourceText(ByVal Node As clsLanguageGridRow, ByVal Target As MyCultureInfo) As String
        Dim p As clsProject = Node.MLProject
        Select Case CopyInfo.SourceSelect
            Case enumCopySelect.ctSelectedLang
                If CopyInfo.SourceLang Is Nothing Then Return Nothing
                Dim t As ITranslation = p.TranslationStore.TranslationForIDAndLang(Node.StringId, CopyInfo.SourceLang.IetfTag)
                Return If(t Is Nothing, Nothing, t.Text)
            Case enumCopySelect.ctResources
                If Target Is Nothing Then Target = p.OriginalLanguage
                Return ResourceStringOf(Node, Target)
            Case Else
                Return Node.OriginalText
        End Select
    End Function

    ''' <summary>
    ''' The string of the row in the resource file of the language (the neutral file for the
    ''' original language); Nothing when there is none.
    ''' </summary>
    Friend Function ResourceStringOf(ByVal Node As clsLanguageGridRow, ByVal mci As MyCultureInfo) As String
        Dim p As clsProject = Node.MLProject
        Dim Component As String = Node.ComponentName
        Dim Name As String = ResourceNameOf(Node)
        If Node.NodeType = enumNodeType.ntNamedResourceEnabled Then
            Component = p.FileForNamedResources
            Name = Node.FullName.Substring(Node.FullName.LastIndexOf("."c) + 1)
        End If
        Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName(Component)
        If foc Is Nothing OrElse foc.MainPit Is Nothing Then Return Nothing
        Dim FileName As String = foc.MainPit.FileNames(0)
        If Not FileName.EndsWith(".resx", StringComparison.OrdinalIgnoreCase) Then FileName = FullPathOfResXFileForProjectItem(foc.MainPit, foc.IsAsp)
        Dim BaseName As String = FileName.Substring(0, FileName.Length - ".resx".Length)
        If p.IsOriginalLanguage(mci) Then
            p.Languages.OpenResourceSet(BaseName, p.TypeResolver)
            Try
                Return If(p.Languages.ResourceSet Is Nothing, Nothing, GetStringFromResourceSet(p.Languages.ResourceSet, Name))
            Finally
                p.Languages.CloseResourceSet()
            End Try
        End If
        mci.OpenResourceSet(BaseName, p.TypeResolver)
        Try
            Return If(mci.ResourceSet Is Nothing, Nothing, GetStringFromResourceSet(mci.ResourceSet, Name))
        Finally
            mci.CloseResourceSet()
        End Try
    End Function

    ''' <summary>
    ''' Makes Text the current text of the row: its text in the original language (the other
    ''' languages go out of date) and, in source code, the literal in the code. With
    ''' StoreOriginal False only the row and the code change (the string ID already has the text).
    ''' </summary>
    Friend Sub SetCurrentText(ByVal Node As clsLanguageGridRow, ByVal Text As String, ByVal StoreOriginal As Boolean)
        Dim p As clsProject = Node.MLProject
        If StoreOriginal Then
            Dim Cancelled As Boolean
            UpdateLanguageString(Node, Text, ITranslation.enumTranslationStatus.tsOriginalText, p.OriginalLanguage, True, enumMultipleUsageBehaviour.MultipleUsageAlwaysForGlobalOrOnline, False, Cancelled)
        End If
        If Node.OriginalText = Text Then Exit Sub
        If TypeOf Node.AssociatedObject Is SourceNodeInfo AndAlso Node.NodeType <> enumNodeType.ntNamedResourceEnabled Then
            ForEachSourceNode(New List(Of clsLanguageGridRow) From {Node}, Nothing,
                Sub(Row, Parser, ptv)
                    Dim Str As SubStringInfo = Parser.Item(DirectCast(Row.AssociatedObject, SourceNodeInfo).IndexOnLine)
                    Str.QuickUpdateString(Escape(Text, Str.ProgrammingLanguage, Str.IsVerbatim), ptv, p.ProgrammingLanguage)
                    UpdateSourceCache(Row, Sub(ssr) ssr.OriginalText = Text)
                End Sub)
        ElseIf TypeOf Node.AssociatedObject Is ControlsNodeInfo Then
            SetDesignerText(Node, Text)
        End If
        Node.OriginalText = Text
        Node.InvalidateRow()
    End Sub

    ''' <summary>
    ''' The current text of a property of a form or control, where the InitializeComponent scan
    ''' reads it: the string assigned in the designer code (Me.Button1.Text = "..." or
    ''' Me.ToolTip1.SetToolTip(Me.Button1, "...")), else the entry of the form's resx file, which
    ''' is written from the store's original texts.
    ''' </summary>
    Private Sub SetDesignerText(ByVal Node As clsLanguageGridRow, ByVal Text As String)
        Dim p As clsProject = Node.MLProject
        Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName(Node.ComponentName)
        If foc Is Nothing OrElse foc.DesignerPit Is Nothing Then Exit Sub
        Dim Name As String = DirectCast(Node.AssociatedObject, ControlsNodeInfo).ResourceName
        Dim Target As String = Name.Replace("$this.", "")
        Dim Dot As Integer = Target.LastIndexOf("."c)
        Dim Control As String = If(Dot < 0, "", "\." & Regex.Escape(Target.Substring(0, Dot)))
        Dim Literal As New Regex("(?<=\b(?:Me|this)\." & Regex.Escape(Target) & "\s*=\s*|\.Set" & Regex.Escape(Target.Substring(Dot + 1)) & "\s*\(\s*(?:Me|this)" & Control & "\s*,\s*)" & Regex.Escape("""" & Escape(Node.OriginalText, p.ProgrammingLanguage, False) & """"))
        Dim ResX As String = IO.Path.Combine(IO.Path.GetDirectoryName(foc.MainPit.FileNames(0)), IO.Path.GetFileNameWithoutExtension(foc.InternalName) & ".resx")
        Using ptv As New TextViewWrapper(foc.DesignerPit)
            Dim Code As String = ptv.FullText
            If Literal.IsMatch(Code) Then
                ptv.FullText = Literal.Replace(Code, ("""" & Escape(Text, p.ProgrammingLanguage, False) & """").Replace("$", "$$"), 1)
                ptv.SaveConditional()
            ElseIf IO.File.Exists(ResX) AndAlso ReadResxStrings(ResX, p).ContainsKey(Name) Then
                p.ResXUtil.ExportToResxSingleCulture(ResX, foc.InternalName, "", False)
            End If
        End Using
        ' The controls cache, read instead of the designers at the next start, keeps the text too.
        Node.OriginalText = Text
        If AddInSettings.CacheAdditionalInformation Then StoreControlsScanResults(p)
    End Sub

    ''' <summary>
    ''' Preview of a language in the designers of forms and controls (projects with alternative
    ''' support): the properties in the open designer take the texts the copy chose.
    ''' </summary>
    Private Sub CopyToPreview(ByVal Nodes As List(Of clsLanguageGridRow))
        For Each Component As String In Nodes.Select(Function(n) n.ComponentName).Distinct().ToList()
            Dim c As String = Component
            Dim Rows As List(Of clsLanguageGridRow) = Nodes.FindAll(Function(n) n.ComponentName = c)
            Dim p As clsProject = Rows(0).MLProject
            Dim foc As clsFormOrControl = p.FormsAndControls.FindByInternalName(Component)
            If foc Is Nothing OrElse Not foc.HasDesigner Then Continue For
            Using dw As clsDesignerWindowInfo = GetDesignerWindowInfo(foc.MainPit, False)
                If Not dw.HasDesigner Then Continue For
                For Each Row As clsLanguageGridRow In Rows
                    Dim cni As ControlsNodeInfo = TryCast(Row.AssociatedObject, ControlsNodeInfo)
                    Dim Text As String = CopySourceText(Row, If(CopyInfo.SourceLang Is Nothing, Nothing, p.Languages.GetByIetfTag(CopyInfo.SourceLang.IetfTag)))
                    If cni Is Nothing OrElse Text Is Nothing Then Continue For
                    Dim Dot As Integer = Row.FullName.LastIndexOf("."c)
                    Dim Target As Object = If(Dot <= 0, dw.IDH.RootComponent, dw.IDH.Container.Components(Row.FullName.Substring(0, Dot)))
                    If Target Is Nothing Then Continue For
                    Dim pd As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(Target)(cni.SimpleName)
                    If pd IsNot Nothing AndAlso pd.PropertyType Is GetType(String) Then pd.SetValue(Target, Text)
                Next
            End Using
        Next
    End Sub

#End Region

#Region "Toolbar"

    Private Sub tsbHideHidden_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbHideHidden.Click
        Try
            ShowHiddenTexts(Not tsbHideHidden.Checked)
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the hidden texts in the three grids (a setting of the add-in); texts hidden
    ''' since the last change leave the grids now.
    ''' </summary>
    Friend Sub ShowHiddenTexts(ByVal Show As Boolean)
        AddInSettings.ShowHiddenProperties = Show
        tsbHideHidden.Checked = Not Show
        tsbHideHidden.Image = If(Show, My.Resources.moon_16_16, My.Resources.sun_16_16)
        For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
            Grid.SuspendRenumbering()
            ClearHiddenPendingNodes(Grid)
            Grid.ShowHiddenNodes = Show
            Grid.ResumeRenumbering()
            Grid.NumberVirtualRows()
            Grid.Invalidate()
        Next
    End Sub

    Private Sub tsbGotoLine_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbGotoLine.Click
        Try
            GotoLine()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the text at the caret of the active editor: the source code row of that line (or the
    ''' nearest one), or for a page the row of its markup.
    ''' </summary>
    Friend Sub GotoLine()
        Dim Doc As EnvDTE.Document = oDte.ActiveDocument
        If Doc Is Nothing OrElse Doc.ProjectItem Is Nothing Then Exit Sub
        Dim Sel As EnvDTE.TextSelection = TryCast(Doc.Selection, EnvDTE.TextSelection)
        If Sel Is Nothing Then Exit Sub
        Dim Line As Integer = Sel.ActivePoint.Line
        Dim Pit As EnvDTE.ProjectItem = Doc.ProjectItem
        For Each p As clsProject In ActiveProjects
            If p.Project IsNot ContainingProjectOrNothing(Pit) Then Continue For
            Dim Candidates As New List(Of clsLanguageGridRow)
            Dim cf As clsFile = p.FormsAndControls.Files.FindByProjectItem(Pit)
            If cf IsNot Nothing Then
                Dim Comp As clsLanguageGridRow = FindComponentNodeInSourceTree(p, cf.InternalName)
                If Comp IsNot Nothing Then GetTranslatableNodes(Comp.Nodes, Candidates)
            End If
            Dim foc As clsFormOrControl = p.FormsAndControls.FindByProjectItem(Pit, True)
            If foc IsNot Nothing Then
                Dim Comp As clsLanguageGridRow = FindComponentNodeInControlsTree(p, foc.InternalName)
                If Comp IsNot Nothing Then GetTranslatableNodes(Comp.Nodes, Candidates)
            End If
            Dim Best As clsLanguageGridRow = Nothing, BestDistance As Integer = Integer.MaxValue
            For Each n As clsLanguageGridRow In Candidates
                Dim d As Integer = LineDistance(n, Line)
                If d < BestDistance Then
                    Best = n
                    BestDistance = d
                End If
            Next
            If Best IsNot Nothing Then ShowNodeInGrid(Best, -1)
            Exit For
        Next
    End Sub

    Private Function LineDistance(ByVal Node As clsLanguageGridRow, ByVal Line As Integer) As Integer
        Dim sni As SourceNodeInfo = TryCast(Node.AssociatedObject, SourceNodeInfo)
        If sni IsNot Nothing Then
            If Line >= sni.StartOfStatement AndAlso Line <= sni.EndOfStatement Then Return 0
            Return Math.Abs(sni.LineNumber - Line)
        End If
        Dim hsi As HtmlStringInfo = TryCast(Node.AssociatedObject, HtmlStringInfo)
        If hsi IsNot Nothing Then Return Math.Abs(hsi.LineNumber - Line)
        Dim ssi As SubStringInfo = TryCast(Node.AssociatedObject, SubStringInfo)
        If ssi IsNot Nothing Then Return Math.Abs(ssi.OuterLine - Line)
        Return Integer.MaxValue
    End Function

    Private Sub tsbPlusMinusMenu_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPlusMinusMenu.DropDownOpening
        tsmiFlatListOrTreeStructure.Text = If(AddInSettings.FlatPropertiesList, ml_string(2451, "Tree structure"), ml_string(2452, "Flat list"))
    End Sub

    ''' <summary>
    ''' Expand and collapse the grid of the current tab: all of it, or down to a number of levels
    ''' (one level shows the projects' components).
    ''' </summary>
    Private Sub tsmiExpand_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles tsmiExpandAllItems.Click, tsmiCollapseAllItems.Click, tsmiExpandOneLevel.Click, tsmiExpandTwoLevels.Click, tsmiExpandThreeLevels.Click, tsmiExpandFourLevels.Click
        Try
            Dim Grid As TreeGridView = CurrentGrid()
            Grid.SuspendRenumbering()
            Try
                If sender Is tsmiExpandAllItems Then
                    Grid.ExpandAll()
                ElseIf sender Is tsmiCollapseAllItems Then
                    Grid.CollapseAll()
                Else
                    Grid.ExpandLevels(If(sender Is tsmiExpandOneLevel, 1, If(sender Is tsmiExpandTwoLevels, 2, If(sender Is tsmiExpandThreeLevels, 3, 4))))
                End If
            Finally
                Grid.ResumeRenumbering()
                Grid.Invalidate()
            End Try
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' The controls grid as a flat list of texts per component, or again as the tree of controls
    ''' (which needs a scan of the controls).
    ''' </summary>
    Private Sub tsmiFlatListOrTreeStructure_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiFlatListOrTreeStructure.Click
        Try
            AddInSettings.FlatPropertiesList = Not AddInSettings.FlatPropertiesList
            For Each p As clsProject In New List(Of clsProject)(ActiveProjects)
                If AddInSettings.FlatPropertiesList Then
                    MakeFlatPropertiesList3(p.RootNodeControls.Nodes, False)
                ElseIf p.WebProject Then
                    HtmlScanOnly(p)
                Else
                    ControlsScanOnly(p)
                End If
            Next
            tgvControls.Invalidate()
        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    ''' <summary>
    ''' Word wrap in the grids, as the setting says; rows grow with their text only then.
    ''' </summary>
    Friend Sub EnableDisableWordWrap()
        tsbWrapMode.Checked = AddInSettings.WrapText
        For Each Grid As TreeGridView In New TreeGridView() {tgvControls, tgvSource, tgvResources}
            Grid.DefaultCellStyle.WrapMode = If(AddInSettings.WrapText, DataGridViewTriState.True, DataGridViewTriState.False)
            If AddInSettings.WrapText Then
                Grid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            Else
                Grid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                Grid.AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
            End If
        Next
    End Sub

    Private Sub InvalidateGrids()
        tgvControls.Invalidate()
        tgvSource.Invalidate()
        tgvResources.Invalidate()
    End Sub

#End Region

#Region "Search and filter"

    Friend Sub SearchNext()
        SearchInGrids(True)
    End Sub

    Friend Sub SearchPrev()
        SearchInGrids(False)
    End Sub

    ''' <summary>
    ''' Goes to the next (or previous) row after the current one whose text matches the search
    ''' (SearchInfo), in the grids it searches, wrapping around once.
    ''' </summary>
    Private Sub SearchInGrids(ByVal Forwards As Boolean)
        If Not SearchInfo.Valid OrElse String.IsNullOrEmpty(SearchInfo.SearchText) Then Exit Sub
        Dim Grids As New List(Of TreeGridView)
        Select Case SearchInfo.SearchMode
            Case enumSearchMode.smControls : Grids.Add(tgvControls)
            Case enumSearchMode.smSourceCode : Grids.Add(tgvSource)
            Case enumSearchMode.smAdditionalResources : Grids.Add(tgvResources)
            Case Else : Grids.AddRange({tgvControls, tgvSource, tgvResources})
        End Select
        Dim All As New List(Of clsLanguageGridRow)
        For Each Grid As TreeGridView In Grids
            GetAllNodes(Grid.Nodes, All)
        Next
        If All.Count = 0 Then Exit Sub
        Dim Current As TreeGridView = CurrentGrid()
        Dim Start As Integer = If(Forwards, -1, All.Count)
        If Grids.Contains(Current) AndAlso Current.CurrentCell IsNot Nothing Then
            Dim i As Integer = All.IndexOf(TryCast(Current.GetNodeForVirtualIndex(Current.CurrentCell.RowIndex), clsLanguageGridRow))
            If i >= 0 Then Start = i
        End If
        For k As Integer = 1 To All.Count
            Dim n As clsLanguageGridRow = All(((Start + If(Forwards, k, -k)) Mod All.Count + All.Count) Mod All.Count)
            If SearchMatches(n) Then
                ShowNodeInGrid(n, -1)
                Exit Sub
            End If
        Next
        clsMessage.ShowMessage(ml_string(847, "Not found"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Whether a row's current text or its translations (as the search says) hold the search
    ''' text, or equal it with "match full string"; case and '&amp;' as chosen.
    ''' </summary>
    Friend Function SearchMatches(ByVal Node As clsLanguageGridRow) As Boolean
        If Not IsTranslatable(Node.NodeType) Then Return False
        If Not SearchInfo.SearchHidden AndAlso (Node.IsHidden OrElse Node.IsHiddenBlock) Then Return False
        Dim Texts As New List(Of String)
        Dim Mode As enumSearchLanguages = SearchInfo.LanguageMode
        If Mode = enumSearchLanguages.slCurrentText OrElse Mode = enumSearchLanguages.slAllLanguagesAndCurrentText Then Texts.Add(Node.OriginalText)
        If Mode <> enumSearchLanguages.slCurrentText AndAlso IsEnabled(Node.NodeType) AndAlso Node.StringId <> -1 AndAlso Node.MLProject IsNot Nothing Then
            For Each t As ITranslation In Node.MLProject.TranslationStore.TranslationsForID(Node.StringId)
                If Mode <> enumSearchLanguages.slSelectedLanguage OrElse t.IetfTag = SearchInfo.SearchLangIetfTag Then Texts.Add(t.Text)
            Next
        End If
        Dim Wanted As String = SearchInfo.SearchText
        If SearchInfo.IgnoreAndSigns Then Wanted = Wanted.Replace("&", "")
        Dim Comparison As StringComparison = If(SearchInfo.CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For Each Text As String In Texts
            If Text Is Nothing Then Continue For
            If SearchInfo.IgnoreAndSigns Then Text = Text.Replace("&", "")
            If SearchInfo.MatchFullString Then
                If String.Equals(Text, Wanted, Comparison) Then Return True
            ElseIf Text.IndexOf(Wanted, Comparison) >= 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Hides, shows, selects or deselects the source code texts that match the regular
    ''' expression (in the text alone, or in the whole line of code), after asking for each one
    ''' when Prompted.
    ''' </summary>
    Friend Sub FilterInSourceCode(ByVal RegExText As String, ByVal Action As enumFilterAction, ByVal CaseSensitive As Boolean, ByVal Prompted As Boolean, ByVal SearchIn As enumSearchOption)
        Dim Re As Regex
        Try
            Re = New Regex(RegExText, If(CaseSensitive, RegexOptions.None, RegexOptions.IgnoreCase))
        Catch ex As ArgumentException
            clsMessage.ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try
        Dim Candidates As New List(Of clsLanguageGridRow)
        Select Case Action
            Case enumFilterAction.faHide, enumFilterAction.faSelect : GetNonHiddenNonEnabledNodes(tgvSource.Nodes, Candidates)
            Case enumFilterAction.faShow : GetHiddenNodes(tgvSource.Nodes, Candidates)
            Case enumFilterAction.faDeselect : GetEnabledNodes(tgvSource.Nodes, Candidates)
        End Select
        Candidates = Candidates.FindAll(Function(n) TypeOf n.AssociatedObject Is SourceNodeInfo)
        Dim Lines As New Dictionary(Of String, String())
        Dim Chosen As New List(Of clsLanguageGridRow)
        Dim AskAgain As Boolean = Prompted
        For Each Node As clsLanguageGridRow In Candidates
            Dim sni As SourceNodeInfo = DirectCast(Node.AssociatedObject, SourceNodeInfo)
            Dim Text As String = Node.OriginalText
            If SearchIn = enumSearchOption.soFullCodeLine Then Text = CodeLine(Node, sni.LineNumber, Lines)
            If Text Is Nothing OrElse Not Re.IsMatch(Text) Then Continue For
            If AskAgain Then
                Dim Answer As DialogResult
                Using frm As New frmConfirmAction
                    Answer = frm.ConfirmAction(Action, Node.OriginalText, Node.ComponentName, sni.LineNumber)
                End Using
                If Answer = DialogResult.Cancel Then Exit Sub
                If Answer = DialogResult.No Then Continue For
                ' "Yes to all" comes back as Ignore.
                If Answer = DialogResult.Ignore Then AskAgain = False
            End If
            Chosen.Add(Node)
        Next
        Select Case Action
            Case enumFilterAction.faHide, enumFilterAction.faShow
                ShowOrHideSourceNodes(Action = enumFilterAction.faHide, Chosen, True)
            Case Else
                SelectOrDeselectSourceNodes(Action = enumFilterAction.faSelect, Chosen, True, Chosen.Count > 20)
                For Each p As clsProject In Chosen.Select(Function(n) n.MLProject).Distinct().ToList()
                    StoreDirtyResources(p, True)
                Next
        End Select
    End Sub

    Private Function CodeLine(ByVal Node As clsLanguageGridRow, ByVal Line As Integer, ByVal Lines As Dictionary(Of String, String())) As String
        Dim Key As String = Node.MLProject.ProjectName & vbTab & Node.ComponentName
        If Not Lines.ContainsKey(Key) Then
            Dim cf As clsFile = Node.MLProject.FormsAndControls.Files.FindByInternalName(Node.ComponentName)
            Dim Text As String = ""
            If cf IsNot Nothing Then
                Using ptv As New TextViewWrapper(cf.Pit, False)
                    If ptv.TextDoc IsNot Nothing Then Text = ptv.FullText
                End Using
            End If
            Lines.Add(Key, Regex.Split(Text, "\r\n|\r|\n"))
        End If
        Dim All As String() = Lines(Key)
        Return If(Line >= 1 AndAlso Line <= All.Length, All(Line - 1), Nothing)
    End Function

#End Region

End Class
