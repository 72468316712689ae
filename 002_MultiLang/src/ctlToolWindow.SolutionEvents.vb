' Keeps the tool window's project combo box and per-project caches in step with the IDE's
' solution, project, and project-item events. Opening a solution closes every active project,
' rebuilds cboProjects with its two placeholder entries, and adds each top-level Project. Closing
' does the same reset without adding projects, after first moving any open grid edit off its cell.
' Project removal and rename first check the project kind against a fixed list, then touch
' ActiveProjects and cboProjects; item removal or rename prunes or refreshes the owning project's
' FormsAndControls lists. Every handler catches its exceptions and passes them to
' ShowErrorAndCleanUp.
Option Explicit On
Option Strict On
Option Infer Off

Imports EnvDTE
Imports EnvDTE80
Imports VSLangProj
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports TreeGridViewVirtual
Imports System.IO
Imports Microsoft.VisualStudio
Imports Microsoft.VisualStudio.Shell
Imports Microsoft.VisualStudio.Shell.Interop
Imports Microsoft.VisualStudio.OLE
Imports Microsoft.VisualStudio.OLE.Interop
Imports Microsoft.VisualStudio.CommandBars
Imports Wintellect.PowerCollections
Imports System.ComponentModel
Imports System.Text.RegularExpressions


Partial Public Class ctlToolWindow
    Inherits UserControl


    ''' <summary>
    ''' Editing control of the grid's text cell. It starts as Nothing, and SolutionEv_AfterClosing
    ''' only acts on it when it is set, using it to find the grid and the row being edited.
    ''' </summary>
    Private WithEvents LangEdit As DataGridViewTextBoxEditingControl = Nothing
    ''' <summary>
    ''' Flag shared with the edit handlers. SolutionEv_AfterClosing sets it to True before moving
    ''' the current cell, and nothing in this file sets it back to False.
    ''' </summary>
    Private mEditCancelled As Boolean = False

    ''' <summary>
    ''' The patterns are unanchored, so a match anywhere in the input counts. The first one needs
    ''' "Collection" somewhere after the prefix. The escaped dots in the second and third match
    ''' literal dots.
    ''' </summary>
    Private RegExInfragisticsCol As Regex = New Regex("Infragistics.*Collection")
    Private RegExInfragistics As Regex = New Regex("Infragistics\..*")
    Private RegExKliksoftForms As Regex = New Regex("Klik\.Windows\.Forms.*")
    ''' <summary>
    ''' Matches a server-side comment marker with any inner whitespace and in any letter case, for
    ''' example "&lt;%--mlhide   --%&gt;".
    ''' </summary>
    Private RegExServerSideMlHide As Regex = New Regex("<%--\s*MLHIDE\s*--%>", RegexOptions.IgnoreCase)


    ''' <summary>
    ''' InitializeComponent must run before ml_UpdateControls and the SendToBack calls, because
    ''' those act on the controls it creates.
    ''' </summary>
    Public Sub New()
        ' Call the standard windows forms designer initializer
        InitializeComponent()
        ml_UpdateControls()

        ' Grap draws onto the 17x16 Bmp1716; both are created once per instance here.
        Bmp1716 = New Bitmap(17, 16)
        Grap = Graphics.FromImage(Bmp1716)

        ' CodeRush / DevExpress seem to mess with the TabOrder.
        ' We therefor send these controls to the bottom of the taborder manually, so the mainform is correctly focused
        ' when launching the multilang toolwindow (=> SI-1130)
        spProgress.SendToBack()
        cboProjects.SendToBack()
        lblTip.SendToBack()
        tsMain.SendToBack()

        ' This subscribes to a Shared event, so the event source keeps a reference to this
        ' instance for as long as the handler stays attached.
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf LanguageChangedHandler
    End Sub


    ' Own solution events



    Private WithEvents ActionList As clsActionList

    Private bInternalUpdate As Boolean = False

    ' Used with vb.net and c#
    Private ReadOnly DelimiterDot() As Char = {"."c}
    ''' <summary>
    ''' Each array holds both bracket characters, so a Split on it breaks at either one; for example
    ''' "a[b]" splits into "a", "b" and "".
    ''' </summary>
    Private ReadOnly DelimiterSquareBrackets() As Char = "[]".ToCharArray()
    Private ReadOnly DelimiterRoundBrackets() As Char = "()".ToCharArray()
    Private WithEvents UsageForm As frmMultipleUsage2 = Nothing

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to whichever command bar event object is assigned to
    ''' these fields later.
    ''' </summary>
    Private WithEvents GotoLineEv As EnvDTE.CommandBarEvents
    Private WithEvents HtmlLineEv As EnvDTE.CommandBarEvents
    Private WithEvents HtmlCodeLineEv As EnvDTE.CommandBarEvents
    Private WithEvents HtmlVBCodeLineEv As EnvDTE.CommandBarEvents
    Private WithEvents XamlEditorLineEv As EnvDTE.CommandBarEvents

    ''' <summary>
    ''' A set keeps each row at most once, so adding the same row twice still removes it only once.
    ''' </summary>
    Private NodesToBeRemoved As Wintellect.PowerCollections.Set(Of clsLanguageGridRow) = New Wintellect.PowerCollections.Set(Of clsLanguageGridRow)()


    ''' <summary>
    ''' Returning Nothing gives this MarshalByRefObject an infinite remoting lifetime, so its lease
    ''' never expires.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function


    ''' <summary>
    ''' With no active projects, the select dialog opens only when the setting allows it and the
    ''' solution has at least one project. Otherwise, the rescan dialog may offer a rescan or a new
    ''' selection.
    ''' </summary>
    Public Sub SelectedViaAddInMenu()
        If ActiveProjects.Count = 0 Then
            If AddInSettings.ShowSelectDialog AndAlso oDte.Solution.Projects.Count > 0 Then
                ShowSelectProjectDialog()
            End If
        Else
            If AddInSettings.ShowRescanDialog Then
                ' The comma is added only after the first name, so two projects give "A,B" with no
                ' trailing separator.
                Dim ProjectNames As String = ""
                For Each aProject As clsProject In ActiveProjects
                    If ProjectNames.Length > 0 Then ProjectNames &= ","
                    ProjectNames &= aProject.Project.Name
                Next

                Using RescanForm As New frmRescanProject
                    ' Any response other than the two handled here leaves the projects as they
                    ' are.
                    Select Case RescanForm.ShowRescanDialog(ProjectNames, oDte.Solution.Projects.Count)
                        Case frmRescanProject.enumRescanResponse.rrRescan
                            DoubleScanAllProjects(enumScanRestore.Rescan, enumScanRestore.Rescan, True, False)
                        Case frmRescanProject.enumRescanResponse.rrSelectProject
                            ShowSelectProjectDialog()
                    End Select
                End Using
            End If
        End If
    End Sub


    Private Sub SolutionEv_ProjectAdded(ByVal Proj As Project) Handles SolutionEv.ProjectAdded
        Try
            AddProject(Proj)
        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    Private Sub SolutionEv_ProjectRemoved(ByVal Proj As Project) Handles SolutionEv.ProjectRemoved
        Try
            ' The kind is upper-cased before comparing. The listed kinds fall through to the
            ' removal code, and any other kind leaves this handler without touching the lists.
            Select Case Proj.Kind.ToUpper
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
                    ' VB.NET & C#
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                    ' C++
                Case "{20D4826A-C6FA-45DB-90F4-C717570B9F32}"
                Case "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}"
                Case "{E24C65DC-7377-472B-9ABA-BC803B73C61A}"
                    ' Website
                Case Else
                    Exit Sub
            End Select


            ' Remove the project from the active projects
            Dim aProjectInfo As clsProject = Nothing
            ' Matches by object identity and stops at the first match; aProjectInfo stays Nothing
            ' if the project was never active.
            For Each testProject As clsProject In ActiveProjects
                If testProject.Project Is Proj Then
                    aProjectInfo = testProject
                    Exit For
                End If
            Next

            If Not aProjectInfo Is Nothing Then
                ProjectClose(aProjectInfo)
            End If

            ' Check if the project shoud be selected *************************************************
            If cboProjects.SelectedItem Is aProjectInfo Then cboProjects.SelectedItem = NoProject
            ' Remove the item from the cboProjects
            For Each aObject As Object In cboProjects.Items
                ' Skipping NoProject, together with the TryCast, also skips the SelectProjects
                ' placeholder, because neither one is a clsProject.
                If Not aObject Is NoProject Then
                    Dim aCbxItem As clsProject = TryCast(aObject, clsProject)
                    If (Not aCbxItem Is Nothing AndAlso aCbxItem.Project Is Proj) Then
                        cboProjects.Items.Remove(aCbxItem)
                        ' Leaving the loop right after Remove is required, because For Each over a
                        ' collection that has just changed would throw on the next step.
                        Exit For
                    End If
                End If
            Next aObject

        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    Private Sub SolutionEv_ProjectRenamed(ByVal Proj As Project, ByVal OldName As String) Handles SolutionEv.ProjectRenamed
        Try
            Select Case Proj.Kind.ToUpper
                Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}"
                    ' VB.NET & C#
                Case "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}"
                    ' C++
                Case "{20D4826A-C6FA-45DB-90F4-C717570B9F32}"
                Case "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}"
                Case "{E24C65DC-7377-472B-9ABA-BC803B73C61A}"
                    ' Website
                Case Else
                    Exit Sub
            End Select

            ' Only the kinds listed above reach this point; the matching item is looked up by
            ' identity, the same way as in the removal handler.
            For Each aObject As Object In cboProjects.Items
                If Not aObject Is NoProject Then
                    Dim aCbxItem As clsProject = TryCast(aObject, clsProject)
                    If (Not aCbxItem Is Nothing AndAlso aCbxItem.Project Is Proj) Then
                        ' Check of de geselecteerde project moet worden opgehaald
                        Dim ReselectProject As Boolean = cboProjects.SelectedItem Is aCbxItem
                        ' Removing the item and adding it again makes the combo box redraw its
                        ' text with the new project name.
                        cboProjects.Items.Remove(aCbxItem)
                        ' Re-initialize the clsProject item so it holds the new project name
                        aCbxItem.ReinitialiseProjectName()
                        cboProjects.Items.Add(aCbxItem)
                        If ReselectProject Then cboProjects.SelectedItem = aCbxItem
                        Exit For
                    End If
                End If
            Next aObject

        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    Private Sub SolutionEv_Opened() Handles SolutionEv.Opened
        Dim LP As Integer

        Try
            ' Close/release all opened projects
            CloseAllProjects()

            cboProjects.Items.Clear()
            ' NoProject is replaced by a fresh translated string on each open, and later identity
            ' checks against it use this new instance.
            NoProject = ml_string(1017, "<No project selected>")
            cboProjects.Items.Add(NoProject)
            cboProjects.SelectedItem = NoProject

            SelectProjects = ml_string(2189, "<Select projects>")
            cboProjects.Items.Add(SelectProjects)

            ' The DTE Projects collection is 1-based, so indexes run from 1 to Count. Entries that
            ' are not a Project are skipped.
            For LP = 1 To oDte.Solution.Projects.Count
                If TypeOf (oDte.Solution.Projects.Item((LP))) Is Project Then
                    Dim aProject As Project = oDte.Solution.Projects.Item((LP))
                    AddProject(aProject)
                End If
            Next LP

        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    Private Sub SolutionEv_AfterClosing() Handles SolutionEv.AfterClosing
        Try
            ' Reset sets the cell value to the edit control value, but we explicitly don't want this
            ' We also set mEditCancelled to true, so LangEdit_TextChanged becomes a no-op
            ' By first setting the current cell to column 0, there is no change, so DataGridView setting the cell value is no problem
            If LangEdit IsNot Nothing Then
                Dim grid As TreeGridView = DirectCast(LangEdit.EditingControlDataGridView, TreeGridView)
                mEditCancelled = True
                ' The cell is moved before CloseAllProjects, so the edit ends while its row still
                ' exists.
                grid.CurrentCell = grid.Rows(LangEdit.EditingControlRowIndex).Cells(0)
            End If

            ' Close/release all opened projects
            CloseAllProjects()
            cboProjects.Items.Clear()
            NoProject = ml_string(1017, "<No project selected>")
            cboProjects.Items.Add(NoProject)
            cboProjects.SelectedItem = NoProject

            SelectProjects = ml_string(2189, "<Select projects>")
            cboProjects.Items.Add(SelectProjects)
        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    Private Sub ProjectItemsEv_ItemAdded(ByVal ProjectItem As EnvDTE.ProjectItem) Handles ProjectItemsEv.ItemAdded
        Try

        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    Private Sub ProjectItemsEv_ItemRemoved(ByVal ProjectItem As EnvDTE.ProjectItem) Handles ProjectItemsEv.ItemRemoved
        Try
            ' Remove the file from the forms and controls list
            For Each aProjectObject As clsProject In ActiveProjects
                ' Each project is compared by identity, and only the first matching active project
                ' is pruned.
                If aProjectObject.Project Is ContainingProjectOrNothing(ProjectItem) Then
                    With aProjectObject.FormsAndControls
                        ' Remove the project from the forms and controls list
                        For LP As Integer = .Count - 1 To 0 Step -1
                            ' An entry goes if either its main item or its designer item is the
                            ' removed item.
                            If .Item(LP).MainPit Is ProjectItem OrElse .Item(LP).DesignerPit Is ProjectItem Then
                                .RemoveAt(LP)
                            End If
                        Next
                    End With

                    With aProjectObject.FormsAndControls.Files
                        ' Remove the project from the forms and controls list
                        For LP As Integer = .Count - 1 To 0 Step -1
                            If .Item(LP).Pit Is ProjectItem Then
                                ' We can't trust this bastard. Sometimes we get delete firing when for instance renaming an item.
                                ' It just ain't logic at all. Rocket science it is not, but this at least seems to fix the issue.
                                .RemoveAt(LP)
                            End If
                        Next
                    End With
                    Exit For
                End If
            Next

        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub


    ''' <summary>
    ''' The file is looked up by OldName, because the item already carries its new name when this
    ''' event fires.
    ''' </summary>
    Private Sub ProjectItemsEv_ItemRenamed(ByVal ProjectItem As EnvDTE.ProjectItem, OldName As String) Handles ProjectItemsEv.ItemRenamed


        Try
            For Each aProject As clsProject In ActiveProjects
                If aProject.Project Is ContainingProjectOrNothing(ProjectItem) Then
                    Dim RenamedFile As clsFile = aProject.FormsAndControls.Files.FindByInternalName(OldName)
                    ' Update the filename if it was a form/control
                    If Not RenamedFile Is Nothing Then
                        RenamedFile.Reinit()
                    End If

                    ' XMLF validatie
                    aProject.ProjectInfo.RenameComponent(OldName, ProjectItem.Name)
                    aProject.ProjectInfo.SaveProperties()
                    Exit For
                End If
            Next
        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub CodeModelEv_ElementChanged(ByVal Element As CodeElement, ByVal Change As vsCMChangeKind) Handles CodeModelEv.ElementChanged
        Try

        Catch Ex As Exception
            ShowErrorAndCleanUp(Ex, "Unhandled error", True)
        End Try
    End Sub
End Class
