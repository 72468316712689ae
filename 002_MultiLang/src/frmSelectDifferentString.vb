''' <summary>
''' Lets the user pick a different string ID for a component property from a grid of every
''' translation in the project's original culture, and returns the chosen ID. SelectDifferentString
''' fills and sorts the grid, selects the row of the current ID, shows the form modally, and then
''' reads the result from the grid's current row. SelectedID tracks the highlighted ID across mouse
''' clicks so the Sorted handler can re-select it after any re-sort. A find box with case and
''' whole-text toggles moves the current row through wrap-around searches, triggered by typing, the
''' find buttons, or F3 and Shift+F3. Captions are localized through ml_UpdateControls, which is
''' hooked to the shared LanguageChanged event until the form is disposed.
''' </summary>
Friend Class frmSelectDifferentString
    Private SelectedID As Integer
    Private mOriginalCulture As Globalization.CultureInfo = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = modGlobal.AddInSettings.HelpFileName

        ' The same handler is removed in the Disposed handler, so the shared event stops calling
        ' into this form once it is gone.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' These values are used directly as image list indices for the two toggle checkboxes, so their
    ''' order must match the image list.
    ''' </summary>
    Private Enum enumWideImages
        wiCaseSensitive
        wiCaseInsensitive
        wiWholeText
        wiPartText
    End Enum

    Public Function SelectDifferentString(ByVal MLProject As clsProject, ByVal WhichTab As enumTabNumbers, ByVal CompName As String, ByVal PropertyName As String, ByVal StringID As Integer, ByRef NewStringID As Integer) As DialogResult
        ' Seeded with the incoming ID so that the Sorted handler, which fires on the Sort call
        ' below, can find and select this row.
        SelectedID = StringID
        mOriginalCulture = MLProject.OriginalCultureInfo

        ' Only the caption depends on the tab; any tab not listed gets a blank caption.
        Select Case WhichTab
            Case enumTabNumbers.tnProperty
                lblPropertyCaption.Text = ml_string(191, "Property")
            Case enumTabNumbers.tnLineCol
                lblPropertyCaption.Text = ml_string(347, "Line/Column")
            Case enumTabNumbers.tnAddFile
                lblPropertyCaption.Text = ml_string(1401, "Additional resource")
            Case Else
                lblPropertyCaption.Text = ""
        End Select
        lblComponent.Text = CompName
        lblProperty.Text = PropertyName
        lblStringID.Text = CStr(StringID)

        ' Fill grid (sorted by String ID)
        Dim strings As ICollection(Of ITranslation) = MLProject.TranslationStore.TranslationsForLang(mOriginalCulture.Name, ITranslationStore.SortTranslations.stStringIDAscending)
        Dim stringsList As New SortableBindingList(Of ITranslation)(strings)
        dgvStrings.AutoGenerateColumns = False
        dgvStrings.DataSource = stringsList
        ' Sorting by the ID column raises dgvStrings.Sorted, which already tries to select the
        ' SelectedID row before the loop below runs.
        dgvStrings.Sort(colStringID, System.ComponentModel.ListSortDirection.Ascending)

        ' Find correct row
        For Each row As DataGridViewRow In dgvStrings.Rows
            Dim translation As ITranslation = CType(row.DataBoundItem, ITranslation)
            If translation.ID = StringID Then
                ' If no row has StringID, the current cell stays wherever the grid placed it, and
                ' that row's ID becomes the result on OK.
                dgvStrings.CurrentCell = row.Cells(0)
                Exit For
            End If
        Next

        ' Dialog anzeigen und Ergebnis (ID) ermitteln
        Dim rc As DialogResult = Me.ShowDialog
        ' NewStringID is set from the current row whatever button closed the dialog, and the
        ' caller must check the returned result. With no current row, for example an empty list,
        ' it is left unchanged and the result is forced to Cancel.
        If dgvStrings.CurrentRow IsNot Nothing Then
            Dim newTranslation As ITranslation = CType(dgvStrings.CurrentRow.DataBoundItem, ITranslation)
            NewStringID = newTranslation.ID
        Else
            rc = System.Windows.Forms.DialogResult.Cancel
        End If
        Return rc
    End Function

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHelp.Click
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Overridable and parameterless so it can serve both as a constructor step and as the
    ''' LanguageChanged handler; each ml_string call pairs a numeric string ID with its fallback
    ''' text.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(189, "Select a different String ID")
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btOK.Text = ml_string(40, "OK")
        colStringID.HeaderText = ml_string(1172, "String ID")
        colText.HeaderText = ml_string(984, "Text")
        DataGridViewTextBoxColumn1.HeaderText = ml_string(1172, "String ID")
        DataGridViewTextBoxColumn2.HeaderText = ml_string(984, "Text")
        lblComponentCaption.Text = ml_string(190, "Component")
        lblFind.Text = ml_string(793, "Find:")
        ' This default is overwritten per tab by SelectDifferentString, so a language change while
        ' the dialog is open resets it to the Property caption.
        lblPropertyCaption.Text = ml_string(191, "Property")
        lblSelect.Text = ml_string(193, "Select a string from the table")
        lblStringIDCaption.Text = ml_string(192, "Current String ID")
        lblTitle.Text = ml_string(189, "Select a different String ID")
    End Sub

    Private Sub dgvStrings_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvStrings.CellDoubleClick
        Try
            ' RowIndex is -1 for the column header, so double-clicking a header to sort does not
            ' close the dialog.
            If e.RowIndex >= 0 AndAlso dgvStrings.CurrentRow IsNot Nothing Then
                ' Setting DialogResult ends the modal ShowDialog in SelectDifferentString with OK,
                ' which then reads the ID from the current row.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Hide()
            End If
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub dgvStrings_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgvStrings.MouseDown
        ' Since double-clicking a row is different from clicking again on the
        ' same row (when pressing down the mouse button, the row is unselected!)
        ' We handle the mouse down explicitely and set the ID of the new translation.
        Try
            If dgvStrings.CurrentRow IsNot Nothing Then
                Dim translation As ITranslation = CType(dgvStrings.CurrentRow.DataBoundItem, ITranslation)
                SelectedID = translation.ID
            End If
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub dgvStrings_Sorted(ByVal sender As Object, ByVal e As EventArgs) Handles dgvStrings.Sorted
        Try
            ' Find correct row
            For Each row As DataGridViewRow In dgvStrings.Rows
                Dim translation As ITranslation = CType(row.DataBoundItem, ITranslation)
                ' Rows are compared by bound ITranslation.ID rather than by index, because sorting
                ' reorders the rows.
                If translation.ID = SelectedID Then
                    dgvStrings.CurrentCell = row.Cells(0)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim frmE As New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' The parameter i is a grid row index, and the text is taken from the bound translation rather
    ''' than from the cell.
    ''' </summary>
    Private Function TextMatches(ByVal SearchText As String, ByVal i As Integer) As Boolean
        Dim row As DataGridViewRow = dgvStrings.Rows.Item(i)
        Dim translation As ITranslation = CType(row.DataBoundItem, ITranslation)
        Dim rowText As String = translation.Text
        ' Ampersands are stripped before comparing, so a row whose text is "&Open" matches the
        ' search text "Op".
        rowText = rowText.Replace("&", "")
        Dim cmp As StringComparison = StringComparison.CurrentCultureIgnoreCase
        If chkCaseSensitive.Checked Then cmp = StringComparison.CurrentCulture

        ' In whole-text mode a row matches when its text begins with the search text. Otherwise it
        ' matches when the text occurs anywhere in it, for example "pen" in "Open".
        If chkWholeText.Checked Then
            ' Whole text
            Return rowText.StartsWith(SearchText, cmp)
        Else
            ' Partial text
            Return rowText.IndexOf(SearchText, cmp) <> -1
        End If
    End Function

    Private Sub Search(ByVal Forwards As Boolean, ByVal IncludeCurrent As Boolean)
        Dim SearchText As String = txtFind.Text
        ' Nothing happens for empty search text or when the grid has no current row.
        If SearchText.Length > 0 AndAlso dgvStrings.CurrentRow IsNot Nothing Then
            ' Search
            Dim newCurrentRow As Integer = -1
            Dim curRow As Integer = dgvStrings.CurrentRow.Index
            ' Including the current row lets incremental typing keep the selection on a row that
            ' still matches as more characters are added.
            If IncludeCurrent Then
                If TextMatches(SearchText, curRow) Then newCurrentRow = curRow
            End If

            If newCurrentRow = -1 Then
                If Forwards Then
                    ' A forward search scans past the current row, then wraps from the top. With
                    ' 10 rows and current row 7, it checks rows 8 and 9, then rows 0 to 6, leaving
                    ' row 7 out unless IncludeCurrent matched it.
                    For i As Integer = curRow + 1 To dgvStrings.RowCount - 1
                        If TextMatches(SearchText, i) Then
                            newCurrentRow = i
                            Exit For
                        End If
                    Next
                    If newCurrentRow = -1 Then
                        ' Search from beginning to current
                        For i As Integer = 0 To curRow - 1
                            If TextMatches(SearchText, i) Then
                                newCurrentRow = i
                                Exit For
                            End If
                        Next
                    End If
                Else
                    ' A backward search mirrors this. With 10 rows and current row 7, it checks
                    ' rows 6 down to 0, then rows 9 down to 8.
                    For i As Integer = curRow - 1 To 0 Step -1
                        If TextMatches(SearchText, i) Then
                            newCurrentRow = i
                            Exit For
                        End If
                    Next
                    If newCurrentRow = -1 Then
                        ' Search from end to current
                        For i As Integer = dgvStrings.RowCount - 1 To curRow + 1 Step -1
                            If TextMatches(SearchText, i) Then
                                newCurrentRow = i
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' When nothing matches, the current row is left where it was.
            If newCurrentRow >= 0 Then
                dgvStrings.CurrentCell = dgvStrings.Rows.Item(newCurrentRow).Cells(0)
            End If
        End If
    End Sub

    Private Sub chkCaseSensitive_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCaseSensitive.CheckedChanged
        Try
            ' IIf returns Object, and the chosen enum value is assigned as the image index under
            ' VB's implicit conversion.
            chkCaseSensitive.ImageIndex = IIf(chkCaseSensitive.Checked, enumWideImages.wiCaseSensitive, enumWideImages.wiCaseInsensitive)
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub chkWholeText_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkWholeText.CheckedChanged
        Try
            chkWholeText.ImageIndex = IIf(chkWholeText.Checked, enumWideImages.wiWholeText, enumWideImages.wiPartText)
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
        Try
            ' Typing searches forward and includes the current row; the find buttons and F3
            ' exclude it so each press moves to the next match.
            Search(True, True)
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btFindNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFindNext.Click
        Try
            Search(True, False)
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btFindPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btFindPrev.Click
        Try
            Search(False, False)
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub frmSelectDifferentString_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.F3 Then
                ' Shift+F3 searches backwards and plain F3 searches forwards, matching the Find
                ' Previous and Find Next buttons.
                If (e.Modifiers And Keys.Shift) <> 0 Then
                    Search(False, False)
                Else
                    Search(True, False)
                End If
            End If
        Catch ex As Exception
            Dim frmE As New frmError
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub frmSelectDifferentString_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
