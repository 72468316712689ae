' A modal dialog for ticking which projects in a bound list to process and for choosing defaults
' for new projects: the original language, named resources versus ml_string() calls, and how
' C++/CLI code is handled. SelectProjects fills the combo boxes from AddInSettings, binds the grid
' to the caller's list, shows the dialog, and on OK writes the three choices back and saves them
' to the registry. The All, None and Invert buttons and grid edits change the Selected flags in
' that shared list and then recheck them, so OK is enabled only while at least one project is
' selected. Texts come from ml_string and are refreshed whenever the runtime language changes,
' until the form is disposed.
Imports System.ComponentModel

Friend Class frmSelectProjects

    ''' <summary>
    ''' Holds the caller's list only while SelectProjects runs; it is set back to Nothing
    ''' afterwards, and CountSelectedAndEnableOKButton does nothing while it is Nothing.
    ''' </summary>
    Private mMLProjects As BindingList(Of clsProject)
    Private mOriginalCulture As System.Globalization.CultureInfo = Nothing

    ''' <summary>
    ''' The Selected flags are changed in place in MLProjects and are not reset when the user
    ''' cancels; only the settings write-back depends on OK.
    ''' </summary>
    Public Function SelectProjects(ByVal MLProjects As BindingList(Of clsProject)) As DialogResult

        Dim AvailableCultures As System.Globalization.CultureInfo()

        mMLProjects = MLProjects

        cbLanguages.DisplayMember = "DisplayName"

        AvailableCultures = System.Globalization.CultureInfo.GetCultures(System.Globalization.CultureTypes.AllCultures)
        ' Sorting with CultureDisplayNameComparer before binding decides the order in which the
        ' cultures appear in the list.
        Array.Sort(AvailableCultures, New CultureDisplayNameComparer)
        cbLanguages.DataSource = AvailableCultures

        Dim SourceCodeOptions As BindingList(Of KeyValuePair(Of Boolean, String))
        Dim CppOptions As BindingList(Of KeyValuePair(Of Boolean, String))

        SourceCodeOptions = New BindingList(Of KeyValuePair(Of Boolean, String))
        ' The Boolean key is what SelectedValue returns, so picking this entry later stores True
        ' in UseNamedResources.
        SourceCodeOptions.Add(New KeyValuePair(Of Boolean, String)(True, ml_string(1866, "Use named resources")))
        SourceCodeOptions.Add(New KeyValuePair(Of Boolean, String)(False, ml_string(1867, "Use ml_string()")))
        cbSourceCodeOption.ValueMember = "Key"
        cbSourceCodeOption.DisplayMember = "Value"
        cbSourceCodeOption.DataSource = SourceCodeOptions

        CppOptions = New BindingList(Of KeyValuePair(Of Boolean, String))
        ' As with the source code options, the key True is what CppCliAsManagedCode receives when
        ' this entry is chosen.
        CppOptions.Add(New KeyValuePair(Of Boolean, String)(True, ml_string(1864, "Handle as .NET code")))
        CppOptions.Add(New KeyValuePair(Of Boolean, String)(False, ml_string(1865, "Handle as native code")))
        cbCppOption.ValueMember = "Key"
        cbCppOption.DisplayMember = "Value"
        cbCppOption.DataSource = CppOptions

        Dim defaultLanguage As String = AddInSettings.DefaultOriginalLanguage.Name
        ' Array.Find returns Nothing when no culture has the saved name, so in that case no
        ' matching culture is selected.
        cbLanguages.SelectedItem = Array.Find(AvailableCultures, Function(ci) ci.Name = defaultLanguage)
        ' SelectedValue is matched against the Key member, so a saved True selects the first entry
        ' and False the second.
        cbSourceCodeOption.SelectedValue = AddInSettings.UseNamedResources
        cbCppOption.SelectedValue = AddInSettings.CppCliAsManagedCode

        ' Only the columns defined in the designer are shown; none are generated from the
        ' clsProject properties.
        dgvProjects.AutoGenerateColumns = False
        dgvProjects.DataSource = MLProjects

        ' Sets the OK button from the flags as they are before the dialog opens.
        CountSelectedAndEnableOKButton()

        ' Blocks until the dialog closes; all the button and grid handlers run during this call,
        ' while mMLProjects is set.
        ShowDialog()

        If DialogResult = DialogResult.OK Then

            AddInSettings.DefaultOriginalLanguage = CType(cbLanguages.SelectedItem, System.Globalization.CultureInfo)
            AddInSettings.UseNamedResources = CType(cbSourceCodeOption.SelectedValue, Boolean)
            AddInSettings.CppCliAsManagedCode = CType(cbCppOption.SelectedValue, Boolean)

            AddInSettings.SaveToRegistry()
        End If

        mMLProjects = Nothing

        Return DialogResult

    End Function

    Private Sub CountSelectedAndEnableOKButton()

        Dim NrOfSelected As Integer

        ' Only whether any project is selected matters, so the loop stops at the first one and
        ' NrOfSelected ends as 0 or 1. For example, with three projects where only the second is
        ' selected, the loop stops there, NrOfSelected is 1, and OK is enabled.
        If mMLProjects IsNot Nothing Then

            For Each Project As clsProject In mMLProjects
                If Project.Selected Then
                    NrOfSelected = 1
                    Exit For
                End If
            Next

            btOK.Enabled = (NrOfSelected > 0)

        End If

    End Sub

    Private Sub SelectDeselectAllComponents(ByVal Value As Boolean)
        Try

            For Each Project As clsProject In mMLProjects
                Project.Selected = Value
            Next

            ' Redraws the grid so the flags changed directly on the objects become visible.
            dgvProjects.Refresh()
            CountSelectedAndEnableOKButton()

        Catch ex As Exception
            ' Errors are shown in frmError instead of leaving the click handler.
            Dim objForm As New frmError
            objForm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btInvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btInvert.Click
        Try

            For Each Project As clsProject In mMLProjects
                Project.Selected = Not Project.Selected
            Next

            dgvProjects.Refresh()
            CountSelectedAndEnableOKButton()

        Catch ex As Exception
            Dim objForm As New frmError
            objForm.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Private Sub btAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAll.Click
        SelectDeselectAllComponents(True)
    End Sub

    Private Sub btNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btNone.Click
        SelectDeselectAllComponents(False)
    End Sub

#Region "Manage form in different languages"
    ''' <summary>
    ''' Runs from the constructor and on each LanguageChanged event; each text is fetched by its
    ''' numeric id, with the English text as fallback.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        ' The help keyword is localized too, and btHelp_Click reads it back from HelpProvider1.
        HelpProvider1.SetHelpKeyword(Me, ml_string(1868, "The_Multiple_Projects_Dialog.htm"))
        Me.Text = ml_string(1611, "Select projects")
        btAll.Text = ml_string(123, "All")
        btCancel.Text = ml_string(43, "Cancel")
        btHelp.Text = ml_string(44, "Help")
        btInvert.Text = ml_string(125, "Invert")
        btNone.Text = ml_string(124, "None")
        btOK.Text = ml_string(40, "OK")
        ClsDgvCultureInfoColumn1.HeaderText = ml_string(1626, "Original Language")
        colComponentSelected.HeaderText = ml_string(1625, "Select")
        colOriginalLanguage.HeaderText = ml_string(1626, "Original Language")
        colProjectName.HeaderText = ml_string(1610, "Project")
        colRescanControls.HeaderText = ml_string(417, "Rescan Controls")
        colRescanSource.HeaderText = ml_string(1627, "Rescan Source")
        DataGridViewTextBoxColumn1.HeaderText = ml_string(1610, "Project")
        gbOriginalLanguage.Text = ml_string(1628, "Options for new projects")
        lblCppCli.Text = ml_string(1869, "C++/CLI option")
        lblOriginalLanguage.Text = ml_string(1626, "Original Language")
        lblSourceCode.Text = ml_string(1870, "Source code option")
        lblTitle.Text = ml_string(1611, "Select projects")
    End Sub

#End Region

    Private Sub btHelp_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btHelp.Click

        Try
            ' Opens the help file at the keyword set in ml_UpdateControls.
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))

        Catch ex As Exception
            Dim objForm As New frmError
            objForm.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Rechecks the selection after each committed cell change, such as toggling the Select
    ''' checkbox, so OK follows the user's ticks.
    ''' </summary>
    Private Sub dgvComponents_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProjects.CellValueChanged

        CountSelectedAndEnableOKButton()

    End Sub

    Public Sub New()

        ' Designer needs this call.
        InitializeComponent()

        ' Intialize texts in different languages
        ml_UpdateControls()

        ' Make sure that help happens in Visual Studio and not
        ' in Visual Studio shell
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        ' Handle that language changes in shell isn't effecting the dialogs
        ' which has been opened and is visible...
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    Private Sub frmSelectProjects_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Detache the event in order to avoid memory leaks
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

End Class
