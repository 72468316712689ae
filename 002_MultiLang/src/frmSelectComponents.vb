' Shows a modal dialog in which the user ticks which forms and controls of a project to scan.
' SelectComponents first restores the project's saved selection and binds its FormsAndControls
' list to the grid. The All, None and Invert buttons change the Selected flags directly, and every
' change re-counts the selection so OK stays disabled while nothing is chosen. The selection is
' saved only when the dialog closes with OK. Captions are re-read whenever the runtime language
' changes.
Imports Microsoft.VisualStudio.CommandBars
Imports EnvDTE

Friend Class frmSelectComponents

    ''' <summary>
    ''' Number of selected components from the last count; OK is enabled only while it is above
    ''' zero.
    ''' </summary>
    Private mCompCount As Integer

    ''' <summary>
    ''' Remains Nothing until SelectComponents assigns it.
    ''' </summary>
    Private mMLProject As clsProject

    Public Sub New()

        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ml_UpdateControls()

        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' Detached again in the Disposed handler, so the shared event does not keep calling a
        ' closed form.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub


    Public Function SelectComponents(ByVal MLProject As clsProject) As DialogResult

        mMLProject = MLProject
        ' Restores the selection before binding, so the grid opens showing the saved ticks.
        mMLProject.RestoreSelectedComponents()

        dgvComponents.AutoGenerateColumns = False
        dgvComponents.DataSource = mMLProject.FormsAndControls


        mCompCount = mMLProject.FormsAndControls.SelectedCount
        btOK.Enabled = mCompCount > 0
        ' Blocks until the dialog closes; DialogResult then tells how it was closed.
        ShowDialog()

        If DialogResult = DialogResult.OK Then
            mMLProject.SaveSelectedComponents()
        End If

        Return DialogResult

    End Function

    Private Sub CountSelectedAndEnableOKButton()

        ' Skips counting when this runs before SelectComponents has assigned the project.
        If mMLProject IsNot Nothing Then
            mCompCount = mMLProject.FormsAndControls.SelectedCount
            btOK.Enabled = mCompCount > 0
        End If

    End Sub

    Private Sub SelectDeselectAllComponents(ByVal Value As Boolean)

        Try
            For Each clsComp As clsFormOrControl In mMLProject.FormsAndControls
                clsComp.Selected = Value
            Next

            ' The flags were changed on the bound objects rather than through the grid cells, so
            ' the grid must be redrawn to show them.
            dgvComponents.Refresh()

            CountSelectedAndEnableOKButton()
        Catch ex As Exception
            Dim frmTemp As New frmError
            frmTemp.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Private Sub btInvert_Click(sender As System.Object, e As System.EventArgs) Handles btInvert.Click

        Try
            For Each clsComp As clsFormOrControl In mMLProject.FormsAndControls
                ' For example, with 3 of 5 selected, the other 2 end up selected and OK stays
                ' enabled.
                clsComp.Selected = Not clsComp.Selected
            Next

            dgvComponents.Refresh()

            CountSelectedAndEnableOKButton()
        Catch ex As Exception
            Dim frmTemp As New frmError
            frmTemp.ShowError(ex, "Unhandled error")
        End Try

    End Sub


    Private Sub btAll_Click(sender As System.Object, e As System.EventArgs) Handles btAll.Click
        SelectDeselectAllComponents(True)
    End Sub


    Private Sub btNone_Click(sender As System.Object, e As System.EventArgs) Handles btNone.Click
        SelectDeselectAllComponents(False)
    End Sub

    Protected Overridable Sub ml_UpdateControls()
        ' Each caption is fetched by its number, with the English text as the default.
        Me.Text = ml_string(498, "Select Components")
        btAll.Text = ml_string(123, "All")
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btInvert.Text = ml_string(125, "Invert")
        btNone.Text = ml_string(124, "None")
        btOK.Text = ml_string(40, "OK")
        Me.colComponentName.HeaderText = ml_string(396, "Language")
        lblTitle.Text = ml_string(497, "Select components to scan")
    End Sub

    Private Sub btHelp_Click(sender As System.Object, e As System.EventArgs) Handles btHelp.Click
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
        Catch exp As Exception
            Dim frmTemp As New frmError
            frmTemp.ShowError(exp, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Ticking a row in the grid re-counts the selection, so OK follows the user's changes.
    ''' </summary>
    Private Sub dgvComponents_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvComponents.CellValueChanged

        CountSelectedAndEnableOKButton()

    End Sub


    Private Sub frmSelectComponents_Disposed(sender As System.Object, e As System.EventArgs) Handles MyBase.Disposed

        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

End Class
