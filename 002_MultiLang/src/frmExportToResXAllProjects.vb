' Shows a modal dialog where the user picks which languages, and which designer-backed forms and
' controls across all active projects, to export to ResX files, along with two export options.
' ExportResx fills a language grid bound to ActiveLanguages and a virtual tree grid with one row
' per project and child rows per component. It then shows the form and returns the user's choices
' through its ByRef parameters. Selection state lives on the MyCultureInfo and clsFormOrControl
' objects, and the tree nodes only mirror it through their image index. The cached counts
' mCompCount and mLangCount are shared by every handler that decides whether Export is enabled.
Imports MultiLang.modGlobal
Imports MultiLang.ResXUtility
Imports EnvDTE80
Imports EnvDTE
Imports MlRuntime.MLString
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports MultiLang.MultiLangDefaultInstance
Imports Microsoft.VisualBasic.CompilerServices

Friend Class frmExportToResXAllProjects

    ''' <summary>
    ''' Recomputed by CountComponentsAndEnableExport and adjusted by one on each icon click; added
    ''' to mLangCount to decide whether Export is enabled.
    ''' </summary>
    Private mCompCount As Integer       'Number of selected components
    ''' <summary>
    ''' Recounted by CountLanguagesAndEnableExport; on opening it is simply ActiveLanguages.Count,
    ''' because every language starts selected.
    ''' </summary>
    Private mLangCount As Integer       'Number of selected languages

    ''' <summary>
    ''' Distinguishes top-level project rows from child component rows, and so decides which type
    ''' the associated object is cast to.
    ''' </summary>
    Private Enum ComponentNodeType
        Project
        Component
    End Enum

    ''' <summary>
    ''' Used as a node's ImageIndex to show a component's selection; by declaration order Checked is
    ''' 0 and Unchecked is 1.
    ''' </summary>
    Private Enum ImageIndex
        Checked
        Unchecked
    End Enum

    ''' <summary>
    ''' Tree grid node wrapping either a clsProject or a clsFormOrControl; it supplies the text the
    ''' virtual grid asks for in CellValueNeeded.
    ''' </summary>
    Private Class clsComponentNode
        Inherits TreeGridViewVirtual.TreeGridNode

        Public mNodeType As ComponentNodeType
        Public mAssociatedObject As Object

        Public Sub New(ByVal NodeType As ComponentNodeType, ByVal AssociatedObject As Object)
            MyBase.New()

            mNodeType = NodeType
            mAssociatedObject = AssociatedObject

        End Sub

        ''' <summary>
        ''' Project rows show the project name and component rows the component's internal name; a
        ''' placeholder is returned when the object isn't of the expected type.
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                Select Case mNodeType
                    Case ComponentNodeType.Project
                        Dim objProject As clsProject = TryCast(mAssociatedObject, clsProject)
                        If objProject IsNot Nothing Then
                            Return objProject.ProjectName
                        Else
                            Return "No Project"
                        End If
                    Case ComponentNodeType.Component
                        Dim objComponent As clsFormOrControl = TryCast(mAssociatedObject, clsFormOrControl)
                        If objComponent IsNot Nothing Then
                            Return objComponent.InternalName
                        Else
                            Return "No Component"
                        End If
                    Case Else
                        Return "Invalid node type"
                End Select


            End Get
        End Property

        ''' <summary>
        ''' Only project rows carry a project type, so component rows return an empty string and
        ''' leave that column blank under their project.
        ''' </summary>
        Public ReadOnly Property ProjectType() As String
            Get
                Dim objProject As clsProject

                Select Case mNodeType
                    Case ComponentNodeType.Project
                        objProject = TryCast(mAssociatedObject, clsProject)
                        If objProject IsNot Nothing Then
                            Return objProject.ProjectType
                        Else
                            Return "No Project"
                        End If
                    Case Else
                        Return ""
                End Select

            End Get
        End Property
    End Class

    ''' <summary>
    ''' Column indexes of tgvProjects, matched against e.ColumnIndex in CellValueNeeded; their order
    ''' must follow the grid's column order.
    ''' </summary>
    Private Enum ComponentColumns
        Name
        ProjectType
    End Enum

    ''' <summary>
    ''' Builds both grids, shows the form modally and writes the selected languages and the two
    ''' option values back through the ByRef parameters; these are filled whatever dialog result is
    ''' returned.
    ''' </summary>
    Public Function ExportResx(ByRef SelectedLanguages As MyCultureInfoCollection, _
            ByRef ScanResourceNames As Boolean, _
            ByRef CleanUpResourceStrings As Boolean _
            ) _
            As System.Windows.Forms.DialogResult

        Dim ThisProject As clsProject
        Dim ThisComponent As clsFormOrControl
        Dim ProjectNode As clsComponentNode
        Dim CompNode As clsComponentNode

        dgvLanguages.DefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Regular)
        tgvProjects.DefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Regular)

        ' Starts unchecked and is turned on below only if some active project reports
        ' UsesInfragistics.
        cbScanResourceNames.Checked = False

        ' Every active language starts selected, which is why mLangCount can be set from Count
        ' further down without counting flags.
        For Each objLanguageInfo As MyCultureInfo In ActiveLanguages
            objLanguageInfo.Selected = True
        Next

        'Sort the Active languages
        ActiveLanguages.Sort()

        ' Columns come from the designer; with auto-generation off the grid doesn't add a column
        ' for each public property of MyCultureInfo.
        dgvLanguages.AutoGenerateColumns = False
        dgvLanguages.DataSource = ActiveLanguages

        mLangCount = ActiveLanguages.Count

        Try
            ' Renumbering is held off while many nodes are added and resumed in Finally, so a
            ' failure while building the tree doesn't leave the grid suspended.
            tgvProjects.SuspendRenumbering()

            For Each ThisProject In ActiveProjects
                ' Restores the project's earlier component selection before its nodes are built,
                ' so each icon below reflects that restored state.
                ThisProject.RestoreSelectedComponents()

                If ThisProject.UsesInfragistics Then
                    cbScanResourceNames.Checked = True
                End If

                ProjectNode = New clsComponentNode(ComponentNodeType.Project, ThisProject)
                tgvProjects.Nodes.Add(ProjectNode)

                ' Only components with a designer are listed; the same subset is what
                ' WithDesignerSelectedCount counts.
                For Each ThisComponent In ThisProject.FormsAndControls.WithDesigner

                    CompNode = New clsComponentNode(ComponentNodeType.Component, ThisComponent)
                    CompNode.ImageIndex = If(ThisComponent.Selected, ImageIndex.Checked, ImageIndex.Unchecked)

                    ProjectNode.Nodes.Add(CompNode)
                Next
                ProjectNode.Expand()
            Next

        Finally
            tgvProjects.ResumeRenumbering()
        End Try

        ' mLangCount is already set above, so this fills in mCompCount from the restored
        ' selections and gives Export its initial enabled state.
        CountComponentsAndEnableExport()

        ExportResx = ShowDialog()

        ' Rebuilt from the Selected flags after the dialog closes; the flags themselves stay on
        ' the ActiveLanguages objects.
        SelectedLanguages = New MyCultureInfoCollection
        For Each objLanguageInfo As MyCultureInfo In ActiveLanguages
            If objLanguageInfo.Selected Then
                SelectedLanguages.Add(objLanguageInfo)
            End If
        Next

        ScanResourceNames = cbScanResourceNames.Checked
        CleanUpResourceStrings = cbCleanStringResources.Checked

    End Function

    Private Sub btLangAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangAll.Click
        SelectDeselectAllLanguages(True)
    End Sub

    Private Sub btLangNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangNone.Click
        SelectDeselectAllLanguages(False)
    End Sub

    ''' <summary>
    ''' Flips every language's flag, repaints the bound grid so it shows the new values, and then
    ''' recounts.
    ''' </summary>
    Private Sub btLangInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLangInvert.Click
        Try
            For Each objLanguageInfo As MyCultureInfo In ActiveLanguages
                objLanguageInfo.Selected = Not objLanguageInfo.Selected
            Next

            dgvLanguages.Refresh()
            CountLanguagesAndEnableExport()


        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Try
            Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))

        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies localized text to every caption; runs once from the constructor and again on each
    ''' LanguageChanged event.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(1873, "Export to ResX files - all projects")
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
        colComponentName2.HeaderText = ml_string(438, "Components")
        colProjectType.HeaderText = ml_string(1874, "Project Type")
        colVisibleName.HeaderText = ml_string(396, "Language")
        DataGridViewTextBoxColumn1.HeaderText = ml_string(396, "Language")
        DataGridViewTextBoxColumn2.HeaderText = ml_string(396, "Language")
        groupComponents.Text = ml_string(498, "Select Components")
        groupLanguages.Text = ml_string(115, "Select Languages")
        Label1.Text = ml_string(121, "Export to ResX files")
    End Sub

    Private Sub cbScanResourceNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbScanResourceNames.CheckedChanged
        Try

        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    Private Sub cbCleanStringResources_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCleanStringResources.CheckedChanged
        Try
            ' The warning appears only when the option is switched on, not when it is cleared.
            If cbCleanStringResources.Checked Then
                clsMessage.ShowMessage(ml_string(1064, "If you have defined any string resources without using the Multi-Language Add-In, then these resources will be lost if you select this option."), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Counts from scratch rather than incrementally, because a grid edit or a bulk button can
    ''' change any number of flags.
    ''' </summary>
    Private Sub CountLanguagesAndEnableExport()

        Dim objLanguageInfo As MyCultureInfo

        mLangCount = 0
        For Each objLanguageInfo In ActiveLanguages
            If objLanguageInfo.Selected Then
                mLangCount = mLangCount + 1
            End If
        Next

        ' Enabled when the sum is positive; for example, 0 selected components and 2 selected
        ' languages give 2, so Export is enabled.
        btExport.Enabled = (mCompCount + mLangCount > 0)

    End Sub

    Private Sub SelectDeselectAllLanguages(ByVal Value As Boolean)
        Try
            For Each objLanguageInfo As MyCultureInfo In ActiveLanguages
                objLanguageInfo.Selected = Value
            Next

            dgvLanguages.Refresh()
            CountLanguagesAndEnableExport()

        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try
    End Sub

    ''' <summary>
    ''' Sums each project's selected designer components; called on opening and after each bulk
    ''' select, clear or invert.
    ''' </summary>
    Private Sub CountComponentsAndEnableExport()

        mCompCount = 0
        For Each CurrentProject As clsProject In ActiveProjects
            mCompCount += CurrentProject.FormsAndControls.WithDesignerSelectedCount
        Next

        btExport.Enabled = (mCompCount + mLangCount > 0)
    End Sub

    Private Sub SelectDeselectAllComponents(ByVal Value As Boolean)
        Try
            Dim ComponentsNode As clsComponentNode
            Dim ComponentSubNode As clsComponentNode
            Dim objComponent As clsFormOrControl

            ' Walks two levels, project rows and then their component children; TryCast skips any
            ' child not wrapping a clsFormOrControl. Setting both the flag and the icon keeps them
            ' in step.
            For Each ComponentsNode In tgvProjects.Nodes
                For Each ComponentSubNode In ComponentsNode.Nodes
                    objComponent = TryCast(ComponentSubNode.mAssociatedObject, clsFormOrControl)
                    If Not IsNothing(objComponent) Then
                        objComponent.Selected = Value
                        ComponentSubNode.ImageIndex = If(Value, ImageIndex.Checked, ImageIndex.Unchecked)
                    End If
                Next
            Next

            ' Invalidating the virtual grid makes it repaint and request cell values and icons
            ' again.
            tgvProjects.Invalidate()
            CountComponentsAndEnableExport()

        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Same two-level walk as SelectDeselectAllComponents, but each component's flag is toggled and
    ''' its icon is set from the new value.
    ''' </summary>
    Private Sub btCompInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompInvert.Click
        Try
            Dim ComponentsNode As clsComponentNode
            Dim ComponentSubNode As clsComponentNode
            Dim objComponent As clsFormOrControl

            For Each ComponentsNode In tgvProjects.Nodes
                For Each ComponentSubNode In ComponentsNode.Nodes
                    objComponent = TryCast(ComponentSubNode.mAssociatedObject, clsFormOrControl)
                    If Not IsNothing(objComponent) Then
                        objComponent.Selected = Not objComponent.Selected
                        ComponentSubNode.ImageIndex = If(objComponent.Selected, ImageIndex.Checked, ImageIndex.Unchecked)
                    End If
                Next
            Next

            tgvProjects.Invalidate()
            CountComponentsAndEnableExport()

        Catch ex As Exception
            Dim frmE As frmError = New frmError()
            frmE.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    Private Sub btCompAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompAll.Click
        SelectDeselectAllComponents(True)
    End Sub

    Private Sub btCompNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCompNone.Click
        SelectDeselectAllComponents(False)
    End Sub

    ''' <summary>
    ''' Any edit in the language grid may change a Selected flag, so the count and the Export state
    ''' are redone.
    ''' </summary>
    Private Sub dgvLanguages_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLanguages.CellValueChanged
        CountLanguagesAndEnableExport()
    End Sub

    ''' <summary>
    ''' Detaches from the static LanguageChanged event, so the runtime stops calling
    ''' ml_UpdateControls on a disposed form.
    ''' </summary>
    Private Sub frmExportToResX_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' In virtual mode the grid asks for each cell by row index; the node is found for that row and
    ''' its column is mapped through ComponentColumns, while other columns get no value.
    ''' </summary>
    Private Sub tgvProjects_CellValueNeeded(sender As Object, e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles tgvProjects.CellValueNeeded
        Dim mnuitmNode As clsComponentNode = CType(tgvProjects.GetNodeForVirtualIndex(e.RowIndex), clsComponentNode)

        If mnuitmNode IsNot Nothing Then

            Select Case e.ColumnIndex
                Case ComponentColumns.Name
                    e.Value = mnuitmNode.Name
                Case ComponentColumns.ProjectType
                    e.Value = mnuitmNode.ProjectType
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Clicking a component's icon toggles its selection, and clicks on project rows are ignored.
    ''' The count is adjusted by one instead of recounted: with 3 selected, clicking a checked
    ''' component leaves 2.
    ''' </summary>
    Private Sub tgvProjects_TreeGridCellImageClick(sender As Object, e As TreeGridViewVirtual.TreeGridCellImageClickEventArgs) Handles tgvProjects.TreeGridCellImageClick
        Dim ThisComponentNode As clsComponentNode = TryCast(e.Node, clsComponentNode)
        Dim SourceItem As clsFormOrControl

        If ThisComponentNode IsNot Nothing Then
            If ThisComponentNode.mNodeType = ComponentNodeType.Component Then
                SourceItem = TryCast(ThisComponentNode.mAssociatedObject, clsFormOrControl)
                If SourceItem IsNot Nothing Then
                    If SourceItem.Selected Then
                        SourceItem.Selected = False
                        ThisComponentNode.ImageIndex = ImageIndex.Unchecked
                        mCompCount -= 1
                    Else
                        SourceItem.Selected = True
                        ThisComponentNode.ImageIndex = ImageIndex.Checked
                        mCompCount += 1
                    End If

                    ' Only this row is repainted, so the new icon shows without invalidating the
                    ' whole grid.
                    ThisComponentNode.InvalidateRow()

                    btExport.Enabled = (mCompCount + mLangCount > 0)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Captions are applied once here, and the subscription below keeps them current when the
    ''' language changes; it is removed again in the Disposed handler.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ml_UpdateControls()
        ' Set the HelpProvider1's namespace
        HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

    End Sub

    
End Class
