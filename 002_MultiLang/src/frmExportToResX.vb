' A modal dialog where the user picks which project languages and components to export to ResX
' files, and sets two export options. ExportResx binds both grids to the given project, shows the
' form, and then hands the chosen languages and option values back through ByRef parameters. The
' grids and the All/None/Invert buttons change the Selected flag on the project's own language and
' component objects. After each change the form recounts the selections into mLangCount and
' mCompCount, and Export is enabled only while their sum is above zero. Control texts are filled
' through ml_string and refreshed whenever the runtime language changes.
Imports System.Collections.Generic
Imports System.Drawing

Partial Friend Class frmExportToResX
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' The subscription is undone in frmExportToResX_Disposed, so the event stops calling
        ' ml_UpdateControls once the form is disposed.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private mMLProject As clsProject = Nothing
    ''' <summary>
    ''' Number of selected designer components, taken from WithDesignerSelectedCount; global
    ''' resources shown in the grid are not counted.
    ''' </summary>
    Private mCompCount As Integer
    ''' <summary>
    ''' Number of selected languages; Export is enabled when mCompCount + mLangCount &gt; 0, so for
    ''' example 0 languages and 2 components still enables it.
    ''' </summary>
    Private mLangCount As Integer

    ''' <summary>
    ''' Returns the ShowDialog result. The ByRef outputs are written whatever that result is, so a
    ''' caller on Cancel still receives the languages and the checkbox values.
    ''' </summary>
    Public Function ExportResx(ByVal MLProject As clsProject, _
                               ByRef SelectedLanguages As MyCultureInfoCollection, _
                               ByRef ScanResourceNames As Boolean, _
                               ByRef CleanUpResourceStrings As Boolean _
                              ) As System.Windows.Forms.DialogResult

        ' Set before any checkbox or grid change below, because the CheckedChanged and
        ' CellValueChanged handlers read mMLProject.
        MyClass.mMLProject = MLProject

        dgvLanguages.DefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Regular)
        dgvComponents.DefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Regular)


        ' Select all languages of the project
        Dim LastUsedLang As MyCultureInfo
        ' Every language starts out selected, so earlier language choices are not kept;
        ' components, by contrast, get their saved selection back through
        ' RestoreSelectedComponents.
        For Each LastUsedLang In mMLProject.Languages
            LastUsedLang.Selected = True
        Next

        ' Sort the languages
        mMLProject.Languages.Sort()
        dgvLanguages.AutoGenerateColumns = False
        dgvLanguages.DataSource = mMLProject.Languages
        mLangCount = mMLProject.Languages.Count

        ' Restore selected state of components
        mMLProject.RestoreSelectedComponents()

        ' The grid lists designer components followed by global resources, but the All/None/Invert
        ' buttons and the component count only act on the WithDesigner part.
        Dim lst As New List(Of clsFormOrControl)(mMLProject.FormsAndControls.WithDesigner)
        lst.AddRange(mMLProject.FormsAndControls.GlobalResources)
        dgvComponents.AutoGenerateColumns = False
        dgvComponents.DataSource = lst
        mCompCount = mMLProject.FormsAndControls.WithDesignerSelectedCount

        ' The default follows the project; when this turns the box off, the CheckedChanged
        ' reminder does not appear, since it only shows for Infragistics projects.
        If mMLProject.UsesInfragistics Then
            cbScanResourceNames.Checked = True
        Else
            cbScanResourceNames.Checked = False
        End If

        btExport.Enabled = (mCompCount + mLangCount) > 0

        ' Show modal dialog
        ExportResx = Me.ShowDialog()

        ' Collect the selected languages
        SelectedLanguages = New MyCultureInfoCollection
        ' Languages are collected after the dialog closes, from the Selected flags the user left
        ' on the project's objects; those flags are not reset on Cancel.
        For Each LastUsedLang In mMLProject.Languages
            If LastUsedLang.Selected Then
                SelectedLanguages.Add(LastUsedLang)
            End If
        Next

        'Save selected state of components
        If ExportResx = System.Windows.Forms.DialogResult.OK Then
            ' Component selection is persisted only on OK, unlike the language list and options,
            ' which are returned on any result.
            mMLProject.SaveSelectedComponents()
        End If

        ScanResourceNames = cbScanResourceNames.Checked
        CleanUpResourceStrings = cbCleanStringResources.Checked

    End Function

    Private Sub btLangAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles btLangAll.Click

        SelectDeselectAllLanguages(True)

    End Sub
    Private Sub btLangNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles btLangNone.Click

        SelectDeselectAllLanguages(False)

    End Sub

    Private Sub btLangInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles btLangInvert.Click
        Try
            Dim LastUsedLang As MyCultureInfo
            For Each LastUsedLang In mMLProject.Languages
                ' Flips each flag in place; for example, with 2 of 5 languages selected, 3 are
                ' selected afterwards.
                LastUsedLang.Selected = Not LastUsedLang.Selected
            Next LastUsedLang

            ' Redraws the grid so it shows flags that were changed in code rather than through its
            ' cells.
            dgvLanguages.Refresh()

            CountLanguagesAndEnableExport()

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")

        End Try

    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            ' Opens the help file at the keyword the HelpProvider holds for this form.
            System.Windows.Forms.Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")

        End Try
    End Sub

    ''' <summary>
    ''' Runs from the constructor and again on each LanguageChanged event; each ml_string call takes
    ''' a numeric key and the English text for that control.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(121, "Export to ResX files")
        btCancel.Text = ml_string(43, "Cancel")
        btCompAll.Text = ml_string(123, "All")
        btCompInvert.Text = ml_string(125, "Invert")
        btCompNone.Text = ml_string(124, "None")
        btExport.Text = ml_string(108, "Export")
        btHelp.Text = ml_string(44, "Help")
        btLangAll.Text = ml_string(123, "All")
        btLangInvert.Text = ml_string(125, "Invert")
        btLangNone.Text = ml_string(124, "None")
        cbCleanStringResources.Text = ml_string(1041, "Clean up string resources")
        ToolTip1.SetToolTip(cbCleanStringResources, ml_string(1043, "Removes all existing resource strings before exporting"))
        cbScanResourceNames.Text = ml_string(914, "Determine resource names")
        ToolTip1.SetToolTip(cbScanResourceNames, ml_string(1042, "Perform an extra step to determine the names of the"))
        colComponentName.HeaderText = ml_string(396, "Language")
        colVisibleName.HeaderText = ml_string(396, "Language")
        groupComponents.Text = ml_string(498, "Select Components")
        groupLanguages.Text = ml_string(115, "Select Languages")
        Label1.Text = ml_string(121, "Export to ResX files")
    End Sub

    Private Sub cbScanResourceNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbScanResourceNames.CheckedChanged
        ' Show a friendly reminder if infragistics controls are used with ScanResourceNames = False.
        Try
            ' The reminder appears every time the box is unchecked in an Infragistics project, not
            ' just the first time.
            If mMLProject.UsesInfragistics Then
                If Not cbScanResourceNames.Checked Then
                    clsMessage.ShowMessage(ml_string(1063, "It is recommended that you select the option ""Determine Resource Names"" if you are using Infragistics components"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub cbCleanStringResources_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCleanStringResources.CheckedChanged
        ' Warn that existing string resources will be removed.
        Try
            ' The warning is shown on every check and does not undo it; the user can still uncheck
            ' the box.
            If cbCleanStringResources.Checked Then
                clsMessage.ShowMessage(ml_string(1064, "If you have defined any string resources without using the Multi-Language Add-In, then these resources will be lost if you select this option."), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub CountLanguagesAndEnableExport()
        ' Does nothing while mMLProject is Nothing, which is the case before ExportResx has
        ' assigned it.
        If Not mMLProject Is Nothing Then
            mLangCount = 0
            Dim Lang As MyCultureInfo
            ' Counts by walking the list rather than keeping a running total, so invert, all, none
            ' and single-cell edits all arrive at the same number.
            For Each Lang In mMLProject.Languages
                If Lang.Selected Then mLangCount += 1
            Next Lang

            btExport.Enabled = (mCompCount + mLangCount) > 0
        End If
    End Sub

    ''' <summary>
    ''' Shared by the All and None language buttons; Value is the flag written to every language.
    ''' </summary>
    Private Sub SelectDeselectAllLanguages(ByVal Value As Boolean)
        Try

            Dim Lang As MyCultureInfo
            For Each Lang In mMLProject.Languages
                Lang.Selected = Value
            Next Lang

            dgvLanguages.Refresh()

            CountLanguagesAndEnableExport()

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")

        End Try

    End Sub

    Private Sub CountComponentsAndEnableExport()
        If Not mMLProject Is Nothing Then
            ' Reads the project's own count instead of looping, so it sees flags set by the grid
            ' as well as by the buttons.
            mCompCount = mMLProject.FormsAndControls.WithDesignerSelectedCount
            btExport.Enabled = (mCompCount + mLangCount) > 0
        End If
    End Sub

    ''' <summary>
    ''' Shared by the All and None component buttons; only WithDesigner components are changed, and
    ''' global resources keep their flags.
    ''' </summary>
    Private Sub SelectDeselectAllComponents(ByVal Value As Boolean)
        Try

            Dim Frm As clsFormOrControl
            For Each Frm In mMLProject.FormsAndControls.WithDesigner
                Frm.Selected = Value
            Next Frm

            dgvComponents.Refresh()

            CountComponentsAndEnableExport()

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")

        End Try

    End Sub

    Private Sub btCompInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompInvert.Click
        Try
            Dim Frm As clsFormOrControl
            ' Same in-place toggle as for languages, limited to WithDesigner components.
            For Each Frm In mMLProject.FormsAndControls.WithDesigner
                Frm.Selected = Not Frm.Selected
            Next Frm

            dgvComponents.Refresh()

            CountComponentsAndEnableExport()

        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")

        End Try
    End Sub

    Private Sub btCompAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompAll.Click
        SelectDeselectAllComponents(True)
    End Sub

    Private Sub btCompNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompNone.Click
        SelectDeselectAllComponents(False)
    End Sub

    Private Sub dgvLanguages_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLanguages.CellValueChanged
        ' Keeps Export in step when a single language cell is edited in the grid.
        CountLanguagesAndEnableExport()
    End Sub


    Private Sub dgvComponents_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvComponents.CellValueChanged
        ' Keeps Export in step when a single component cell is edited in the grid.
        CountComponentsAndEnableExport()
    End Sub

    Private Sub frmExportToResX_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Pairs with the AddHandler in the constructor.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
End Class
