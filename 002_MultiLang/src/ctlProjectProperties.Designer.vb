<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlProjectProperties
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbCommentPrefix As System.Windows.Forms.TextBox
    Friend WithEvents tbMlHide As System.Windows.Forms.TextBox
    Friend WithEvents lblCommentTitle As System.Windows.Forms.Label
    Friend WithEvents chkAlwaysScanControls As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlwaysScanSourceCode As System.Windows.Forms.CheckBox
    Friend WithEvents tcProjectTypes As System.Windows.Forms.TabControl
    Friend WithEvents tpWindowsForms As System.Windows.Forms.TabPage
    Friend WithEvents tpASP As System.Windows.Forms.TabPage
    Friend WithEvents tpMFC As System.Windows.Forms.TabPage
    Friend WithEvents chkScanInitComp As System.Windows.Forms.CheckBox
    Friend WithEvents gbRuntimeSupport As System.Windows.Forms.GroupBox
    Friend WithEvents rbAlternative As System.Windows.Forms.RadioButton
    Friend WithEvents rbNative As System.Windows.Forms.RadioButton
    Friend WithEvents cbMfcSatelliteDlls As System.Windows.Forms.CheckBox
    Friend WithEvents gcCppCLI As System.Windows.Forms.GroupBox
    Friend WithEvents rbAsManaged As System.Windows.Forms.RadioButton
    Friend WithEvents rbAsUnmanaged As System.Windows.Forms.RadioButton
    Friend WithEvents tpWPF As TabPage
    Friend WithEvents chkResxOriginalLang As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cbMfcPerLanguageRcFile As CheckBox
    Friend WithEvents gbSourceCodeOptions As GroupBox
    Friend WithEvents optUseNamedResources As RadioButton
    Friend WithEvents optUseMlString As RadioButton
    Friend WithEvents cbGenerateMultiLangResx As CheckBox
    Friend WithEvents ClsProjectBindingSource As BindingSource
    Friend WithEvents cbMfcSatForOriginalLanguage As CheckBox
    Friend WithEvents gbHtmlTextSupport As GroupBox
    Friend WithEvents rbHtmlTextUseGlobalResources As RadioButton
    Friend WithEvents rbHtmlTextUseAspLiteral As RadioButton

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbCommentPrefix = New System.Windows.Forms.TextBox()
        Me.tbMlHide = New System.Windows.Forms.TextBox()
        Me.ClsProjectBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblCommentTitle = New System.Windows.Forms.Label()
        Me.chkAlwaysScanControls = New System.Windows.Forms.CheckBox()
        Me.chkAlwaysScanSourceCode = New System.Windows.Forms.CheckBox()
        Me.tcProjectTypes = New System.Windows.Forms.TabControl()
        Me.tpWindowsForms = New System.Windows.Forms.TabPage()
        Me.chkScanInitComp = New System.Windows.Forms.CheckBox()
        Me.gbRuntimeSupport = New System.Windows.Forms.GroupBox()
        Me.rbAlternative = New System.Windows.Forms.RadioButton()
        Me.rbNative = New System.Windows.Forms.RadioButton()
        Me.tpASP = New System.Windows.Forms.TabPage()
        Me.gbHtmlTextSupport = New System.Windows.Forms.GroupBox()
        Me.rbHtmlTextUseGlobalResources = New System.Windows.Forms.RadioButton()
        Me.rbHtmlTextUseAspLiteral = New System.Windows.Forms.RadioButton()
        Me.tpMFC = New System.Windows.Forms.TabPage()
        Me.cbMfcSatForOriginalLanguage = New System.Windows.Forms.CheckBox()
        Me.cbMfcPerLanguageRcFile = New System.Windows.Forms.CheckBox()
        Me.gcCppCLI = New System.Windows.Forms.GroupBox()
        Me.rbAsManaged = New System.Windows.Forms.RadioButton()
        Me.rbAsUnmanaged = New System.Windows.Forms.RadioButton()
        Me.cbMfcSatelliteDlls = New System.Windows.Forms.CheckBox()
        Me.tpWPF = New System.Windows.Forms.TabPage()
        Me.chkResxOriginalLang = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbGenerateMultiLangResx = New System.Windows.Forms.CheckBox()
        Me.gbSourceCodeOptions = New System.Windows.Forms.GroupBox()
        Me.optUseNamedResources = New System.Windows.Forms.RadioButton()
        Me.optUseMlString = New System.Windows.Forms.RadioButton()
        CType(Me.ClsProjectBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProjectTypes.SuspendLayout()
        Me.tpWindowsForms.SuspendLayout()
        Me.gbRuntimeSupport.SuspendLayout()
        Me.tpASP.SuspendLayout()
        Me.gbHtmlTextSupport.SuspendLayout()
        Me.tpMFC.SuspendLayout()
        Me.gcCppCLI.SuspendLayout()
        Me.gbSourceCodeOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbCommentPrefix
        '
        Me.tbCommentPrefix.Enabled = False
        Me.tbCommentPrefix.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tbCommentPrefix.Location = New System.Drawing.Point(8, 87)
        Me.tbCommentPrefix.Name = "tbCommentPrefix"
        Me.tbCommentPrefix.ReadOnly = True
        Me.tbCommentPrefix.Size = New System.Drawing.Size(22, 20)
        Me.tbCommentPrefix.TabIndex = 20
        Me.tbCommentPrefix.Text = "'"
        Me.tbCommentPrefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbMlHide
        '
        Me.tbMlHide.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ClsProjectBindingSource, "MlHideCommentString", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tbMlHide.Location = New System.Drawing.Point(28, 87)
        Me.tbMlHide.Name = "tbMlHide"
        Me.tbMlHide.Size = New System.Drawing.Size(300, 20)
        Me.tbMlHide.TabIndex = 19
        Me.tbMlHide.Text = "MLHIDE"
        '
        'ClsProjectBindingSource
        '
        Me.ClsProjectBindingSource.DataSource = GetType(MultiLang.clsProject)
        '
        'lblCommentTitle
        '
        Me.lblCommentTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCommentTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCommentTitle.Location = New System.Drawing.Point(8, 71)
        Me.lblCommentTitle.Name = "lblCommentTitle"
        Me.lblCommentTitle.Size = New System.Drawing.Size(458, 24)
        Me.lblCommentTitle.TabIndex = 18
        Me.lblCommentTitle.Text = "Comment for hidden lines"
        '
        'chkAlwaysScanControls
        '
        Me.chkAlwaysScanControls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAlwaysScanControls.Checked = True
        Me.chkAlwaysScanControls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysScanControls.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "AlwaysRescanControls", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAlwaysScanControls.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkAlwaysScanControls.Location = New System.Drawing.Point(8, 36)
        Me.chkAlwaysScanControls.Name = "chkAlwaysScanControls"
        Me.chkAlwaysScanControls.Size = New System.Drawing.Size(458, 24)
        Me.chkAlwaysScanControls.TabIndex = 17
        Me.chkAlwaysScanControls.Text = "Always rescan controls"
        '
        'chkAlwaysScanSourceCode
        '
        Me.chkAlwaysScanSourceCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAlwaysScanSourceCode.Checked = True
        Me.chkAlwaysScanSourceCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysScanSourceCode.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "AlwaysRescanSource", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAlwaysScanSourceCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkAlwaysScanSourceCode.Location = New System.Drawing.Point(8, 12)
        Me.chkAlwaysScanSourceCode.Name = "chkAlwaysScanSourceCode"
        Me.chkAlwaysScanSourceCode.Size = New System.Drawing.Size(458, 24)
        Me.chkAlwaysScanSourceCode.TabIndex = 16
        Me.chkAlwaysScanSourceCode.Text = "Always rescan source code"
        '
        'tcProjectTypes
        '
        Me.tcProjectTypes.Controls.Add(Me.tpWindowsForms)
        Me.tcProjectTypes.Controls.Add(Me.tpASP)
        Me.tcProjectTypes.Controls.Add(Me.tpMFC)
        Me.tcProjectTypes.Controls.Add(Me.tpWPF)
        Me.tcProjectTypes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tcProjectTypes.Location = New System.Drawing.Point(0, 256)
        Me.tcProjectTypes.Name = "tcProjectTypes"
        Me.tcProjectTypes.SelectedIndex = 0
        Me.tcProjectTypes.Size = New System.Drawing.Size(474, 207)
        Me.tcProjectTypes.TabIndex = 27
        '
        'tpWindowsForms
        '
        Me.tpWindowsForms.Controls.Add(Me.chkScanInitComp)
        Me.tpWindowsForms.Controls.Add(Me.gbRuntimeSupport)
        Me.tpWindowsForms.Location = New System.Drawing.Point(4, 22)
        Me.tpWindowsForms.Name = "tpWindowsForms"
        Me.tpWindowsForms.Padding = New System.Windows.Forms.Padding(3)
        Me.tpWindowsForms.Size = New System.Drawing.Size(466, 181)
        Me.tpWindowsForms.TabIndex = 0
        Me.tpWindowsForms.Text = "Windows Forms"
        Me.tpWindowsForms.UseVisualStyleBackColor = True
        '
        'chkScanInitComp
        '
        Me.chkScanInitComp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkScanInitComp.Checked = True
        Me.chkScanInitComp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkScanInitComp.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "ScanInitializeComponents", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkScanInitComp.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "WindowsForms", True))
        Me.chkScanInitComp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkScanInitComp.Location = New System.Drawing.Point(14, 84)
        Me.chkScanInitComp.Name = "chkScanInitComp"
        Me.chkScanInitComp.Size = New System.Drawing.Size(440, 24)
        Me.chkScanInitComp.TabIndex = 25
        Me.chkScanInitComp.Text = "Scan controls by scanning InitializeComponent()"
        '
        'gbRuntimeSupport
        '
        Me.gbRuntimeSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbRuntimeSupport.Controls.Add(Me.rbAlternative)
        Me.gbRuntimeSupport.Controls.Add(Me.rbNative)
        Me.gbRuntimeSupport.Location = New System.Drawing.Point(6, 6)
        Me.gbRuntimeSupport.Name = "gbRuntimeSupport"
        Me.gbRuntimeSupport.Size = New System.Drawing.Size(454, 72)
        Me.gbRuntimeSupport.TabIndex = 24
        Me.gbRuntimeSupport.TabStop = False
        Me.gbRuntimeSupport.Text = "Method of Runtime Support"
        '
        'rbAlternative
        '
        Me.rbAlternative.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbAlternative.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "AlternativeSupport", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rbAlternative.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "WindowsForms", True))
        Me.rbAlternative.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAlternative.Location = New System.Drawing.Point(8, 44)
        Me.rbAlternative.Name = "rbAlternative"
        Me.rbAlternative.Size = New System.Drawing.Size(440, 24)
        Me.rbAlternative.TabIndex = 1
        Me.rbAlternative.Text = "Alternative Support ( via ml_UpdateControls() )"
        '
        'rbNative
        '
        Me.rbNative.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbNative.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "NativeSupport", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rbNative.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "WindowsForms", True))
        Me.rbNative.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbNative.Location = New System.Drawing.Point(8, 20)
        Me.rbNative.Name = "rbNative"
        Me.rbNative.Size = New System.Drawing.Size(440, 24)
        Me.rbNative.TabIndex = 0
        Me.rbNative.Text = "Visual Studio Native Support ( via InitializeComponent() )"
        '
        'tpASP
        '
        Me.tpASP.Controls.Add(Me.gbHtmlTextSupport)
        Me.tpASP.Location = New System.Drawing.Point(4, 22)
        Me.tpASP.Name = "tpASP"
        Me.tpASP.Padding = New System.Windows.Forms.Padding(3)
        Me.tpASP.Size = New System.Drawing.Size(466, 181)
        Me.tpASP.TabIndex = 1
        Me.tpASP.Text = "ASP"
        Me.tpASP.UseVisualStyleBackColor = True
        '
        'gbHtmlTextSupport
        '
        Me.gbHtmlTextSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbHtmlTextSupport.Controls.Add(Me.rbHtmlTextUseGlobalResources)
        Me.gbHtmlTextSupport.Controls.Add(Me.rbHtmlTextUseAspLiteral)
        Me.gbHtmlTextSupport.Location = New System.Drawing.Point(6, 6)
        Me.gbHtmlTextSupport.Name = "gbHtmlTextSupport"
        Me.gbHtmlTextSupport.Size = New System.Drawing.Size(454, 72)
        Me.gbHtmlTextSupport.TabIndex = 0
        Me.gbHtmlTextSupport.TabStop = False
        Me.gbHtmlTextSupport.Text = "Method of translating HTML strings"
        '
        'rbHtmlTextUseGlobalResources
        '
        Me.rbHtmlTextUseGlobalResources.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbHtmlTextUseGlobalResources.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "HtmlTextUseGlobalResource", True))
        Me.rbHtmlTextUseGlobalResources.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "WebProject", True))
        Me.rbHtmlTextUseGlobalResources.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbHtmlTextUseGlobalResources.Location = New System.Drawing.Point(8, 44)
        Me.rbHtmlTextUseGlobalResources.Name = "rbHtmlTextUseGlobalResources"
        Me.rbHtmlTextUseGlobalResources.Size = New System.Drawing.Size(440, 24)
        Me.rbHtmlTextUseGlobalResources.TabIndex = 3
        Me.rbHtmlTextUseGlobalResources.Text = "Use <%= %> with global resource string"
        '
        'rbHtmlTextUseAspLiteral
        '
        Me.rbHtmlTextUseAspLiteral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbHtmlTextUseAspLiteral.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "HtmlTextUseAspLiteral", True))
        Me.rbHtmlTextUseAspLiteral.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "WebProject", True))
        Me.rbHtmlTextUseAspLiteral.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbHtmlTextUseAspLiteral.Location = New System.Drawing.Point(8, 20)
        Me.rbHtmlTextUseAspLiteral.Name = "rbHtmlTextUseAspLiteral"
        Me.rbHtmlTextUseAspLiteral.Size = New System.Drawing.Size(440, 24)
        Me.rbHtmlTextUseAspLiteral.TabIndex = 2
        Me.rbHtmlTextUseAspLiteral.Text = "Use ASP Literal control with local resource string"
        '
        'tpMFC
        '
        Me.tpMFC.Controls.Add(Me.cbMfcSatForOriginalLanguage)
        Me.tpMFC.Controls.Add(Me.cbMfcPerLanguageRcFile)
        Me.tpMFC.Controls.Add(Me.gcCppCLI)
        Me.tpMFC.Controls.Add(Me.cbMfcSatelliteDlls)
        Me.tpMFC.Location = New System.Drawing.Point(4, 22)
        Me.tpMFC.Name = "tpMFC"
        Me.tpMFC.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMFC.Size = New System.Drawing.Size(466, 181)
        Me.tpMFC.TabIndex = 2
        Me.tpMFC.Text = "C++"
        Me.tpMFC.UseVisualStyleBackColor = True
        '
        'cbMfcSatForOriginalLanguage
        '
        Me.cbMfcSatForOriginalLanguage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMfcSatForOriginalLanguage.Checked = True
        Me.cbMfcSatForOriginalLanguage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbMfcSatForOriginalLanguage.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "MfcSatForOriginalLang", True))
        Me.cbMfcSatForOriginalLanguage.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "MfcSatelliteDlls", True))
        Me.cbMfcSatForOriginalLanguage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbMfcSatForOriginalLanguage.Location = New System.Drawing.Point(14, 36)
        Me.cbMfcSatForOriginalLanguage.Name = "cbMfcSatForOriginalLanguage"
        Me.cbMfcSatForOriginalLanguage.Size = New System.Drawing.Size(440, 24)
        Me.cbMfcSatForOriginalLanguage.TabIndex = 29
        Me.cbMfcSatForOriginalLanguage.Text = "Generate satellite Dll for original language"
        '
        'cbMfcPerLanguageRcFile
        '
        Me.cbMfcPerLanguageRcFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMfcPerLanguageRcFile.Checked = True
        Me.cbMfcPerLanguageRcFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbMfcPerLanguageRcFile.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "MfcPerLanguageRcFile", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbMfcPerLanguageRcFile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbMfcPerLanguageRcFile.Location = New System.Drawing.Point(14, 64)
        Me.cbMfcPerLanguageRcFile.Name = "cbMfcPerLanguageRcFile"
        Me.cbMfcPerLanguageRcFile.Size = New System.Drawing.Size(440, 24)
        Me.cbMfcPerLanguageRcFile.TabIndex = 28
        Me.cbMfcPerLanguageRcFile.Text = "Use separate .rc file for each language"
        '
        'gcCppCLI
        '
        Me.gcCppCLI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcCppCLI.Controls.Add(Me.rbAsManaged)
        Me.gcCppCLI.Controls.Add(Me.rbAsUnmanaged)
        Me.gcCppCLI.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "CppCli", True))
        Me.gcCppCLI.Location = New System.Drawing.Point(6, 94)
        Me.gcCppCLI.Name = "gcCppCLI"
        Me.gcCppCLI.Size = New System.Drawing.Size(454, 81)
        Me.gcCppCLI.TabIndex = 27
        Me.gcCppCLI.TabStop = False
        Me.gcCppCLI.Text = "C++/CLI"
        '
        'rbAsManaged
        '
        Me.rbAsManaged.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbAsManaged.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "ManagedCode", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rbAsManaged.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "CppCli", True))
        Me.rbAsManaged.Location = New System.Drawing.Point(8, 44)
        Me.rbAsManaged.Name = "rbAsManaged"
        Me.rbAsManaged.Size = New System.Drawing.Size(440, 24)
        Me.rbAsManaged.TabIndex = 1
        Me.rbAsManaged.TabStop = True
        Me.rbAsManaged.Text = "Handle as managed (.NET) code"
        Me.rbAsManaged.UseVisualStyleBackColor = True
        '
        'rbAsUnmanaged
        '
        Me.rbAsUnmanaged.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbAsUnmanaged.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "NativeCode", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rbAsUnmanaged.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "CppCli", True))
        Me.rbAsUnmanaged.Location = New System.Drawing.Point(8, 20)
        Me.rbAsUnmanaged.Name = "rbAsUnmanaged"
        Me.rbAsUnmanaged.Size = New System.Drawing.Size(440, 24)
        Me.rbAsUnmanaged.TabIndex = 0
        Me.rbAsUnmanaged.TabStop = True
        Me.rbAsUnmanaged.Text = "Handle as unmanaged (native) code"
        Me.rbAsUnmanaged.UseVisualStyleBackColor = True
        '
        'cbMfcSatelliteDlls
        '
        Me.cbMfcSatelliteDlls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMfcSatelliteDlls.Checked = True
        Me.cbMfcSatelliteDlls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbMfcSatelliteDlls.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "MfcSatelliteDlls", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbMfcSatelliteDlls.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbMfcSatelliteDlls.Location = New System.Drawing.Point(14, 6)
        Me.cbMfcSatelliteDlls.Name = "cbMfcSatelliteDlls"
        Me.cbMfcSatelliteDlls.Size = New System.Drawing.Size(440, 24)
        Me.cbMfcSatelliteDlls.TabIndex = 26
        Me.cbMfcSatelliteDlls.Text = "Use Satellite Dlls"
        '
        'tpWPF
        '
        Me.tpWPF.Location = New System.Drawing.Point(4, 22)
        Me.tpWPF.Name = "tpWPF"
        Me.tpWPF.Padding = New System.Windows.Forms.Padding(3)
        Me.tpWPF.Size = New System.Drawing.Size(466, 181)
        Me.tpWPF.TabIndex = 3
        Me.tpWPF.Text = "WPF"
        Me.tpWPF.UseVisualStyleBackColor = True
        '
        'chkResxOriginalLang
        '
        Me.chkResxOriginalLang.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkResxOriginalLang.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "ResxForOriginalLang", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkResxOriginalLang.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "ResxForOriginalLangEnabled", True))
        Me.chkResxOriginalLang.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkResxOriginalLang.Location = New System.Drawing.Point(8, 117)
        Me.chkResxOriginalLang.Name = "chkResxOriginalLang"
        Me.chkResxOriginalLang.Size = New System.Drawing.Size(458, 24)
        Me.chkResxOriginalLang.TabIndex = 28
        Me.chkResxOriginalLang.Text = "Generate .resx files for original language"
        Me.ToolTip1.SetToolTip(Me.chkResxOriginalLang, "Generate language specific .resx files for the original language. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is not really necessary, because" &
                " the original language texts " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are stored in the language neutral .resx files.")
        '
        'cbGenerateMultiLangResx
        '
        Me.cbGenerateMultiLangResx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGenerateMultiLangResx.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "GenerateMultilangResx", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cbGenerateMultiLangResx.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "GenerateMultilangResxEnabled", True))
        Me.cbGenerateMultiLangResx.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbGenerateMultiLangResx.Location = New System.Drawing.Point(8, 141)
        Me.cbGenerateMultiLangResx.Name = "cbGenerateMultiLangResx"
        Me.cbGenerateMultiLangResx.Size = New System.Drawing.Size(458, 24)
        Me.cbGenerateMultiLangResx.TabIndex = 30
        Me.cbGenerateMultiLangResx.Text = "Generate MultiLang.resx"
        Me.ToolTip1.SetToolTip(Me.cbGenerateMultiLangResx, "Generate language specific .resx files for the original language. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is not really necessary, because" &
                " the original language texts " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are stored in the language neutral .resx files.")
        '
        'gbSourceCodeOptions
        '
        Me.gbSourceCodeOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSourceCodeOptions.Controls.Add(Me.optUseNamedResources)
        Me.gbSourceCodeOptions.Controls.Add(Me.optUseMlString)
        Me.gbSourceCodeOptions.Location = New System.Drawing.Point(0, 178)
        Me.gbSourceCodeOptions.Name = "gbSourceCodeOptions"
        Me.gbSourceCodeOptions.Size = New System.Drawing.Size(471, 72)
        Me.gbSourceCodeOptions.TabIndex = 29
        Me.gbSourceCodeOptions.TabStop = False
        Me.gbSourceCodeOptions.Text = "Source code options"
        '
        'optUseNamedResources
        '
        Me.optUseNamedResources.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "UseNamedResources", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.optUseNamedResources.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "UseNamedResourcesEnabled", True))
        Me.optUseNamedResources.Location = New System.Drawing.Point(8, 43)
        Me.optUseNamedResources.Name = "optUseNamedResources"
        Me.optUseNamedResources.Size = New System.Drawing.Size(450, 18)
        Me.optUseNamedResources.TabIndex = 3
        Me.optUseNamedResources.TabStop = True
        Me.optUseNamedResources.Text = "Use named resources"
        Me.optUseNamedResources.UseVisualStyleBackColor = True
        '
        'optUseMlString
        '
        Me.optUseMlString.Checked = True
        Me.optUseMlString.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ClsProjectBindingSource, "UseMlString", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.optUseMlString.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.ClsProjectBindingSource, "UseNamedResourcesEnabled", True))
        Me.optUseMlString.Location = New System.Drawing.Point(8, 19)
        Me.optUseMlString.Name = "optUseMlString"
        Me.optUseMlString.Size = New System.Drawing.Size(450, 18)
        Me.optUseMlString.TabIndex = 2
        Me.optUseMlString.TabStop = True
        Me.optUseMlString.Text = "Use ml_string()"
        Me.optUseMlString.UseVisualStyleBackColor = True
        '
        'ctlProjectProperties
        '
        Me.Controls.Add(Me.cbGenerateMultiLangResx)
        Me.Controls.Add(Me.gbSourceCodeOptions)
        Me.Controls.Add(Me.chkResxOriginalLang)
        Me.Controls.Add(Me.tcProjectTypes)
        Me.Controls.Add(Me.tbCommentPrefix)
        Me.Controls.Add(Me.tbMlHide)
        Me.Controls.Add(Me.lblCommentTitle)
        Me.Controls.Add(Me.chkAlwaysScanControls)
        Me.Controls.Add(Me.chkAlwaysScanSourceCode)
        Me.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Name = "ctlProjectProperties"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(474, 463)
        CType(Me.ClsProjectBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProjectTypes.ResumeLayout(False)
        Me.tpWindowsForms.ResumeLayout(False)
        Me.gbRuntimeSupport.ResumeLayout(False)
        Me.tpASP.ResumeLayout(False)
        Me.gbHtmlTextSupport.ResumeLayout(False)
        Me.tpMFC.ResumeLayout(False)
        Me.gcCppCLI.ResumeLayout(False)
        Me.gbSourceCodeOptions.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
