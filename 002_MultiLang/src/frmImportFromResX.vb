''' <summary>
''' Dialog in which the user chooses which resource cultures and which designer-backed forms or
''' controls to import from ResX files. ImportResx binds the cultures found in the project items and
''' the project's designer components to two grids, shows the dialog modally, then returns the
''' checked cultures through a ByRef collection and saves the component selection only on OK. The
''' All, None and Invert buttons and grid edits change Selected flags on the bound objects, refresh
''' the grid and recount. The Import button stays enabled while selected languages plus selected
''' components is above zero. Captions come from ml_UpdateControls, which runs again on each runtime
''' language change until the form is disposed.
''' </summary>
Friend Class frmImportFromResX


#Region "Member Variables"

    Private mMLProject As clsProject
    Private mResourceCultures As clsResourceCultures
    ''' <summary>
    ''' Cached counts, so a recount on one side can be added to the other side's last count without
    ''' counting both lists again.
    ''' </summary>
    Private mCompCount As Integer
    Private mLangCount As Integer

#End Region


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Runs once here so the captions are set before any language change event arrives.
        ml_UpdateControls()

        Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        'set the handler for language changes
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Needs MLProject.Project.ProjectItems to be available. SelectedLanguages is replaced, not
    ''' appended to, and it is filled even when the dialog is cancelled, so callers must check the
    ''' returned DialogResult before using it.
    ''' </summary>
    Public Function ImportResx(ByVal MLProject As clsProject, ByRef SelectedLanguages As MyCultureInfoCollection) As DialogResult

        mMLProject = MLProject
        mResourceCultures = New clsResourceCultures(mMLProject.Project.ProjectItems)

        dgvLanguages.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)
        dgvComponents.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 10, FontStyle.Regular)

        'mark all languages as selected
        Dim mlci As MyCultureInfo
        ' Every culture starts checked, so with three cultures found mLangCount becomes 3 and
        ' Import is enabled even if no component is selected.
        For Each mlci In mResourceCultures
            mlci.Selected = True
        Next mlci

        mResourceCultures.Sort()

        dgvLanguages.AutoGenerateColumns = False
        dgvLanguages.DataSource = mResourceCultures

        ' This equals the selected count only because every culture was checked just above.
        mLangCount = mResourceCultures.Count

        'First restore the previously selected components, so that they can be
        'unchecked by the user
        mMLProject.RestoreSelectedComponents()

        dgvComponents.AutoGenerateColumns = False
        dgvComponents.DataSource = mMLProject.FormsAndControls.WithDesigner
        ' Taken after the restore, so previously saved component choices count toward enabling
        ' Import.
        mCompCount = mMLProject.FormsAndControls.WithDesignerSelectedCount

        'enable ok-button if languages or components are selected
        btImport.Enabled = (mCompCount + mLangCount) > 0

        'show dialog
        Dim dr As DialogResult = Me.ShowDialog()

        ' Built from the Selected flags as they stand after the dialog closes, whatever button
        ' closed it.
        SelectedLanguages = New MyCultureInfoCollection

        For Each mlci In mResourceCultures
            If mlci.Selected Then SelectedLanguages.Add(mlci)
        Next mlci

        'save the settings
        If dr = DialogResult.OK Then mMLProject.SaveSelectedComponents()

        Return dr
    End Function

#Region "Language Selection"
    Private Sub btLangAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangAll.Click

        SelectDeselectAllLanguages(True)
    End Sub

    Private Sub btLangNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangNone.Click

        SelectDeselectAllLanguages(False)
    End Sub

    Private Sub btLangInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangInvert.Click

        Dim mlci As MyCultureInfo
        Try
            ' mResourceCultures is assigned only in ImportResx, so this guard covers a click
            ' before that call.
            If Not mResourceCultures Is Nothing Then
                For Each mlci In mResourceCultures
                    mlci.Selected = Not mlci.Selected
                Next mlci
                ' The flags were changed on the bound objects, not through the grid, so the grid
                ' must be refreshed to redraw the check boxes. The count is also recomputed
                ' explicitly here.
                dgvLanguages.Refresh()
                CountLanguagesAndEnableImport()
            End If
        Catch ex As Exception
            Dim frmErr As New frmError
            frmErr.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#End Region

#Region "Button Handling"
    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try

            'show help
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim frmErr As New frmError

            frmErr.ShowError(ex, "Unhandled error")
        End Try
    End Sub
#End Region

#Region "Language Counting"
    ''' <summary>
    ''' Recounts from scratch instead of adjusting by one. For example, with four cultures of which
    ''' two are checked, mLangCount becomes 2, and Import turns off only when this and mCompCount
    ''' are both zero.
    ''' </summary>
    Private Sub CountLanguagesAndEnableImport()

        If Not mResourceCultures Is Nothing Then
            mLangCount = 0
            For Each mlci As MyCultureInfo In mResourceCultures
                If mlci.Selected Then mLangCount += 1
            Next mlci
            btImport.Enabled = (mCompCount + mLangCount) > 0
        End If
    End Sub

    Private Sub SelectDeselectAllLanguages(ByVal Value As Boolean)

        Dim mlci As MyCultureInfo
        Try
            If Not mResourceCultures Is Nothing Then
                For Each mlci In mResourceCultures
                    mlci.Selected = Value
                Next mlci
                dgvLanguages.Refresh()
                CountLanguagesAndEnableImport()
            End If
        Catch ex As Exception
            Dim frmErr As New frmError
            frmErr.ShowError(ex, "Unhandled error")
        End Try
    End Sub

#End Region

#Region "Component Counting"
    ''' <summary>
    ''' Unlike the language side, there is no null guard, so this assumes ImportResx has already set
    ''' mMLProject.
    ''' </summary>
    Private Sub CountComponentsAndEnableImport()

        'enable the OK button, if there are any languages or components
        'to import
        mCompCount = mMLProject.FormsAndControls.WithDesignerSelectedCount
        btImport.Enabled = (mCompCount + mLangCount) > 0
    End Sub

    Private Sub SelectDeselectAllComponents(ByVal Value As Boolean)

        Dim fac As clsFormOrControl
        Try
            ' An exception here, including a missing project, is shown through the error dialog
            ' rather than propagated.
            For Each fac In mMLProject.FormsAndControls.WithDesigner
                fac.Selected = Value
            Next fac

            dgvComponents.Refresh()
            CountComponentsAndEnableImport()
        Catch ex As Exception
            Dim frmErr As New frmError
            frmErr.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the language Invert: flip each flag, redraw the grid, then recount so Import
    ''' reflects the new totals.
    ''' </summary>
    Private Sub btCompInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompInvert.Click

        Dim fac As clsFormOrControl
        Try

            For Each fac In mMLProject.FormsAndControls.WithDesigner
                fac.Selected = Not fac.Selected
            Next fac

            dgvComponents.Refresh()
            CountComponentsAndEnableImport()
        Catch ex As Exception
            Dim frmErr As New frmError
            frmErr.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btCompAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompAll.Click

        SelectDeselectAllComponents(True)
    End Sub

    Private Sub btCompNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompNone.Click

        SelectDeselectAllComponents(False)
    End Sub

#End Region

#Region "Grid Handling"
    Private Sub dgvLanguages_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLanguages.CellValueChanged
        ' A negative RowIndex means the header row, so only edits in data rows trigger a recount.
        If Not e.RowIndex < 0 Then CountLanguagesAndEnableImport()
    End Sub

    Private Sub dgvComponents_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvComponents.CellValueChanged
        If Not e.RowIndex < 0 Then CountComponentsAndEnableImport()
    End Sub

#End Region

#Region "Control Handling"

    ''' <summary>
    ''' Each caption is fetched by numeric id with English fallback text. Ids are shared where
    ''' captions repeat, for example 123 for both All buttons. Overridable, so a derived form can
    ''' change or add captions.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()

        Me.Text = MLString.ml_string(127, "Import from ResX files")
        btCancel.Text = MLString.ml_string(43, "Cancel")
        btCompAll.Text = MLString.ml_string(123, "All")
        btCompInvert.Text = MLString.ml_string(125, "Invert")
        btCompNone.Text = MLString.ml_string(124, "None")
        btHelp.Text = MLString.ml_string(44, "Help")
        btImport.Text = MLString.ml_string(109, "Import")
        btLangAll.Text = MLString.ml_string(123, "All")
        btLangInvert.Text = MLString.ml_string(125, "Invert")
        btLangNone.Text = MLString.ml_string(124, "None")
        colComponentName.HeaderText = MLString.ml_string(396, "Language")
        colVisibleName.HeaderText = MLString.ml_string(396, "Language")
        groupComponents.Text = MLString.ml_string(498, "Select Components")
        groupLanguages.Text = MLString.ml_string(115, "Select Languages")
        Label1.Text = MLString.ml_string(127, "Import from ResX files")

    End Sub

#End Region

#Region "Form Handling"

    ''' <summary>
    ''' Without this, the event source would keep referencing the form and call ml_UpdateControls on
    ''' controls that have been disposed.
    ''' </summary>
    Private Sub frmImportFromResX_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

#End Region

End Class
