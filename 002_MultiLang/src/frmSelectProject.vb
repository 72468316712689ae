' Shows a modal dialog that lets the user pick one project from a supplied list, preselecting the
' project that contains the active editor document when one can be found. The caller invokes
' ShowSelectProjectDialog, which fills the list box, presets the checkbox from
' AddInSettings.ShowSelectDialog, shows the form and returns the chosen project through the ByRef
' argument only when the result is OK. Control texts come from MLString in ml_UpdateControls,
' which runs at construction and again on each MlRuntime LanguageChanged event until the form is
' disposed. Toggling the checkbox stores the inverted value in the settings and saves them at
' once.
Imports EnvDTE
Imports MlRuntime

Friend Class frmSelectProject
    Inherits System.Windows.Forms.Form

    Public Function ShowSelectProjectDialog(ByVal ProjectList As List(Of clsProject), ByRef SelectedProject As clsProject) As DialogResult

        'Try to find the project containing the selected file
        Dim ActiveProject As EnvDTE.Project = Nothing
        ' Cleared first so that every outcome other than OK, including an empty list or Cancel,
        ' leaves the caller with Nothing.
        SelectedProject = Nothing
        ' Any failure while querying the active document is swallowed and treated as having no
        ' active project, so the dialog still opens.
        Try
            If Not modGlobal.oDte.ActiveDocument Is Nothing Then
                If Not modGlobal.oDte.ActiveDocument.ProjectItem Is Nothing Then
                    ActiveProject = modGlobal.ContainingProjectOrNothing(modGlobal.oDte.ActiveDocument.ProjectItem)
                End If
            End If
        Catch
            ActiveProject = Nothing
        End Try

        'Add the available projects to the listbox
        Me.lstProjects.DataSource = ProjectList

        For Each proj In ProjectList
            ' Matching compares object references to the EnvDTE project; if several entries match,
            ' the last one stays selected.
            If proj.Project Is ActiveProject Then
                Me.lstProjects.SelectedItem = proj
            End If
        Next proj

        'Preset the checkbox
        Me.cbDontShowInFuture.Checked = Not AddInSettings.ShowSelectDialog

        'Exit if no projects are available
        If Me.lstProjects.Items.Count = 0 Then
            ' With an empty list the form is never shown and the caller gets Cancel.
            Return DialogResult.Cancel
        End If

        ' Ensures that a selection exists, so pressing OK without touching the list still yields a
        ' project.
        If Me.lstProjects.SelectedItem Is Nothing Then
            Me.lstProjects.SelectedIndex = 0
        End If

        'Show the modal dialog
        Dim DialogBoxResult As DialogResult = Me.ShowDialog()

        'Find out the selected project
        If DialogBoxResult = DialogResult.OK Then
            SelectedProject = Me.lstProjects.SelectedItem
        End If

        Return DialogBoxResult
    End Function

    Private Sub lstProjects_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstProjects.DoubleClick
        If Not Me.lstProjects.SelectedItem Is Nothing Then
            ' Setting DialogResult makes ShowDialog return OK, exactly as the OK path in
            ' ShowSelectProjectDialog expects.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cbDontShowInFuture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDontShowInFuture.CheckedChanged
        Try
            ' Checked means the dialog should be suppressed, so the setting is the inverse. It is
            ' saved immediately, whether or not the dialog is later cancelled.
            modGlobal.AddInSettings.ShowSelectDialog = Not Me.cbDontShowInFuture.Checked
            modGlobal.AddInSettings.SaveToRegistry()
        Catch ex As Exception
            Dim ErrorDialog As New frmError
            ErrorDialog.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHelp.Click
        Try
            ' Uses the same help file that New assigns to HelpProvider1, with the keyword
            ' registered for this form.
            Help.ShowHelp(Me, modGlobal.AddInSettings.HelpFileName, Me.HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim ErrorDialog As New frmError
            ErrorDialog.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Each ml_string call takes a numeric text id and a fallback text. This also runs as the
    ''' LanguageChanged handler, so it must only assign texts.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        'MultiLanguage
        Me.Text = MLString.ml_string(197, "Multi-Language Support")
        'MultiLanguage
        Me.btCancel.Text = MLString.ml_string(43, "Cancel")
        'MultiLanguage
        Me.btHelp.Text = MLString.ml_string(44, "Help")
        'MultiLanguage
        Me.btOK.Text = MLString.ml_string(40, "OK")
        'MultiLanguage
        Me.cbDontShowInFuture.Text = MLString.ml_string(159, "Don't show this dialog in future")
        'MultiLanguage
        Me.Label1.Text = MLString.ml_string(202, "The Multi-Language Add-In always works with a single project.")
        'MultiLanguage
        Me.Label2.Text = MLString.ml_string(201, "When you select a project, the Add-In will scan the controls and the source code of the project for strings.")
        'MultiLanguage
        Me.Label3.Text = MLString.ml_string(200, "The information it gathers will be stored in a project database file.")
        'MultiLanguage
        Me.Label4.Text = MLString.ml_string(199, "You can select a different project at any time in the drop down list at the top of the Multi-Language Add-In's window.")
        'MultiLanguage
        Me.lblTitle.Text = MLString.ml_string(198, "Select Project")

    End Sub

    Private Sub frmSelectProject_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Without this, the event would keep referencing the form and call ml_UpdateControls on it
        ' after disposal.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent because the controls it labels are created there.
        Me.ml_UpdateControls()

        Me.HelpProvider1.HelpNamespace = modGlobal.AddInSettings.HelpFileName
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf Me.ml_UpdateControls
    End Sub
End Class
