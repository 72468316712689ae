' Runs a wizard that finds and repairs stale entries in the project database of every active
' project. There are three steps: components that the project info lists but no form or control
' has, control names that appear in stored properties but in neither the controls tree nor the
' resources tree, and translations whose string IDs are not among the used IDs gathered for their
' translation store. Each fix is written through the project's IProjectInfo and saved at once.
' Deleted string IDs are collected in mRemoved, and after the dialog closes ShowCleanupDialog uses
' them to clear matching string IDs from the global language grids. Captions come from
' ml_UpdateControls, which runs again whenever the language changes.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports Wintellect.PowerCollections

Public Class frmCleanup

  ''' <summary>
  ''' Opens the wizard modally. After it closes, any string IDs deleted on the last step are cleared
  ''' from the grid rows that still refer to them.
  ''' </summary>
  Public Function ShowCleanupDialog() As DialogResult
    Response = DialogResult.Cancel
    Response = ShowDialog()
    ' mRemoved stays Nothing unless the string IDs step was shown, because only that step creates
    ' the list.
    If Not mRemoved Is Nothing Then
      RemoveReferencesToRemovedIDs(mRemoved)
    End If
    Return DialogResult.OK
  End Function

  Private Sub Wiz_HelpButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Wiz.HelpButtonClick
    'This Sub contains the code that shows the help file topic that's linked to this page.
    'unique to each page in system so no change needed when adding new pages.
    Try

      ' Opens the help file at the keyword that HelpProvider1 holds for this form. Errors go to
      ' the error form instead of reaching the wizard.
      Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
    Catch ex As Exception
      Dim errfx As New frmError
      errfx.ShowError(ex, "Unhandled error")
    End Try
  End Sub

  Private Sub Wiz_BeforeMovePage(ByVal Direction As WizardBase.GHPWizNavMoveDirection, ByVal WizPageCurrent As WizardBase.WizardStep, ByVal WizPageMoveTo As WizardBase.WizardStep, ByVal PageCurrentNum As Integer, ByRef PageMoveToNum As Integer, ByRef Cancel As Boolean) Handles Wiz.BeforeMovePage
    'This Sub contains the code that runs before the page has displayed.

  End Sub

  ''' <summary>
  ''' Rebuilds each step's list every time that step is entered, so the lists reflect changes made
  ''' on earlier steps or on an earlier visit.
  ''' </summary>
  Private Sub Wiz_AfterMovePage(ByVal Direction As WizardBase.GHPWizNavMoveDirection, ByVal WizPageLast As WizardBase.WizardStep, ByVal WizPageCurrent As WizardBase.WizardStep, ByVal PageMoveFromNum As Integer, ByVal PageCurrentNum As Integer) Handles Wiz.AfterMovePage
    'this sub contains the code that runs before the page is displayed.  This is the appropriate
    'spot to populate list box controls, etc.

    If WizPageCurrent Is stepInfo Then
      ' Builds the intro page as HTML from ml_string texts, so the page follows the current
      ' language.
      WebBrowser1.DocumentText = "<div style='font-family: Sans-serif;line-height:1.3em'>" & _
        ml_string(1914, "The project database may contain information which is out of date:") & "<ul>" & _
        ml_string(1915, "  <li>References to component which have been removed or renamed</li>") & _
        ml_string(1916, "  <li>References to controls which have been removed or renamed</li>") & _
        ml_string(1917, "  <li>String IDs and translations which are no longer used</li>") & _
        "</ul>" & ml_string(1918, "This wizard shows these items in three steps.<br><br>") & _
        ml_string(1919, "If a component or a control has been renamed, you can fix it by selecting the new name from a list.") & _
        "</div>"
    ElseIf WizPageCurrent Is stepComponents Then
      ' A component counts as missing when the project info lists it but no form or control has
      ' that InternalName. For example, "Form1" in Components with no matching InternalName gives
      ' one row.
      MissingComponents = New BindingList(Of clsProjectAndComponent)
      For Each Project As clsProject In ActiveProjects
        Dim ProjectInfo As IProjectInfo = Project.ProjectInfo

        Dim ExistingComponents As ICollection(Of String) = ProjectInfo.Components()
        Dim FormsAndControlsNamesList As New List(Of String)
        For Each ctl As clsFormOrControl In Project.FormsAndControls
          FormsAndControlsNamesList.Add(ctl.InternalName)
        Next
        For Each strComponentName As String In ExistingComponents
          If Not FormsAndControlsNamesList.Contains(strComponentName) Then
            ' Every missing component of one project gets the same names list as its choices for a
            ' rename.
            MissingComponents.Add(New clsProjectAndComponent(Project, strComponentName, FormsAndControlsNamesList))
          End If
        Next
      Next
      bsMissingComponents.DataSource = MissingComponents
      ' Clearing the cached project makes the next current-item change rebind the list of existing
      ' components.
      mSelectedProject = Nothing
    ElseIf WizPageCurrent Is stepControls Then
      MissingControls = New BindingList(Of clsProjectAndComponent)
      For Each Project As clsProject In ActiveProjects
        Dim ProjectInfo As IProjectInfo = Project.ProjectInfo

        Dim ExistingComponents As New List(Of String)
        For Each ctl As clsFormOrControl In Project.FormsAndControls
          ExistingComponents.Add(ctl.InternalName)
        Next
        For Each strComponentName As String In ExistingComponents
          ' Only components that have stored properties are checked; those with none are skipped.
          Dim ExistingControls As ICollection(Of IControlProperty) = ProjectInfo.PropertiesForComponent(strComponentName)
          If ExistingControls.Count > 0 Then
            Dim ReferencedControlNames As New [Set](Of String)
            ' Control names referenced in the controls tree and in the resources tree are merged
            ' into one set, and a control counts as missing only if it is absent from both.
            Dim GridNode As clsLanguageGridRow = FindComponentNodeInControlsTree(Project, strComponentName)
            If Not GridNode Is Nothing Then
              GetControlNames(GridNode.Nodes, ReferencedControlNames)
            End If
            GridNode = FindComponentNodeInResourcesTree(Project, strComponentName)
            If Not GridNode Is Nothing Then
              GetControlNames(GridNode.Nodes, ReferencedControlNames)
            End If


            ' Property names carry a control prefix. "Button1.Text" and "Button1.Font" both reduce
            ' to "Button1", and the set keeps it once. A name without a dot, or one that starts
            ' with a dot (intPos 0 or -1), is skipped.
            Dim strControls As New [Set](Of String)
            For Each prop As IControlProperty In ExistingControls
              Dim strControlName As String = prop.Name
              Dim intPos As Integer = strControlName.IndexOf("."c)
              If intPos > 0 Then
                strControlName = strControlName.Substring(0, intPos)
                strControls.Add(strControlName)
              End If
            Next

            For Each strControlName As String In strControls
              If Not ReferencedControlNames.Contains(strControlName) Then
                MissingControls.Add(New clsProjectAndComponent(Project, strComponentName, strControlName, ReferencedControlNames))
              End If
            Next
          End If
        Next
      Next
      bsMissingControls.DataSource = MissingControls
      mSelectedProject = Nothing
    ElseIf WizPageCurrent Is stepStringIDs Then
      ' Each entry into this step starts a new mRemoved list, so only deletions from the last
      ' visit get cleared from the grids when the dialog closes.
      mMapOfUsedIDs = New Dictionary(Of ITranslationStore, UsedIDsInStore)
      mRemoved = New List(Of UnusedID)
      mBlTranslations = New SortableBindingList(Of clsBooleanAndTranslation)

      ' Fills the map with one entry per translation store, each holding the projects that share
      ' that store and the IDs in use.
      ArrayOfUsedStringIDs(Nothing, mMapOfUsedIDs)

      For Each ui As UsedIDsInStore In mMapOfUsedIDs.Values
        ' The first project in the list supplies the language tag, so only translations in that
        ' project's original language are listed for the store.
        Dim mlProject As clsProject = ui.ProjectList(0)
        Dim IetfLanguageTag As String = mlProject.OriginalIetfTag
        Dim ts As ITranslationStore = ui.TransStore
        Dim translations As ICollection(Of ITranslation) = ts.TranslationsForLang(IetfLanguageTag, ITranslationStore.SortTranslations.stStringIDAscending)
        Dim strProjectList As String = ""
        For Each mlP As clsProject In ui.ProjectList
          ' Joins the names of the projects that share the store, e.g. "Main,Setup", for display
          ' in the row.
          If strProjectList.Length = 0 Then
            strProjectList = mlP.ProjectName
          Else
            strProjectList = strProjectList & "," & mlP.ProjectName
          End If
        Next
        For Each tran As ITranslation In translations
          ' A translation is offered for deletion only when its ID is not in the store's used IDs.
          If Not ui.UsedIDs(tran.ID) Then
            mBlTranslations.Add(New clsBooleanAndTranslation(tran, ts, strProjectList))
          End If
        Next
      Next

      ' Turns off generated columns so the grid shows only its designer columns, such as
      ' colStringID and colText.
      dgvStrings.AutoGenerateColumns = False
      dgvStrings.DataSource = mBlTranslations

      dgvStrings.Sort(colStringID, ListSortDirection.Ascending)

    End If
  End Sub

  Private Sub Wiz_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Wiz.FinishButtonClick
    'code behavior when 'Finished' is clicked.  
    Me.DialogResult = DialogResult.OK
    ' Setting DialogResult ends the modal ShowDialog without disposing the form, so
    ' ShowCleanupDialog can still read mRemoved afterwards.
    Me.Hide()
  End Sub
  Private Sub Wiz_CancelButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles Wiz.CancelButtonClick
    'code behavior when 'cancel' is clicked.
    Me.DialogResult = DialogResult.Cancel
    ' Ended in the same way as Finish, so mRemoved is still readable.
    Me.Hide()
  End Sub

#Region "Missing Components and Controls"


  ''' <summary>
  ''' Rebinds the list of existing components only when the selected row belongs to a different
  ''' project. Rows of one project share one names list, so moving within a project keeps the
  ''' binding.
  ''' </summary>
  Private Sub bsProjectAndComponent_CurrentItemChanged(sender As Object, e As EventArgs) Handles bsMissingComponents.CurrentItemChanged
    Dim Selected As clsProjectAndComponent = TryCast(bsMissingComponents.Current, clsProjectAndComponent)
    If Selected Is Nothing Then
      mSelectedProject = Nothing
      bsExistingComponents.DataSource = Nothing
    ElseIf Not mSelectedProject Is Selected.Project Then
      mSelectedProject = Selected.Project
      bsExistingComponents.DataSource = Selected.ExistingItems
    End If
  End Sub

  Private Sub bsMissingControls_CurrentItemChanged(sender As Object, e As EventArgs) Handles bsMissingControls.CurrentItemChanged
    Dim Selected As clsProjectAndComponent = TryCast(bsMissingControls.Current, clsProjectAndComponent)
    If Selected Is Nothing Then
      bsExistingControls.DataSource = Nothing
    ElseIf Not mSelectedProject Is Selected.Project Then
      bsExistingControls.DataSource = Selected.ExistingItems
    End If
  End Sub

  Private Sub btRenamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComponentRenamed.Click
    Try
      Dim MissingComponent As clsProjectAndComponent = TryCast(bsMissingComponents.Current, clsProjectAndComponent)
      If MissingComponent Is Nothing Then
        clsMessage.ShowMessage(ml_string(1920, "Nothing seleted in the list of missing components"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

      Else
        Dim RenamedComponent As String = TryCast(bsExistingComponents.Current, String)
        If String.IsNullOrEmpty(RenamedComponent) Then

          clsMessage.ShowMessage(ml_string(1921, "Nothing seleted in the list of existing components"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        Else
          Dim mlProject As clsProject = MissingComponent.Project
          Dim ProjectInfo As IProjectInfo = mlProject.ProjectInfo
          ' Renames the component in the project info and saves at once. Each click is persisted
          ' on its own, whether the wizard later ends with Finish or Cancel.
          mlProject.ProjectInfo.RenameComponent(MissingComponent.ComponentName, RenamedComponent)
          mlProject.ProjectInfo.SaveProperties()

          ' Removing the row from the bound list drops it from the grid, so the same component
          ' cannot be fixed twice.
          MissingComponents.Remove(MissingComponent)

        End If
      End If
    Catch ex As Exception
      Using ErrorForm As New frmError
        ErrorForm.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub

  Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveComponent.Click
    Try
      Dim MissingComponent As clsProjectAndComponent = TryCast(bsMissingComponents.Current, clsProjectAndComponent)
      If MissingComponent Is Nothing Then
        clsMessage.ShowMessage(ml_string(1920, "Nothing seleted in the list of missing components"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
      Else
        Dim mlProject As clsProject = MissingComponent.Project
        Dim ProjectInfo As IProjectInfo = mlProject.ProjectInfo
        ' Removes the component from the project info and saves it right away, in the same way as
        ' a rename.
        mlProject.ProjectInfo.RemoveComponent(MissingComponent.ComponentName)
        mlProject.ProjectInfo.SaveProperties()

        MissingComponents.Remove(MissingComponent)
      End If
    Catch ex As Exception
      Using ErrorForm As New frmError
        ErrorForm.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub

  Private Sub btControlRenamed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btControlRenamed.Click
    Try
      Dim MissingControl As clsProjectAndComponent = TryCast(bsMissingControls.Current, clsProjectAndComponent)

      If MissingControl Is Nothing Then
        clsMessage.ShowMessage(ml_string(1922, "Nothing seleted in the list of missing controls"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
      Else
        Dim RenamedControl As String = TryCast(bsExistingControls.Current, String)
        If String.IsNullOrEmpty(RenamedControl) Then

          clsMessage.ShowMessage(ml_string(1923, "Nothing seleted in the list of existing controls"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
        Else
          Dim mlProject As clsProject = MissingControl.Project
          Dim ProjectInfo As IProjectInfo = mlProject.ProjectInfo
          ' The rename is scoped to the component, so a control of the same name in another
          ' component is not touched.
          mlProject.ProjectInfo.RenameControl(MissingControl.ComponentName, MissingControl.ControlName, RenamedControl)
          mlProject.ProjectInfo.SaveProperties()

          MissingControls.Remove(MissingControl)
        End If
      End If
    Catch ex As Exception
      Using ErrorForm As New frmError
        ErrorForm.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub
  Private Sub btRemoveControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brRemoveControl.Click

    Try
      Dim MissingControl As clsProjectAndComponent = TryCast(bsMissingControls.Current, clsProjectAndComponent)
      If MissingControl Is Nothing Then
        clsMessage.ShowMessage(ml_string(1922, "Nothing seleted in the list of missing controls"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)

      Else
        Dim mlProject As clsProject = MissingControl.Project
        Dim ProjectInfo As IProjectInfo = mlProject.ProjectInfo
        ' Removes the stored properties of this control within its component, then saves.
        mlProject.ProjectInfo.RemoveProperties(MissingControl.ComponentName, MissingControl.ControlName)
        mlProject.ProjectInfo.SaveProperties()

        MissingControls.Remove(MissingControl)
      End If
    Catch ex As Exception
      Using ErrorForm As New frmError
        ErrorForm.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub
#End Region

#Region "Unused String IDs"

  ''' <summary>
  ''' Deletes the checked translations' string IDs from their stores. While this runs, BulkUpdate is
  ''' switched on for every store and switched off again at the end.
  ''' </summary>
  Private Sub btDelete_Click(sender As System.Object, e As System.EventArgs) Handles btDelete.Click
    Try
      For Each ts As ITranslationStore In mMapOfUsedIDs.Keys
        ts.BulkUpdate = True
      Next
      ' Walks backwards so RemoveAt(i) shifts only rows already visited. With three rows, removing
      ' index 2 and then 1 leaves index 0 where it was.
      For i As Integer = mBlTranslations.Count - 1 To 0 Step -1
        Dim BlTrans As clsBooleanAndTranslation = mBlTranslations(i)
        If BlTrans.Selected Then
          Dim ID As Integer = BlTrans.ID
          Dim ts As ITranslationStore = BlTrans.TranslationStore
          ' When extra information is cached, each source scan row that points to this ID has its
          ' StringID set to null in every project that shares the store. The cache is then saved
          ' for each project.
          If AddInSettings.CacheAdditionalInformation Then
            Dim UIDs As UsedIDsInStore = mMapOfUsedIDs(BlTrans.TranslationStore)
            For Each prj As clsProject In UIDs.ProjectList
              ' The filter is built from the number, e.g. "StringID = 42", and returns the typed
              ' cache rows.
              Dim dv As SourceScanResultsCache.SourceScanResultsRow() = CType(prj.GetSourceScanResults.Select("StringID = " & ID), SourceScanResultsCache.SourceScanResultsRow())
              For Each dr As SourceScanResultsCache.SourceScanResultsRow In dv
                dr.SetStringIDNull()
              Next
              prj.SaveSourceScanResults()
            Next
          End If
          Dim id2 As IStringID = ts.GetStringID(ID)
          ' The store is asked for the ID again, and RemoveStringID runs only if it still exists.
          ' Either way the ID is recorded as removed.
          If Not id2 Is Nothing Then
            ts.RemoveStringID(id2)
          End If
          ' Records the store and ID pair so grid rows can be cleared after the dialog closes.
          mRemoved.Add(New UnusedID(ts, ID))
          mBlTranslations.RemoveAt(i)
        End If
      Next
      dgvStrings.Refresh()
      For Each ts As ITranslationStore In mMapOfUsedIDs.Keys
        ts.BulkUpdate = False
      Next
    Catch ex As Exception
      Using errfx As New frmError
        errfx.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub

  ''' <summary>
  ''' Checks every listed translation. Refresh redraws the grid with the changed values.
  ''' </summary>
  Private Sub btAll_Click(sender As System.Object, e As System.EventArgs) Handles btAll.Click
    Try
      For Each BlTrans As clsBooleanAndTranslation In mBlTranslations
        BlTrans.Selected = True
      Next
      dgvStrings.Refresh()
    Catch ex As Exception
      Using errfx As New frmError
        errfx.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub

  Private Sub btNone_Click(sender As System.Object, e As System.EventArgs) Handles btNone.Click
    Try
      For Each BlTrans As clsBooleanAndTranslation In mBlTranslations
        BlTrans.Selected = False
      Next
      dgvStrings.Refresh()
    Catch ex As Exception
      Using errfx As New frmError
        errfx.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub

  Private Sub btInvert_Click(sender As System.Object, e As System.EventArgs) Handles btInvert.Click
    Try
      For Each BlTrans As clsBooleanAndTranslation In mBlTranslations
        ' Flips each row, so checked rows become unchecked and the other way round.
        BlTrans.Selected = Not BlTrans.Selected
      Next
      dgvStrings.Refresh()
    Catch ex As Exception
      Using errfx As New frmError
        errfx.ShowError(ex, "Unhandled error")
      End Using
    End Try
  End Sub
#End Region

#Region "Private Declarations"
  ''' <summary>
  ''' An ID is matched only together with its store, so the same number in another store is left
  ''' alone.
  ''' </summary>
  Private Class UnusedID
    Public TransStore As ITranslationStore
    Public StringID As Integer
    Public Sub New(ts As ITranslationStore, id As Integer)
      TransStore = ts
      StringID = id
    End Sub
  End Class

  Private Enum enumUpDownImages
    imageUp
    imageDown
  End Enum

  Private Enum enumCheckBoxImages
    cbiChecked
    cbiUnchecked
  End Enum

  ''' <summary>
  ''' Holds the result of the last ShowDialog call.
  ''' </summary>
  Private Response As DialogResult = DialogResult.Cancel
  Private MissingComponents As BindingList(Of clsProjectAndComponent)
  Private MissingControls As BindingList(Of clsProjectAndComponent)
  ''' <summary>
  ''' The project whose names list is currently bound to the list of existing components.
  ''' </summary>
  Private mSelectedProject As clsProject = Nothing
  ''' <summary>
  ''' Translation store to used-ID data. It is rebuilt on entering the string IDs step, and its keys
  ''' are the stores whose BulkUpdate is switched during a delete.
  ''' </summary>
  Private mMapOfUsedIDs As Dictionary(Of ITranslationStore, UsedIDsInStore)
  Private mRemoved As List(Of UnusedID) = Nothing
  Private mBlTranslations As SortableBindingList(Of clsBooleanAndTranslation)

  ''' <summary>
  ''' Collects the translatable rows of the controls, source and resources grids, and resets the
  ''' string ID to -1 for each row whose store and ID match a removed pair.
  ''' </summary>
  Private Sub RemoveReferencesToRemovedIDs(lr As List(Of UnusedID))
    Dim ListOfTranslatableNodes As New List(Of clsLanguageGridRow)
    GetTranslatableNodes(tgvControlsGlobal.Nodes, ListOfTranslatableNodes)
    GetTranslatableNodes(tgvSourceGlobal.Nodes, ListOfTranslatableNodes)
    GetTranslatableNodes(tgvResourcesGlobal.Nodes, ListOfTranslatableNodes)
    For Each gridRow As clsLanguageGridRow In ListOfTranslatableNodes
      ' Only rows whose NodeType passes IsNotEnabled and that hold an ID are checked; -1 marks a
      ' row without a string ID.
      If IsNotEnabled(gridRow.NodeType) AndAlso gridRow.StringId <> -1 Then
        Dim ts As ITranslationStore = gridRow.MLProject.TranslationStore
        For Each ID As UnusedID In lr
          If ID.TransStore Is ts AndAlso ID.StringID = gridRow.StringId Then
            gridRow.StringId = -1
            ' Redraws the row so the cleared ID shows without a full refresh.
            gridRow.InvalidateRow()
          End If
        Next
      End If
    Next
  End Sub
#End Region

#Region "ml_UpdateControls"
  ''' <summary>
  ''' Sets every caption through ml_string, passing an ID and a default text. It runs once in the
  ''' constructor and again on each LanguageChanged.
  ''' </summary>
  Protected Overridable Sub ml_UpdateControls()
    ' Start off with the form itself
    Me.Text = ml_string(1885, "Clean up project database")
    Me.brRemoveControl.Text = ml_string(1891, "Remove references to this control")
    Me.btAll.Text = ml_string(123, "All")
    Me.btComponentRenamed.Text = ml_string(1890, "Component has been renamed to...")
    Me.btControlRenamed.Text = ml_string(1892, "Control has been renamed to...")
    Me.btDelete.Text = ml_string(493, "Delete selected String IDs")
    Me.btInvert.Text = ml_string(125, "Invert")
    Me.btNone.Text = ml_string(124, "None")
    Me.btRemoveComponent.Text = ml_string(1889, "Remove references to this component")
    Me.colComponent.HeaderText = ml_string(190, "Component")
    Me.colControl.HeaderText = ml_string(1893, "Control")
    Me.colProject.HeaderText = ml_string(1610, "Project")
    Me.colStringID.HeaderText = ml_string(1172, "String ID")
    Me.colText.HeaderText = ml_string(984, "Text")
    Me.DataGridViewTextBoxColumn1.HeaderText = ml_string(1610, "Project")
    Me.DataGridViewTextBoxColumn2.HeaderText = ml_string(190, "Component")
    Me.Projects.HeaderText = ml_string(1606, "Projects")
    Me.Wiz.BackCaption = ml_string(1857, "< Back")
    Me.Wiz.CancelCaption = ml_string(43, "Cancel")
    Me.Wiz.FinishCaption = ml_string(112, "Finish")
    Me.Wiz.HelpCaption = ml_string(44, "Help")
    Me.Wiz.NextCaption = ml_string(1858, "Next >")
    ' The mask keeps its {0} and {1} placeholders for the page number and the page count.
    Me.Wiz.PageInformationMask = ml_string(1859, "Page {0} of {1}")
  End Sub
#End Region

#Region "New"
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    ml_UpdateControls()

    ' make sure our special help file is used with this form
    Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

    ' Relabels the open form when the language changes. The handler is removed again in
    ' frmCleanup_Disposed.
    AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
  End Sub
#End Region

#Region "Dispose"
  Private Sub frmCleanup_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    ' Unhooks the handler so the event no longer calls ml_UpdateControls on a disposed form.
    RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
  End Sub
#End Region

End Class
