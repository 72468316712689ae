Imports MlRuntime

Friend Class ctlProjectProperties
    Private mMLProject As clsProject = Nothing

    ''' <summary>
    ''' ml_UpdateControls runs after InitializeComponent so the translated texts replace the
    ''' designer's English texts.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen.
        Call ml_UpdateControls()

        '-----------------------------------------------------------------
        'Neu ab 3.5.1
        'Behandlung des Ereignisses LanguageChanged
        ' das beim Ändern der dynamischen Sprache ausgelöst wird
        AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
        '-----------------------------------------------------------------

    End Sub

    Public Sub Init(ByVal MLProject As clsProject)
        ' Assign the project before the binding source is set: setting the data source pushes
        ' values into the bound checkboxes and radio buttons, and their CheckedChanged handlers
        ' read mMLProject.
        mMLProject = MLProject
        ClsProjectBindingSource.DataSource = MLProject

        ' Kind is a project type GUID string; ToUpper makes the match ignore case. Only the VB
        ' types get the "'" prefix, and every other type gets "//".
        Select Case mMLProject.Project.Kind.ToUpper
            Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}" 'VB, VStudio for Smart Devices (VB)
                tbCommentPrefix.Text = "'"

            Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}", "{20D4826A-C6FA-45DB-90F4-C717570B9F32}" '{20D4826A-C6FA-45DB-90F4-C717570B9F32} = VStudio for Smart Devices (C#)
                tbCommentPrefix.Text = "//"

            Case Else
                tbCommentPrefix.Text = "//"
        End Select

        '-----------------------------------------------
        ' Das deaktivierte, schreibgeschützte Textfeld
        ' tbCommentPrefix am Ende manuell auf die
        ' Hintergrundfarbe für aktivierte Felder setzen
        tbCommentPrefix.BackColor = SystemColors.Window
        '-----------------------------------------------

        If (Not mMLProject.ManagedCode) OrElse (mMLProject.CppCli) Then
            'C++/CLI, MFC-Projekte
            tcProjectTypes.SelectedTab = tpMFC
        ElseIf mMLProject.WebProject Then
            'ASP.NET
            tcProjectTypes.SelectedTab = tpASP
        ElseIf mMLProject.WPFProject Then
            'WPF
            tcProjectTypes.SelectedTab = tpWPF
        Else
            ' Fallback when the project is not C++, web or WPF.
            tcProjectTypes.SelectedTab = tpWindowsForms
        End If
    End Sub

    ''' <summary>
    ''' Setzt die Texte und Tooltips der Steuerelemente
    ''' in der aktuellen Sprache.
    ''' </summary>
    ''' <remarks>
    ''' Neu ab 3.5.1
    ''' Wird auch beim Ereignis LanguageChanged aufgerufen,
    ''' wenn die dynamische Sprachumschaltung aktiv ist
    ''' </remarks>
    Protected Overridable Sub ml_UpdateControls()
        Me.cbGenerateMultiLangResx.Text = MLString.ml_string(1871, "Generate MultiLang.resx")
        ' Both resx checkboxes share tooltip text 1644.
        Me.ToolTip1.SetToolTip(
            cbGenerateMultiLangResx, MLString.ml_string(1644, "Generate language specific .resx files for the original language. "))
        Me.cbMfcPerLanguageRcFile.Text = MLString.ml_string(1655, "Use separate .rc file for each language")
        Me.cbMfcSatelliteDlls.Text = MLString.ml_string(1481, "Use Satellite Dlls")
        Me.cbMfcSatForOriginalLanguage.Text = MLString.ml_string(1872, "Generate satellite Dll for original language")
        Me.chkAlwaysScanControls.Text = MLString.ml_string(397, "Always rescan controls")
        Me.chkAlwaysScanSourceCode.Text = MLString.ml_string(388, "Always rescan source code")
        Me.chkResxOriginalLang.Text = MLString.ml_string(1643, "Generate .resx files for original language")
        Me.ToolTip1.SetToolTip(
            chkResxOriginalLang, MLString.ml_string(1644, "Generate language specific .resx files for the original language. "))
        Me.chkScanInitComp.Text = MLString.ml_string(465, "Scan controls by scanning InitializeComponent()")
        Me.gbHtmlTextSupport.Text = MLString.ml_string(1880, "Method of translating HTML strings")
        Me.gbRuntimeSupport.Text = MLString.ml_string(462, "Method of Runtime Support")
        Me.gbSourceCodeOptions.Text = MLString.ml_string(1731, "Source code options")
        Me.lblCommentTitle.Text = MLString.ml_string(444, "Comment for hidden lines")
        Me.optUseMlString.Text = MLString.ml_string(1733, "Use ml_string()")
        Me.optUseNamedResources.Text = MLString.ml_string(1732, "Use named resources")
        Me.rbAlternative.Text = MLString.ml_string(463, "Alternative Support ( via ml_UpdateControls() )")
        Me.rbAsManaged.Text = MLString.ml_string(1568, "Handle as managed (.NET) code")
        Me.rbAsUnmanaged.Text = MLString.ml_string(1569, "Handle as unmanaged (native) code")
        Me.rbHtmlTextUseAspLiteral.Text = MLString.ml_string(1882, "Use ASP Literal control with local resource string")
        Me.rbHtmlTextUseGlobalResources.Text = MLString.ml_string(1881, "Use <$= $> with global resourece string")
        Me.rbNative.Text = MLString.ml_string(464, "Visual Studio Native Support ( via InitializeComponent() )")
    End Sub

    '''<summary>
    '''RadioButton options changed to/from 'as managed' enable/disable the satellite Dll
    '''and .rc file options.
    '''</summary>
    Private Sub rbAsManagedOrUnmanaged_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAsManaged.CheckedChanged, rbAsUnmanaged.CheckedChanged
        ' For C++/CLI the user's choice of radio button decides; other project types follow the
        ' project's fixed ManagedCode value.
        If mMLProject.CppCli Then
            'C++/CLI
            cbMfcSatelliteDlls.Enabled = rbAsUnmanaged.Checked
            cbMfcPerLanguageRcFile.Enabled = rbAsUnmanaged.Checked AndAlso cbMfcSatelliteDlls.Checked
        Else
            'Other project types
            cbMfcSatelliteDlls.Enabled = Not mMLProject.ManagedCode
            cbMfcPerLanguageRcFile.Enabled = Not mMLProject.ManagedCode
        End If
    End Sub

    Private Sub ctlProjectProperties_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The event is shared, so without this removal it would keep a disposed panel alive and
        ' keep calling it.
        RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
    End Sub

    ''' <summary>
    ''' Ignores the checked-state of the cbMfcSatelliteDlls for non-Dlls
    ''' </summary>
    ''' <param name="sender">the cbMfcSatelliteDlls checkbox</param>
    ''' <param name="e">the cbMfcSatelliteDlls event params</param>
    Private Sub cbMfcSatelliteDlls_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMfcSatelliteDlls.CheckedChanged
        ' CheckedChanged already fires inside InitializeComponent, when the designer checks this
        ' box, so mMLProject is still Nothing then.
        If mMLProject IsNot Nothing Then
            ' A separate .rc file per language is offered only for native code with satellite Dlls
            ' turned on.
            cbMfcPerLanguageRcFile.Enabled = (Not mMLProject.ManagedCode) AndAlso cbMfcSatelliteDlls.Checked
        End If
    End Sub
End Class
