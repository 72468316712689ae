Partial Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlToolWindow))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ilToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.cboLangauges = New System.Windows.Forms.ComboBox
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboProjects = New System.Windows.Forms.ComboBox
        Me.tpControlsGrid = New System.Windows.Forms.TabPage
        Me.tgvControls = New TreeGridViewVirtual.TreeGridView
        Me.colHide = New MultiLang.clsDgvSunMoonStarsColumn
        Me.colName = New MultiLang.clsDgvMultiLangTreeColumn
        Me.colStringId = New MultiLang.clsDgvStringIdColumn
        Me.colFlagsControls = New MultiLang.clsDvgFlagIconsColumn
        Me.tpSourceGrid = New System.Windows.Forms.TabPage
        Me.tgvSource = New TreeGridViewVirtual.TreeGridView
        Me.colHideSource = New MultiLang.clsDgvSunMoonStarsColumn
        Me.colNameSource = New MultiLang.clsDgvMultiLangTreeColumn
        Me.colStringIDSource = New MultiLang.clsDgvStringIdColumn
        Me.colFlagsSource = New MultiLang.clsDvgFlagIconsColumn
        Me.tpAdditionalResources = New System.Windows.Forms.TabPage
        Me.tgvResources = New TreeGridViewVirtual.TreeGridView
        Me.colHideResource = New MultiLang.clsDgvSunMoonStarsColumn
        Me.colNameResource = New MultiLang.clsDgvMultiLangTreeColumn
        Me.colStringIDResource = New MultiLang.clsDgvStringIdColumn
        Me.colFlagsResource = New MultiLang.clsDvgFlagIconsColumn
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.cmGrids = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiTranslationStatus = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiOriginalText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiEdited = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiGlobalDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSpreadsheetImport = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiOnlineTranslation = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiImportedLocalization = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiOutOfDate = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiFallback = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.cmiUseBackgroundColours = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiUseStatusTooltip = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiTranslationStatusSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiLanguage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiRemoveLanguage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSetFontForLanguage = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiChangeLanguageIdentification = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiLanguageMicrosoftTranslator = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiLanguageGoogleTranslator = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiLanguageOriginal = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiLanguageAddToProject = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiLanguageGoToNextMissingTranslation = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiIsLangSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiCopyToCurrentText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiCopyFromCurrentText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiCopyFromResourceString = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiRemoveTranslation = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiDeleteResource = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiTranslationMemory = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiTranslationSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiSelectDifferentStringID = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSyncWithGlobalDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSelectedSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiRescanThisModule = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiAdvancedCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiGotoNextMissingTranslation = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiGotoNextOutOfDate = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiGotoNextLineBreakConflict = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiContextGotoSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiSelectAllNonHidden = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiHideAllNonSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiFilterUsingRegex = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiContextSourceOnlySep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiIgnoreThisComponent = New System.Windows.Forms.ToolStripMenuItem
        Me.cmCheckBox = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiCBSelectProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiCBDeselectProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiCBPropertySep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiCBSelectText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiCBDeselectText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiCBSourceOnlySep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiCBFilterRegEx = New System.Windows.Forms.ToolStripMenuItem
        Me.cmSunMoon = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiSMHideProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSMShowProperty = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSMPropertySep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiSMHideAllNonSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSMTextSep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiSMHideText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSMShowText = New System.Windows.Forms.ToolStripMenuItem
        Me.cmiSMSourceOnlySep = New System.Windows.Forms.ToolStripSeparator
        Me.cmiSMFilterRegEx = New System.Windows.Forms.ToolStripMenuItem
        Me.lblTip = New System.Windows.Forms.Label
        Me.Tabber = New MultiLang.FixedTabControl
        Me.spProgress = New MultiLang.SmoothProgress
        Me.panelTop = New System.Windows.Forms.Panel
        Me.WatchdogTimer = New System.Windows.Forms.Timer(Me.components)
        Me.bwTestMicrosoftTranslator = New System.ComponentModel.BackgroundWorker
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbRefreshMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmiFullRescanAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiFullRescanCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRescanControlsCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRescanSourceCodeCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRescanAdditionalResourcesCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiRescanCurrentComponent = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRescanSelectedComponents = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbAddLanguage = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRuntimeSupportMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmiStoreResourcesAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiStoreResourcesCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSupportForRuntimeLanguageSwitching = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAddLanguageSelectionFormOrControl = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiImportResources = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbExcelMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmiExcelExport = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiExceIImport = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOpenDocumentExport = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOpenDocumentImport = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbProjectProperties = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPlusMinusMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmiExpandAllItems = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCollapseAllItems = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiExpandOneLevel = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiExpandTwoLevels = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiExpandThreeLevels = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiExpandFourLevels = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiFlatListOrTreeStructure = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbGotoLine = New System.Windows.Forms.ToolStripButton
        Me.tsbHideHidden = New System.Windows.Forms.ToolStripButton
        Me.tsbColumnSizeMode = New System.Windows.Forms.ToolStripButton
        Me.tsbLanguageColummsMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsbWrapMode = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton
        Me.tsbSearchNext = New System.Windows.Forms.ToolStripButton
        Me.tsbSearchPrev = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbAdvancedCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbProperties = New System.Windows.Forms.ToolStripButton
        Me.tsbToolsMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmiFilterUsingRegularExpressions = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiViewGlobalDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSeperator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRemoveSupportAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRemoveUnusedStringIDsAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiLookInGdbAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSaveAllToGdbAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMicrosoftTranslatorAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGoogleTranslatorAllProjects = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSeperator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiRemoveSupportCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiRemoveUnusedStringIDsCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiCleanUpProjectDatabase = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMergeDuplicateStringIDs = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiLookInGdbCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSaveAllToGdbCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMicrosoftTranslatorCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGoogleTranslatorCurrentProject = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiImportExistingLocalization = New System.Windows.Forms.ToolStripMenuItem
        Me.tmsiSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiUpdateSupportedCultures = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbTestCommand = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiUpgradeASP_1p1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbHelpMenu = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiChangeLanguage = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiTutorialsDirectory = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOpenLogDirectory = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOpenLogFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiVisitSolritecCom = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSendFeedback = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiSendFeedbackWithLogFile = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbBackToNeutral = New System.Windows.Forms.ToolStripButton
        Me.bwTestGoogleTranslator = New System.ComponentModel.BackgroundWorker
        Me.tpControlsGrid.SuspendLayout()
        CType(Me.tgvControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSourceGrid.SuspendLayout()
        CType(Me.tgvSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAdditionalResources.SuspendLayout()
        CType(Me.tgvResources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmGrids.SuspendLayout()
        Me.cmCheckBox.SuspendLayout()
        Me.cmSunMoon.SuspendLayout()
        Me.Tabber.SuspendLayout()
        Me.panelTop.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ilToolbar
        '
        Me.ilToolbar.ImageStream = CType(resources.GetObject("ilToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilToolbar.TransparentColor = System.Drawing.Color.Silver
        Me.ilToolbar.Images.SetKeyName(0, "")
        Me.ilToolbar.Images.SetKeyName(1, "")
        Me.ilToolbar.Images.SetKeyName(2, "")
        Me.ilToolbar.Images.SetKeyName(3, "")
        Me.ilToolbar.Images.SetKeyName(4, "")
        Me.ilToolbar.Images.SetKeyName(5, "")
        Me.ilToolbar.Images.SetKeyName(6, "")
        Me.ilToolbar.Images.SetKeyName(7, "")
        Me.ilToolbar.Images.SetKeyName(8, "")
        Me.ilToolbar.Images.SetKeyName(9, "")
        Me.ilToolbar.Images.SetKeyName(10, "")
        Me.ilToolbar.Images.SetKeyName(11, "")
        Me.ilToolbar.Images.SetKeyName(12, "AddDialog.bmp")
        Me.ilToolbar.Images.SetKeyName(13, "")
        Me.ilToolbar.Images.SetKeyName(14, "")
        Me.ilToolbar.Images.SetKeyName(15, "")
        Me.ilToolbar.Images.SetKeyName(16, "")
        Me.ilToolbar.Images.SetKeyName(17, "")
        Me.ilToolbar.Images.SetKeyName(18, "")
        Me.ilToolbar.Images.SetKeyName(19, "")
        Me.ilToolbar.Images.SetKeyName(20, "")
        Me.ilToolbar.Images.SetKeyName(21, "")
        Me.ilToolbar.Images.SetKeyName(22, "")
        Me.ilToolbar.Images.SetKeyName(23, "")
        Me.ilToolbar.Images.SetKeyName(24, "")
        Me.ilToolbar.Images.SetKeyName(25, "")
        Me.ilToolbar.Images.SetKeyName(26, "")
        Me.ilToolbar.Images.SetKeyName(27, "")
        Me.ilToolbar.Images.SetKeyName(28, "")
        Me.ilToolbar.Images.SetKeyName(29, "")
        Me.ilToolbar.Images.SetKeyName(30, "")
        Me.ilToolbar.Images.SetKeyName(31, "")
        Me.ilToolbar.Images.SetKeyName(32, "Form_16_16_2005_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(33, "")
        Me.ilToolbar.Images.SetKeyName(34, "")
        Me.ilToolbar.Images.SetKeyName(35, "")
        Me.ilToolbar.Images.SetKeyName(36, "")
        Me.ilToolbar.Images.SetKeyName(37, "")
        Me.ilToolbar.Images.SetKeyName(38, "")
        Me.ilToolbar.Images.SetKeyName(39, "")
        Me.ilToolbar.Images.SetKeyName(40, "")
        Me.ilToolbar.Images.SetKeyName(41, "")
        Me.ilToolbar.Images.SetKeyName(42, "")
        Me.ilToolbar.Images.SetKeyName(43, "")
        Me.ilToolbar.Images.SetKeyName(44, "")
        Me.ilToolbar.Images.SetKeyName(45, "")
        Me.ilToolbar.Images.SetKeyName(46, "")
        Me.ilToolbar.Images.SetKeyName(47, "")
        Me.ilToolbar.Images.SetKeyName(48, "")
        Me.ilToolbar.Images.SetKeyName(49, "")
        Me.ilToolbar.Images.SetKeyName(50, "")
        Me.ilToolbar.Images.SetKeyName(51, "")
        Me.ilToolbar.Images.SetKeyName(52, "")
        Me.ilToolbar.Images.SetKeyName(53, "")
        Me.ilToolbar.Images.SetKeyName(54, "excelExport2.bmp")
        Me.ilToolbar.Images.SetKeyName(55, "excelImport2.bmp")
        Me.ilToolbar.Images.SetKeyName(56, "Cleanup16Colour.bmp")
        Me.ilToolbar.Images.SetKeyName(57, "RefreshSelected.bmp")
        Me.ilToolbar.Images.SetKeyName(58, "RefreshCurrent.bmp")
        Me.ilToolbar.Images.SetKeyName(59, "World_Grey.bmp")
        Me.ilToolbar.Images.SetKeyName(60, "fishing.bmp")
        Me.ilToolbar.Images.SetKeyName(61, "Squirrel.bmp")
        Me.ilToolbar.Images.SetKeyName(62, "webconfig_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(63, "filter.bmp")
        Me.ilToolbar.Images.SetKeyName(64, "HtmlPage_16_16_2005.bmp")
        Me.ilToolbar.Images.SetKeyName(65, "AddDialog3.bmp")
        Me.ilToolbar.Images.SetKeyName(66, "AddCombo3.bmp")
        Me.ilToolbar.Images.SetKeyName(67, "AddCombo.bmp")
        Me.ilToolbar.Images.SetKeyName(68, "AddSwitch.bmp")
        Me.ilToolbar.Images.SetKeyName(69, "RuntimeSupport.bmp")
        Me.ilToolbar.Images.SetKeyName(70, "Attrib.bmp")
        Me.ilToolbar.Images.SetKeyName(71, "Canvas.bmp")
        Me.ilToolbar.Images.SetKeyName(72, "OpenOfficeCalc.bmp")
        Me.ilToolbar.Images.SetKeyName(73, "ResourceResx.bmp")
        Me.ilToolbar.Images.SetKeyName(74, "XtraReport_16_16_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(75, "stars_16_16.bmp")
        Me.ilToolbar.Images.SetKeyName(76, "RcFileExport.bmp")
        Me.ilToolbar.Images.SetKeyName(77, "WrapText_Grey.bmp")
        Me.ilToolbar.Images.SetKeyName(78, "WrapText_Border.bmp")
        Me.ilToolbar.Images.SetKeyName(79, "WrapText_Conflict.bmp")
        Me.ilToolbar.Images.SetKeyName(80, "RcFileImport.bmp")
        Me.ilToolbar.Images.SetKeyName(81, "Control_16_16_2005_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(82, "WebControl_16_16_2005_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(83, "WebPage_16_16_2005_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(84, "MasterPage_16_16_2005_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(85, "Menu_16_16_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(86, "OpenFolder_16_16_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(87, "ClosedFolder_16_16_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(88, "UnChecked_16_16_Grey.bmp")
        Me.ilToolbar.Images.SetKeyName(89, "Checked_16_16_Grey.bmp")
        Me.ilToolbar.Images.SetKeyName(90, "Default_grey.bmp")
        Me.ilToolbar.Images.SetKeyName(91, "ColumnSizeMode.bmp")
        Me.ilToolbar.Images.SetKeyName(92, "sunset2.bmp")
        Me.ilToolbar.Images.SetKeyName(93, "NoEntry_16_16.bmp")
        Me.ilToolbar.Images.SetKeyName(94, "VisualStudio.bmp")
        Me.ilToolbar.Images.SetKeyName(95, "University.bmp")
        Me.ilToolbar.Images.SetKeyName(96, "wizard.bmp")
        Me.ilToolbar.Images.SetKeyName(97, "traffic_light.bmp")
        Me.ilToolbar.Images.SetKeyName(98, "speech_bubble_text.bmp")
        Me.ilToolbar.Images.SetKeyName(99, "WpfPage.bmp")
        Me.ilToolbar.Images.SetKeyName(100, "WpfUserControl.bmp")
        Me.ilToolbar.Images.SetKeyName(101, "WpfWindow.bmp")
        Me.ilToolbar.Images.SetKeyName(102, "WpfXmlFile.bmp")
        Me.ilToolbar.Images.SetKeyName(103, "UnChecked_Attribute.bmp")
        Me.ilToolbar.Images.SetKeyName(104, "Checked_Attribute.bmp")
        Me.ilToolbar.Images.SetKeyName(105, "Attribute2.bmp")
        Me.ilToolbar.Images.SetKeyName(106, "BingTranslator.gif")
        Me.ilToolbar.Images.SetKeyName(107, "google.gif")
        Me.ilToolbar.Images.SetKeyName(108, "CheckedDisabled.gif")
        '
        'cboLangauges
        '
        Me.cboLangauges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLangauges.Enabled = False
        Me.cboLangauges.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cboLangauges, "The_Toolbar.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cboLangauges, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me.cboLangauges, "")
        Me.cboLangauges.Location = New System.Drawing.Point(433, 14)
        Me.cboLangauges.Name = "cboLangauges"
        Me.HelpProvider1.SetShowHelp(Me.cboLangauges, True)
        Me.cboLangauges.Size = New System.Drawing.Size(181, 21)
        Me.cboLangauges.TabIndex = 0
        Me.TT.SetToolTip(Me.cboLangauges, "Language of the current Form or UserControl")
        '
        'cboProjects
        '
        Me.cboProjects.DropDownHeight = 1000
        Me.cboProjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProjects.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cboProjects, "The_Drop_Down_Project_List.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.cboProjects, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me.cboProjects, "")
        Me.cboProjects.IntegralHeight = False
        Me.cboProjects.Location = New System.Drawing.Point(3, 11)
        Me.cboProjects.MaxDropDownItems = 100
        Me.cboProjects.Name = "cboProjects"
        Me.HelpProvider1.SetShowHelp(Me.cboProjects, True)
        Me.cboProjects.Size = New System.Drawing.Size(170, 21)
        Me.cboProjects.Sorted = True
        Me.cboProjects.TabIndex = 5
        Me.TT.SetToolTip(Me.cboProjects, "Curent Project")
        '
        'tpControlsGrid
        '
        Me.tpControlsGrid.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tpControlsGrid.Controls.Add(Me.tgvControls)
        Me.tpControlsGrid.Location = New System.Drawing.Point(4, 4)
        Me.tpControlsGrid.Name = "tpControlsGrid"
        Me.tpControlsGrid.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.HelpProvider1.SetShowHelp(Me.tpControlsGrid, True)
        Me.tpControlsGrid.Size = New System.Drawing.Size(716, 340)
        Me.tpControlsGrid.TabIndex = 0
        Me.tpControlsGrid.Text = "Controls"
        Me.TT.SetToolTip(Me.tpControlsGrid, "This tab shows properties of controls on a Form, UserControl, Web page or WPF win" & _
                "dow")
        Me.tpControlsGrid.UseVisualStyleBackColor = True
        '
        'tgvControls
        '
        Me.tgvControls.AllowUserToAddRows = False
        Me.tgvControls.AllowUserToDeleteRows = False
        Me.tgvControls.AllowUserToOrderColumns = True
        Me.tgvControls.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.tgvControls.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.tgvControls.BackgroundColor = System.Drawing.SystemColors.Window
        Me.tgvControls.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tgvControls.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.tgvControls.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHide, Me.colName, Me.colStringId, Me.colFlagsControls})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgvControls.DefaultCellStyle = DataGridViewCellStyle6
        Me.tgvControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgvControls.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgvControls.ImageList = Me.ilToolbar
        Me.tgvControls.Location = New System.Drawing.Point(0, 0)
        Me.tgvControls.Margin = New System.Windows.Forms.Padding(0)
        Me.tgvControls.Name = "tgvControls"
        Me.tgvControls.RowHeadersVisible = False
        Me.tgvControls.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.tgvControls, True)
        Me.tgvControls.ShowHiddenNodes = False
        Me.tgvControls.Size = New System.Drawing.Size(716, 338)
        Me.tgvControls.TabIndex = 0
        '
        'colHide
        '
        Me.colHide.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colHide.DefaultCellStyle = DataGridViewCellStyle1
        Me.colHide.FillWeight = 21.3198!
        Me.colHide.HeaderText = ""
        Me.colHide.MinimumWidth = 21
        Me.colHide.Name = "colHide"
        Me.colHide.ReadOnly = True
        Me.colHide.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHide.ToolTipText = "Use this column to hide individual texts"
        Me.colHide.Width = 21
        '
        'colName
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colName.DefaultCellStyle = DataGridViewCellStyle2
        Me.colName.DefaultNodeImage = Nothing
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colName.ToolTipText = "Name of the component, control or property"
        '
        'colStringId
        '
        Me.colStringId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colStringId.DefaultCellStyle = DataGridViewCellStyle3
        Me.colStringId.HeaderText = "ID"
        Me.colStringId.MinimumWidth = 25
        Me.colStringId.Name = "colStringId"
        Me.colStringId.ReadOnly = True
        Me.colStringId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStringId.ToolTipText = "String ID number used to identify this text"
        Me.colStringId.Width = 25
        '
        'colFlagsControls
        '
        Me.colFlagsControls.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colFlagsControls.HeaderText = ""
        Me.colFlagsControls.MinimumWidth = 21
        Me.colFlagsControls.Name = "colFlagsControls"
        Me.colFlagsControls.ReadOnly = True
        Me.colFlagsControls.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colFlagsControls.ToolTipText = "Additional attributes of the text"
        Me.colFlagsControls.Width = 21
        '
        'tpSourceGrid
        '
        Me.tpSourceGrid.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tpSourceGrid.Controls.Add(Me.tgvSource)
        Me.tpSourceGrid.Location = New System.Drawing.Point(4, 4)
        Me.tpSourceGrid.Name = "tpSourceGrid"
        Me.tpSourceGrid.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.HelpProvider1.SetShowHelp(Me.tpSourceGrid, True)
        Me.tpSourceGrid.Size = New System.Drawing.Size(716, 340)
        Me.tpSourceGrid.TabIndex = 1
        Me.tpSourceGrid.Text = "Source Code"
        Me.TT.SetToolTip(Me.tpSourceGrid, "This tab shows text strings in the source code")
        Me.tpSourceGrid.UseVisualStyleBackColor = True
        '
        'tgvSource
        '
        Me.tgvSource.AllowUserToAddRows = False
        Me.tgvSource.AllowUserToDeleteRows = False
        Me.tgvSource.AllowUserToOrderColumns = True
        Me.tgvSource.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.tgvSource.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.tgvSource.BackgroundColor = System.Drawing.SystemColors.Window
        Me.tgvSource.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tgvSource.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.tgvSource.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHideSource, Me.colNameSource, Me.colStringIDSource, Me.colFlagsSource})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgvSource.DefaultCellStyle = DataGridViewCellStyle7
        Me.tgvSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgvSource.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgvSource.ImageList = Me.ilToolbar
        Me.tgvSource.Location = New System.Drawing.Point(0, 0)
        Me.tgvSource.Margin = New System.Windows.Forms.Padding(0)
        Me.tgvSource.Name = "tgvSource"
        Me.tgvSource.RowHeadersVisible = False
        Me.tgvSource.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.tgvSource, True)
        Me.tgvSource.ShowHiddenNodes = False
        Me.tgvSource.Size = New System.Drawing.Size(716, 338)
        Me.tgvSource.TabIndex = 1
        '
        'colHideSource
        '
        Me.colHideSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colHideSource.DefaultCellStyle = DataGridViewCellStyle4
        Me.colHideSource.HeaderText = ""
        Me.colHideSource.MinimumWidth = 21
        Me.colHideSource.Name = "colHideSource"
        Me.colHideSource.ReadOnly = True
        Me.colHideSource.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHideSource.ToolTipText = "Use this column to hide individual texts"
        Me.colHideSource.Width = 21
        '
        'colNameSource
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colNameSource.DefaultCellStyle = DataGridViewCellStyle5
        Me.colNameSource.DefaultNodeImage = Nothing
        Me.colNameSource.HeaderText = "Module / Line / Column"
        Me.colNameSource.Name = "colNameSource"
        Me.colNameSource.ReadOnly = True
        Me.colNameSource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNameSource.ToolTipText = "Name of the component or the location of a text within the component."
        '
        'colStringIDSource
        '
        Me.colStringIDSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colStringIDSource.DefaultCellStyle = DataGridViewCellStyle8
        Me.colStringIDSource.HeaderText = "ID"
        Me.colStringIDSource.MinimumWidth = 25
        Me.colStringIDSource.Name = "colStringIDSource"
        Me.colStringIDSource.ReadOnly = True
        Me.colStringIDSource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStringIDSource.ToolTipText = "String ID number used to identify this text"
        Me.colStringIDSource.Width = 25
        '
        'colFlagsSource
        '
        Me.colFlagsSource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colFlagsSource.HeaderText = ""
        Me.colFlagsSource.MinimumWidth = 21
        Me.colFlagsSource.Name = "colFlagsSource"
        Me.colFlagsSource.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colFlagsSource.ToolTipText = "Additional attributes of the text"
        Me.colFlagsSource.Width = 21
        '
        'tpAdditionalResources
        '
        Me.tpAdditionalResources.Controls.Add(Me.tgvResources)
        Me.tpAdditionalResources.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tpAdditionalResources.Location = New System.Drawing.Point(4, 4)
        Me.tpAdditionalResources.Name = "tpAdditionalResources"
        Me.HelpProvider1.SetShowHelp(Me.tpAdditionalResources, True)
        Me.tpAdditionalResources.Size = New System.Drawing.Size(716, 340)
        Me.tpAdditionalResources.TabIndex = 2
        Me.tpAdditionalResources.Text = "Resources"
        Me.TT.SetToolTip(Me.tpAdditionalResources, "This tab shows additional resources (not created by the Add-In)")
        Me.tpAdditionalResources.UseVisualStyleBackColor = True
        '
        'tgvResources
        '
        Me.tgvResources.AllowUserToAddRows = False
        Me.tgvResources.AllowUserToDeleteRows = False
        Me.tgvResources.AllowUserToOrderColumns = True
        Me.tgvResources.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.tgvResources.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.tgvResources.BackgroundColor = System.Drawing.SystemColors.Window
        Me.tgvResources.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tgvResources.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.tgvResources.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHideResource, Me.colNameResource, Me.colStringIDResource, Me.colFlagsResource})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.tgvResources.DefaultCellStyle = DataGridViewCellStyle9
        Me.tgvResources.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tgvResources.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.tgvResources.ImageList = Me.ilToolbar
        Me.tgvResources.Location = New System.Drawing.Point(0, 0)
        Me.tgvResources.Margin = New System.Windows.Forms.Padding(0)
        Me.tgvResources.Name = "tgvResources"
        Me.tgvResources.RowHeadersVisible = False
        Me.tgvResources.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.tgvResources, True)
        Me.tgvResources.ShowHiddenNodes = False
        Me.tgvResources.Size = New System.Drawing.Size(716, 340)
        Me.tgvResources.TabIndex = 1
        '
        'colHideResource
        '
        Me.colHideResource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colHideResource.FillWeight = 1.281475!
        Me.colHideResource.HeaderText = ""
        Me.colHideResource.MinimumWidth = 21
        Me.colHideResource.Name = "colHideResource"
        Me.colHideResource.ReadOnly = True
        Me.colHideResource.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHideResource.ToolTipText = "Use this column to hide individual texts"
        Me.colHideResource.Width = 21
        '
        'colNameResource
        '
        Me.colNameResource.DefaultNodeImage = Nothing
        Me.colNameResource.HeaderText = "Name"
        Me.colNameResource.Name = "colNameResource"
        Me.colNameResource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNameResource.ToolTipText = "Name of the resource"
        '
        'colStringIDResource
        '
        Me.colStringIDResource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colStringIDResource.FillWeight = 22.77643!
        Me.colStringIDResource.HeaderText = "ID"
        Me.colStringIDResource.MinimumWidth = 25
        Me.colStringIDResource.Name = "colStringIDResource"
        Me.colStringIDResource.ReadOnly = True
        Me.colStringIDResource.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStringIDResource.ToolTipText = "String ID number used to identify this text"
        Me.colStringIDResource.Width = 25
        '
        'colFlagsResource
        '
        Me.colFlagsResource.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colFlagsResource.FillWeight = 24.25675!
        Me.colFlagsResource.HeaderText = ""
        Me.colFlagsResource.MinimumWidth = 21
        Me.colFlagsResource.Name = "colFlagsResource"
        Me.colFlagsResource.ReadOnly = True
        Me.colFlagsResource.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colFlagsResource.ToolTipText = "Additional attributes of the text"
        Me.colFlagsResource.Width = 21
        '
        'cmGrids
        '
        Me.cmGrids.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiTranslationStatus, Me.cmiTranslationStatusSep, Me.cmiLanguage, Me.cmiIsLangSep, Me.cmiCopyToCurrentText, Me.cmiCopyFromCurrentText, Me.cmiCopyFromResourceString, Me.cmiRemoveTranslation, Me.cmiDeleteResource, Me.cmiTranslationMemory, Me.cmiTranslationSep, Me.cmiSelectDifferentStringID, Me.cmiSyncWithGlobalDatabase, Me.cmiSelectedSep, Me.cmiRescanThisModule, Me.cmiAdvancedCopy, Me.cmiGotoNextMissingTranslation, Me.cmiGotoNextOutOfDate, Me.cmiGotoNextLineBreakConflict, Me.cmiContextGotoSep, Me.cmiSelectAllNonHidden, Me.cmiHideAllNonSelected, Me.cmiFilterUsingRegex, Me.cmiContextSourceOnlySep, Me.cmiIgnoreThisComponent})
        Me.cmGrids.Name = "cmControlsLangNonSelected"
        Me.HelpProvider1.SetShowHelp(Me.cmGrids, True)
        Me.cmGrids.Size = New System.Drawing.Size(318, 458)
        '
        'cmiTranslationStatus
        '
        Me.cmiTranslationStatus.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiOriginalText, Me.cmiEdited, Me.cmiGlobalDatabase, Me.cmiSpreadsheetImport, Me.cmiOnlineTranslation, Me.cmiImportedLocalization, Me.cmiOutOfDate, Me.cmiFallback, Me.ToolStripSeparator2, Me.cmiUseBackgroundColours, Me.cmiUseStatusTooltip})
        Me.cmiTranslationStatus.Image = My.Resources.Resources.traffic_light
        Me.cmiTranslationStatus.Name = "cmiTranslationStatus"
        Me.cmiTranslationStatus.Size = New System.Drawing.Size(317, 22)
        Me.cmiTranslationStatus.Text = "Translation status"
        '
        'cmiOriginalText
        '
        Me.cmiOriginalText.Name = "cmiOriginalText"
        Me.cmiOriginalText.Size = New System.Drawing.Size(202, 22)
        Me.cmiOriginalText.Text = "Original text"
        '
        'cmiEdited
        '
        Me.cmiEdited.Name = "cmiEdited"
        Me.cmiEdited.Size = New System.Drawing.Size(202, 22)
        Me.cmiEdited.Text = "Edited"
        '
        'cmiGlobalDatabase
        '
        Me.cmiGlobalDatabase.Name = "cmiGlobalDatabase"
        Me.cmiGlobalDatabase.Size = New System.Drawing.Size(202, 22)
        Me.cmiGlobalDatabase.Text = "Global database"
        '
        'cmiSpreadsheetImport
        '
        Me.cmiSpreadsheetImport.Name = "cmiSpreadsheetImport"
        Me.cmiSpreadsheetImport.Size = New System.Drawing.Size(202, 22)
        Me.cmiSpreadsheetImport.Text = "Spreadsheet import"
        '
        'cmiOnlineTranslation
        '
        Me.cmiOnlineTranslation.Name = "cmiOnlineTranslation"
        Me.cmiOnlineTranslation.Size = New System.Drawing.Size(202, 22)
        Me.cmiOnlineTranslation.Text = "Online translation"
        '
        'cmiImportedLocalization
        '
        Me.cmiImportedLocalization.Name = "cmiImportedLocalization"
        Me.cmiImportedLocalization.Size = New System.Drawing.Size(202, 22)
        Me.cmiImportedLocalization.Text = "Imported localization"
        '
        'cmiOutOfDate
        '
        Me.cmiOutOfDate.Name = "cmiOutOfDate"
        Me.cmiOutOfDate.Size = New System.Drawing.Size(202, 22)
        Me.cmiOutOfDate.Text = "Out of date"
        '
        'cmiFallback
        '
        Me.cmiFallback.Name = "cmiFallback"
        Me.cmiFallback.Size = New System.Drawing.Size(202, 22)
        Me.cmiFallback.Text = "Fallback"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(199, 6)
        '
        'cmiUseBackgroundColours
        '
        Me.cmiUseBackgroundColours.Name = "cmiUseBackgroundColours"
        Me.cmiUseBackgroundColours.Size = New System.Drawing.Size(202, 22)
        Me.cmiUseBackgroundColours.Text = "Use background colours"
        Me.cmiUseBackgroundColours.ToolTipText = "Indicate the translation status with the background colour."
        '
        'cmiUseStatusTooltip
        '
        Me.cmiUseStatusTooltip.Name = "cmiUseStatusTooltip"
        Me.cmiUseStatusTooltip.Size = New System.Drawing.Size(202, 22)
        Me.cmiUseStatusTooltip.Text = "Show status as tooltip"
        Me.cmiUseStatusTooltip.ToolTipText = "If selected:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- The tooltip on a cell shows the translation status." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If not selected:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- If the cell text is truncated of wrapped around," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  then the complete text is shown as a tooltip."
        '
        'cmiTranslationStatusSep
        '
        Me.cmiTranslationStatusSep.Name = "cmiTranslationStatusSep"
        Me.cmiTranslationStatusSep.Size = New System.Drawing.Size(314, 6)
        '
        'cmiLanguage
        '
        Me.cmiLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiRemoveLanguage, Me.cmiSetFontForLanguage, Me.cmiChangeLanguageIdentification, Me.cmiLanguageMicrosoftTranslator, Me.cmiLanguageGoogleTranslator, Me.cmiLanguageOriginal, Me.cmiLanguageAddToProject, Me.cmiLanguageGoToNextMissingTranslation})
        Me.cmiLanguage.Image = My.Resources.Resources.speech_bubble_text
        Me.cmiLanguage.Name = "cmiLanguage"
        Me.cmiLanguage.Size = New System.Drawing.Size(317, 22)
        Me.cmiLanguage.Text = "Language"
        '
        'cmiRemoveLanguage
        '
        Me.cmiRemoveLanguage.Image = My.Resources.Resources.RemoveLanguage
        Me.cmiRemoveLanguage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiRemoveLanguage.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiRemoveLanguage.Name = "cmiRemoveLanguage"
        Me.cmiRemoveLanguage.Size = New System.Drawing.Size(243, 22)
        Me.cmiRemoveLanguage.Text = "Remove Language"
        '
        'cmiSetFontForLanguage
        '
        Me.cmiSetFontForLanguage.Image = My.Resources.Resources.Font
        Me.cmiSetFontForLanguage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiSetFontForLanguage.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSetFontForLanguage.Name = "cmiSetFontForLanguage"
        Me.cmiSetFontForLanguage.Size = New System.Drawing.Size(243, 22)
        Me.cmiSetFontForLanguage.Text = "Set Font for Language"
        '
        'cmiChangeLanguageIdentification
        '
        Me.cmiChangeLanguageIdentification.Image = My.Resources.Resources.ChangeLanguage
        Me.cmiChangeLanguageIdentification.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiChangeLanguageIdentification.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiChangeLanguageIdentification.Name = "cmiChangeLanguageIdentification"
        Me.cmiChangeLanguageIdentification.Size = New System.Drawing.Size(243, 22)
        Me.cmiChangeLanguageIdentification.Text = "Change Language Identification"
        '
        'cmiLanguageMicrosoftTranslator
        '
        Me.cmiLanguageMicrosoftTranslator.Image = My.Resources.Resources.BingTranslator
        Me.cmiLanguageMicrosoftTranslator.Name = "cmiLanguageMicrosoftTranslator"
        Me.cmiLanguageMicrosoftTranslator.Size = New System.Drawing.Size(243, 22)
        Me.cmiLanguageMicrosoftTranslator.Text = "Microsoft Translator (online)"
        '
        'cmiLanguageGoogleTranslator
        '
        Me.cmiLanguageGoogleTranslator.Image = My.Resources.Resources.google
        Me.cmiLanguageGoogleTranslator.Name = "cmiLanguageGoogleTranslator"
        Me.cmiLanguageGoogleTranslator.Size = New System.Drawing.Size(243, 22)
        Me.cmiLanguageGoogleTranslator.Text = "Google Translator (online)"
        '
        'cmiLanguageOriginal
        '
        Me.cmiLanguageOriginal.Name = "cmiLanguageOriginal"
        Me.cmiLanguageOriginal.Size = New System.Drawing.Size(243, 22)
        Me.cmiLanguageOriginal.Text = "Original language of project"
        '
        'cmiLanguageAddToProject
        '
        Me.cmiLanguageAddToProject.Image = My.Resources.Resources.AddLanguage
        Me.cmiLanguageAddToProject.Name = "cmiLanguageAddToProject"
        Me.cmiLanguageAddToProject.Size = New System.Drawing.Size(243, 22)
        Me.cmiLanguageAddToProject.Text = "Add language to project"
        '
        'cmiLanguageGoToNextMissingTranslation
        '
        Me.cmiLanguageGoToNextMissingTranslation.Image = My.Resources.Resources.Down_16_16
        Me.cmiLanguageGoToNextMissingTranslation.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiLanguageGoToNextMissingTranslation.Name = "cmiLanguageGoToNextMissingTranslation"
        Me.cmiLanguageGoToNextMissingTranslation.Size = New System.Drawing.Size(243, 22)
        Me.cmiLanguageGoToNextMissingTranslation.Text = "Go to next missing translation"
        '
        'cmiIsLangSep
        '
        Me.cmiIsLangSep.Name = "cmiIsLangSep"
        Me.cmiIsLangSep.Size = New System.Drawing.Size(314, 6)
        '
        'cmiCopyToCurrentText
        '
        Me.cmiCopyToCurrentText.Image = My.Resources.Resources.CopyFromCurrent
        Me.cmiCopyToCurrentText.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiCopyToCurrentText.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCopyToCurrentText.Name = "cmiCopyToCurrentText"
        Me.cmiCopyToCurrentText.Size = New System.Drawing.Size(317, 22)
        Me.cmiCopyToCurrentText.Text = "Copy TO current text"
        '
        'cmiCopyFromCurrentText
        '
        Me.cmiCopyFromCurrentText.Image = My.Resources.Resources.CopyToCurrent
        Me.cmiCopyFromCurrentText.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiCopyFromCurrentText.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCopyFromCurrentText.Name = "cmiCopyFromCurrentText"
        Me.cmiCopyFromCurrentText.Size = New System.Drawing.Size(317, 22)
        Me.cmiCopyFromCurrentText.Text = "Copy FROM current text"
        '
        'cmiCopyFromResourceString
        '
        Me.cmiCopyFromResourceString.Image = My.Resources.Resources.Resource
        Me.cmiCopyFromResourceString.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiCopyFromResourceString.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCopyFromResourceString.Name = "cmiCopyFromResourceString"
        Me.cmiCopyFromResourceString.Size = New System.Drawing.Size(317, 22)
        Me.cmiCopyFromResourceString.Text = "Copy FROM Resource String"
        '
        'cmiRemoveTranslation
        '
        Me.cmiRemoveTranslation.Image = My.Resources.Resources.RemoveTrans
        Me.cmiRemoveTranslation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiRemoveTranslation.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiRemoveTranslation.Name = "cmiRemoveTranslation"
        Me.cmiRemoveTranslation.Size = New System.Drawing.Size(317, 22)
        Me.cmiRemoveTranslation.Text = "Remove translation"
        '
        'cmiDeleteResource
        '
        Me.cmiDeleteResource.Image = My.Resources.Resources.redcross
        Me.cmiDeleteResource.Name = "cmiDeleteResource"
        Me.cmiDeleteResource.Size = New System.Drawing.Size(317, 22)
        Me.cmiDeleteResource.Text = "Delete resource"
        '
        'cmiTranslationMemory
        '
        Me.cmiTranslationMemory.Image = My.Resources.Resources.fishing
        Me.cmiTranslationMemory.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiTranslationMemory.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiTranslationMemory.Name = "cmiTranslationMemory"
        Me.cmiTranslationMemory.Size = New System.Drawing.Size(317, 22)
        Me.cmiTranslationMemory.Text = "Translation Memory (F3 or F12 during edit)"
        '
        'cmiTranslationSep
        '
        Me.cmiTranslationSep.Name = "cmiTranslationSep"
        Me.cmiTranslationSep.Size = New System.Drawing.Size(314, 6)
        '
        'cmiSelectDifferentStringID
        '
        Me.cmiSelectDifferentStringID.Image = My.Resources.Resources.StringId
        Me.cmiSelectDifferentStringID.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiSelectDifferentStringID.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSelectDifferentStringID.Name = "cmiSelectDifferentStringID"
        Me.cmiSelectDifferentStringID.Size = New System.Drawing.Size(317, 22)
        Me.cmiSelectDifferentStringID.Text = "Select a different string ID"
        '
        'cmiSyncWithGlobalDatabase
        '
        Me.cmiSyncWithGlobalDatabase.Image = My.Resources.Resources.World_Grey
        Me.cmiSyncWithGlobalDatabase.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiSyncWithGlobalDatabase.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSyncWithGlobalDatabase.Name = "cmiSyncWithGlobalDatabase"
        Me.cmiSyncWithGlobalDatabase.Size = New System.Drawing.Size(317, 22)
        Me.cmiSyncWithGlobalDatabase.Text = "Synchronise with Global DB"
        '
        'cmiSelectedSep
        '
        Me.cmiSelectedSep.Name = "cmiSelectedSep"
        Me.cmiSelectedSep.Size = New System.Drawing.Size(314, 6)
        '
        'cmiRescanThisModule
        '
        Me.cmiRescanThisModule.Image = My.Resources.Resources.Refresh
        Me.cmiRescanThisModule.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiRescanThisModule.Name = "cmiRescanThisModule"
        Me.cmiRescanThisModule.Size = New System.Drawing.Size(317, 22)
        Me.cmiRescanThisModule.Text = "Rescan this module"
        '
        'cmiAdvancedCopy
        '
        Me.cmiAdvancedCopy.Image = CType(resources.GetObject("cmiAdvancedCopy.Image"), System.Drawing.Image)
        Me.cmiAdvancedCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiAdvancedCopy.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiAdvancedCopy.Name = "cmiAdvancedCopy"
        Me.cmiAdvancedCopy.Size = New System.Drawing.Size(317, 22)
        Me.cmiAdvancedCopy.Text = "Advanced Copy"
        '
        'cmiGotoNextMissingTranslation
        '
        Me.cmiGotoNextMissingTranslation.Image = My.Resources.Resources.Down_16_16
        Me.cmiGotoNextMissingTranslation.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiGotoNextMissingTranslation.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiGotoNextMissingTranslation.Name = "cmiGotoNextMissingTranslation"
        Me.cmiGotoNextMissingTranslation.Size = New System.Drawing.Size(317, 22)
        Me.cmiGotoNextMissingTranslation.Text = "Go to next missing translation"
        '
        'cmiGotoNextOutOfDate
        '
        Me.cmiGotoNextOutOfDate.Image = My.Resources.Resources.Down_16_16
        Me.cmiGotoNextOutOfDate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiGotoNextOutOfDate.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiGotoNextOutOfDate.Name = "cmiGotoNextOutOfDate"
        Me.cmiGotoNextOutOfDate.Size = New System.Drawing.Size(317, 22)
        Me.cmiGotoNextOutOfDate.Text = "Go to next 'out of date' translation"
        '
        'cmiGotoNextLineBreakConflict
        '
        Me.cmiGotoNextLineBreakConflict.Image = My.Resources.Resources.WrapText_Conflict
        Me.cmiGotoNextLineBreakConflict.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmiGotoNextLineBreakConflict.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiGotoNextLineBreakConflict.Name = "cmiGotoNextLineBreakConflict"
        Me.cmiGotoNextLineBreakConflict.Size = New System.Drawing.Size(317, 22)
        Me.cmiGotoNextLineBreakConflict.Text = "Go to next line-break conflict"
        '
        'cmiContextGotoSep
        '
        Me.cmiContextGotoSep.Name = "cmiContextGotoSep"
        Me.cmiContextGotoSep.Size = New System.Drawing.Size(314, 6)
        '
        'cmiSelectAllNonHidden
        '
        Me.cmiSelectAllNonHidden.Image = My.Resources.Resources.sun_checked
        Me.cmiSelectAllNonHidden.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSelectAllNonHidden.Name = "cmiSelectAllNonHidden"
        Me.cmiSelectAllNonHidden.Size = New System.Drawing.Size(317, 22)
        Me.cmiSelectAllNonHidden.Text = "Select all non-hidden strings"
        '
        'cmiHideAllNonSelected
        '
        Me.cmiHideAllNonSelected.Image = My.Resources.Resources.moon_16_16_unchecked
        Me.cmiHideAllNonSelected.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiHideAllNonSelected.Name = "cmiHideAllNonSelected"
        Me.cmiHideAllNonSelected.Size = New System.Drawing.Size(317, 22)
        Me.cmiHideAllNonSelected.Text = "Hide all non-selected strings"
        '
        'cmiFilterUsingRegex
        '
        Me.cmiFilterUsingRegex.Image = My.Resources.Resources.filter
        Me.cmiFilterUsingRegex.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiFilterUsingRegex.Name = "cmiFilterUsingRegex"
        Me.cmiFilterUsingRegex.Size = New System.Drawing.Size(317, 22)
        Me.cmiFilterUsingRegex.Text = "Filter using regular expressions"
        '
        'cmiContextSourceOnlySep
        '
        Me.cmiContextSourceOnlySep.Name = "cmiContextSourceOnlySep"
        Me.cmiContextSourceOnlySep.Size = New System.Drawing.Size(314, 6)
        '
        'cmiIgnoreThisComponent
        '
        Me.cmiIgnoreThisComponent.Image = My.Resources.Resources.NoEntry_16_16
        Me.cmiIgnoreThisComponent.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiIgnoreThisComponent.Name = "cmiIgnoreThisComponent"
        Me.cmiIgnoreThisComponent.Size = New System.Drawing.Size(317, 22)
        Me.cmiIgnoreThisComponent.Text = "Ignore this component (Control+Shift+Space)"
        '
        'cmCheckBox
        '
        Me.cmCheckBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiCBSelectProperty, Me.cmiCBDeselectProperty, Me.cmiCBPropertySep, Me.cmiCBSelectText, Me.cmiCBDeselectText, Me.cmiCBSourceOnlySep, Me.cmiCBFilterRegEx})
        Me.cmCheckBox.Name = "cmControlsCheckBox"
        Me.HelpProvider1.SetShowHelp(Me.cmCheckBox, True)
        Me.cmCheckBox.Size = New System.Drawing.Size(252, 126)
        '
        'cmiCBSelectProperty
        '
        Me.cmiCBSelectProperty.Image = My.Resources.Resources.Checked_16_16_Grey
        Me.cmiCBSelectProperty.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCBSelectProperty.Name = "cmiCBSelectProperty"
        Me.cmiCBSelectProperty.Size = New System.Drawing.Size(251, 22)
        Me.cmiCBSelectProperty.Text = "Select this property everywhere"
        '
        'cmiCBDeselectProperty
        '
        Me.cmiCBDeselectProperty.Image = My.Resources.Resources.UnChecked_16_16_Grey
        Me.cmiCBDeselectProperty.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCBDeselectProperty.Name = "cmiCBDeselectProperty"
        Me.cmiCBDeselectProperty.Size = New System.Drawing.Size(251, 22)
        Me.cmiCBDeselectProperty.Text = "Deselect this property everywhere"
        '
        'cmiCBPropertySep
        '
        Me.cmiCBPropertySep.Name = "cmiCBPropertySep"
        Me.cmiCBPropertySep.Size = New System.Drawing.Size(248, 6)
        '
        'cmiCBSelectText
        '
        Me.cmiCBSelectText.Image = My.Resources.Resources.Checked_16_16_Grey
        Me.cmiCBSelectText.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCBSelectText.Name = "cmiCBSelectText"
        Me.cmiCBSelectText.Size = New System.Drawing.Size(251, 22)
        Me.cmiCBSelectText.Text = "Select this text everywhere"
        '
        'cmiCBDeselectText
        '
        Me.cmiCBDeselectText.Image = My.Resources.Resources.UnChecked_16_16_Grey
        Me.cmiCBDeselectText.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCBDeselectText.Name = "cmiCBDeselectText"
        Me.cmiCBDeselectText.Size = New System.Drawing.Size(251, 22)
        Me.cmiCBDeselectText.Text = "Deselect this text everywhere"
        '
        'cmiCBSourceOnlySep
        '
        Me.cmiCBSourceOnlySep.Name = "cmiCBSourceOnlySep"
        Me.cmiCBSourceOnlySep.Size = New System.Drawing.Size(248, 6)
        '
        'cmiCBFilterRegEx
        '
        Me.cmiCBFilterRegEx.Image = My.Resources.Resources.filter
        Me.cmiCBFilterRegEx.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiCBFilterRegEx.Name = "cmiCBFilterRegEx"
        Me.cmiCBFilterRegEx.Size = New System.Drawing.Size(251, 22)
        Me.cmiCBFilterRegEx.Text = "Filter using regular expressions"
        '
        'cmSunMoon
        '
        Me.cmSunMoon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiSMHideProperty, Me.cmiSMShowProperty, Me.cmiSMPropertySep, Me.cmiSMHideAllNonSelected, Me.cmiSMTextSep, Me.cmiSMHideText, Me.cmiSMShowText, Me.cmiSMSourceOnlySep, Me.cmiSMFilterRegEx})
        Me.cmSunMoon.Name = "cmControlsSunMoon"
        Me.HelpProvider1.SetShowHelp(Me.cmSunMoon, True)
        Me.cmSunMoon.Size = New System.Drawing.Size(241, 154)
        '
        'cmiSMHideProperty
        '
        Me.cmiSMHideProperty.Image = My.Resources.Resources.moon_16_16
        Me.cmiSMHideProperty.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSMHideProperty.Name = "cmiSMHideProperty"
        Me.cmiSMHideProperty.Size = New System.Drawing.Size(240, 22)
        Me.cmiSMHideProperty.Text = "Hide this property everywhere"
        '
        'cmiSMShowProperty
        '
        Me.cmiSMShowProperty.Image = My.Resources.Resources.sun_16_16
        Me.cmiSMShowProperty.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSMShowProperty.Name = "cmiSMShowProperty"
        Me.cmiSMShowProperty.Size = New System.Drawing.Size(240, 22)
        Me.cmiSMShowProperty.Text = "Show this property everywhere"
        '
        'cmiSMPropertySep
        '
        Me.cmiSMPropertySep.Name = "cmiSMPropertySep"
        Me.cmiSMPropertySep.Size = New System.Drawing.Size(237, 6)
        '
        'cmiSMHideAllNonSelected
        '
        Me.cmiSMHideAllNonSelected.Image = My.Resources.Resources.moon_16_16_unchecked
        Me.cmiSMHideAllNonSelected.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSMHideAllNonSelected.Name = "cmiSMHideAllNonSelected"
        Me.cmiSMHideAllNonSelected.Size = New System.Drawing.Size(240, 22)
        Me.cmiSMHideAllNonSelected.Text = "Hide all non selected properties"
        '
        'cmiSMTextSep
        '
        Me.cmiSMTextSep.Name = "cmiSMTextSep"
        Me.cmiSMTextSep.Size = New System.Drawing.Size(237, 6)
        '
        'cmiSMHideText
        '
        Me.cmiSMHideText.Image = My.Resources.Resources.moon_16_16
        Me.cmiSMHideText.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSMHideText.Name = "cmiSMHideText"
        Me.cmiSMHideText.Size = New System.Drawing.Size(240, 22)
        Me.cmiSMHideText.Text = "Hide this text everywhere"
        '
        'cmiSMShowText
        '
        Me.cmiSMShowText.Image = My.Resources.Resources.sun_16_16
        Me.cmiSMShowText.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSMShowText.Name = "cmiSMShowText"
        Me.cmiSMShowText.Size = New System.Drawing.Size(240, 22)
        Me.cmiSMShowText.Text = "Show this text everywhere"
        '
        'cmiSMSourceOnlySep
        '
        Me.cmiSMSourceOnlySep.Name = "cmiSMSourceOnlySep"
        Me.cmiSMSourceOnlySep.Size = New System.Drawing.Size(237, 6)
        '
        'cmiSMFilterRegEx
        '
        Me.cmiSMFilterRegEx.Image = My.Resources.Resources.filter
        Me.cmiSMFilterRegEx.ImageTransparentColor = System.Drawing.Color.Silver
        Me.cmiSMFilterRegEx.Name = "cmiSMFilterRegEx"
        Me.cmiSMFilterRegEx.Size = New System.Drawing.Size(240, 22)
        Me.cmiSMFilterRegEx.Text = "Filter using regular expressions"
        '
        'lblTip
        '
        Me.lblTip.BackColor = System.Drawing.SystemColors.Info
        Me.lblTip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTip.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTip.Location = New System.Drawing.Point(421, 13)
        Me.lblTip.Name = "lblTip"
        Me.HelpProvider1.SetShowHelp(Me.lblTip, True)
        Me.lblTip.Size = New System.Drawing.Size(222, 21)
        Me.lblTip.TabIndex = 1
        Me.lblTip.Text = "Use F3 (or F12) for Translation Memory"
        Me.lblTip.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTip.Visible = False
        '
        'Tabber
        '
        Me.Tabber.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.Tabber.Controls.Add(Me.tpControlsGrid)
        Me.Tabber.Controls.Add(Me.tpSourceGrid)
        Me.Tabber.Controls.Add(Me.tpAdditionalResources)
        Me.Tabber.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabber.ItemSize = New System.Drawing.Size(50, 22)
        Me.Tabber.Location = New System.Drawing.Point(0, 70)
        Me.Tabber.Name = "Tabber"
        Me.Tabber.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.Tabber, True)
        Me.Tabber.Size = New System.Drawing.Size(724, 370)
        Me.Tabber.TabIndex = 12
        '
        'spProgress
        '
        Me.spProgress.AccessibleDescription = ""
        Me.spProgress.AccessibleName = ""
        Me.HelpProvider1.SetHelpKeyword(Me.spProgress, "The_Main_Window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.spProgress, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me.spProgress, "")
        Me.spProgress.Location = New System.Drawing.Point(179, 13)
        Me.spProgress.Maximum = 100
        Me.spProgress.Minimum = 0
        Me.spProgress.Name = "spProgress"
        Me.spProgress.ProgressBarColor = System.Drawing.Color.RoyalBlue
        Me.HelpProvider1.SetShowHelp(Me.spProgress, True)
        Me.spProgress.Size = New System.Drawing.Size(236, 21)
        Me.spProgress.TabIndex = 4
        Me.spProgress.Value = 50
        '
        'panelTop
        '
        Me.panelTop.Controls.Add(Me.cboProjects)
        Me.panelTop.Controls.Add(Me.spProgress)
        Me.panelTop.Controls.Add(Me.lblTip)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Location = New System.Drawing.Point(0, 25)
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(724, 45)
        Me.panelTop.TabIndex = 13
        '
        'WatchdogTimer
        '
        Me.WatchdogTimer.Interval = 20000
        '
        'bwTestMicrosoftTranslator
        '
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRefreshMenu, Me.tsbAddLanguage, Me.ToolStripSeparator1, Me.tsbRuntimeSupportMenu, Me.tsbExcelMenu, Me.tsbProjectProperties, Me.ToolStripSeparator3, Me.tsbPlusMinusMenu, Me.tsbGotoLine, Me.tsbHideHidden, Me.tsbColumnSizeMode, Me.tsbLanguageColummsMenu, Me.tsbWrapMode, Me.ToolStripSeparator4, Me.tsbSearch, Me.tsbSearchNext, Me.tsbSearchPrev, Me.ToolStripSeparator5, Me.tsbAdvancedCopy, Me.ToolStripSeparator6, Me.tsbProperties, Me.tsbToolsMenu, Me.tsbHelpMenu, Me.tsbBackToNeutral})
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(724, 25)
        Me.tsMain.TabIndex = 14
        '
        'tsbRefreshMenu
        '
        Me.tsbRefreshMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefreshMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFullRescanAllProjects, Me.ToolStripSeparator8, Me.tsmiFullRescanCurrentProject, Me.tsmiRescanControlsCurrentProject, Me.tsmiRescanSourceCodeCurrentProject, Me.tsmiRescanAdditionalResourcesCurrentProject, Me.ToolStripSeparator9, Me.tsmiRescanCurrentComponent, Me.tsmiRescanSelectedComponents})
        Me.tsbRefreshMenu.Image = My.Resources.Resources.Refresh
        Me.tsbRefreshMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefreshMenu.Name = "tsbRefreshMenu"
        Me.tsbRefreshMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbRefreshMenu.ToolTipText = "Refresh the project trees"
        '
        'tsmiFullRescanAllProjects
        '
        Me.tsmiFullRescanAllProjects.Image = My.Resources.Resources.Refresh
        Me.tsmiFullRescanAllProjects.Name = "tsmiFullRescanAllProjects"
        Me.tsmiFullRescanAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiFullRescanAllProjects.Size = New System.Drawing.Size(315, 22)
        Me.tsmiFullRescanAllProjects.Text = "Full rescan"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(312, 6)
        '
        'tsmiFullRescanCurrentProject
        '
        Me.tsmiFullRescanCurrentProject.Image = My.Resources.Resources.Refresh
        Me.tsmiFullRescanCurrentProject.Name = "tsmiFullRescanCurrentProject"
        Me.tsmiFullRescanCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiFullRescanCurrentProject.Size = New System.Drawing.Size(315, 22)
        Me.tsmiFullRescanCurrentProject.Text = "Full rescan"
        '
        'tsmiRescanControlsCurrentProject
        '
        Me.tsmiRescanControlsCurrentProject.Image = My.Resources.Resources.Control_2005
        Me.tsmiRescanControlsCurrentProject.Name = "tsmiRescanControlsCurrentProject"
        Me.tsmiRescanControlsCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiRescanControlsCurrentProject.Size = New System.Drawing.Size(315, 22)
        Me.tsmiRescanControlsCurrentProject.Text = "Rescan controls"
        '
        'tsmiRescanSourceCodeCurrentProject
        '
        Me.tsmiRescanSourceCodeCurrentProject.Image = My.Resources.Resources.Source
        Me.tsmiRescanSourceCodeCurrentProject.Name = "tsmiRescanSourceCodeCurrentProject"
        Me.tsmiRescanSourceCodeCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiRescanSourceCodeCurrentProject.Size = New System.Drawing.Size(315, 22)
        Me.tsmiRescanSourceCodeCurrentProject.Text = "Rescan source code"
        '
        'tsmiRescanAdditionalResourcesCurrentProject
        '
        Me.tsmiRescanAdditionalResourcesCurrentProject.Image = My.Resources.Resources.ResourceResx
        Me.tsmiRescanAdditionalResourcesCurrentProject.Name = "tsmiRescanAdditionalResourcesCurrentProject"
        Me.tsmiRescanAdditionalResourcesCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiRescanAdditionalResourcesCurrentProject.Size = New System.Drawing.Size(315, 22)
        Me.tsmiRescanAdditionalResourcesCurrentProject.Text = "Rescan additional resources"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(312, 6)
        '
        'tsmiRescanCurrentComponent
        '
        Me.tsmiRescanCurrentComponent.Image = My.Resources.Resources.RefreshCurrent
        Me.tsmiRescanCurrentComponent.Name = "tsmiRescanCurrentComponent"
        Me.tsmiRescanCurrentComponent.Size = New System.Drawing.Size(315, 22)
        Me.tsmiRescanCurrentComponent.Text = "Rescan current component"
        '
        'tsmiRescanSelectedComponents
        '
        Me.tsmiRescanSelectedComponents.Image = My.Resources.Resources.RefreshSelected
        Me.tsmiRescanSelectedComponents.Name = "tsmiRescanSelectedComponents"
        Me.tsmiRescanSelectedComponents.Size = New System.Drawing.Size(315, 22)
        Me.tsmiRescanSelectedComponents.Text = "Rescan selected components"
        '
        'tsbAddLanguage
        '
        Me.tsbAddLanguage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddLanguage.Image = My.Resources.Resources.AddLanguage
        Me.tsbAddLanguage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddLanguage.Name = "tsbAddLanguage"
        Me.tsbAddLanguage.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddLanguage.ToolTipText = "Add a new language to the project"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbRuntimeSupportMenu
        '
        Me.tsbRuntimeSupportMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRuntimeSupportMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiStoreResourcesAllProjects, Me.ToolStripSeparator7, Me.tsmiStoreResourcesCurrentProject, Me.tsmiSupportForRuntimeLanguageSwitching, Me.tsmiAddLanguageSelectionFormOrControl, Me.tsmiImportResources})
        Me.tsbRuntimeSupportMenu.Image = CType(resources.GetObject("tsbRuntimeSupportMenu.Image"), System.Drawing.Image)
        Me.tsbRuntimeSupportMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRuntimeSupportMenu.Name = "tsbRuntimeSupportMenu"
        Me.tsbRuntimeSupportMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbRuntimeSupportMenu.ToolTipText = "Add Runtime Support"
        '
        'tsmiStoreResourcesAllProjects
        '
        Me.tsmiStoreResourcesAllProjects.Image = My.Resources.Resources.ResourceResx
        Me.tsmiStoreResourcesAllProjects.Name = "tsmiStoreResourcesAllProjects"
        Me.tsmiStoreResourcesAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiStoreResourcesAllProjects.Size = New System.Drawing.Size(292, 22)
        Me.tsmiStoreResourcesAllProjects.Text = "Store resources"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(289, 6)
        '
        'tsmiStoreResourcesCurrentProject
        '
        Me.tsmiStoreResourcesCurrentProject.Image = My.Resources.Resources.ResourceResx
        Me.tsmiStoreResourcesCurrentProject.Name = "tsmiStoreResourcesCurrentProject"
        Me.tsmiStoreResourcesCurrentProject.ShortcutKeyDisplayString = "(current project)"
        Me.tsmiStoreResourcesCurrentProject.Size = New System.Drawing.Size(292, 22)
        Me.tsmiStoreResourcesCurrentProject.Text = "Store resources"
        '
        'tsmiSupportForRuntimeLanguageSwitching
        '
        Me.tsmiSupportForRuntimeLanguageSwitching.Image = My.Resources.Resources.AddSwitch
        Me.tsmiSupportForRuntimeLanguageSwitching.Name = "tsmiSupportForRuntimeLanguageSwitching"
        Me.tsmiSupportForRuntimeLanguageSwitching.Size = New System.Drawing.Size(292, 22)
        Me.tsmiSupportForRuntimeLanguageSwitching.Text = "Support for Runtime Language Switching"
        '
        'tsmiAddLanguageSelectionFormOrControl
        '
        Me.tsmiAddLanguageSelectionFormOrControl.Image = My.Resources.Resources.AddDialog
        Me.tsmiAddLanguageSelectionFormOrControl.Name = "tsmiAddLanguageSelectionFormOrControl"
        Me.tsmiAddLanguageSelectionFormOrControl.Size = New System.Drawing.Size(292, 22)
        Me.tsmiAddLanguageSelectionFormOrControl.Text = "Add language selection"
        '
        'tsmiImportResources
        '
        Me.tsmiImportResources.Image = My.Resources.Resources.Database
        Me.tsmiImportResources.Name = "tsmiImportResources"
        Me.tsmiImportResources.Size = New System.Drawing.Size(292, 22)
        Me.tsmiImportResources.Text = "Import resources"
        '
        'tsbExcelMenu
        '
        Me.tsbExcelMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExcelMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiExcelExport, Me.tsmiExceIImport, Me.tsmiOpenDocumentExport, Me.tsmiOpenDocumentImport})
        Me.tsbExcelMenu.Image = My.Resources.Resources.excel
        Me.tsbExcelMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExcelMenu.Name = "tsbExcelMenu"
        Me.tsbExcelMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbExcelMenu.ToolTipText = "Import from or Export to an Excel file"
        '
        'tsmiExcelExport
        '
        Me.tsmiExcelExport.Image = My.Resources.Resources.ExcelExport
        Me.tsmiExcelExport.Name = "tsmiExcelExport"
        Me.tsmiExcelExport.Size = New System.Drawing.Size(198, 22)
        Me.tsmiExcelExport.Text = "Excel export"
        '
        'tsmiExceIImport
        '
        Me.tsmiExceIImport.Image = My.Resources.Resources.ExcelImport
        Me.tsmiExceIImport.Name = "tsmiExceIImport"
        Me.tsmiExceIImport.Size = New System.Drawing.Size(198, 22)
        Me.tsmiExceIImport.Text = "Excel import"
        '
        'tsmiOpenDocumentExport
        '
        Me.tsmiOpenDocumentExport.Image = My.Resources.Resources.OpenOfficeCalc
        Me.tsmiOpenDocumentExport.Name = "tsmiOpenDocumentExport"
        Me.tsmiOpenDocumentExport.Size = New System.Drawing.Size(198, 22)
        Me.tsmiOpenDocumentExport.Text = "OpenDocument export"
        '
        'tsmiOpenDocumentImport
        '
        Me.tsmiOpenDocumentImport.Image = My.Resources.Resources.OpenOfficeCalc
        Me.tsmiOpenDocumentImport.Name = "tsmiOpenDocumentImport"
        Me.tsmiOpenDocumentImport.Size = New System.Drawing.Size(198, 22)
        Me.tsmiOpenDocumentImport.Text = "OpenDocument import"
        '
        'tsbProjectProperties
        '
        Me.tsbProjectProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbProjectProperties.Image = My.Resources.Resources.ProjectProperties
        Me.tsbProjectProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProjectProperties.Name = "tsbProjectProperties"
        Me.tsbProjectProperties.Size = New System.Drawing.Size(23, 22)
        Me.tsbProjectProperties.ToolTipText = "Edit Project Properties"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPlusMinusMenu
        '
        Me.tsbPlusMinusMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPlusMinusMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiExpandAllItems, Me.tsmiCollapseAllItems, Me.ToolStripMenuItem1, Me.tsmiExpandOneLevel, Me.tsmiExpandTwoLevels, Me.tsmiExpandThreeLevels, Me.tsmiExpandFourLevels, Me.ToolStripMenuItem2, Me.tsmiFlatListOrTreeStructure})
        Me.tsbPlusMinusMenu.Image = My.Resources.Resources.PlusMinus2
        Me.tsbPlusMinusMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlusMinusMenu.Name = "tsbPlusMinusMenu"
        Me.tsbPlusMinusMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbPlusMinusMenu.ToolTipText = "Expand or Collapse Items"
        '
        'tsmiExpandAllItems
        '
        Me.tsmiExpandAllItems.Image = My.Resources.Resources.ExpandAll
        Me.tsmiExpandAllItems.Name = "tsmiExpandAllItems"
        Me.tsmiExpandAllItems.Size = New System.Drawing.Size(174, 22)
        Me.tsmiExpandAllItems.Text = "Expand all items"
        '
        'tsmiCollapseAllItems
        '
        Me.tsmiCollapseAllItems.Image = My.Resources.Resources.CollapseAll
        Me.tsmiCollapseAllItems.Name = "tsmiCollapseAllItems"
        Me.tsmiCollapseAllItems.Size = New System.Drawing.Size(174, 22)
        Me.tsmiCollapseAllItems.Text = "Collapse all items"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(171, 6)
        '
        'tsmiExpandOneLevel
        '
        Me.tsmiExpandOneLevel.Image = My.Resources.Resources.One
        Me.tsmiExpandOneLevel.Name = "tsmiExpandOneLevel"
        Me.tsmiExpandOneLevel.Size = New System.Drawing.Size(174, 22)
        Me.tsmiExpandOneLevel.Text = "Expand one level"
        '
        'tsmiExpandTwoLevels
        '
        Me.tsmiExpandTwoLevels.Image = My.Resources.Resources.Two
        Me.tsmiExpandTwoLevels.Name = "tsmiExpandTwoLevels"
        Me.tsmiExpandTwoLevels.Size = New System.Drawing.Size(174, 22)
        Me.tsmiExpandTwoLevels.Text = "Expand two levels"
        '
        'tsmiExpandThreeLevels
        '
        Me.tsmiExpandThreeLevels.Image = My.Resources.Resources.Three
        Me.tsmiExpandThreeLevels.Name = "tsmiExpandThreeLevels"
        Me.tsmiExpandThreeLevels.Size = New System.Drawing.Size(174, 22)
        Me.tsmiExpandThreeLevels.Text = "Expand three levels"
        '
        'tsmiExpandFourLevels
        '
        Me.tsmiExpandFourLevels.Image = My.Resources.Resources.Four
        Me.tsmiExpandFourLevels.Name = "tsmiExpandFourLevels"
        Me.tsmiExpandFourLevels.Size = New System.Drawing.Size(174, 22)
        Me.tsmiExpandFourLevels.Text = "Expand four levels"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(171, 6)
        '
        'tsmiFlatListOrTreeStructure
        '
        Me.tsmiFlatListOrTreeStructure.Image = My.Resources.Resources.FlatTree
        Me.tsmiFlatListOrTreeStructure.Name = "tsmiFlatListOrTreeStructure"
        Me.tsmiFlatListOrTreeStructure.Size = New System.Drawing.Size(174, 22)
        Me.tsmiFlatListOrTreeStructure.Text = "Flat list"
        '
        'tsbGotoLine
        '
        Me.tsbGotoLine.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGotoLine.Image = My.Resources.Resources.GotoLine
        Me.tsbGotoLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGotoLine.Name = "tsbGotoLine"
        Me.tsbGotoLine.Size = New System.Drawing.Size(23, 22)
        Me.tsbGotoLine.ToolTipText = "Goto string selected in edit window"
        '
        'tsbHideHidden
        '
        Me.tsbHideHidden.CheckOnClick = True
        Me.tsbHideHidden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHideHidden.Image = My.Resources.Resources.Mask
        Me.tsbHideHidden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHideHidden.Name = "tsbHideHidden"
        Me.tsbHideHidden.Size = New System.Drawing.Size(23, 22)
        Me.tsbHideHidden.ToolTipText = "Show or hide hidden texts"
        '
        'tsbColumnSizeMode
        '
        Me.tsbColumnSizeMode.CheckOnClick = True
        Me.tsbColumnSizeMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbColumnSizeMode.Image = CType(resources.GetObject("tsbColumnSizeMode.Image"), System.Drawing.Image)
        Me.tsbColumnSizeMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbColumnSizeMode.Name = "tsbColumnSizeMode"
        Me.tsbColumnSizeMode.Size = New System.Drawing.Size(23, 22)
        Me.tsbColumnSizeMode.ToolTipText = "Resize columns freely"
        '
        'tsbLanguageColummsMenu
        '
        Me.tsbLanguageColummsMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLanguageColummsMenu.Image = My.Resources.Resources.LanguageColumns5
        Me.tsbLanguageColummsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLanguageColummsMenu.Name = "tsbLanguageColummsMenu"
        Me.tsbLanguageColummsMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbLanguageColummsMenu.Text = "Show or hide language columns"
        '
        'tsbWrapMode
        '
        Me.tsbWrapMode.CheckOnClick = True
        Me.tsbWrapMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWrapMode.Image = My.Resources.Resources.WrapText_Grey
        Me.tsbWrapMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWrapMode.Name = "tsbWrapMode"
        Me.tsbWrapMode.Size = New System.Drawing.Size(23, 22)
        Me.tsbWrapMode.ToolTipText = "Enable word wrap in grid"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearch.Image = My.Resources.Resources.Search
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(23, 22)
        Me.tsbSearch.ToolTipText = "Search for a string"
        '
        'tsbSearchNext
        '
        Me.tsbSearchNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearchNext.Image = My.Resources.Resources.SearchNext
        Me.tsbSearchNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearchNext.Name = "tsbSearchNext"
        Me.tsbSearchNext.Size = New System.Drawing.Size(23, 22)
        Me.tsbSearchNext.ToolTipText = "Search for the next string"
        '
        'tsbSearchPrev
        '
        Me.tsbSearchPrev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearchPrev.Image = My.Resources.Resources.SearchPrev
        Me.tsbSearchPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearchPrev.Name = "tsbSearchPrev"
        Me.tsbSearchPrev.Size = New System.Drawing.Size(23, 22)
        Me.tsbSearchPrev.ToolTipText = "Search for the previous string"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbAdvancedCopy
        '
        Me.tsbAdvancedCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdvancedCopy.Image = CType(resources.GetObject("tsbAdvancedCopy.Image"), System.Drawing.Image)
        Me.tsbAdvancedCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdvancedCopy.Name = "tsbAdvancedCopy"
        Me.tsbAdvancedCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbAdvancedCopy.ToolTipText = "Advanced string copy dialog"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsbProperties
        '
        Me.tsbProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbProperties.Image = My.Resources.Resources.Properties
        Me.tsbProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbProperties.Name = "tsbProperties"
        Me.tsbProperties.Size = New System.Drawing.Size(23, 22)
        Me.tsbProperties.ToolTipText = "Add-In settings"
        '
        'tsbToolsMenu
        '
        Me.tsbToolsMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFilterUsingRegularExpressions, Me.tsmiViewGlobalDatabase, Me.tsmiSeperator1, Me.ToolStripMenuItem3, Me.tsmiSeperator2, Me.tsmiRemoveSupportCurrentProject, Me.tsmiRemoveUnusedStringIDsCurrentProject, Me.tsmiCleanUpProjectDatabase, Me.tsmiMergeDuplicateStringIDs, Me.tsmiLookInGdbCurrentProject, Me.tsmiSaveAllToGdbCurrentProject, Me.tsmiMicrosoftTranslatorCurrentProject, Me.tsmiGoogleTranslatorCurrentProject, Me.tsmiImportExistingLocalization, Me.tmsiSeparator3, Me.tsmiUpdateSupportedCultures, Me.tsbTestCommand, Me.tsmiUpgradeASP_1p1})
        Me.tsbToolsMenu.Image = My.Resources.Resources.Tools
        Me.tsbToolsMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToolsMenu.Name = "tsbToolsMenu"
        Me.tsbToolsMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbToolsMenu.ToolTipText = "Tools"
        '
        'tsmiFilterUsingRegularExpressions
        '
        Me.tsmiFilterUsingRegularExpressions.Image = My.Resources.Resources.filter
        Me.tsmiFilterUsingRegularExpressions.Name = "tsmiFilterUsingRegularExpressions"
        Me.tsmiFilterUsingRegularExpressions.Size = New System.Drawing.Size(385, 22)
        Me.tsmiFilterUsingRegularExpressions.Text = "Filter using regular expressions"
        '
        'tsmiViewGlobalDatabase
        '
        Me.tsmiViewGlobalDatabase.Image = My.Resources.Resources.world
        Me.tsmiViewGlobalDatabase.Name = "tsmiViewGlobalDatabase"
        Me.tsmiViewGlobalDatabase.Size = New System.Drawing.Size(385, 22)
        Me.tsmiViewGlobalDatabase.Text = "View Global Database"
        '
        'tsmiSeperator1
        '
        Me.tsmiSeperator1.Name = "tsmiSeperator1"
        Me.tsmiSeperator1.Size = New System.Drawing.Size(382, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemoveSupportAllProjects, Me.tsmiRemoveUnusedStringIDsAllProjects, Me.tsmiLookInGdbAllProjects, Me.tsmiSaveAllToGdbAllProjects, Me.tsmiMicrosoftTranslatorAllProjects, Me.tsmiGoogleTranslatorAllProjects})
        Me.ToolStripMenuItem3.Image = My.Resources.Resources.Solution
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(385, 22)
        Me.ToolStripMenuItem3.Text = "All projects"
        '
        'tsmiRemoveSupportAllProjects
        '
        Me.tsmiRemoveSupportAllProjects.Image = My.Resources.Resources.redcross
        Me.tsmiRemoveSupportAllProjects.Name = "tsmiRemoveSupportAllProjects"
        Me.tsmiRemoveSupportAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiRemoveSupportAllProjects.Size = New System.Drawing.Size(362, 22)
        Me.tsmiRemoveSupportAllProjects.Text = "Remove Multi-Language Support"
        '
        'tsmiRemoveUnusedStringIDsAllProjects
        '
        Me.tsmiRemoveUnusedStringIDsAllProjects.Image = My.Resources.Resources.cleanup
        Me.tsmiRemoveUnusedStringIDsAllProjects.Name = "tsmiRemoveUnusedStringIDsAllProjects"
        Me.tsmiRemoveUnusedStringIDsAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiRemoveUnusedStringIDsAllProjects.Size = New System.Drawing.Size(362, 22)
        Me.tsmiRemoveUnusedStringIDsAllProjects.Text = "Remove unused String IDs"
        '
        'tsmiLookInGdbAllProjects
        '
        Me.tsmiLookInGdbAllProjects.Image = My.Resources.Resources.fishing1
        Me.tsmiLookInGdbAllProjects.Name = "tsmiLookInGdbAllProjects"
        Me.tsmiLookInGdbAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiLookInGdbAllProjects.Size = New System.Drawing.Size(362, 22)
        Me.tsmiLookInGdbAllProjects.Text = "Look for Translations in Global Database"
        '
        'tsmiSaveAllToGdbAllProjects
        '
        Me.tsmiSaveAllToGdbAllProjects.Image = My.Resources.Resources.squirrel
        Me.tsmiSaveAllToGdbAllProjects.Name = "tsmiSaveAllToGdbAllProjects"
        Me.tsmiSaveAllToGdbAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiSaveAllToGdbAllProjects.Size = New System.Drawing.Size(362, 22)
        Me.tsmiSaveAllToGdbAllProjects.Text = "Save ALL Translations to Global Database"
        '
        'tsmiMicrosoftTranslatorAllProjects
        '
        Me.tsmiMicrosoftTranslatorAllProjects.Image = My.Resources.Resources.BingTranslator
        Me.tsmiMicrosoftTranslatorAllProjects.Name = "tsmiMicrosoftTranslatorAllProjects"
        Me.tsmiMicrosoftTranslatorAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiMicrosoftTranslatorAllProjects.Size = New System.Drawing.Size(362, 22)
        Me.tsmiMicrosoftTranslatorAllProjects.Text = "Microsoft translator"
        '
        'tsmiGoogleTranslatorAllProjects
        '
        Me.tsmiGoogleTranslatorAllProjects.Image = My.Resources.Resources.google
        Me.tsmiGoogleTranslatorAllProjects.Name = "tsmiGoogleTranslatorAllProjects"
        Me.tsmiGoogleTranslatorAllProjects.ShortcutKeyDisplayString = "(all projects)"
        Me.tsmiGoogleTranslatorAllProjects.Size = New System.Drawing.Size(362, 22)
        Me.tsmiGoogleTranslatorAllProjects.Text = "Google translator"
        '
        'tsmiSeperator2
        '
        Me.tsmiSeperator2.Name = "tsmiSeperator2"
        Me.tsmiSeperator2.Size = New System.Drawing.Size(382, 6)
        '
        'tsmiRemoveSupportCurrentProject
        '
        Me.tsmiRemoveSupportCurrentProject.Image = My.Resources.Resources.redcross
        Me.tsmiRemoveSupportCurrentProject.Name = "tsmiRemoveSupportCurrentProject"
        Me.tsmiRemoveSupportCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiRemoveSupportCurrentProject.Size = New System.Drawing.Size(385, 22)
        Me.tsmiRemoveSupportCurrentProject.Text = "Remove Multi-Language Support"
        '
        'tsmiRemoveUnusedStringIDsCurrentProject
        '
        Me.tsmiRemoveUnusedStringIDsCurrentProject.Image = My.Resources.Resources.trash
        Me.tsmiRemoveUnusedStringIDsCurrentProject.Name = "tsmiRemoveUnusedStringIDsCurrentProject"
        Me.tsmiRemoveUnusedStringIDsCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiRemoveUnusedStringIDsCurrentProject.Size = New System.Drawing.Size(385, 22)
        Me.tsmiRemoveUnusedStringIDsCurrentProject.Text = "Remove unused String IDs"
        '
        'tsmiCleanUpProjectDatabase
        '
        Me.tsmiCleanUpProjectDatabase.Image = My.Resources.Resources.cleanup
        Me.tsmiCleanUpProjectDatabase.Name = "tsmiCleanUpProjectDatabase"
        Me.tsmiCleanUpProjectDatabase.Size = New System.Drawing.Size(385, 22)
        Me.tsmiCleanUpProjectDatabase.Text = "Clean up project database"
        '
        'tsmiMergeDuplicateStringIDs
        '
        Me.tsmiMergeDuplicateStringIDs.Image = My.Resources.Resources.Merge
        Me.tsmiMergeDuplicateStringIDs.Name = "tsmiMergeDuplicateStringIDs"
        Me.tsmiMergeDuplicateStringIDs.ShortcutKeyDisplayString = ""
        Me.tsmiMergeDuplicateStringIDs.Size = New System.Drawing.Size(385, 22)
        Me.tsmiMergeDuplicateStringIDs.Text = "Merge duplicate translations"
        '
        'tsmiLookInGdbCurrentProject
        '
        Me.tsmiLookInGdbCurrentProject.Image = My.Resources.Resources.fishing1
        Me.tsmiLookInGdbCurrentProject.Name = "tsmiLookInGdbCurrentProject"
        Me.tsmiLookInGdbCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiLookInGdbCurrentProject.Size = New System.Drawing.Size(385, 22)
        Me.tsmiLookInGdbCurrentProject.Text = "Look for Translations in Global Database"
        '
        'tsmiSaveAllToGdbCurrentProject
        '
        Me.tsmiSaveAllToGdbCurrentProject.Image = My.Resources.Resources.squirrel
        Me.tsmiSaveAllToGdbCurrentProject.Name = "tsmiSaveAllToGdbCurrentProject"
        Me.tsmiSaveAllToGdbCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiSaveAllToGdbCurrentProject.Size = New System.Drawing.Size(385, 22)
        Me.tsmiSaveAllToGdbCurrentProject.Text = "Save ALL Translations to Global Database"
        '
        'tsmiMicrosoftTranslatorCurrentProject
        '
        Me.tsmiMicrosoftTranslatorCurrentProject.Image = My.Resources.Resources.BingTranslator
        Me.tsmiMicrosoftTranslatorCurrentProject.Name = "tsmiMicrosoftTranslatorCurrentProject"
        Me.tsmiMicrosoftTranslatorCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiMicrosoftTranslatorCurrentProject.Size = New System.Drawing.Size(385, 22)
        Me.tsmiMicrosoftTranslatorCurrentProject.Text = "Microsoft translator"
        '
        'tsmiGoogleTranslatorCurrentProject
        '
        Me.tsmiGoogleTranslatorCurrentProject.Image = My.Resources.Resources.google
        Me.tsmiGoogleTranslatorCurrentProject.Name = "tsmiGoogleTranslatorCurrentProject"
        Me.tsmiGoogleTranslatorCurrentProject.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiGoogleTranslatorCurrentProject.Size = New System.Drawing.Size(385, 22)
        Me.tsmiGoogleTranslatorCurrentProject.Text = "Google translator"
        '
        'tsmiImportExistingLocalization
        '
        Me.tsmiImportExistingLocalization.Image = My.Resources.Resources.ResourceResx
        Me.tsmiImportExistingLocalization.Name = "tsmiImportExistingLocalization"
        Me.tsmiImportExistingLocalization.ShortcutKeyDisplayString = "(Current project)"
        Me.tsmiImportExistingLocalization.Size = New System.Drawing.Size(385, 22)
        Me.tsmiImportExistingLocalization.Text = "Import existing localization"
        '
        'tmsiSeparator3
        '
        Me.tmsiSeparator3.Name = "tmsiSeparator3"
        Me.tmsiSeparator3.Size = New System.Drawing.Size(382, 6)
        '
        'tsmiUpdateSupportedCultures
        '
        Me.tsmiUpdateSupportedCultures.Image = My.Resources.Resources.test
        Me.tsmiUpdateSupportedCultures.Name = "tsmiUpdateSupportedCultures"
        Me.tsmiUpdateSupportedCultures.Size = New System.Drawing.Size(385, 22)
        Me.tsmiUpdateSupportedCultures.Text = "Update SupportedCultures and RootNamespace"
        '
        'tsbTestCommand
        '
        Me.tsbTestCommand.Image = My.Resources.Resources.test
        Me.tsbTestCommand.Name = "tsbTestCommand"
        Me.tsbTestCommand.Size = New System.Drawing.Size(385, 22)
        Me.tsbTestCommand.Text = "Test"
        Me.tsbTestCommand.Visible = False
        '
        'tsmiUpgradeASP_1p1
        '
        Me.tsmiUpgradeASP_1p1.Name = "tsmiUpgradeASP_1p1"
        Me.tsmiUpgradeASP_1p1.Size = New System.Drawing.Size(385, 22)
        Me.tsmiUpgradeASP_1p1.Text = "Upgrade ASP.NET 1.1 project"
        '
        'tsbHelpMenu
        '
        Me.tsbHelpMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHelp, Me.tsmiAbout, Me.tsmiChangeLanguage, Me.tsmiSeparator4, Me.tsmiTutorialsDirectory, Me.tsmiOpenLogDirectory, Me.tsmiOpenLogFile, Me.tsmiSeparator5, Me.tsmiVisitSolritecCom, Me.tsmiSendFeedback, Me.tsmiSendFeedbackWithLogFile})
        Me.tsbHelpMenu.Image = My.Resources.Resources.HELP
        Me.tsbHelpMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelpMenu.Name = "tsbHelpMenu"
        Me.tsbHelpMenu.Size = New System.Drawing.Size(29, 22)
        Me.tsbHelpMenu.ToolTipText = "Information, Help and Feedback"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.Image = My.Resources.Resources.HELP
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.Size = New System.Drawing.Size(255, 22)
        Me.tsmiHelp.Text = "Help"
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Image = My.Resources.Resources.info
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.Size = New System.Drawing.Size(255, 22)
        Me.tsmiAbout.Text = "About the Multi-Language Add-In"
        '
        'tsmiChangeLanguage
        '
        Me.tsmiChangeLanguage.Image = My.Resources.Resources.switch
        Me.tsmiChangeLanguage.Name = "tsmiChangeLanguage"
        Me.tsmiChangeLanguage.Size = New System.Drawing.Size(255, 22)
        Me.tsmiChangeLanguage.Text = "Change Language"
        '
        'tsmiSeparator4
        '
        Me.tsmiSeparator4.Name = "tsmiSeparator4"
        Me.tsmiSeparator4.Size = New System.Drawing.Size(252, 6)
        '
        'tsmiTutorialsDirectory
        '
        Me.tsmiTutorialsDirectory.Image = My.Resources.Resources.university
        Me.tsmiTutorialsDirectory.Name = "tsmiTutorialsDirectory"
        Me.tsmiTutorialsDirectory.Size = New System.Drawing.Size(255, 22)
        Me.tsmiTutorialsDirectory.Text = "Open the tutorials directory"
        '
        'tsmiOpenLogDirectory
        '
        Me.tsmiOpenLogDirectory.Image = My.Resources.Resources.OpenLogDirectory
        Me.tsmiOpenLogDirectory.Name = "tsmiOpenLogDirectory"
        Me.tsmiOpenLogDirectory.Size = New System.Drawing.Size(255, 22)
        Me.tsmiOpenLogDirectory.Text = "Open the log directory"
        '
        'tsmiOpenLogFile
        '
        Me.tsmiOpenLogFile.Image = My.Resources.Resources.OpenLogFile
        Me.tsmiOpenLogFile.Name = "tsmiOpenLogFile"
        Me.tsmiOpenLogFile.Size = New System.Drawing.Size(255, 22)
        Me.tsmiOpenLogFile.Text = "Open the log file"
        '
        'tsmiSeparator5
        '
        Me.tsmiSeparator5.Name = "tsmiSeparator5"
        Me.tsmiSeparator5.Size = New System.Drawing.Size(252, 6)
        '
        'tsmiVisitSolritecCom
        '
        Me.tsmiVisitSolritecCom.Image = My.Resources.Resources.home
        Me.tsmiVisitSolritecCom.Name = "tsmiVisitSolritecCom"
        Me.tsmiVisitSolritecCom.Size = New System.Drawing.Size(255, 22)
        Me.tsmiVisitSolritecCom.Text = "Visit Solritec.Com"
        '
        'tsmiSendFeedback
        '
        Me.tsmiSendFeedback.Image = My.Resources.Resources.envelope
        Me.tsmiSendFeedback.Name = "tsmiSendFeedback"
        Me.tsmiSendFeedback.Size = New System.Drawing.Size(255, 22)
        Me.tsmiSendFeedback.Text = "Send feedback"
        '
        'tsmiSendFeedbackWithLogFile
        '
        Me.tsmiSendFeedbackWithLogFile.Image = My.Resources.Resources.email_attachment
        Me.tsmiSendFeedbackWithLogFile.Name = "tsmiSendFeedbackWithLogFile"
        Me.tsmiSendFeedbackWithLogFile.Size = New System.Drawing.Size(255, 22)
        Me.tsmiSendFeedbackWithLogFile.Text = "Send feedback with log file"
        '
        'tsbBackToNeutral
        '
        Me.tsbBackToNeutral.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBackToNeutral.Image = My.Resources.Resources.BackToNeutral
        Me.tsbBackToNeutral.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBackToNeutral.Name = "tsbBackToNeutral"
        Me.tsbBackToNeutral.Size = New System.Drawing.Size(23, 22)
        Me.tsbBackToNeutral.Text = "ToolStripButton1"
        Me.tsbBackToNeutral.ToolTipText = "Return all Forms and UserControls to the Neutral Language"
        '
        'bwTestGoogleTranslator
        '
        '
        'ctlToolWindow
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.cboLangauges)
        Me.Controls.Add(Me.Tabber)
        Me.Controls.Add(Me.panelTop)
        Me.Controls.Add(Me.tsMain)
        Me.HelpProvider1.SetHelpKeyword(Me, "The_Main_Window.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Name = "ctlToolWindow"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(724, 440)
        Me.tpControlsGrid.ResumeLayout(False)
        CType(Me.tgvControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSourceGrid.ResumeLayout(False)
        CType(Me.tgvSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAdditionalResources.ResumeLayout(False)
        CType(Me.tgvResources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmGrids.ResumeLayout(False)
        Me.cmCheckBox.ResumeLayout(False)
        Me.cmSunMoon.ResumeLayout(False)
        Me.Tabber.ResumeLayout(False)
        Me.panelTop.ResumeLayout(False)
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
