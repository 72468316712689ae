''' <summary>
''' Runs a wizard dialog that collects the settings for a new project. It removes the wizard steps
''' that don't apply to the given project, presets the options from the add-in settings, and shows
''' the form modally. On OK it writes the chosen options back into the project and returns the
''' selected culture. The Finish and Cancel handlers set DialogResult and only hide the form, so
''' ShowLangDialog can still read the controls after ShowDialog returns. The VB and C# radio buttons
''' mirror each other, and captions are refreshed whenever the runtime language changes.
''' </summary>
Friend Class frmNewProjectWizard
    ''' <summary>
    ''' Holds the outcome of the current call; it is reset to Cancel at the start of every
    ''' ShowLangDialog call.
    ''' </summary>
    Dim Response As System.Windows.Forms.DialogResult

    Public Function ShowLangDialog(ByVal MLProject As MultiLang.clsProject, ByRef ciSelected As System.Globalization.CultureInfo) As System.Windows.Forms.DialogResult
        Response = System.Windows.Forms.DialogResult.Cancel
        LangList.SelectedIetfTag = AddInSettings.DefaultOriginalLanguage.IetfLanguageTag

        ' Windows Store apps always get named resources, and the step is removed so the user can't
        ' change that. The read-back below skips these projects, so UseNamedResources stays True
        ' and GenerateMultilangResx ends up False.
        If MLProject.WindowsStoreApp Then
            ' don't display code example
            ' use named resources
            Wiz.WizardSteps.Remove(wsSelectSourceCodeSupport)
            MLProject.UseNamedResources = True
        Else
            Select Case MLProject.ProgrammingLanguage
                Case MultiLang.enumProgrammingLanguage.clVisualBasic
                    tcCodeExamples.SelectedTab = tpVB
                Case MultiLang.enumProgrammingLanguage.clCSharp
                    tcCodeExamples.SelectedTab = tpCSharp
                ' Languages other than VB and C# get no source-code step and never use named
                ' resources.
                Case Else
                    Wiz.WizardSteps.Remove(wsSelectSourceCodeSupport)
                    MLProject.UseNamedResources = False
            End Select
        End If

        ' The option is preset even when its step was removed, but it is read back only for VB or
        ' C# projects that are not Store apps.
        If AddInSettings.UseNamedResources Then
            optUseNamedResources_CS.Checked = True
        Else
            optUseMlString_CS.Checked = True
        End If

        If MLProject.CppCli Then
            rbAsManaged.Checked = AddInSettings.CppCliAsManagedCode
        Else
            Wiz.WizardSteps.Remove(wsCppCli)
        End If

        If MLProject.WebProject Then
            ' If the setting holds any other value, neither radio button is touched and the
            ' designer state remains.
            Select Case AddInSettings.HtmlLocalization
                Case clsAddInSettings.PlainHtmlLocalization.UseAspLiteral
                    rbHtmlTextUseAspLiteral.Checked = True
                    rbHtmlTextUseGlobalResources.Checked = False
                Case clsAddInSettings.PlainHtmlLocalization.UseGlobalResource
                    rbHtmlTextUseAspLiteral.Checked = False
                    rbHtmlTextUseGlobalResources.Checked = True
            End Select
        Else
            Wiz.WizardSteps.Remove(wsHtmlLocalization)
        End If

        Response = Me.ShowDialog()

        ' An OK without a selected culture is turned into Cancel, so callers never get OK with
        ' ciSelected unset. On Cancel, ciSelected is left as the caller passed it.
        If Response = System.Windows.Forms.DialogResult.OK AndAlso LangList.SelectedMyCulture Is Nothing Then
            Response = System.Windows.Forms.DialogResult.Cancel
        End If

        If Response = System.Windows.Forms.DialogResult.OK Then
            ciSelected = LangList.SelectedMyCulture.CultureInfo

            If Not MLProject.WindowsStoreApp Then
                Select Case MLProject.ProgrammingLanguage
                    Case MultiLang.enumProgrammingLanguage.clVisualBasic, MultiLang.enumProgrammingLanguage.clCSharp
                        MLProject.UseNamedResources = optUseNamedResources_CS.Checked
                    Case Else
                        MLProject.UseNamedResources = False
                End Select
            End If
            ' For example, a C# project with the ml_string option gets UseNamedResources False and
            ' GenerateMultilangResx True. A Store app gets GenerateMultilangResx False.
            MLProject.GenerateMultilangResx = Not MLProject.UseNamedResources

            ' ManagedCode is written only for C++/CLI projects; for other projects it keeps its
            ' previous value.
            If MLProject.CppCli Then
                MLProject.ManagedCode = rbAsManaged.Checked
            End If

            If MLProject.WebProject Then
                If rbHtmlTextUseAspLiteral.Checked Then
                    MLProject.HtmlLocalization = clsAddInSettings.PlainHtmlLocalization.UseAspLiteral
                Else
                    MLProject.HtmlLocalization = clsAddInSettings.PlainHtmlLocalization.UseGlobalResource
                End If
            End If
        End If

        Return Response
    End Function

#Region "Event handlers"
    Private Sub LangList_CultureChanged(ByVal sender As MultiLang.ctlLanguageList2, ByVal e As System.EventArgs) Handles LangList.CultureChanged

    End Sub

    Private Sub LangList_DoubleClick(ByVal sender As MultiLang.ctlLanguageList2, ByVal e As System.EventArgs) Handles LangList.DoubleClick

    End Sub

    Private Sub LangList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles LangList.Load

    End Sub

    Private Sub Wiz_AfterMovePage(ByVal Direction As WizardBase.GHPWizNavMoveDirection, _
                                  ByVal WizPageLast As WizardBase.WizardStep, _
                                  ByVal WizPageCurrent As WizardBase.WizardStep, _
                                  ByVal PageMoveFromNum As Integer, _
                                  ByVal PageCurrentNum As Integer) Handles Wiz.AfterMovePage

    End Sub

    Private Sub Wiz_BeforeMovePage(ByVal Direction As WizardBase.GHPWizNavMoveDirection, _
                                   ByVal WizPageCurrent As WizardBase.WizardStep, _
                                   ByVal WizPageMoveTo As WizardBase.WizardStep, _
                                   ByVal PageCurrentNum As Integer, _
                                   ByRef PageMoveToNum As Integer, _
                                   ByRef Cancel As Boolean) Handles Wiz.BeforeMovePage

    End Sub

    ''' <summary>
    ''' Hiding instead of closing ends the modal ShowDialog but keeps the controls alive for the
    ''' read-back in ShowLangDialog.
    ''' </summary>
    Private Sub Wiz_CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Wiz.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' ShowLangDialog still downgrades this OK to Cancel when no culture is selected.
    ''' </summary>
    Private Sub Wiz_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Wiz.FinishButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
#End Region

    Private Sub Wiz_HelpButtonClick ( _
                        ByVal sender As Object, _
                        ByVal e As System.EventArgs _
                    ) Handles Wiz.HelpButtonClick
' A failure to open the help file is shown in the error form, so it doesn't escape the event
' handler.
Try
    Help.ShowHelp( Me, AddInSettings.HelpFileName, Me.HelpProvider1.GetHelpKeyword(Me) )
Catch ex As Exception
    Dim frm As New frmError
    frm.ShowError( ex, "Unhandled error" )
End Try 
    End Sub

    ''' <summary>
    ''' The VB and C# tabs show the same choice through these paired handlers. Setting Checked to a
    ''' value it already has raises no CheckedChanged event, so the mirroring stops after one round.
    ''' </summary>
    Private Sub optUseNamedResources_CS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseNamedResources_CS.CheckedChanged
        optUseNamedResources_VB.Checked = optUseNamedResources_CS.Checked
    End Sub

    Private Sub optUseMlString_CS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseMlString_CS.CheckedChanged
        optUseMlString_VB.Checked = optUseMlString_CS.Checked
    End Sub

    Private Sub optUseNamedResources_VB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseNamedResources_VB.CheckedChanged
        optUseNamedResources_CS.Checked = optUseNamedResources_VB.Checked
    End Sub

    Private Sub optUseMlString_VB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUseMlString_VB.CheckedChanged
        optUseMlString_CS.Checked = optUseMlString_VB.Checked
    End Sub

#Region "Internationalization"
    ''' <summary>
    ''' Labels use a numeric id plus fallback English text. This method runs once in the constructor
    ''' and again on every runtime language change.
    ''' </summary>
    Protected Overridable Sub ml_UpdateControls()
        Me.Text = ml_string(1856, "Multi-Language - New project")
        GroupBox1.Text = ml_string(1924, "HTML text translation")
        Label1.Text = ml_string(1262, "Original text")
        Label12.Text = ml_string(1262, "Original text")
        optUseMlString_CS.Text = ml_string(1733, "Use ml_string()")
        optUseMlString_VB.Text = ml_string(1733, "Use ml_string()")
        optUseNamedResources_CS.Text = ml_string(1732, "Use named resources")
        optUseNamedResources_VB.Text = ml_string(1732, "Use named resources")
        rbAsManaged.Text = ml_string(1568, "Handle as managed (.NET) code")
        rbAsUnmanaged.Text = ml_string(1569, "Handle as unmanaged (native) code")
        rbHtmlTextUseAspLiteral.Text = ml_string(1882, "Use ASP Literal control with local resource string")
        rbHtmlTextUseGlobalResources.Text = ml_string(1881, "Use <$= $> with global resource string")

        Wiz.BackCaption = ml_string(1857, "< Back")
        Wiz.CancelCaption = ml_string(43, "Cancel")
        Wiz.FinishCaption = ml_string(112, "Finish")
        Wiz.HelpCaption = ml_string(44, "Help")
        Wiz.NextCaption = ml_string(1858, "Next >")
        Wiz.PageInformationMask = ml_string(1859, "Page {0} of {1}")
    End Sub
#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

#Region "Internationalization"
        ' BeginTranslation
        ml_UpdateControls()
        ' The help file from the settings backs the keyword lookup used by the Help button.
        Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName
        ' EndTranslation

        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
#End Region
    End Sub

#Region "Internationalization"
    Private Sub frmNewProjectWizard_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Detaching here stops the runtime's LanguageChanged event from holding the disposed form
        ' and updating its controls.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub
#End Region
End Class
