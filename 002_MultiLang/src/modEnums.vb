Imports System.ComponentModel

' The enums shared by the add-in's files. Unless a comment says so, no value is stored anywhere,
' so only the names matter.

''' <summary>
''' Kind of a row in the translation grids. The value is a set of bits: the low bits tell whether
''' the row holds a translatable text, whether that text is enabled (selected for localization) and
''' whether it is required; the group bits tell which grid and which scanner the row comes from.
''' A disabled and an enabled member differ only in ntEnabledBit, so SetEnabled and ClearEnabled
''' switch between them. The modGlobal predicates (IsEnabled, IsControls, ...) read these bits.
''' </summary>
<Flags()> _
Public Enum enumNodeType
    ntUndefined = 0

    ' Bits
    ntEnabledBit = &H1
    ntTranslatableBit = &H2
    ntRequiredBit = &H4
    ntControlsGroup = &H10
    ntSourceCodeGroup = &H20
    ntAspGroup = &H40
    ntAspScriptBit = &H80
    ntAttributeBit = &H100
    ntNamedResourceBit = &H200
    ntAdditionalResourcesGroup = &H400

    ' Structure rows (no text of their own)
    ntProject = &H1000
    ntComponent = &H2000
    ntControl = &H3000 Or ntControlsGroup
    ntChildObject = &H4000 Or ntControlsGroup
    ntStringArrayObject = &H5000 Or ntControlsGroup

    ' Controls grid: properties of forms, controls and components
    ntSimplePropertyDisabled = &H10000 Or ntControlsGroup Or ntTranslatableBit
    ntSimpleProperty = ntSimplePropertyDisabled Or ntEnabledBit
    ntExtendedPropertyDisabled = &H20000 Or ntControlsGroup Or ntTranslatableBit
    ntExtendedProperty = ntExtendedPropertyDisabled Or ntEnabledBit
    ntStringArrayElementDisabled = &H30000 Or ntControlsGroup Or ntTranslatableBit
    ntStringArrayElement = ntStringArrayElementDisabled Or ntEnabledBit

    ' Source code grid
    ntSourceCodeStringDisabled = &H40000 Or ntSourceCodeGroup Or ntTranslatableBit
    ntSourceCodeStringEnabled = ntSourceCodeStringDisabled Or ntEnabledBit
    ntAttributeStringDisabled = ntSourceCodeStringDisabled Or ntAttributeBit
    ntAttributeStringEnabled = ntAttributeStringDisabled Or ntEnabledBit
    ntNamedResourceEnabled = &H50000 Or ntSourceCodeGroup Or ntNamedResourceBit Or ntTranslatableBit Or ntEnabledBit
    ntAspScriptStringDisabled = &H60000 Or ntSourceCodeGroup Or ntAspScriptBit Or ntTranslatableBit
    ntAspScriptStringEnabled = ntAspScriptStringDisabled Or ntEnabledBit

    ' ASP.NET pages (HTML scan)
    ntAspTagDisabled = &H70000 Or ntAspGroup Or ntTranslatableBit
    ntAspTag = ntAspTagDisabled Or ntEnabledBit
    ntAspTagInferredTextDisabled = &H80000 Or ntAspGroup Or ntTranslatableBit
    ntAspTagInferredText = ntAspTagInferredTextDisabled Or ntEnabledBit
    ntHtmlStringResource = &H90000 Or ntAspGroup Or ntTranslatableBit Or ntEnabledBit
    ntAspInertTag = &HA0000 Or ntAspGroup

    ' Resources grid: strings of additional resource files
    ntAdditionalResourceDisabled = &HB0000 Or ntAdditionalResourcesGroup Or ntTranslatableBit
    ntAdditionalResourceEnabled = ntAdditionalResourceDisabled Or ntEnabledBit
End Enum

''' <summary>
''' Reached both as clsXmlMain.enumProgrammingLanguage and, because clsXmlMain is a module, as
''' enumProgrammingLanguage and MultiLang.enumProgrammingLanguage.
''' </summary>
Public Module clsXmlMain
    Public Enum enumProgrammingLanguage
        clVisualBasic
        clCSharp
        clCpp
        clCPPCLI
        clJavascript
        clVBScript
        clVisualJSharp
        ''' <summary>Texts of a Windows resource script (.rc).</summary>
        clRCFile
        ''' <summary>Texts written to or read from a spreadsheet with visible escape sequences.</summary>
        clExcelExport
    End Enum
End Module

Public Enum enumFormOrControl
    NoneOfThem
    Form
    Control
    Window
    WebPage
    WebControl
    MasterPage
    CodeFile
    GlobalResourceFile
    DerivedForm
    DerivedControl
    DerivedFormControl
    ProdigeDrawingPicture
    kcDerivedClass
End Enum

Public Enum enumAspNodeType
    Text
    Tag
    AspTag
    AspChildTag
    AspAttribute
    InferredAttribute
    Template
    Literal
    Script
    ScriptEquals
    ScriptHash
End Enum

Public Enum enumHtmlStringType
    NotString
    Basic
    Translate
    Hidden
End Enum

Public Enum enumShared
    DontCare
    IsNotShared
    ShouldBeShared
    ShouldNotBeShared
End Enum

Public Enum enumScanClasses
    No
    Yes
    OneLevelOnly
End Enum

Public Enum enumScanRestore
    NoAction
    Rescan
    Restore
End Enum

''' <summary>
''' Value of a clsDgvExtendedCheckboxColumn cell. The Unchecked bit marks a cell the user may
''' change; clicking it toggles the AlwaysTrue bit, so Checked = Unchecked Or AlwaysTrue. The other
''' values are fixed states.
''' </summary>
<Flags()> _
Public Enum enumExtendedCheckboxValue
    AlwaysBlank = 0
    AlwaysTrue = 1
    Unchecked = 2
    Checked = Unchecked Or AlwaysTrue
    AlwaysFalse = 4
End Enum

Public Enum enumTristate
    IsFalse
    IsTrue
    IsIndeterminate
End Enum

''' <summary>
''' Steps queued in ctlToolWindow's clsActionList and run one by one by DoNextAction.
''' </summary>
Public Enum enumActionType
    OpenDesigner
    SetCultureInfo
    CloseDesigner
    DoneFormOrControl
End Enum

''' <summary>
''' Stored in the registry as an Integer, so the order must not change.
''' </summary>
Public Enum enumProjectStorage
    AccessDatabase
    SingleXML
    SolutionLevelXML
End Enum

Public Enum enumFilterAction
    faHide
    faShow
    faSelect
    faDeselect
End Enum

Public Enum enumSearchOption
    soStringOnly
    soFullCodeLine
End Enum

Public Enum enumMultipleUsage
    muSingleUse
    muEverywhere
    muHereOnly
    muSelectedLocations
    muCancel
End Enum

''' <summary>
''' How a text change reaches the other rows that share its string ID: ask the user
''' (frmMultipleUsage2), or, for texts from the global database or an online translator, apply it
''' to all of them.
''' </summary>
Public Enum enumMultipleUsageBehaviour
    MultipleUsageAsk
    MultipleUsageAlwaysForGlobalOrOnline
End Enum

Public Enum enumOnlineTranslator
    otMicrosoft
    otGoogle
End Enum

''' <summary>
''' The tool window's tab pages in Tabber order (Tabber.SelectedIndex is cast to this type). The
''' second set of names tells frmSelectDifferentString what the location of a row on that tab is:
''' a property on the controls tab, a line/column on the source tab, a file on the resources tab.
''' </summary>
Public Enum enumTabNumbers
    tnControls = 0
    tnSource = 1
    tnResources = 2
    tnProperty = tnControls
    tnLineCol = tnSource
    tnAddFile = tnResources
End Enum

Public Enum enumProgress
    WithoutProgress
    WithProgress
End Enum

''' <summary>
''' CopyInfo.Scope1: which rows a copy operation takes. The grid is chosen by CopyInfo.Scope2, an
''' enumSearchMode.
''' </summary>
Public Enum enumCopyScope
    csNone
    csSingleText
    csComponent
    csProject
    csAllProjects
End Enum

Public Enum enumCopySelect
    ctNone
    ctCurrentText
    ctSelectedLang
    ctAllLanguages
    ctResources
    ctCopyToPreview
End Enum

Public Enum enumSearchMode
    smControls
    smSourceCode
    smAdditionalResources
    smAll
End Enum

Public Enum enumSearchLanguages
    slAllLanguages
    slAllLanguagesAndCurrentText
    slCurrentText
    slSelectedLanguage
End Enum

''' <summary>
''' State of an online translator (MTStatus, GTStatus); OnlineTranslationStatusText describes it.
''' </summary>
Public Enum enumMtStatus
    mtNotInitialised
    mtAvailable
    mtDisabled
    mtNoConnection
    mtAccessDenied
    mtError
End Enum

Partial Friend Class clsRcFile
    ''' <summary>
    ''' Section of the language-selection INI file being read by MergeSelectLanguageResource.
    ''' </summary>
    Private Enum enumSection
        None
        Symbols
        Dialog
    End Enum
End Class
