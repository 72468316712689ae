Imports Microsoft.VisualStudio.CommandBars
Imports EnvDTE
Imports EnvDTE80
Imports VSLangProj
Imports Microsoft.VisualStudio.Shell
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Microsoft.Win32
Imports System.Reflection
Imports Microsoft.VisualStudio.Shell.Interop
Imports System.Threading
Imports WizardBase
Imports System.Text.RegularExpressions
Imports Microsoft.VisualStudio.OLE.Interop
Imports System.Runtime.InteropServices
Imports Wintellect.PowerCollections
Imports TreeGridViewVirtual

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The cmi-prefixed fields are declared WithEvents, so any Sub with a Handles clause naming one
    ''' is attached when the field is assigned and detached when the field is set to Nothing or
    ''' given another item. Reassigning one of these fields at run time silently moves its handlers
    ''' to the new object.
    ''' </summary>
    Friend WithEvents cmiCBSelectText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiCBDeselectText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiSMHideProperty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiSMShowProperty As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' WithEvents on a ToolStripSeparator only matters if a Handles clause names it. Otherwise the
    ''' declaration just keeps the separator reachable from code, for example to set Visible
    ''' alongside the items it separates.
    ''' </summary>
    Friend WithEvents cmiSMPropertySep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiCBPropertySep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiSMHideAllNonSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiSMTextSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiSMHideText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiSMShowText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiContextGotoSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiIgnoreThisComponent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiTranslationStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiOriginalText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiEdited As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiGlobalDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiSpreadsheetImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiOnlineTranslation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiImportedLocalization As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiFallback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiTranslationStatusSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiLanguageMicrosoftTranslator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiIsLangSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiUseBackgroundColours As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelTop As System.Windows.Forms.Panel
    ''' <summary>
    ''' A ComboBox raises SelectedIndexChanged both for user picks and for code that sets
    ''' SelectedIndex or SelectedItem. A handler on this field therefore also runs when the list is
    ''' filled or reselected from code.
    ''' </summary>
    Friend WithEvents cboProjects As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The type comes from the project's own MultiLang namespace rather than System.Windows.Forms,
    ''' so its members and events are defined by that class, not by ProgressBar.
    ''' </summary>
    Friend WithEvents spProgress As MultiLang.SmoothProgress
    Friend WithEvents lblTip As System.Windows.Forms.Label
    Friend WithEvents tpAdditionalResources As System.Windows.Forms.TabPage
    ''' <summary>
    ''' TreeGridView comes from the imported TreeGridViewVirtual namespace. MouseClickGrid below is
    ''' declared with the same type, so it can hold this grid.
    ''' </summary>
    Friend WithEvents tgvResources As TreeGridViewVirtual.TreeGridView
    Friend WithEvents cmiRescanThisModule As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiContextSourceOnlySep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiSelectAllNonHidden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiHideAllNonSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiFilterUsingRegex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiCBSourceOnlySep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiCBFilterRegEx As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiSMSourceOnlySep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiSMFilterRegEx As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiLanguageOriginal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiLanguageGoogleTranslator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiUseStatusTooltip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiOutOfDate As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A DataGridView column object can belong to only one grid at a time, so a column from one of
    ''' these sets cannot also be added to another grid.
    ''' </summary>
    Friend WithEvents colHide As MultiLang.clsDgvSunMoonStarsColumn
    Friend WithEvents colName As MultiLang.clsDgvMultiLangTreeColumn
    Friend WithEvents colStringId As MultiLang.clsDgvStringIdColumn
    Friend WithEvents colFlagsControls As MultiLang.clsDvgFlagIconsColumn
    ''' <summary>
    ''' colHideSource through colFlagsSource repeat the types of colHide through colFlagsControls
    ''' one for one. The two sets give two grids the same column layout, each with its own column
    ''' objects.
    ''' </summary>
    Friend WithEvents colHideSource As MultiLang.clsDgvSunMoonStarsColumn
    Friend WithEvents colNameSource As MultiLang.clsDgvMultiLangTreeColumn
    Friend WithEvents colStringIDSource As MultiLang.clsDgvStringIdColumn
    Friend WithEvents colFlagsSource As MultiLang.clsDvgFlagIconsColumn
    ''' <summary>
    ''' DoWork of a BackgroundWorker runs on a pool thread and must not touch controls, so results
    ''' go back through RunWorkerCompleted. Calling RunWorkerAsync while IsBusy is True throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents bwTestMicrosoftTranslator As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmiLanguageAddToProject As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Fields declared Private from here on cannot be reached from other classes in the assembly,
    ''' unlike the Friend fields.
    ''' </summary>
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Fields from here are ToolStripButton or ToolStripDropDownButton. A ToolStripButton acts on
    ''' Click, while a ToolStripDropDownButton opens its DropDownItems list when pressed.
    ''' </summary>
    Private WithEvents tsbProjectProperties As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsbGotoLine As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbHideHidden As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbColumnSizeMode As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbWrapMode As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbSearchNext As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbSearchPrev As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsbAdvancedCopy As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsbProperties As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbBackToNeutral As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Being a ToolStripDropDownButton, this opens a drop-down list. Work is done by the Click
    ''' handlers of the menu items placed in that list, not by this button itself.
    ''' </summary>
    Private WithEvents tsbRefreshMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsmiFullRescanAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsbRuntimeSupportMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsbExcelMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsbPlusMinusMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsbToolsMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsbHelpMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsmiFullRescanCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRescanControlsCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRescanSourceCodeCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRescanAdditionalResourcesCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRescanCurrentComponent As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRescanSelectedComponents As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiStoreResourcesAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiStoreResourcesCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSupportForRuntimeLanguageSwitching As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiAddLanguageSelectionFormOrControl As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiImportResources As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiExcelExport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiExceIImport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiOpenDocumentExport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiOpenDocumentImport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiExpandAllItems As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiCollapseAllItems As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiExpandOneLevel As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiExpandTwoLevels As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiExpandThreeLevels As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiExpandFourLevels As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiFlatListOrTreeStructure As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSeperator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiRemoveSupportCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRemoveUnusedStringIDsCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSeperator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiViewGlobalDatabase As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiLookInGdbCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSaveAllToGdbCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiMicrosoftTranslatorCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiGoogleTranslatorCurrentProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiFilterUsingRegularExpressions As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiImportExistingLocalization As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiUpdateSupportedCultures As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiHelp As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiAbout As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiChangeLanguage As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiTutorialsDirectory As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiVisitSolritecCom As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSendFeedback As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tmsiSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiSeparator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiOpenLogDirectory As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiOpenLogFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSeparator5 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsmiSendFeedbackWithLogFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRemoveSupportAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiRemoveUnusedStringIDsAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiLookInGdbAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiSaveAllToGdbAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiMicrosoftTranslatorAllProjects As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiGoogleTranslatorAllProjects As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its prefix, this field is typed as a ToolStripMenuItem, not a ToolStripButton. It
    ''' therefore has DropDownItems and Checked like the other menu items.
    ''' </summary>
    Private WithEvents tsbTestCommand As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmiDeleteResource As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiUpgradeASP_1p1 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmiLanguageGoToNextMissingTranslation As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmiMergeDuplicateStringIDs As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsbLanguageColummsMenu As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents tsmiCleanUpProjectDatabase As System.Windows.Forms.ToolStripMenuItem

#Region "Variables"

#Region "Drag and Drop Grid edit variables"
    ''' <summary>
    ''' At class level, Dim declares a Private field.
    ''' </summary>
    Dim mEditCell As DataGridViewCell
#End Region

    ''' <summary>
    ''' MyCultureInfoCollection is a project type, and this field is Nothing until something assigns
    ''' it. Reading it before then gives Nothing, not an empty collection.
    ''' </summary>
    Private mSelectedLanguages As MyCultureInfoCollection

    ''' <summary>
    ''' These eight MouseClick fields together describe one grid position: a column index, another
    ''' integer index, a culture, a tag string, the grid, the row, its clsLanguageGridRow and the
    ''' cell. As plain fields, they keep their last values until overwritten. Integers start at 0,
    ''' which is also a valid column index, so 0 cannot signal that no click was recorded.
    ''' </summary>
    Private MouseClickColumn As Integer
    Private MouseClickIndex As Integer
    Private MouseClickLang As MyCultureInfo
    ''' <summary>
    ''' A String field starts as Nothing until assigned. Code comparing it must allow for Nothing as
    ''' well as for real tags.
    ''' </summary>
    Private MouseClickIetfTag As String
    Private MouseClickGrid As TreeGridView
    Private MouseClickRow As DataGridViewRow
    ''' <summary>
    ''' Typed as clsLanguageGridRow, the same type collected in DirtyNodes. A row recorded here can
    ''' therefore be added to that list without conversion.
    ''' </summary>
    Private MouseClickNode As clsLanguageGridRow
    Private MouseClickCell As System.Windows.Forms.DataGridViewCell
    ''' <summary>
    ''' Holds a clsProject reference that stays set after the action that assigned it. Later code
    ''' reading it gets whatever project was stored last.
    ''' </summary>
    Private MenuCommandProject As clsProject

#Region "Toolbar and Help Button"
    ''' <summary>
    ''' Bitmap and Graphics both implement IDisposable and hold GDI+ resources that are freed only
    ''' by Dispose or finalization. Replacing either field without disposing the old object leaves
    ''' those resources held until collection.
    ''' </summary>
    Private Bmp1716 As Bitmap
    Private Grap As Graphics

#End Region

    ''' <summary>
    ''' A Boolean field starts False, so this mode is off until code sets it.
    ''' </summary>
    Private CompareToResXMode As Boolean
#End Region

#Region "Action List Property"
#End Region

#Region "Component Change Service and Active Designer"
    ''' <summary>
    ''' This field is not declared WithEvents. Handlers for IComponentChangeService events such as
    ''' ComponentChanged must be attached with AddHandler and removed with RemoveHandler explicitly,
    ''' or the service keeps the handler and this control alive.
    ''' </summary>
    Private iCCS As System.ComponentModel.Design.IComponentChangeService
    ''' <summary>
    ''' IDesignerHost exposes the designer's RootComponent, its Container and, through GetService,
    ''' other designer services such as IComponentChangeService. That is how a value for iCCS can be
    ''' obtained from a host.
    ''' </summary>
    Private iActiveDesigner As IDesignerHost
    ''' <summary>
    ''' ActiveComponentName and ActiveFoc are separate fields, so nothing keeps them in step. Code
    ''' that changes one must update the other itself.
    ''' </summary>
    Private ActiveComponentName As String
    Private ActiveFoc As clsFormOrControl
#End Region

#Region "Definitions"
#End Region

#Region "mUIEnabled"
    ''' <summary>
    ''' Starts False. Any code that reads it before it is first set sees the UI as disabled.
    ''' </summary>
    Private mUIEnabled As Boolean
#End Region

#Region "SystemOptions"
    ''' <summary>
    ''' A System.Type object is what Type.GetField is called on to obtain a FieldInfo such as
    ''' ProvInfo. It is Nothing until assigned, and calling a member on it before that throws
    ''' NullReferenceException.
    ''' </summary>
    Private epdType As System.Type
    ''' <summary>
    ''' GetValue and SetValue on a FieldInfo need an instance of the type that declares the field,
    ''' or Nothing for a Shared field.
    ''' </summary>
    Private ProvInfo As System.Reflection.FieldInfo
#End Region

#Region "Form References"
#End Region

#Region "Project Selection Texts"
    ''' <summary>
    ''' Both strings are Nothing until assigned. Adding one to a ComboBox before then would insert a
    ''' null item.
    ''' </summary>
    Dim NoProject As String
    Dim SelectProjects As String
#End Region

#Region "Goto Line Event"
    ''' <summary>
    ''' A CommandBarControl raises no .NET events itself. In EnvDTE, its clicks arrive through the
    ''' CommandBarEvents object that DTE.Events returns for that control, and that wrapper needs a
    ''' live reference of its own to keep firing.
    ''' </summary>
    Private GotoLineControl As Microsoft.VisualStudio.CommandBars.CommandBarControl
#End Region

#Region "HTML Code Line Event"
    ''' <summary>
    ''' Same type as GotoLineControl. Each of these CommandBarControl fields refers to its own
    ''' command bar control, so clearing one does not affect the others.
    ''' </summary>
    Private HtmlLineControl As Microsoft.VisualStudio.CommandBars.CommandBarControl
#End Region

#Region "HTML RunAt COde Line Event"
    Private HtmlCodeLineControl As Microsoft.VisualStudio.CommandBars.CommandBarControl
#End Region

#Region "HTML VB Code Line Event"
    Private HtmlVbCodeLineControl As Microsoft.VisualStudio.CommandBars.CommandBarControl
#End Region

#Region "Xaml Editor Line Event"
    Private XamlEditorLineControl As Microsoft.VisualStudio.CommandBars.CommandBarControl
#End Region

#Region "SolutionEv, WindowEv, BuildEv, F3Ev, EscapeEv, OptionsEv, ProjectItemsEv, CodeModelEv"
    ''' <summary>
    ''' EnvDTE hands out event objects as COM wrappers, and a wrapper with no live reference can be
    ''' garbage-collected, after which its events silently stop firing. These fields are that
    ''' reference, so each must stay assigned for as long as its handlers are wanted and must not be
    ''' swapped for a local.
    ''' </summary>
    Private WithEvents SolutionEv As EnvDTE.SolutionEvents
    ''' <summary>
    ''' WindowEvents raises WindowActivated, WindowClosing, WindowCreated and WindowMoved.
    ''' DTE.Events.WindowEvents can be filtered to one window when it is requested.
    ''' </summary>
    Private WithEvents WindowEv As EnvDTE.WindowEvents
    ''' <summary>
    ''' BuildEvents raises OnBuildBegin and OnBuildDone for the whole build, plus per-project
    ''' OnBuildProjConfigBegin and OnBuildProjConfigDone.
    ''' </summary>
    Private WithEvents BuildEv As EnvDTE.BuildEvents
    ''' <summary>
    ''' F3Ev, EscapeEv and OptionsEv are three separate CommandEvents fields.
    ''' DTE.Events.CommandEvents(guid, id) returns an object filtered to the one command it was
    ''' asked for, so each watched command needs its own field. Its BeforeExecute handler can set
    ''' CancelDefault to True to stop the command's normal action.
    ''' </summary>
    Private WithEvents F3Ev As EnvDTE.CommandEvents
    Private WithEvents EscapeEv As EnvDTE.CommandEvents
    Private WithEvents OptionsEv As EnvDTE.CommandEvents
    ''' <summary>
    ''' ProjectItemsEvents raises ItemAdded, ItemRemoved and ItemRenamed for project items.
    ''' </summary>
    Private WithEvents ProjectItemsEv As EnvDTE.ProjectItemsEvents
    ''' <summary>
    ''' CodeModelEvents comes from EnvDTE80 and raises ElementAdded, ElementChanged and
    ''' ElementDeleted for code elements.
    ''' </summary>
    Private WithEvents CodeModelEv As CodeModelEvents
#End Region

#Region "List of Dirty Nodes and Nodes to be deleted"
    ''' <summary>
    ''' Nothing until a List is created, so calling Add before that throws NullReferenceException.
    ''' List(Of T) allows duplicates and its Contains check is linear, so adding the same row twice
    ''' keeps both entries.
    ''' </summary>
    Private DirtyNodes As List(Of clsLanguageGridRow)
#End Region

End Class
