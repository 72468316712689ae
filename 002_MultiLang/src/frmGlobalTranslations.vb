Imports System.ComponentModel

''' <summary>
''' View of the global database: one row per global string, one column per language showing the
''' preferred translation (the icon of clsDgvGdbTextCell opens the alternatives). Edits and deletes
''' go to the database at once; from here the global Excel import/export and the rebuild of the
''' word index are opened.
''' </summary>
Friend Class frmGlobalTranslations

    ''' <summary>
    ''' The grid's data source, replaced by LoadGrid. Handlers look rows up here with the grid's row
    ''' index (e.RowIndex, CurrentRow.Index), so a grid row and the list item at the same index must
    ''' be the same string.
    ''' </summary>
    Private mRows As New BindingList(Of clsGdbRow)
    ''' <summary>
    ''' Set only after a successful save, a confirmed delete or an Excel dialog that returned OK.
    ''' ShowGlobalDatabase hands it back through its ByRef Changed.
    ''' </summary>
    Private mChanged As Boolean

    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Changed comes back True when texts or languages of the database were changed.
    ''' </summary>
    Public Function ShowGlobalDatabase(ByRef Changed As Boolean) As DialogResult
        ' Without an open connection the message is shown and Cancel is returned. The dialog never
        ' opens, and Changed is left as the caller passed it.
        If gdb Is Nothing OrElse gdb.State <> ConnectionState.Open Then
            clsMessage.ShowMessage(ml_string(867, "Global database not available. Database file or connection string must be configured via the Add-In setup dialog."),
                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return DialogResult.Cancel
        End If
        ' Reset before each showing, because the form instance keeps the flag from any earlier
        ' call.
        mChanged = False
        LoadGrid()
        ' The dialog's own result is discarded; once the grid was shown, OK is returned.
        ShowDialog()
        Changed = mChanged
        Return DialogResult.OK
    End Function

    Private Sub LoadGrid()
        gdb.Languages_Fill()
        gdb.GeneralTexts_Fill()
        ' The grid is unbound before its columns are rebuilt, and mRows is bound again only at the
        ' end.
        dgvTexts.DataSource = Nothing
        ' Runs backwards to index 1, so the remaining indexes stay valid and the first column is
        ' kept.
        For i As Integer = dgvTexts.Columns.Count - 1 To 1 Step -1
            dgvTexts.Columns.RemoveAt(i)
        Next
        ' One column per language, in gdb.Languages order.
        For Each lr As IGdbLanguagesRow In gdb.Languages
            dgvTexts.Columns.Add(New clsDgvGdbTextColumn(lr))
        Next
        ' Keyed by StringID, so all texts of one string share a row and rows come out in ascending
        ' ID order. For example, texts with StringIDs 7, 3, 7 give row 3 and then row 7, which
        ' holds two translations.
        Dim Rows As New SortedDictionary(Of Integer, clsGdbRow)
        For Each gtr As IGdbGeneralTextsRow In gdb.GeneralTexts
            Dim lr As IGdbLanguagesRow = gdb.Languages.FindByLanguageID(gtr.LanguageID)
            ' A text whose LanguageID is not in gdb.Languages has no column and is skipped.
            If lr IsNot Nothing Then
                Dim Row As clsGdbRow = Nothing
                If Not Rows.TryGetValue(gtr.StringID, Row) Then
                    Row = New clsGdbRow(gtr.StringID)
                    Rows.Add(gtr.StringID, Row)
                End If
                Row.AddTranslation(lr.IetfLanguageTag, gtr.TextWithAccelerator, gtr.PreferredTranslation, gtr.TextID)
            End If
        Next
        mRows = New BindingList(Of clsGdbRow)(New List(Of clsGdbRow)(Rows.Values))
        ' Without this the grid would add columns for clsGdbRow's own properties next to the
        ' language columns.
        dgvTexts.AutoGenerateColumns = False
        dgvTexts.DataSource = mRows
    End Sub

    ''' <summary>
    ''' Refills a row from the database, so its cells carry the TextIDs the database gave.
    ''' </summary>
    Private Sub ReloadRow(ByVal Row As clsGdbRow)
        ' Cleared first, so texts the save removed disappear from the row instead of lingering.
        Row.RemoveAllTexts()
        gdb.GeneralTexts_FillByStringID(Row.StringID)
        For Each gtr As IGdbGeneralTextsRow In gdb.GeneralTexts
            Dim lr As IGdbLanguagesRow = gdb.Languages.FindByLanguageID(gtr.LanguageID)
            If lr IsNot Nothing Then Row.AddTranslation(lr.IetfLanguageTag, gtr.TextWithAccelerator, gtr.PreferredTranslation, gtr.TextID)
        Next
    End Sub

    ''' <summary>
    ''' An edited cell replaces the shown (preferred) text of its language; an emptied cell removes
    ''' that text.
    ''' </summary>
    Private Sub dgvTexts_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvTexts.CellEndEdit
        Try
            ' Non-language columns and the header row are not written to the database.
            Dim Column As clsDgvGdbTextColumn = TryCast(dgvTexts.Columns(e.ColumnIndex), clsDgvGdbTextColumn)
            If Column Is Nothing OrElse e.RowIndex < 0 Then Exit Sub
            Dim Row As clsGdbRow = mRows(e.RowIndex)
            ' A Nothing cell value and a missing text both count as "". Emptying a cell whose
            ' language had no text is therefore no change.
            Dim NewText As String = If(TryCast(dgvTexts(e.ColumnIndex, e.RowIndex).Value, String), "")
            If NewText = If(Row(Column.LanguageIetfTag), "") Then Exit Sub
            Dim Cell As clsGdbCell = Row.Cell(Column.LanguageIetfTag)
            ' -1 is what SaveString gets when the string has no text in this language yet.
            Dim TextID As Integer = If(Cell Is Nothing, -1, Cell.TextID)
            Dim StringID As Integer = Row.StringID
            gdb.SaveString(StringID, TextID, Column.Row, NewText)
            ' The row is refilled, so its cells carry what the database now holds, including any
            ' new TextID.
            ReloadRow(Row)
            mChanged = True
            dgvTexts.InvalidateRow(e.RowIndex)
        Catch ex As Exception
            Using f As New frmError
                f.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    Private Sub btDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btDelete.Click
        Try
            If dgvTexts.CurrentRow Is Nothing Then Exit Sub
            Dim Row As clsGdbRow = mRows(dgvTexts.CurrentRow.Index)
            ' RemoveString asks before it deletes.
            If gdb.RemoveString(Row.StringID) = DialogResult.OK Then
                ' The row leaves the grid only when RemoveString reports OK.
                mRows.Remove(Row)
                mChanged = True
            End If
        Catch ex As Exception
            Using f As New frmError
                f.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    Private Sub btExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btExcel.Click
        Try
            Dim LanguageAdded As Boolean
            Using dlg As New frmGlobalExcel
                If dlg.ShowExcelDialog(IsLicensed, oOutputPane, LanguageAdded) = DialogResult.OK Then
                    mChanged = True
                    ' The whole grid is rebuilt, not one row, because an import can change any
                    ' string and any language column.
                    LoadGrid()
                End If
            End Using
        Catch ex As Exception
            Using f As New frmError
                f.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    Private Sub btWordIndex_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btWordIndex.Click
        Try
            Using dlg As New frmMakeWordIndex
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            Using f As New frmError
                f.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' Called from New and on every LanguageChanged. The per-language column headers are not set
    ''' here.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(1508, "Global database")
        colStringID.HeaderText = ml_string(1172, "String ID")
        btDelete.Text = ml_string(2306, "Delete string")
        btExcel.Text = ml_string(110, "Excel Import/Export")
        btWordIndex.Text = ml_string(2307, "Rebuild word index")
        btClose.Text = ml_string(63, "Close")
    End Sub

    Private Sub frmGlobalTranslations_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Without this the shared LanguageChanged event would keep the disposed form and call
        ' ml_UpdateControls on it.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
