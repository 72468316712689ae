' Links a project string to one entry in the global text database by looking up each of its filled
' translations there. CountMatches gathers the matching global string IDs into two sets: one for
' matches from any language and one for matches from the original language. FindMatch returns a
' single match directly, or fills a grid with one column per global language and shows this form
' modally so the user can pick one or none. The answer is held in mGlobalStringID, where -1 means
' no match. The form follows runtime language changes from construction until it is disposed.
Imports Wintellect.PowerCollections

Partial Friend Class frmGlobalFindMatch
    ''' <summary>
    ''' The answer FindMatch returns, and the grid row selected first; -1 means no match.
    ''' </summary>
    Private mGlobalStringID As Integer
    ''' <summary>
    ''' Sets store each global string ID only once, even when several translations reach the same
    ''' global entry.
    ''' </summary>
    Private mMatchesOnOrig As [Set](Of Integer)
    Private mMatchesOnAll As [Set](Of Integer)

    Public Sub New()
        ' This is required by the Windows Form Designer.
        InitializeComponent()
        ' Sets the captions in the current language now, because the handler below only fires on
        ' later language changes.
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' Add any initialization after the InitializeComponent() call.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Function CountMatches(ByVal MLProject As clsProject, ByVal ProjectStringID As Integer, ByVal OriginalLangID As Integer) As Integer
        ' Resets all three fields on every call so that results from an earlier string do not
        ' carry over.
        mGlobalStringID = -1
        mMatchesOnOrig = New [Set](Of Integer)
        mMatchesOnAll = New [Set](Of Integer)

        For Each Tr As ITranslation In MLProject.TranslationStore.TranslationsForID(ProjectStringID)
            Dim ProjectTranslation As String = Tr.Text
            If (Not String.IsNullOrEmpty(ProjectTranslation)) Then
                Dim IetfTag As String = Tr.IetfTag
                Dim LangID As Integer = MLProject.TranslationStore.GetLanguage(IetfTag).LCID
                ' Keeps the low 10 bits of the LCID, which hold the primary language, so 0x0409
                ' and 0x0809 both become 0x09 and regional variants match each other.
                Dim NeutralLangID As Integer = LangID And &H3FF
                ' Removes only the first "&": "&Save" becomes "Save" and "R&&D" becomes "R&D".
                Dim NoAccelerator As String = Replace(ProjectTranslation, "&", "", 1, 1)
                If (Not String.IsNullOrEmpty(NoAccelerator)) Then
                    ' The loop below reads the rows this call loads into gdb.GeneralTexts.
                    gdb.GeneralTexts_FillByNeutralIDAndText(NeutralLangID, NoAccelerator)
                    For Each GlobalTr As IGdbGeneralTextsRow In gdb.GeneralTexts
                        Dim LangStringID As Integer = GlobalTr.StringID
                        mMatchesOnAll.Add(LangStringID)
                        ' Compares the full LCID, so a match counts as original only if it came
                        ' from the exact original-language translation.
                        If (LangID = OriginalLangID) Then
                            mMatchesOnOrig.Add(LangStringID)
                        End If
                    Next 'global
                End If 'no accel is present
            End If 'project translation is filled
        Next 'project string

        'Initialize mGlobalStringID 
        If mMatchesOnOrig.Count > 0 Then
            'Use the first answer that matches on the original language text
            mGlobalStringID = FirstInSet(mMatchesOnOrig)
        ElseIf mMatchesOnAll.Count > 1 Then
            'Use the first text found in any language only if there's no matches on original language
            mGlobalStringID = FirstInSet(mMatchesOnAll)
        Else
            'accept no answer and let the global FindMatch function find it
            mGlobalStringID = -1
        End If
        ' FindMatch ignores this return value and chooses mGlobalStringID again from the two sets.
        Return mGlobalStringID
    End Function

    ''' <summary>
    ''' The ByRef parameters return the sizes of both sets so the caller can report them; the
    ''' function returns a global string ID or -1.
    ''' </summary>
    Public Function FindMatch(ByVal MLProject As clsProject, ByVal ProjectStringID As Integer, ByVal OriginalLangID As Integer, ByRef lMatchesOnOrig As Integer, ByRef lMatchesOnAll As Integer) As Integer

        'Initialize mGlobalStringID 
        CountMatches(MLProject, ProjectStringID, OriginalLangID)
        lMatchesOnOrig = mMatchesOnOrig.Count
        lMatchesOnAll = mMatchesOnAll.Count

        ' Original-language matches take priority; matches from any language are used only when
        ' none exist.
        If mMatchesOnOrig.Count = 1 Then
            'Use the first answer that matches on the original language text
            mGlobalStringID = FirstInSet(mMatchesOnOrig)
        ElseIf mMatchesOnOrig.Count > 1 Then
            ' Preselects the first match so its row is highlighted, and it stays the answer if the
            ' dialog closes without either button.
            mGlobalStringID = FirstInSet(mMatchesOnOrig)
            InitGridFromArray(mMatchesOnOrig)
            ' Blocks until a button handler sets DialogResult, after which mGlobalStringID holds
            ' the user's choice.
            ShowDialog()
        ElseIf mMatchesOnAll.Count = 1 Then
            mGlobalStringID = FirstInSet(mMatchesOnAll)
        ElseIf mMatchesOnAll.Count > 1 Then
            'Use the first text found in any language only if there's no unique match on original language
            mGlobalStringID = FirstInSet(mMatchesOnAll)
            InitGridFromArray(mMatchesOnAll)
            ShowDialog()
        Else
            'accept no answer and let the global FindMatch function find it
            mGlobalStringID = -1
        End If
        Return mGlobalStringID
    End Function

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

        Try
            ' Opens the help file at the keyword set on this form in HelpProvider1.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim cError As New frmError
            cError.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Try
            mGlobalStringID = -1
            ' Setting DialogResult ends the modal ShowDialog call in FindMatch, which then returns
            ' mGlobalStringID.
            Me.DialogResult = DialogResult.Cancel
            Me.Hide()
        Catch ex As Exception
            Dim cError As New frmError
            cError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        Try
            ' With no current row nothing happens and the dialog stays open.
            If dgvGlobal.CurrentRow IsNot Nothing Then
                ' The row Tag holds the global string ID stored when the grid was filled.
                mGlobalStringID = CInt(dgvGlobal.CurrentRow.Tag)
                Me.DialogResult = DialogResult.OK
                Me.Hide()
            End If
        Catch ex As Exception
            Dim cError As New frmError
            cError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub InitColumns()
        Dim col As DataGridViewTextBoxColumn
        Dim colindex As Integer
        Dim fontName As String
        Dim fontSize As Integer

        ' Rebuilds one column per global language each time the grid is shown.
        dgvGlobal.Columns.Clear()
        For Each gl As IGdbLanguagesRow In gdb.Languages
            If gl.IsPreferredFontNull Then
                fontName = "Arial"
            Else
                fontName = gl.PreferredFont
            End If
            If gl.IsPreferredSizeNull Then
                fontSize = 8
            Else
                fontSize = gl.PreferredSize
            End If

            col = New DataGridViewTextBoxColumn
            col.MinimumWidth = 50
            col.Width = 150
            col.DefaultCellStyle.Font = New Drawing.Font(fontName, fontSize)
            col.Name = gl.IetfLanguageTag
            col.HeaderText = gl.LanguageName
            colindex = dgvGlobal.Columns.Add(col)
            ' Stores the grid index back in the language row so its ColumnNumber matches the
            ' column's position.
            If gl.ColumnNumber <> colindex Then
                gl.ColumnNumber = colindex
                gdb.Languages_Update(gl)
            End If
        Next
    End Sub


    Private Sub InitGridFromArray(ByVal IdArray As [Set](Of Integer))
        Dim DgvRow As DataGridViewRow
        Dim rowindex As Integer
        Dim col As DataGridViewColumn
        Dim colIndex As Integer

        InitColumns()

        For Each StringID As Integer In IdArray
            rowindex = dgvGlobal.Rows.Add()
            DgvRow = dgvGlobal.Rows(rowindex)
            DgvRow.Tag = StringID
            gdb.GeneralTexts_FillByStringID(StringID)
            For Each gt As IGdbGeneralTextsRow In gdb.GeneralTexts
                ' Finds the column by the IETF tag that was used as its name.
                col = dgvGlobal.Columns(gt.LanguagesRow.IetfLanguageTag)
                colIndex = col.Index
                ' A preferred translation always overwrites the cell; any other text only fills an
                ' empty cell. So the preferred text wins whichever order the rows come in.
                If gt.PreferredTranslation OrElse String.IsNullOrEmpty(CStr(DgvRow.Cells(colIndex).Value)) Then
                    DgvRow.Cells(colIndex).Value = gt.TextWithAccelerator
                End If
            Next
            ' Makes the preselected match the current row so Select returns it unless the user
            ' moves.
            If StringID = mGlobalStringID Then
                dgvGlobal.CurrentCell = DgvRow.Cells(0)
            End If
        Next StringID

    End Sub

    Protected Overridable Sub ml_UpdateControls()
        ' Each caption comes from ml_string by numeric ID, with the English text as the default.
        Me.Text = ml_string(539, "Multiple Matches in Global Database")
        cmdHelp.Text = ml_string(44, "Help")
        cmdNone.Text = ml_string(543, "Use none of these")
        cmdSelect.Text = ml_string(542, "Use Selected Match")
        lblSubtitle.Text = ml_string(541, "Select the match that you want to use.")
        lblTitle.Text = ml_string(540, "Multiple matches were found in the global database.")
    End Sub

    ''' <summary>
    ''' Returns whichever element the set's enumerator yields first. Every caller checks the count
    ''' beforehand, so the set is never empty here.
    ''' </summary>
    Private Function FirstInSet(ByVal TheSet As [Set](Of Integer)) As Integer
        Dim SetEnumerator As IEnumerator(Of Integer)
        SetEnumerator = TheSet.GetEnumerator()
        SetEnumerator.MoveNext()
        FirstInSet = SetEnumerator.Current
    End Function

    Private Sub dgvGlobal_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGlobal.CellDoubleClick
        Try
            ' A double-click works like the Select button.
            cmdSelect_Click(Nothing, Nothing)
        Catch ex As Exception
            Dim cError As New frmError
            cError.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub frmGlobalFindMatch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Detaches from the shared static event so a disposed form is not kept alive or updated.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
