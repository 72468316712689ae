' Runs a queued list of actions that opens each form or control's designer, switches its root
' component's Language property, closes the designer and advances the progress bar, and it also
' scans a project's InitializeComponent code. DoNextAction steps through ActionList in a loop
' until the list ends or a language change forces the designer to reload. In that case it steps
' back one action, arms a 20-second watchdog and returns. The LoadComplete event later calls it
' again to resume. A watchdog timeout or any exception ends the run through CleanupActionList,
' which restores the UI and releases ActionList.
Option Explicit On

Imports System.ComponentModel
Imports EnvDTE

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ' ------------------------------------------------------------------------'
#Region "Declarations"
'----------------------------------------------------------- Variables -----'

    ' Active focus FormOrControl

#End Region

#Region "Action list processing"
    '-------------------------------------------------------------------------'

    Public Sub DoNextAction()
        Try
            Dim AbortAll As Boolean
            Dim CurrentActionType As enumActionType

            ' Only set to true in an error processing
            AbortAll = False

            ' Switched off on every entry, so a resume from LoadComplete cancels the timeout armed
            ' before the reload.
            WatchdogTimer.Enabled = False

            ' ActionList is Nothing when no run is active, for example after a timeout has already
            ' cleaned up.
            If ActionList Is Nothing Then Exit Sub

            With ActionList
                ' Processing loop
                While ActionList.NextStep AndAlso Not AbortAll
                    CurrentActionType = .Current.ActionType
                    Log("DoNextAction: " & [Enum].GetName(GetType(enumActionType), CurrentActionType))

                    Select Case .Current.ActionType
                        Case enumActionType.OpenDesigner
                            .oPit = .Current.Pit
                            Log("Open the designer window for " & .oPit.Name)

                            ' Fills the host, document, window and the HasDesigner, WasOpen and
                            ' ResxWasOpen flags on ActionList, where the later SetCultureInfo and
                            ' CloseDesigner steps read them.
                            modComponentModel.GetDesignerWindow( _
                                            .oPit, _
                                            False, _
                                            .oHost, _
                                            .oDoc, _
                                            .oWnd, _
                                            .HasDesigner, _
                                            .WasOpen, _
                                            .ResxWasOpen)

                            ' Lets the IDE handle pending messages before the designer container
                            ' is read.
                            Application.DoEvents()
                            If .HasDesigner = True Then
                                ' Just get the number of components
                                .CompCount = .oHost.Container.Components.Count
                            Else
                                ' Reset so a project item without a designer does not keep the
                                ' previous item's count.
                                .CompCount = 0
                            End If

                        Case enumActionType.SetCultureInfo

                            .Language = .Current.Language
                            ' The language is only changed when a designer actually opened and its
                            ' root is a form, control or web page; otherwise the step does
                            ' nothing.
                            If .HasDesigner = True AndAlso RootIsFormControlWebPage(.oHost) = True Then
                                Dim RootComp As Object
                                Dim RootPropDesc As PropertyDescriptor
                                Dim rootLng As System.Globalization.CultureInfo
                                Dim New_Language As System.Globalization.CultureInfo
                                Dim bUnchanged As Boolean

                                RootComp = .oHost.RootComponent  ' i.e. the Form or control
                                ' we don't have to worry if its an Invariant version yet,
                                ' we can change that yet also.
                                RootPropDesc = TypeDescriptor.GetProperties(RootComp)("Language")
                                ' Read through TypeDescriptor because Language is a design-time
                                ' property supplied by the designer, not a member of the root's
                                ' own class.
                                rootLng = RootPropDesc.GetValue(RootComp)

                                ' rootLanguage will not be nothing BUT it will be the invariant
                                ' language instead.

                                If .Current.Language Is Nothing Then
                                    New_Language = Nothing
                                    ' A Nothing target means the default language, which the root
                                    ' reports as the invariant culture; if the root is already
                                    ' invariant, no change and no reload happen.
                                    bUnchanged = rootLng.Equals(Globalization.CultureInfo.InvariantCulture)
                                Else
                                    New_Language = .Language.CultureInfo
                                    ' For example, if the root is already set to the target
                                    ' culture, bUnchanged is True and the loop moves straight on
                                    ' without waiting.
                                    bUnchanged = rootLng.Equals(New_Language)
                                End If

                                If Not bUnchanged Then
                                    ' Brings the designer window forward before the property
                                    ' change that reloads it.
                                    .oWnd.Activate()
                                    If New_Language Is Nothing Then
                                        Log("Set language of " & .oPit.Name & " to Default ")
                                        ' Setting Nothing returns the root to its default,
                                        ' non-localized resources.
                                        RootPropDesc.SetValue(RootComp, Nothing)
                                    Else
                                        RootPropDesc.SetValue(RootComp, New_Language)
                                        Log("Set language of " & .oPit.Name _
                                        & " to " & .Language.CultureInfo.DisplayName)
                                    End If
                                    ' Wait for the load of the form/control to complete
                                    .WaitForLoad = True
                                    Log("Enabling watchdog timer (20s)")
                                    ' Interval is in milliseconds, so 20000 gives the 20 seconds
                                    ' named in the log.
                                    WatchdogTimer.Interval = 20000
                                    WatchdogTimer.Enabled = True
                                    ' Leave the loop now as the next step will be done when we
                                    ' get the load complete event from the designer
                                    ActionList.PrevStep()

                                    ' The list is not finished at this point, so the check after
                                    ' the loop does not clean up and the run stays pending.
                                    Exit While
                                End If

                            End If

                        Case enumActionType.CloseDesigner
                            ' Only windows this run opened are closed, and their changes are
                            ' saved; windows the user already had open stay open.
                            If .HasDesigner AndAlso Not .WasOpen _
                            Then .oWnd.Close(vsSaveChanges.vsSaveChangesYes)
                            ' References are cleared so the next OpenDesigner step starts from
                            ' fresh designer state.
                            .oPit = Nothing
                            .oHost = Nothing
                            .oDoc = Nothing
                            .oWnd = Nothing

                        Case enumActionType.DoneFormOrControl
                            ' Called once per form or control, which matches how the progress bar
                            ' is sized.
                            IncrementProgressBar()

                    End Select
                End While
            End With

            ' Cleanup runs only at the real end, not when the loop exits early to wait for a
            ' designer load.
            If ActionList.Finished Or AbortAll Then  'End of processing or error in processing
                CleanupActionList()
            End If

        Catch ex As Exception
            ' Any failure abandons the remaining actions and restores the interface.
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
            CleanupActionList()
        End Try
    End Sub

    Private Sub CleanupActionList()
        ' Swaps the progress panel back for the projects list.
        If spProgress.Visible Then ShowProjectsList()

        EnableUserInterface(True, True)

        ' Must come before ActionList is set to Nothing, because it reads OriginalTabIndex from
        ' the list.
        Tabber.SelectedIndex = ActionList.OriginalTabIndex
        ActionList = Nothing
    End Sub

    Private Sub WatchdogTimer_Tick( _
       ByVal sender As Object, _
       ByVal e As System.EventArgs _
    ) Handles WatchdogTimer.Tick
        Try
            Dim strTitle As String
            Dim CurrAction As clsAction

            Log("Event: WatchdogTimer_Tick " & "--------------------" & " Watchdog " & "--------------------")

            ' Disabled first so a slow message box cannot let the timer tick a second time.
            WatchdogTimer.Enabled = False
            CurrAction = ActionList.Current()
            ' Show message
            With CurrAction
                If .Pit Is Nothing Then
                    ' The title names the action that was pending, and the project item too when
                    ' there is one.
                    strTitle = String.Format("Timeout during action {0}", CurrAction.ActionType.ToString)
                Else
                    strTitle = String.Format("Timeout during action {0} with project item {1}", _
                        .ActionType.ToString, CurrAction.Pit.Name)
                End If
            End With
            CurrAction = Nothing
            strTitle = strTitle & vbCrLf & vbCrLf & "If this problem persists, try selecting the option" & vbCrLf _
            & "Scan controls by scanning InitializeComponent()" & vbCrLf _
            & "in the project properties dialog."


            clsMessage.ShowMessage(strTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

            ' The remaining actions are dropped; the user has to start the run again.
            CleanupActionList()

        Catch ex As Exception
            ShowErrorAndCleanUp(ex, "Unhandled error", True)
        End Try
    End Sub

    Private Sub ActionList_LoadComplete() Handles ActionList.LoadComplete
        Log("Event: LoadComplete")
        ' The designer has finished reloading after a language change, so processing resumes where
        ' it paused.
        DoNextAction()
    End Sub

#End Region

#Region "Progress bar and user interface activation"
    ' -----------------------------------------------------------------------'

    Private Sub EnableUserInterface(ByVal UiEnabled As Boolean, Optional ByVal RestorePreviousTab As Boolean = True)
        Dim SaveSelTab As Integer

        SaveSelTab = Tabber.SelectedIndex

        ' Stores the state in mUIEnabled so the grid selection below uses the same value.
        mUIEnabled = UiEnabled

        tsMain.Enabled = UiEnabled
        cboProjects.Enabled = UiEnabled
        ' Language choice needs the UI enabled, at least one active project and an active form or
        ' control.
        cboLangauges.Enabled = UiEnabled AndAlso ActiveProjects.Count > 0 AndAlso Not ActiveFoc Is Nothing
        ' Only the grid on the currently selected tab is toggled.
        Select Case Tabber.SelectedIndex
            Case enumTabNumbers.tnControls
                tgvControls.Enabled = mUIEnabled
            Case enumTabNumbers.tnSource
                tgvSource.Enabled = mUIEnabled
            Case enumTabNumbers.tnResources
                tgvResources.Enabled = mUIEnabled
        End Select

    End Sub

    Private Sub ScanInitializeComponents(ByVal MLProject As clsProject)
        'Special command to scan initializecomponents(-s) rather than simplified view
        'Turned on in UI by switch in project properties

        Log("ScanInitializeComponents()")
        ' Saves every open document first, so the scan works on the current content of each file.
        oDte.ExecuteCommand("File.SaveAll", "")
        ' The bar is sized to the designer count, one step for each form or control scanned below.
        InitProgressBar(MLProject.FormsAndControls.WithDesignerCount, String.Format(MLString.ml_string(1638, "Scanning InitializeComponent(): {0}"), MLProject.ProjectName))


        ActionPreScanProperties(MLProject)
        ActionPreScanControlsClearGrid(MLProject)
        ' Reset before the scan, so the flag reflects only what this scan finds.
        MLProject.UsesInfragistics = False

        ' Runs once before the loop, ahead of any XAML file being scanned.
        GetMaxMLIdForXaml(MLProject)
        Dim MLFormOrControl As clsFormOrControl
        For Each MLFormOrControl In MLProject.FormsAndControls.WithDesigner
            ' Ignored modules are still processed so their controls are marked as ignored rather
            ' than scanned.
            If MLProject.ProjectInfo.IsIgnoredModule(MLFormOrControl.InternalName) Then
                IgnoreControlsSingleComponent(MLFormOrControl)
            Else

                ' Window types are read from their XAML; every other type is read from its
                ' InitializeComponent code.
                If MLFormOrControl.UiType = enumFormOrControl.Window Then
                    ScanSingleXamlFile(MLFormOrControl)
                Else
                    ScanInitializeComponentsSingleComponent(MLFormOrControl)
                End If

            End If
        Next MLFormOrControl
        ' Post-processing runs once, after every form and control has been handled.
        ActionPostScanControls(MLProject)
    End Sub

#End Region


End Class
