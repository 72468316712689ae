''' <summary>
''' Confirmation dialog for removing a language, which also asks whether the removal applies to the
''' current project or to all projects. The caller runs RemoveLanguage, which fills in the labels,
''' shows the form modally and returns the button result, passing the project choice back through a
''' ByRef argument. Captions come from ml_string with English fallbacks and are reapplied whenever
''' the runtime language changes, until the form is disposed.
''' </summary>
Friend Class frmRemoveLanguage

    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' Removed again in the Disposed handler, so the event stops calling into a disposed form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

#Region " Public Method : RemoveLanguage() "

    Public Function RemoveLanguage(ByVal Name As String, ByVal AllProjects As List(Of clsProject),
                                   ByVal MLProject As clsProject,
                                   ByRef ApplyToAllProjects As Boolean) As System.Windows.Forms.DialogResult

        lblLanguage.Text = Name

        ' Replaces the generic caption set by ml_UpdateControls with one that names the current
        ' project.
        rbSingleProject.Text = String.Format(ml_string(1555, "Project: {0}"), MLProject.Project.Name)
        Dim pnames As String = ""
        For Each p As clsProject In ActiveProjects
            If pnames.Length > 0 Then pnames &= ","
            pnames &= p.Project.Name
        Next
        lbProjectNames.Text = pnames
        ' With more than one project both choices are enabled and default to all projects; with
        ' one or none the choice is locked to the single project.
        If AllProjects.Count > 1 Then
            rbAllProjects.Checked = True
            rbSingleProject.Checked = False
            rbAllProjects.Enabled = True
            rbSingleProject.Enabled = True
        Else
            rbSingleProject.Checked = True
            rbAllProjects.Checked = False
            rbAllProjects.Enabled = False
            rbSingleProject.Enabled = False
        End If
        Me.ShowDialog()
        ' Read after the dialog closes, whichever button was pressed, so callers must check the
        ' returned DialogResult first.
        ApplyToAllProjects = rbAllProjects.Checked
        Return DialogResult

    End Function

#End Region

    Private Sub btHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btHelp.Click

        Try
            ' Any failure opening help is shown in the error form instead of escaping the click
            ' handler.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch ex As Exception
            Dim message As New frmError
            message.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Protected Overridable Sub ml_UpdateControls()

        Me.Text = ml_string(154, "Remove Language")
        btHelp.Text = ml_string(44, "Help")
        btNo.Text = ml_string(146, "No")
        btYes.Text = ml_string(145, "Yes")
        Label1.Text = ml_string(155, "Permanently Remove Language")
        Label3.Text = ml_string(157, "Do you really want to remove this language?")
        rbAllProjects.Text = ml_string(1515, "All projects")
        rbSingleProject.Text = ml_string(1516, "Current project")
    End Sub

    Private Sub frmRemoveLanguage_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub


End Class
