' Runs a modal dialog that exports the translations of one or all active projects to an Excel
' spreadsheet in a format the user picks. ShowExcelExport builds the format list, starts Excel by
' late binding under an en-US thread culture, loads control states from AddInSettings and waits on
' ShowDialog. btExport_Click copies the language selection to every project and hands the options
' to the selected ifSpreadsheet's ExportToWorksheet, whose progress events drive spProgress. Once
' the dialog returns, Excel is quit and the caller's culture is restored; Response is OK only
' after a successful export.
Imports System.Globalization
Imports System.Threading

Friend Class frmExcelCommonExport
    Private mMLProject As clsProject
    ''' <summary>
    ''' Value returned to the caller. It is reset to Cancel on every call to ShowExcelExport and set
    ''' to OK only after ExportToWorksheet reports success.
    ''' </summary>
    Private Response As New DialogResult
    ''' <summary>
    ''' Late-bound Excel.Application COM object, or Nothing if Excel could not be started. It is
    ''' created before the dialog is shown, passed to the export, and quit after the dialog returns.
    ''' </summary>
    Private ExcelApp As Object

    ''' <summary>
    ''' Mirrors the resource fallback checkbox; it is loaded from AddInSettings and written back
    ''' when the user changes it.
    ''' </summary>
    Private ExportFallback As Boolean = True
    Private DefaultFormatSingle As ifSpreadsheet
    Private DefaultFormatMultiple As ifSpreadsheet
    Private ExcelFormats As List(Of ifSpreadsheet)
    ''' <summary>
    ''' Declared WithEvents so the progress handlers follow whichever format cboFormat assigns here.
    ''' </summary>
    Private WithEvents ExcelFormat As ifSpreadsheet
    Public Function ShowExcelExport(ByVal MLProject As clsProject, ByVal IsLicensed As Boolean) As DialogResult
        mMLProject = MLProject
        Response = DialogResult.Cancel

        ExcelFormats = New List(Of ifSpreadsheet)

        DefaultFormatSingle = New clsSimpleExcel
        DefaultFormatMultiple = New clsMultipleProjectSimpleExcel
        ExcelFormats.Add(DefaultFormatSingle)
        ExcelFormats.Add(New clsStandardExcel)
        ExcelFormats.Add(New clsStructuredExcel)
        ExcelFormats.Add(DefaultFormatMultiple)


        ' Setting SelectedItem raises SelectedValueChanged, which stores the chosen format in
        ' ExcelFormat, so a format exists before any export.
        cboFormat.Items.AddRange(ExcelFormats.ToArray())
        cboFormat.DisplayMember = "Name"
        cboFormat.SelectedItem = DefaultFormatSingle


        Dim culture As CultureInfo
        Dim CurrentCulture As CultureInfo

        ' The caller's culture is saved so the Finally block can restore it, even if starting
        ' Excel or the dialog throws.
        CurrentCulture = Thread.CurrentThread.CurrentCulture

        culture = CultureInfo.CreateSpecificCulture("en-Us")
        Try
            Thread.CurrentThread.CurrentCulture = culture

            'First try to start Excel
            Try
                ' Any failure of CreateObject is caught and turned into Nothing, so a missing
                ' Excel produces a message instead of an exception.
                ExcelApp = CreateObject("Excel.Application")
            Catch
                ExcelApp = Nothing
            End Try
            If ExcelApp Is Nothing Then

                clsMessage.ShowMessage(ml_string(324, "Unable to start Excel.") & vbCrLf & _
                                ml_string(325, "Excel must be installed to perform Excel Import or Export."), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            Else

                ' Binding and selecting the project raises lbProjects_SelectedValueChanged, which
                ' resets mMLProject and the file name from the selected item.
                lbProjects.DataSource = ActiveProjects
                lbProjects.SelectedItem = mMLProject
                Dim FileName As String
                ' With one active project the dialog starts in single-project mode. Otherwise it
                ' starts in all-projects mode with the multi-project format locked, and the file
                ' is named after the solution: for a solution App.sln and recent directory Out,
                ' the result is Out\App.xls.
                If ActiveProjects.Count = 1 Then
                    rbSingleProject.Checked = True
                    rbAllProjects.Enabled = False
                    cboFormat.SelectedItem = DefaultFormatSingle
                    cboFormat.Enabled = True
                    lbProjects.Enabled = True
                    FileName = AddInSettings.ExcelRecentDirectory & "\" & mMLProject.ProjectName & ".xls"
                Else
                    rbAllProjects.Checked = True
                    cboFormat.SelectedItem = DefaultFormatMultiple
                    cboFormat.Enabled = False
                    lbProjects.Enabled = False
                    FileName = AddInSettings.ExcelRecentDirectory & "\" & System.IO.Path.GetFileNameWithoutExtension(oDte.Solution.FileName) & ".xls"
                End If
                fnSpreadsheetFile.FileName = FileName
                ExportFallback = AddInSettings.ExportWithResourceFallback
                cbResourceFallback.Checked = ExportFallback

                ' The status filter controls are shown and enabled only while the status checkbox
                ' is checked; cbOnlyForStatus_CheckedChanged keeps them in step afterwards.
                cbOnlyForStatus.Checked = AddInSettings.ExcelExportByStatus
                Filter.Visible = cbOnlyForStatus.Checked
                StatusSelection.LoadSettings()
                StatusSelection.Enabled = cbOnlyForStatus.Checked
                MLProject.OriginalLanguage.Filtered = False

                cbBackgroundColours.Checked = AddInSettings.TranslationStatusColours
                cbEscapeSequences.Checked = MLProject.ReallyShowEscapeSequences

                InitLanguageListForExport()

                ' Execution stays here until the form is hidden or closed, so Excel is still
                ' running for every export the user starts.
                ShowDialog()   'Show it modal so we can wait for the response before disposing it

                ' After quitting Excel the reference is dropped and two collect/finalize passes
                ' run. The second pass picks up objects released by finalizers of the first,
                ' letting the COM wrappers go so the Excel process can end. Errors here are
                ' ignored.
                ExcelApp.Quit()
                ExcelApp = Nothing
                Try
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                    GC.Collect()
                    GC.WaitForPendingFinalizers()
                Catch ex As Exception

                End Try
            End If
        Finally 'restore the real culture
            Thread.CurrentThread.CurrentCulture = CurrentCulture
        End Try

        ' Still Cancel when Excel could not be started or the user closed the dialog without a
        ' successful export.
        Return Response

    End Function
    ''' <summary>
    ''' Marks every active language as selected, then rebinds the grid through bsMyCultureInfo using
    ''' its designer columns. Finally it enables Export according to the selection.
    ''' </summary>
    Private Sub InitLanguageListForExport()

        'Select all languages that are selected for Export by default
        For Each ci As MyCultureInfo In ActiveLanguages
            ci.Selected = True
        Next

        bsMyCultureInfo.DataSource = Nothing   'Really empty the data source (otherwise rebinding throws an exception)
        bsMyCultureInfo.Clear()
        bsMyCultureInfo.DataSource = ActiveLanguages

        dgvLanguages.AutoGenerateColumns = False
        dgvLanguages.DataSource = bsMyCultureInfo
        dgvLanguages.Refresh()

        CheckSelectedLanguages()

    End Sub
    ''' <summary>
    ''' Disables the inputs while the export runs so settings cannot change mid-export; the Finally
    ''' block re-enables them. cboFormat comes back only outside all-projects mode, matching
    ''' rbAllProjects_Click.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExport.Click
        Dim Success As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            btCancel.Enabled = False
            btHelp.Enabled = False
            btExport.Enabled = False
            cboFormat.Enabled = False
            cbResourceFallback.Enabled = False
            cbOnlyForStatus.Enabled = False
            cbBackgroundColours.Enabled = False
            cbEscapeSequences.Enabled = False
            fnSpreadsheetFile.Enabled = False
            dgvLanguages.Enabled = False
            Log("Common excel export started to format {0}", ExcelFormat.Name)

            ' The status filter settings are stored only when the filter is in use.
            If cbOnlyForStatus.Checked Then
                StatusSelection.StoreSettings()
            End If
            ' Collects whether any setting changed, so the registry is written at most once per
            ' export.
            Dim SaveSettings As Boolean = False

            ExportFallback = cbResourceFallback.Checked

            If AddInSettings.ExportWithResourceFallback <> ExportFallback Then
                AddInSettings.ExportWithResourceFallback = ExportFallback
                SaveSettings = True
            End If


            ' The folder of the chosen file becomes the default directory for the next export's
            ' file name.
            Dim SelectedDirectory As String = System.IO.Path.GetDirectoryName(fnSpreadsheetFile.FileName)
            If AddInSettings.ExcelRecentDirectory <> SelectedDirectory Then
                AddInSettings.ExcelRecentDirectory = SelectedDirectory
                SaveSettings = True
            End If
            If SaveSettings Then AddInSettings.SaveToRegistry()

            'Ensure that every project has the same language selection
            For Each p As clsProject In ActiveProjects
                For Each ci As MyCultureInfo In p.Languages
                    Dim ael As MyCultureInfo = ActiveLanguages.GetByIetfTag(ci.IetfTag)
                    If ael Is Nothing Then
                        Log("Language {0} missing in ActiveLanguages", ci.IetfTag)
                    Else
                        ci.Selected = ael.Selected
                    End If
                Next
            Next

            ' The export receives mMLProject and its name. In all-projects mode the format is
            ' always DefaultFormatMultiple, because rbAllProjects_Click and ShowExcelExport force
            ' it. An exception leaves Success False, so the dialog stays open.
            Success = ExcelFormat.ExportToWorksheet(mMLProject, ExcelApp, fnSpreadsheetFile.FileName, mMLProject.ProjectName, cbResourceFallback.Checked, cbOnlyForStatus.Checked, cbBackgroundColours.Checked, cbEscapeSequences.Checked)

        Catch ex As Exception
            Dim eFrm As New frmError
            eFrm.ShowError(ex, "Unhandled error performing Excel Export")
        Finally
            btCancel.Enabled = True
            btHelp.Enabled = True
            btExport.Enabled = True
            cboFormat.Enabled = Not rbAllProjects.Checked
            cbResourceFallback.Enabled = True
            cbOnlyForStatus.Enabled = True
            cbBackgroundColours.Enabled = True
            cbEscapeSequences.Enabled = True
            fnSpreadsheetFile.Enabled = True
            dgvLanguages.Enabled = True
            Cursor = Cursors.Default
        End Try
        ' Only a successful export closes the dialog. Setting DialogResult ends the modal
        ' ShowDialog, and Response keeps OK for ShowExcelExport to return.
        If Success Then
            DialogResult = System.Windows.Forms.DialogResult.OK
            Response = DialogResult
            Me.Hide()
        End If

    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Using eFrm As New frmError
                eFrm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub
    ''' <summary>
    ''' Re-checks the Export button whenever a cell, such as a language checkbox, changes its value.
    ''' </summary>
    Private Sub dgvLanguages_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLanguages.CellValueChanged
        Try
            CheckSelectedLanguages()
        Catch ex As Exception
            Using eFrm As New frmError
                eFrm.ShowError(ex, "Unhandled error")
            End Using
        End Try

    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default error dialog; the error is only
    ''' logged.
    ''' </summary>
    Private Sub dgvLanguages_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvLanguages.DataError

        Log("dgvLanguages_DataError")

    End Sub
    ''' <summary>
    ''' Export stays disabled until at least one active language is selected.
    ''' </summary>
    Private Sub CheckSelectedLanguages()

        btExport.Enabled = ActiveLanguages.AnySelected
    End Sub
    Private Sub frmExcelCommonExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
    End Sub
    ''' <summary>
    ''' Sets every caption and tooltip from ml_string so the form follows the current UI language.
    ''' It runs from the constructor and again on each LanguageChanged event.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        'BEGIN SECTION
        Me.Text = ml_string(1137, "Excel Export (all formats)")

        btCancel.Text = ml_string(43, "Cancel")

        btExport.Text = ml_string(108, "Export")

        btHelp.Text = ml_string(44, "Help")

        btLangAll.Text = ml_string(123, "All")
        tt.SetToolTip(btLangAll, ml_string(1666, "Select all languages"))

        btLangInvert.Text = ml_string(125, "Invert")
        tt.SetToolTip(btLangInvert, ml_string(1664, "Toggle language selection"))

        btLangNone.Text = ml_string(124, "None")
        tt.SetToolTip(btLangNone, ml_string(1665, "Deselect all languages"))

        cbBackgroundColours.Text = ml_string(1256, "Indicate translation status with background colour")

        cbEscapeSequences.Text = ml_string(1717, "Use escape sequences")
        tt.SetToolTip(cbEscapeSequences, ml_string(1718, "Convert non printable characters to "))

        cbOnlyForStatus.Text = ml_string(1506, "Only translations with the status shown below:")
        tt.SetToolTip(cbOnlyForStatus, ml_string(1507, "The exported texts can be filtered on a"))

        cbResourceFallback.Text = ml_string(1016, "Use resource fallback")

        colIetfTag.HeaderText = ml_string(1236, "IETF Tag")

        colVisibleName.HeaderText = ml_string(396, "Language")

        fnSpreadsheetFile.DialogTitle = ml_string(329, "Excel Export")

        fnSpreadsheetFile.Filter = ml_string(482, "Excel files (*.xls)|*.xls|All files (*.*)|*.*")

        gbProjects.Text = ml_string(1606, "Projects")

        lbFormatCaption.Text = ml_string(1512, "Format")

        lblSelectLanguages.Text = ml_string(115, "Select Languages")

        lblSpreadsheetFile.Text = ml_string(969, "Spreadsheet File")

        lblTitle.Text = ml_string(329, "Excel Export")

        rbAllProjects.Text = ml_string(1515, "All projects")

        rbSingleProject.Text = ml_string(1608, "Single project")

        'END SECTION
    End Sub

    ''' <summary>
    ''' Subscribes to the shared LanguageChanged event. The Disposed handler removes that
    ''' subscription so the static event does not keep a disposed form alive.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ml_UpdateControls()
        'Apply my default help namespace
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub cbOnlyForStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOnlyForStatus.CheckedChanged
        Try
            StatusSelection.Enabled = cbOnlyForStatus.Checked
            Filter.Visible = cbOnlyForStatus.Checked
        Catch ex As Exception
            Using eFrm As New frmError
                eFrm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    Private Sub cboFormat_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFormat.SelectedValueChanged
        Try
            ExcelFormat = DirectCast(cboFormat.SelectedItem, ifSpreadsheet)
        Catch ex As Exception
            Using eFrm As New frmError
                eFrm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub
    ''' <summary>
    ''' Orders the two assignments so Value is never outside the range at any step. Growing from
    ''' Maximum 100 to 500, Maximum is raised before Value is set. Shrinking from 100 to 50 with
    ''' Value 10, Value becomes 10 first, then Maximum drops to 50.
    ''' </summary>
    Private Sub ExcelFormat_ProgressInit(ByVal Value As Integer, ByVal Max As Integer) Handles ExcelFormat.ProgressInit
        With spProgress
            .Minimum = 0
            If Max > .Maximum Then
                .Maximum = Max
                .Value = Value
            Else
                .Value = Value
                .Maximum = Max
            End If
        End With
    End Sub
    Private Sub ExcelFormat_ProgressText(ByVal Text As String) Handles ExcelFormat.ProgressText
        spProgress.Text = Text
    End Sub
    Private Sub ExcelFormat_ProgressValue(ByVal Value As Integer) Handles ExcelFormat.ProgressValue
        spProgress.Value = Value
    End Sub

    ''' <summary>
    ''' Re-enables format and project choice and names the file after the current project. The
    ''' format selection is left as it is.
    ''' </summary>
    Private Sub rbSingleProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbSingleProject.Click
        Try
            cboFormat.Enabled = True
            lbProjects.Enabled = True
            fnSpreadsheetFile.FileName = AddInSettings.ExcelRecentDirectory & "\" & mMLProject.ProjectName & ".xls"
        Catch ex As Exception
            Using eFrm As New frmError
                eFrm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    ''' <summary>
    ''' All-projects mode forces the multi-project format and locks the format and project list. The
    ''' file name comes from the solution file.
    ''' </summary>
    Private Sub rbAllProjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAllProjects.Click
        Try
            cboFormat.SelectedItem = DefaultFormatMultiple
            cboFormat.Enabled = False
            lbProjects.Enabled = False
            fnSpreadsheetFile.FileName = AddInSettings.ExcelRecentDirectory & "\" & System.IO.Path.GetFileNameWithoutExtension(oDte.Solution.FileName) & ".xls"
        Catch ex As Exception
            Using eFrm As New frmError
                eFrm.ShowError(ex, "Unhandled error")
            End Using
        End Try
    End Sub

    Private Sub frmExcelCommonExport_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub btLangAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLangAll.Click
        SelectDeselectAllLanguages(True)
    End Sub

    Private Sub btLangNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLangNone.Click
        SelectDeselectAllLanguages(False)
    End Sub

    ''' <summary>
    ''' Flips each language's selection. The grid is refreshed because the items were changed
    ''' directly rather than through the grid.
    ''' </summary>
    Private Sub btLangInvert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLangInvert.Click
        Try
            For Each ci As MyCultureInfo In ActiveLanguages
                ci.Selected = Not ci.Selected
            Next
            dgvLanguages.Refresh()
            CheckSelectedLanguages()
        Catch ex As Exception
            Dim EF As New frmError
            EF.ShowError(ex, "Unhandled error")
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the All and None buttons. It sets every active language to Value, redraws the grid
    ''' and updates the Export button.
    ''' </summary>
    Private Sub SelectDeselectAllLanguages(ByVal Value As Boolean)
        Try
            For Each ci As MyCultureInfo In ActiveLanguages
                ci.Selected = Value
            Next
            dgvLanguages.Refresh()
            CheckSelectedLanguages()
        Catch ex As Exception
            Dim EF As New frmError
            EF.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Also runs while the list is bound in ShowExcelExport. The selected project becomes the one
    ''' passed to the export, and the file name follows it.
    ''' </summary>
    Private Sub lbProjects_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbProjects.SelectedValueChanged
        Try
            mMLProject = DirectCast(lbProjects.SelectedItem, clsProject)
            fnSpreadsheetFile.FileName = AddInSettings.ExcelRecentDirectory & "\" & mMLProject.ProjectName & ".xls"
        Catch ex As Exception
            Dim EF As New frmError
            EF.ShowError(ex, "Unhandled error")
        End Try
    End Sub
End Class
