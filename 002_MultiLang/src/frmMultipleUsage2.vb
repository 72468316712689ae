''' <summary>
''' Asks the user whether an edit or removed translation for a string used at several places should
''' apply to just the edited row, all rows or checked rows. ShowMultipleUsage fills the labels,
''' binds one clsMultipleUsageItem per row to the grid and shows the form modally. The button
''' handlers record the choice in mResponse, which ShowMultipleUsage then turns into the
''' SelectedNodes list. Selecting a grid row raises NodeClicked, and the captions are refreshed
''' whenever the runtime language changes.
''' </summary>
Friend Class frmMultipleUsage2
    Private mStringID As Integer 'Hauptproperty
    Private mEditedNode As clsLanguageGridRow
    Private MultipleUsageNodes As List(Of clsMultipleUsageItem)


    ''' <summary>
    ''' Written by the button Click handlers while the dialog is open and read by ShowMultipleUsage
    ''' after ShowDialog returns.
    ''' </summary>
    Private mResponse As enumMultipleUsage

    ''' <summary>
    ''' Raised from the grid's selection handler with the row the user moved to.
    ''' </summary>
    Public Event NodeClicked(ByVal Node As clsLanguageGridRow)

    ''' <summary>
    ''' Returns the user's choice and always replaces SelectedNodes with a new list. For example,
    ''' with three rows and "Apply to selected texts" clicked while only the second row passes the
    ''' flag test, SelectedNodes holds just that row.
    ''' </summary>
    Friend Function ShowMultipleUsage(ByVal EditedNode As clsLanguageGridRow _
                          , ByVal NodesForStringId As List(Of clsLanguageGridRow) _
                          , ByVal AllowPersistent As Boolean _
                          , ByVal TranslationRemoved As Boolean _
                          , ByVal WhatWasEdited As String _
                          , ByVal NewText As String _
                          , ByRef SelectedNodes As List(Of clsLanguageGridRow) _
                          , ByRef ApplyToAll As Boolean) As enumMultipleUsage

        ' mStringID is only assigned here and not read again in this form.
        mStringID = EditedNode.StringId
        mEditedNode = EditedNode
        Me.lblNewText.Text = NewText
        lblLanguage.Text = WhatWasEdited
        ' The persistent "apply to all" checkbox can only be ticked when the caller allows it.
        Me.cbApplyToAll.Enabled = AllowPersistent

        If TranslationRemoved Then
            Me.lblInfoLine1.Text = ml_string(1397, "The translation that you have removed is used at multiple locations in the project.")
            Me.lblInfoLine2.Text = ml_string(1398, "Should the translation be removed at all of these locations?")
            Me.lblNewTextCaption.Text = ml_string(1399, "Fallback text")
        Else
            Me.lblInfoLine1.Text = ml_string(143, "The string that you have edited is used at multiple locations in the project.")
            Me.lblInfoLine2.Text = ml_string(144, "Should the new text be used at all of these locations?")
            Me.lblNewTextCaption.Text = ml_string(1400, "New text")
        End If



        MultipleUsageNodes = New List(Of clsMultipleUsageItem)
        ' With exactly one row the dialog is never shown: the result is muSingleUse,
        ' MultipleUsageNodes stays empty and ApplyToAll keeps the caller's value. An empty list
        ' takes the Else path and shows an empty grid.
        If NodesForStringId.Count = 1 Then
            mResponse = enumMultipleUsage.muSingleUse
        Else
            For Each Node As clsLanguageGridRow In NodesForStringId
                ' The second argument is True only for the row equal to the edited node.
                MultipleUsageNodes.Add(New clsMultipleUsageItem(Node, Node.Equals(mEditedNode)))
            Next
            ' Detaching and clearing before binding the new list makes the grid drop rows left
            ' over from an earlier call.
            Me.bsMultipleUsageItem.DataSource = Nothing
            Me.bsMultipleUsageItem.Clear()
            Me.bsMultipleUsageItem.DataSource = MultipleUsageNodes
            Me.dgvUsage.Refresh()

            ' The button Click handlers set mResponse before ShowDialog returns. Closing through
            ' the title bar runs no handler, so mResponse stays muCancel.
            mResponse = enumMultipleUsage.muCancel
            Me.ShowDialog()
            ' Read whichever way the dialog closed, Cancel included.
            ApplyToAll = cbApplyToAll.Checked
        End If

        SelectedNodes = New List(Of clsLanguageGridRow)

        Select Case mResponse
            ' Both cases yield only the edited node, even if it is absent from NodesForStringId.
            Case enumMultipleUsage.muSingleUse, enumMultipleUsage.muHereOnly
                SelectedNodes.Add(EditedNode)

            Case enumMultipleUsage.muEverywhere
                For Each item As clsMultipleUsageItem In MultipleUsageNodes
                    SelectedNodes.Add(item.Node)
                Next
            Case enumMultipleUsage.muSelectedLocations
                For Each item As clsMultipleUsageItem In MultipleUsageNodes
                    ' This is a bitwise test, so any ECBVal that contains the AlwaysTrue bit
                    ' counts as checked.
                    If (item.ECBVal And enumExtendedCheckboxValue.AlwaysTrue) <> 0 Then
                        SelectedNodes.Add(item.Node)
                    End If
                Next
            ' Cancel leaves SelectedNodes empty.
            Case enumMultipleUsage.muCancel

        End Select

        Return mResponse


    End Function

    Private Sub btAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAll.Click
        mResponse = enumMultipleUsage.muEverywhere
    End Sub

    Private Sub btSingle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSingle.Click
        mResponse = enumMultipleUsage.muHereOnly
    End Sub

    Private Sub btSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelected.Click
        mResponse = enumMultipleUsage.muSelectedLocations
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        mResponse = enumMultipleUsage.muCancel
    End Sub

    ''' <summary>
    ''' Gives a grey background only to rows whose ECBVal is exactly AlwaysTrue. Any exception is
    ''' swallowed so that painting goes on.
    ''' </summary>
    Private Sub dgvUsage_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvUsage.RowPrePaint
        Try
            If e.RowIndex >= 0 Then
                Dim Item As clsMultipleUsageItem = TryCast(dgvUsage.Rows(e.RowIndex).DataBoundItem, clsMultipleUsageItem)
                If Item IsNot Nothing Then
                    If Item.ECBVal = enumExtendedCheckboxValue.AlwaysTrue Then
                        dgvUsage.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.Gainsboro
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A DirectCast failure or an error in a NodeClicked handler is swallowed, and then nothing
    ''' further happens for that selection.
    ''' </summary>
    Private Sub dgvUsage_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvUsage.SelectionChanged
        Try
            If dgvUsage.CurrentRow IsNot Nothing Then
                Dim Item As clsMultipleUsageItem = DirectCast(dgvUsage.CurrentRow.DataBoundItem, clsMultipleUsageItem)
                RaiseEvent NodeClicked(Item.Node)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption through ml_string, whose second argument is the default text. It runs
    ''' from the constructor and again on each LanguageChanged, so it resets lblInfoLine1/2 to the
    ''' edit wording.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Text = ml_string(65, "Multi-Language")
        btAll.Text = ml_string(1152, "Apply to all")
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btSelected.Text = ml_string(1153, "Apply to selected texts")
        btSingle.Text = ml_string(1151, "Apply to edited text only")
        cbApplyToAll.Text = ml_string(148, "Apply to all strings affected by this operation")
        colComponent.HeaderText = ml_string(190, "Component")
        colLocation.HeaderText = ml_string(1156, "Location")
        colProject.HeaderText = ml_string(1610, "Project")
        colType.HeaderText = ml_string(1155, "Type")
        DataGridViewTextBoxColumn1.HeaderText = ml_string(1155, "Type")
        DataGridViewTextBoxColumn2.HeaderText = ml_string(190, "Component")
        DataGridViewTextBoxColumn3.HeaderText = ml_string(1156, "Location")
        Label1.Text = ml_string(142, "String is used repeatedly")
        Label4.Text = ml_string(147, "Locations where the string is used. (Edited location with grey background).")
        lblInfoLine1.Text = ml_string(143, "The string that you have edited is used at multiple locations in the project.")
        lblInfoLine2.Text = ml_string(144, "Should the new text be used at all of these locations?")
        lblLanguageCaption.Text = ml_string(1154, "Edited:")
        lblNewTextCaption.Text = ml_string(1150, "New text:")
    End Sub

    Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ml_UpdateControls()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' The handler is removed again in the Disposed handler, so that the runtime stops calling
        ' this form once it is disposed.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub frmMultipleUsage2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
