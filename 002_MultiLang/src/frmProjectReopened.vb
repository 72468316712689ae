' Dialog shown when a translation project is reopened, letting the developer choose for controls
' and for source code whether to rescan, restore saved scan results or not initialise, and whether
' controls are scanned via source code or via the designer. ShowInitOptions presets the radio
' buttons from the project's stored preferences and from which saved results exist, shows the form
' modally, then writes the choices to its ByRef arguments, the project and the add-in settings.
' The rescan handler keeps the scan-mode panel tied to rescanning controls, and the constructor
' hooks ml_UpdateControls to language changes, which the Disposed handler unhooks.
Option Strict On
Option Explicit On
Friend Class frmProjectReopened

    'reference to the translation project, to check control and sourcecode scanresults
    'and to direct the developer to the right dialog
    Private mMLProject As clsProject

    ''' <summary>
    ''' Returns OK however the dialog was closed, so callers must rely on the ByRef outputs. The
    ''' project is kept in mMLProject because the CheckedChanged handler reads it.
    ''' </summary>
    Public Function ShowInitOptions(ByRef MLProject As clsProject, _
                                    ByRef ControlsAction As enumScanRestore, _
                                    ByRef SourceCodeAction As enumScanRestore, _
                                    ByRef ScanInitializeComponents As Boolean) As System.Windows.Forms.DialogResult
        'show the option screen
        'result contains what to do
        mMLProject = MLProject

        'set controls related to the controls

        If mMLProject.ControlsScanResultsAvailable Then
            If mMLProject.AlwaysRescanControls Then
                Me.rbRescanControls.Checked = True
            Else
                Me.rbRestoreControls.Checked = True
            End If
        Else
            Me.rbRescanControls.Checked = True
            ' Without saved results Restore is disabled, leaving only Rescan or the
            ' do-not-initialise option.
            Me.rbRestoreControls.Enabled = False
        End If


        'set controls related to sourcecode
        If mMLProject.SourceScanResultsAvailable Then
            If mMLProject.AlwaysRescanSource Then
                Me.rbRescanSourceCode.Checked = True
            Else
                Me.rbRestoreSourceCode.Checked = True
            End If
        Else
            Me.rbRescanSourceCode.Checked = True
            Me.rbRestoreSourceCode.Enabled = False
        End If

        'determine scan mode
        If mMLProject.WebProject Then
            ' Web, non-managed and Windows Store projects are forced to source scanning with the
            ' mode panel locked; the same three tests are repeated in
            ' rbRescanControls_CheckedChanged and must stay in step with these.
            Me.rbViaSource.Checked = True
            Me.rbViaDesigner.Checked = False
            Me.panelScanMode.Enabled = False
        ElseIf Not mMLProject.ManagedCode Then

            Me.rbViaSource.Checked = True
            Me.rbViaDesigner.Checked = False
            Me.panelScanMode.Enabled = False

        ElseIf mMLProject.WindowsStoreApp Then
            Me.rbViaSource.Checked = True
            Me.rbViaDesigner.Checked = False
            Me.panelScanMode.Enabled = False
        ElseIf mMLProject.ScanInitializeComponents Then
            Me.rbViaSource.Checked = True
            Me.rbViaDesigner.Checked = False
            ' Scan mode only matters when controls are rescanned. For example, a project with
            ' saved control results and AlwaysRescanControls False opens with Restore checked and
            ' this panel disabled.
            Me.panelScanMode.Enabled = Me.rbRescanControls.Checked
        Else
            Me.rbViaSource.Checked = False
            Me.rbViaDesigner.Checked = True
            Me.panelScanMode.Enabled = Me.rbRescanControls.Checked


        End If

        Me.cbNextTime.Checked = True

        'show projectname
        Me.lblTitle.Text = mMLProject.ProjectName

        'show the dialog
        Me.ShowDialog()

        'stores results

        'set controls
        If rbRescanControls.Checked Then
            ControlsAction = enumScanRestore.Rescan
            mMLProject.AlwaysRescanControls = True
        ElseIf rbRestoreControls.Checked Then
            ControlsAction = enumScanRestore.Restore
            mMLProject.AlwaysRescanControls = False
        Else
            ' Reached when neither Rescan nor Restore is checked; AlwaysRescanControls is then
            ' left as it was.
            ControlsAction = enumScanRestore.NoAction
        End If

        'set source code
        If rbRescanSourceCode.Checked Then
            SourceCodeAction = enumScanRestore.Rescan
            mMLProject.AlwaysRescanSource = True
        ElseIf rbRestoreSourceCode.Checked Then
            SourceCodeAction = enumScanRestore.Restore
            mMLProject.AlwaysRescanSource = False
        Else
            SourceCodeAction = enumScanRestore.NoAction
        End If

        ' The scan-mode preference is saved on the project only for non-web, non-WPF projects,
        ' while the ByRef output below is set for every project type.
        If Not mMLProject.WebProject AndAlso Not mMLProject.WPFProject Then

            mMLProject.ScanInitializeComponents = rbViaSource.Checked

        End If

        ScanInitializeComponents = rbViaSource.Checked

        ' Stores the checkbox state in the add-in-wide setting ShowReselecedDialog, not on the
        ' project.
        AddInSettings.ShowReselecedDialog = cbNextTime.Checked

        Return System.Windows.Forms.DialogResult.OK
    End Function

    Private Sub rbRescanControls_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRescanControls.CheckedChanged
        ' Mirrors the locking rules in ShowInitOptions so the panel stays disabled for project
        ' types that must scan via source.
        If Not mMLProject.WebProject AndAlso mMLProject.ManagedCode AndAlso Not mMLProject.WindowsStoreApp Then

            Me.panelScanMode.Enabled = Me.rbRescanControls.Checked

        End If

    End Sub

    ' ** MODIFIED BY CODE BUILDER ** 

    Protected Overridable Sub ml_UpdateControls()

        ' Each caption is looked up by numeric id with an English fallback; this runs from the
        ' constructor and on every LanguageChanged event, so captions follow the current language.
        Me.Text = ml_string(928, "Project selected")
        Me.btHelp.Text = ml_string(44, "Help")
        Me.btOK.Text = ml_string(40, "OK")
        Me.cbNextTime.Text = ml_string(923, "Show this dialog next time")
        Me.frameControls.Text = ml_string(25, "Controls")
        Me.frameSourceCode.Text = ml_string(27, "Source Code")
        Me.rbNoControls.Text = ml_string(921, "Do not initialise")
        Me.rbNoSourceCode.Text = ml_string(921, "Do not initialise")
        Me.rbRescanControls.Text = ml_string(165, "Rescan")
        Me.rbRescanSourceCode.Text = ml_string(165, "Rescan")
        Me.rbRestoreControls.Text = ml_string(922, "Restore from project database")
        Me.rbRestoreSourceCode.Text = ml_string(922, "Restore from project database")
        Me.rbViaDesigner.Text = ml_string(925, "via designer")
        Me.rbViaSource.Text = ml_string(924, "via source code")

    End Sub


    Public Sub New()
        InitializeComponent()
        ml_UpdateControls()

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' The shared event keeps a reference to this form until the Disposed handler removes it.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub
    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click

        Try

            ' Any failure opening help is shown in frmError instead of propagating to the caller.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim dlg As New frmError
            dlg.ShowError(ex, "Unhandled error")

        End Try

    End Sub

    Private Sub frmProjectReopened_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls

    End Sub
End Class
