' Holds the add-in's user settings in memory and stores them under HKEY_CURRENT_USER in three
' registry keys: a settings key chosen from the host's major version, a common key with the
' licence owner and key, and a shared key with the global database connection and proxy values.
' The constructor picks the settings key, sets the measurement font and then calls
' LoadFromRegistry, which fills every field from the registry or from built-in defaults.
' SaveToRegistry writes the same value names back, so the two methods must be changed together.
' The attributes shape how a PropertyGrid shows the properties, and choosing custom colours
' through ColourConfig unlocks the eight colour properties at run time. FlatPropertiesList and
' ShowHiddenProperties write to the registry as soon as they are set; every other change stays in
' memory until SaveToRegistry runs.
Imports Microsoft.Win32
Imports System.Reflection
Imports System.ComponentModel
Imports System.Globalization
Imports System.Drawing

''' <summary>
''' Two instances built with different major versions read and write different settings keys, but
''' they share the common key and the shared key, so licence, database and proxy values are the same
''' for every host version.
''' </summary>
Class clsAddInSettings
  ''' <summary>
  ''' Has the same path as RegKeyBoulevard, which is the key without a version suffix.
  ''' </summary>
  Private Const RegKeyPrefix = "Software\Solritec\MultiLang"
  ''' <summary>
  ''' LoadFromRegistry and SaveToRegistry touch only LicenseKey and LicenseOwner in this key, so
  ''' those two values are shared across host versions.
  ''' </summary>
  Private Const RegKeyCommon = "Software\Solritec\MultiLang.NET"
  ''' <summary>
  ''' Holds the global database connection mode, connection string, both database file names and the
  ''' two proxy values. It has no version suffix, so every host version reads and writes the same
  ''' copies.
  ''' </summary>
  Private Const RegKeyBoulevard = "Software\Solritec\MultiLang"

  ''' <summary>
  ''' Set once in the constructor and never changed afterwards. LoadFromRegistry, SaveToRegistry,
  ''' the FlatPropertiesList and ShowHiddenProperties setters and RegKeySettings all use this path,
  ''' so it must be assigned before any of them runs.
  ''' </summary>
  Private mRegKeySettings As String

  ''' <summary>
  ''' Maps the host's major version to its own settings key, so each version keeps separate
  ''' templates and display options. For example, 10 selects the key whose name ends in 2010. Any
  ''' value not listed, such as 7 or 14, falls to Case Else and uses the same key as 11, so those
  ''' hosts share their settings with it.
  ''' </summary>
  Public Sub New(ByVal VisualStudioMajorVersion As Integer)
    Select Case VisualStudioMajorVersion
      Case 8
        mRegKeySettings = "Software\Solritec\MultiLang2005"
      Case 9
        mRegKeySettings = "Software\Solritec\MultiLang2008"
      Case 10
        mRegKeySettings = "Software\Solritec\MultiLang2010"
      Case 11
        mRegKeySettings = "Software\Solritec\MultiLang2012"
      Case 12
        mRegKeySettings = "Software\Solritec\MultiLang2013"
      Case Else
        mRegKeySettings = "Software\Solritec\MultiLang2012"
    End Select
    ' The font is neither read nor written by the registry methods. Every new instance therefore
    ' starts with Arial 8 until the FontForTextMeasurement setter replaces it.
    mFontForTextMeasurement = New Font("Arial", 8)

    ' Called last, because it reads from mRegKeySettings, which is only set above. On a first run,
    ' CreateSubKey inside LoadFromRegistry creates empty keys, so every value falls back to its
    ' default.
    LoadFromRegistry()
  End Sub

  ''' <summary>
  ''' Hidden from the grid. The value is read from and saved to the common key, not the per-version
  ''' settings key.
  ''' </summary>
  <Browsable(False)> _
  Property LicenseOwner() As String
    Get
      Return mLicenseOwner
    End Get
    Set(ByVal value As String)
      mLicenseOwner = value
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the grid and kept in the common key. LoadFromRegistry sets it to an empty string
  ''' when the registry has no value.
  ''' </summary>
  <Browsable(False)> _
  Property LicenseKey() As String
    Get
      Return mLicenseKey
    End Get
    Set(ByVal value As String)
      mLicenseKey = value
    End Set
  End Property

  ''' <summary>
  ''' Has no file-name Editor attribute, so the grid edits it as plain text, unlike the template
  ''' paths below. Stored under the value name HelpFileName in the settings key.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1739, "Help file"), ml_Description(1740, "This is the location of the help file for the Add-In")> _
  Property HelpFileName() As String
    Get
      Return mHelpFileName
    End Get
    Set(ByVal value As String)
      mHelpFileName = value
    End Set
  End Property

  ''' <summary>
  ''' Loads as an empty string when the registry has no PdbTemplate value. Unlike the four VB.NET
  ''' and C# templates, it gets no fallback into the Templates folder.
  ''' </summary>
  <ml_Category(1741, "Template files"), ml_DisplayName(1742, "Access database template"), ml_Description(1743, "This is the template file for the project database if the Access (MDB) format is used."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property PdbTemplate() As String
    Get
      Return mPdbTemplate
    End Get
    Set(ByVal value As String)
      mPdbTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as SdfTemplate. It loads as an empty string when that value is missing, with no
  ''' fallback path.
  ''' </summary>
  <ml_Category(1741, "Template files"), ml_DisplayName(1744, "SQL Server Compact database template"), ml_Description(1745, "This is the template file for the project database if the SQL Server Compact format is used."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property SdfTemplate() As String
    Get
      Return mSdfTemplate
    End Get
    Set(ByVal value As String)
      mSdfTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' One of the four templates that LoadFromRegistry resolves through the Template helper. If the
  ''' value VB_MlStringTemplate is missing or empty, the path becomes Templates\MlString.vb beside
  ''' the add-in assembly.
  ''' </summary>
  <Category("VB.NET"), ml_DisplayName(1747, "MLString template file"), ml_Description(1748, "This is the template file for the module MLString.vb."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property VBMlStringTemplate() As String
    Get
      Return mVBMlStringTemplate
    End Get
    Set(ByVal value As String)
      mVBMlStringTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Resolved through the Template helper from VB_LangSelectTemplate. When that value is missing or
  ''' empty, it falls back to Templates\SelectLanguage.vb beside the assembly.
  ''' </summary>
  <Category("VB.NET"), ml_DisplayName(1749, "Language selection template"), ml_Description(1750, "This is the template file for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property VBLangSelectTemplate() As String
    Get
      Return mVBLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mVBLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Uses the same display-name number as the VB.NET entry but its own description. It is loaded
  ''' from CS_MlStringTemplate, with a fallback to Templates\MlString.cs.
  ''' </summary>
  <Category("C#"), ml_DisplayName(1747, "MLString template file"), ml_Description(2133, "This is the template file for the module MLString.cs."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CSMlStringTemplate() As String
    Get
      Return mCSMlStringTemplate
    End Get
    Set(ByVal value As String)
      mCSMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Loaded from CS_LangSelectTemplate. When that value is missing or empty, it falls back to
  ''' Templates\SelectLanguage.cs beside the assembly.
  ''' </summary>
  <Category("C#"), ml_DisplayName(1749, "Language selection template"), ml_Description(1750, "This is the template file for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CSLangSelectTemplate() As String
    Get
      Return mCSLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mCSLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' The managed C++ templates are stored under names with a CPP_ prefix, here
  ''' CPP_MlStringTemplate_cpp. They load as empty strings when unset and get no fallback path.
  ''' </summary>
  <Category("Managed C++"), ml_DisplayName(1753, "mlstring.cpp template file"), ml_Description(1754, "This is the template file for the module mlstring.cpp."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CPPMlStringTemplate_cpp() As String
    Get
      Return mCPPMlStringTemplate_cpp
    End Get
    Set(ByVal value As String)
      mCPPMlStringTemplate_cpp = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CPP_MlStringTemplate_h and loaded as an empty string when absent.
  ''' </summary>
  <Category("Managed C++"), ml_DisplayName(1755, "mlstring.h template file"), ml_Description(1756, "This is the template file for the module mlstring.h."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CPPMlStringTemplate_h() As String
    Get
      Return mCPPMlStringTemplate_h
    End Get
    Set(ByVal value As String)
      mCPPMlStringTemplate_h = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CPP_LangSelectTemplate_cpp. It shares its display-name and description numbers with
  ''' the unmanaged .cpp selection template.
  ''' </summary>
  <Category("Managed C++"), ml_DisplayName(1757, "Language selection template (.cpp)"), ml_Description(1758, "This is the template file for the language selection dialog (.cpp file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CPPLangSelectTemplate_cpp() As String
    Get
      Return mCPPLangSelectTemplate_cpp
    End Get
    Set(ByVal value As String)
      mCPPLangSelectTemplate_cpp = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CPP_LangSelectTemplate_h. It shares its display-name and description numbers with
  ''' the unmanaged .h selection template.
  ''' </summary>
  <Category("Managed C++"), ml_DisplayName(1759, "Language selection template (.h)"), ml_Description(1760, "This is the template file for the language selection dialog (.h file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CPPLangSelectTemplate_h() As String
    Get
      Return mCPPLangSelectTemplate_h
    End Get
    Set(ByVal value As String)
      mCPPLangSelectTemplate_h = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CPP_LangSelectTemplate_resx. The unmanaged group has an .ini resource template
  ''' instead of a .resx one.
  ''' </summary>
  <Category("Managed C++"), ml_DisplayName(1761, "Language selection template (.resx)"), ml_Description(1762, "This is the template file for the language selection dialog (.resx file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CPPLangSelectTemplate_resx() As String
    Get
      Return mCPPLangSelectTemplate_resx
    End Get
    Set(ByVal value As String)
      mCPPLangSelectTemplate_resx = value
    End Set
  End Property


  ''' <summary>
  ''' The unmanaged C++/MFC templates use their property names as registry value names, for example
  ''' Unmanaged_MlString_cpp. They load as empty strings when unset.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1753, "mlstring.cpp template file"), ml_Description(1754, "This is the template file for the module mlstring.cpp."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Unmanaged_MlString_cpp() As String
    Get
      Return mUnmanaged_MlString_cpp
    End Get
    Set(ByVal value As String)
      mUnmanaged_MlString_cpp = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as Unmanaged_MlString_h. It shares its display text numbers with the managed C++ header
  ''' template but lives in its own grid category.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1755, "mlstring.h template file"), ml_Description(1756, "This is the template file for the module mlstring.h."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Unmanaged_MlString_h() As String
    Get
      Return mUnmanaged_MlString_h
    End Get
    Set(ByVal value As String)
      mUnmanaged_MlString_h = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as Unmanaged_SatelliteDll_prj. This is the only project-file template in the unmanaged
  ''' group.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1764, "Satellite DLL project template file"), ml_Description(1765, "This is the template file for a satellite DLL project."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Unmanaged_SatelliteDll_prj() As String
    Get
      Return mUnmanaged_SatelliteDll_prj
    End Get
    Set(ByVal value As String)
      mUnmanaged_SatelliteDll_prj = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as Unmanaged_SelectTemplate_cpp and loaded as an empty string when absent.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1757, "Language selection template (.cpp)"), ml_Description(1758, "This is the template file for the language selection dialog (.cpp file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Unmanaged_SelectTemplate_cpp() As String
    Get
      Return mUnmanaged_SelectTemplate_cpp
    End Get
    Set(ByVal value As String)
      mUnmanaged_SelectTemplate_cpp = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as Unmanaged_SelectTemplate_h and loaded as an empty string when absent.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1759, "Language selection template (.h)"), ml_Description(1760, "This is the template file for the language selection dialog (.h file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Unmanaged_SelectTemplate_h() As String
    Get
      Return mUnmanaged_SelectTemplate_h
    End Get
    Set(ByVal value As String)
      mUnmanaged_SelectTemplate_h = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as Unmanaged_SelectTemplate_ini. Its description says the file holds the dialog
  ''' resource and its symbols, which this class stores only as a path.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1766, "Language selection resources (.ini)"), ml_Description(1767, "This INI file contains the dialog resource and resource symbols for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Unmanaged_SelectTemplate_ini() As String
    Get
      Return mUnmanaged_SelectTemplate_ini
    End Get
    Set(ByVal value As String)
      mUnmanaged_SelectTemplate_ini = value
    End Set
  End Property


  ''' <summary>
  ''' In the registry name the language prefix comes first, so this is VB_SD_MlStringTemplate, not
  ''' SD_VBMlStringTemplate. Code that looks values up by property name will not find it.
  ''' </summary>
  <Category("Smart device VB.NET"), ml_DisplayName(1747, "MLString template file"), ml_Description(1748, "This is the template file for the module MLString.vb."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property SD_VBMlStringTemplate() As String
    Get
      Return mSD_VBMlStringTemplate
    End Get
    Set(ByVal value As String)
      mSD_VBMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_SD_LangSelectTemplate, with the language prefix first as for the other
  ''' smart-device templates.
  ''' </summary>
  <Category("Smart device VB.NET"), ml_DisplayName(1749, "Language selection template"), ml_Description(1750, "This is the template file for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property SD_VBLangSelectTemplate() As String
    Get
      Return mSD_VBLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mSD_VBLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_SD_MlStringTemplate. Its description number differs from the desktop C# entry but
  ''' matches the web and store C# entries.
  ''' </summary>
  <Category("Smart device C#"), ml_DisplayName(1747, "MLString template file"), ml_Description(1770, "This is the template file for the module MLString.cs."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property SD_CSMlStringTemplate() As String
    Get
      Return mSD_CSMlStringTemplate
    End Get
    Set(ByVal value As String)
      mSD_CSMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_SD_LangSelectTemplate and loaded as an empty string when absent.
  ''' </summary>
  <Category("Smart device C#"), ml_DisplayName(1749, "Language selection template"), ml_Description(1750, "This is the template file for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property SD_CSLangSelectTemplate() As String
    Get
      Return mSD_CSLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mSD_CSLangSelectTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Web sites and web applications keep separate MlString templates. This one is stored as
  ''' VB_Web_MlStringTemplate and the web-app one as VB_WebApp_MlStringTemplate.
  ''' </summary>
  <ml_Category(1771, "Web projects VB.NET"), ml_DisplayName(2144, "MLString template for web sites"), ml_Description(1748, "This is the template file for the module MLString.vb."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Web_VBMlStringTemplate() As String
    Get
      Return mWeb_VBMlStringTemplate
    End Get
    Set(ByVal value As String)
      mWeb_VBMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_WebApp_MlStringTemplate. It shares its description number with the web-site
  ''' template and differs only in display name.
  ''' </summary>
  <ml_Category(1771, "Web projects VB.NET"), ml_DisplayName(2145, "MLString template for web apps"), ml_Description(1748, "This is the template file for the module MLString.vb."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WebApp_VBMlStringTemplate() As String
    Get
      Return mWebApp_VBMlStringTemplate
    End Get
    Set(ByVal value As String)
      mWebApp_VBMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_Web_LangSelectTemplate. Web sites and web apps share this one selection template.
  ''' </summary>
  <ml_Category(1771, "Web projects VB.NET"), ml_DisplayName(1749, "Language selection template"), ml_Description(1750, "This is the template file for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Web_VBLangSelectTemplate() As String
    Get
      Return mWeb_VBLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWeb_VBLangSelectTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as CS_Web_MlStringTemplate, the C# counterpart of the VB.NET web-site template.
  ''' </summary>
  <ml_Category(1772, "Web projects C#"), ml_DisplayName(2144, "MLString template for web sites"), ml_Description(1770, "This is the template file for the module MLString.cs."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Web_CSMlStringTemplate() As String
    Get
      Return mWeb_CSMlStringTemplate
    End Get
    Set(ByVal value As String)
      mWeb_CSMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_WebApp_MlStringTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1772, "Web projects C#"), ml_DisplayName(2145, "MLString template for web apps"), ml_Description(1770, "This is the template file for the module MLString.cs."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WebApp_CSMlStringTemplate() As String
    Get
      Return mWebApp_CSMlStringTemplate
    End Get
    Set(ByVal value As String)
      mWebApp_CSMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_Web_LangSelectTemplate. Web sites and web apps share this one selection template.
  ''' </summary>
  <ml_Category(1772, "Web projects C#"), ml_DisplayName(1749, "Language selection template"), ml_Description(1750, "This is the template file for the language selection dialog."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property Web_CSLangSelectTemplate() As String
    Get
      Return mWeb_CSLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWeb_CSLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' The Windows Store templates are stored with the language first, for example
  ''' CS_WinStore_MlStringTemplate, and load as empty strings when unset.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(2146, "C# MLString template for windows store projects"), ml_Description(1770, "This is the template file for the module MLString.cs."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_CSMlStringTemplate() As String
    Get
      Return mWinStore_CSMlStringTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_CSMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_WinStore_MlStringTemplate.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(2147, "VB MLString template for windows store projects"), ml_Description(1748, "This is the template file for the module MLString.vb."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_VBMlStringTemplate() As String
    Get
      Return mWinStore_VBMlStringTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_VBMlStringTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_WinStore_MLRuntimeTemplate. Its description number matches the desktop MLRuntime
  ''' templates.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(2148, "C# MLRuntime project template for windows store projects"), ml_Description(1787, "This is the template file for the MLRuntime project."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_CSMLRuntimeTemplate() As String
    Get
      Return mWinStore_CSMLRuntimeTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_CSMLRuntimeTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_WinStore_MLRuntimeTemplate and loaded as an empty string when absent.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(2149, "VB MLRuntime project template for windows store projects"), ml_Description(1787, "This is the template file for the MLRuntime project."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_VBMLRuntimeTemplate() As String
    Get
      Return mWinStore_VBMLRuntimeTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_VBMLRuntimeTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as XAML_WinStore_LangSelectTemplate. It uses the same display text numbers as the WPF
  ''' .xaml selection template but keeps its own registry value.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(1838, "Language selection template (.xaml)"), ml_Description(1839, "This is the template file for the language selection dialog (.xaml file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_XamlLangSelectTemplate() As String
    Get
      Return mWinStore_XamlLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_XamlLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_WinStore_LangSelectTemplate and loaded as an empty string when absent.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(1840, "Language selection template (.vb)"), ml_Description(1841, "This is the template file for the language selection dialog (.vb file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_VbLangSelectTemplate() As String
    Get
      Return mWinStore_VbLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_VbLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_WinStore_LangSelectTemplate and loaded as an empty string when absent.
  ''' </summary>
  <Category("Windows Store"), ml_DisplayName(1842, "Language selection template (.cs)"), ml_Description(1843, "This is the template file for the language selection dialog (.cs file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WinStore_CsLangSelectTemplate() As String
    Get
      Return mWinStore_CsLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWinStore_CsLangSelectTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Like the other Boolean settings, it is written as the integer 1 or 0 and read back through
  ''' CBool. When the value is absent, it loads as True.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1773, "Show project select dialog"), ml_Description(1774, "Show a project select dialog when the Add-In is selected from the tools menu, if no project has been selected."), [DefaultValue](True)> _
  Property ShowSelectDialog() As Boolean
    Get
      Return mShowSelectDialog
    End Get
    Set(ByVal value As Boolean)
      mShowSelectDialog = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ShowRescanDialog and loaded as True when absent.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1855, "Show rescan dialog"), ml_Description(1775, "Show a rescan dialog when the Add-In is selected from the tools menu, if a project has been selected."), [DefaultValue](True)> _
  Property ShowRescanDialog() As Boolean
    Get
      Return mShowRescanDialog
    End Get
    Set(ByVal value As Boolean)
      mShowRescanDialog = value
    End Set
  End Property

  ''' <summary>
  ''' The property name differs from both the field mShowReselectedDialog and the registry value
  ''' ShowReselectedDialog. Anything that binds by name must use this exact spelling, and renaming
  ''' it changes only what the grid shows.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1776, "Show scan options dialog"), ml_Description(1777, "Show an options dialog when a project is selected."), [DefaultValue](True)> _
  Property ShowReselecedDialog() As Boolean
    Get
      Return mShowReselectedDialog
    End Get
    Set(ByVal value As Boolean)
      mShowReselectedDialog = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ShowCommentColumn and loaded as True when absent.
  ''' </summary>
  <ml_Category(1113, "Comments"), ml_DisplayName(1778, "Show a comments column"), ml_Description(1779, "Show a comments column in the grids."), [DefaultValue](True)> _
  Property ShowCommentColumn() As Boolean
    Get
      Return mShowCommentColumn
    End Get
    Set(ByVal value As Boolean)
      mShowCommentColumn = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as the enum's integer, where Left is 0 and Right is 1. A missing value loads as Right.
  ''' </summary>
  <ml_Category(1113, "Comments"), ml_DisplayName(1780, "Position of comment column"), ml_Description(1781, "Select the position of the comments column."), [DefaultValue](LeftOrRight.Right)> _
  Property CommentInLastColumn() As LeftOrRight
    Get
      Return mCommentInLastColumn
    End Get
    Set(ByVal value As LeftOrRight)
      mCommentInLastColumn = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ShowDetailedProgress and loaded as False when absent.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1782, "Detailed progress"), ml_Description(1783, "Show detailed messages in the progress bar."), [DefaultValue](False)> _
  Property ShowDetailedProgress() As Boolean
    Get
      Return mShowDetailedProgress
    End Get
    Set(ByVal value As Boolean)
      mShowDetailedProgress = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ShowDebugMessages and loaded as False when absent.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1784, "Debug messages"), ml_Description(1785, "Show all log messages in the output window."), [DefaultValue](False)> _
  Property ShowDebugMessages() As Boolean
    Get
      Return mShowDebugMessages
    End Get
    Set(ByVal value As Boolean)
      mShowDebugMessages = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as the culture name under the value UiLanguage, not under the property name. An empty
  ''' or missing name loads as the current thread's UI culture. For example, "de-DE" becomes a new
  ''' CultureInfo for that name.
  ''' </summary>
  <Browsable(False)> _
  Property UiCulture() As CultureInfo
    Get
      Return mUiCulture
    End Get
    Set(ByVal value As CultureInfo)
      mUiCulture = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as an integer under UiLanguageMode and loaded as ShowDialog (2) when absent.
  ''' </summary>
  <Browsable(False)> _
  Property UiLanguageMode() As enumStartupMode
    Get
      Return mUiLanguageMode
    End Get
    Set(ByVal value As enumStartupMode)
      mUiLanguageMode = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_MLRuntimeTemplate. Unlike the MlString and language-selection templates in the
  ''' same category, it has no Templates-folder fallback.
  ''' </summary>
  <ml_Category(1746, "VB.NET"), ml_DisplayName(1786, "MLRuntime project template"), ml_Description(1787, "This is the template file for the MLRuntime project."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property VBMLRuntimeTemplate() As String
    Get
      Return mVBMLRuntimeTemplate
    End Get
    Set(ByVal value As String)
      mVBMLRuntimeTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_MLRuntimeTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1751, "C#"), ml_DisplayName(1786, "MLRuntime project template"), ml_Description(1787, "This is the template file for the MLRuntime project."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CSMLRuntimeTemplate() As String
    Get
      Return mCSMLRuntimeTemplate
    End Get
    Set(ByVal value As String)
      mCSMLRuntimeTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ExcelTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1788, "Excel"), ml_DisplayName(1789, "Structured export template"), ml_Description(1790, "This is the template file for the 3 worksheet structured Excel export format."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property ExcelTemplate() As String
    Get
      Return mExcelTemplate
    End Get
    Set(ByVal value As String)
      mExcelTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Kept in the per-version settings key, while the connection settings of the same grid category
  ''' live in the shared key.
  ''' </summary>
  <ml_Category(875, "Translation Memory"), ml_DisplayName(1791, "Always search"), ml_Description(1792, "Always search the global database for translations following a scan."), [DefaultValue](True)> _
  Property GlobalDBAlwaysScan() As Boolean
    Get
      Return mGlobalDBAlwaysScan
    End Get
    Set(ByVal value As Boolean)
      mGlobalDBAlwaysScan = value
    End Set
  End Property

  ''' <summary>
  ''' Kept in the per-version settings key. When the value is absent, LoadFromRegistry sets it to
  ''' True.
  ''' </summary>
  <ml_Category(875, "Translation Memory"), ml_DisplayName(1793, "Save all translations"), ml_Description(1794, "Save all translations to the global database."), [DefaultValue](False)> _
  Property GlobalDBStoreAll() As Boolean
    Get
      Return mGlobalDBStoreAll
    End Get
    Set(ByVal value As Boolean)
      mGlobalDBStoreAll = value
    End Set
  End Property

  ''' <summary>
  ''' Stored in the shared key under the name GlobalDBUseConnect. LoadFromRegistry reads it as
  ''' Access (0) when absent and replaces any integer outside the defined members with
  ''' SQLServerCompact.
  ''' </summary>
  <ml_Category(875, "Translation Memory"), ml_DisplayName(1795, "Database connection mode"), ml_Description(1796, "Database type: Access, SQL Server Compact or generic ADO Connection string."), [DefaultValue](enumGbdConnectionMode.SQLServerCompact)> _
  Property GlobalDBConnectionMode() As enumGbdConnectionMode
    Get
      Return mGlobalDBConnectionMode
    End Get
    Set(ByVal value As enumGbdConnectionMode)
      mGlobalDBConnectionMode = value
    End Set
  End Property

  ''' <summary>
  ''' Stored in the shared key under the name GlobalDBFileName, so every host version sees the same
  ''' Access file path.
  ''' </summary>
  <ml_Category(875, "Translation Memory"), ml_DisplayName(1797, "Access database"), ml_Description(1798, "Path to global database in access format. Only relevant for connection mode = access"), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property GlobalDBAccessFileName() As String
    Get
      Return mGlobalDBAccessFileName
    End Get
    Set(ByVal value As String)
      mGlobalDBAccessFileName = value
    End Set
  End Property

  ''' <summary>
  ''' The grid edits this through clsEditConnectionString rather than a file dialog. The value is
  ''' stored in the shared key as GlobalDBConnectString.
  ''' </summary>
  <ml_Category(875, "Translation Memory"), ml_DisplayName(1799, "Connection string"), ml_Description(1800, "Generic ADO Connection string to global database. Only relevant for connection mode = connection string"), _
   Editor(GetType(clsEditConnectionString), GetType(System.Drawing.Design.UITypeEditor))> _
  Property GlobalDBConnectString() As String
    Get
      Return mGlobalDBConnectString
    End Get
    Set(ByVal value As String)
      mGlobalDBConnectString = value
    End Set
  End Property

  ''' <summary>
  ''' Stored in the shared key as GlobalDBSQLCompactFileName and loaded as an empty string when
  ''' absent.
  ''' </summary>
  <ml_Category(875, "Translation Memory"), ml_DisplayName(1801, "SQL Server compact database"), ml_Description(1802, "Path to global database in SQL Server compact database format. Only relevant for connection mode = SQLCompact"), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property GlobalDBSQLCompactFileName() As String
    Get
      Return mGlobalDBSQLCompactFileName
    End Get
    Set(ByVal value As String)
      mGlobalDBSQLCompactFileName = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as ExportWithResourceFallback and loaded as False when absent.
  ''' </summary>
  <ml_Category(1788, "Excel"), ml_DisplayName(1805, "Export with resource fallback"), ml_Description(1806, "Export texts generated by resource fallback."), [DefaultValue](False)> _
  Property ExportWithResourceFallback() As Boolean
    Get
      Return mExportWithResourceFallback
    End Get
    Set(ByVal value As Boolean)
      mExportWithResourceFallback = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ImportSetStatusOfAllTexts and loaded as False when absent.
  ''' </summary>
  <ml_Category(1788, "Excel"), ml_DisplayName(1807, "Update status of all texts"), ml_Description(1808, "On import, set the status of all texts to 'excel import', even if the text is not modified."), [DefaultValue](False)> _
  Property ImportSetStatusOfAllTexts() As Boolean
    Get
      Return mImportSetStatusOfAllTexts
    End Get
    Set(ByVal value As Boolean)
      mImportSetStatusOfAllTexts = value
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the grid but still saved and loaded as WrapText, with True when absent.
  ''' </summary>
  <DefaultValue(True), Browsable(False)> _
  Property WrapText() As Boolean
    Get
      Return mWrapText
    End Get
    Set(ByVal value As Boolean)
      mWrapText = value
    End Set
  End Property

  ''' <summary>
  ''' Saved through a Boolean-style IIf that yields 1 for FormattedText and 0 for EscapeSequences.
  ''' Those numbers equal the enum's own values, so the CInt on load restores the same member.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1737, "Show escape sequences"), ml_Description(1809, "Show escape sequences (e.g. \n) or show the formatted text in the grids. C++ and C# only."), [DefaultValue](True)> _
  Property ShowEscapeSequences() As DisplayEscapeSequences
    Get
      Return mShowEscapeSequences
    End Get
    Set(ByVal value As DisplayEscapeSequences)
      mShowEscapeSequences = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as TranslationStatusColours and loaded as True when absent.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1810, "Translation status colours"), ml_Description(1811, "Show the translation status with the background colour."), [DefaultValue](True)> _
  Property TranslationStatusColours() As Boolean
    Get
      Return mTranslationStatusColours
    End Get
    Set(ByVal value As Boolean)
      mTranslationStatusColours = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as TranslationStatusTooltips and loaded as False when absent.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1812, "Translation status tooltips"), ml_Description(1813, "Show the translation status as a tooltip. Otherwise the full text is shown as a tooltip."), [DefaultValue](False)> _
  Property TranslationStatusTooltips() As Boolean
    Get
      Return mTranslationStatusTooltips
    End Get
    Set(ByVal value As Boolean)
      mTranslationStatusTooltips = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ShowSelectedLine and loaded as True when absent.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1814, "Show string in editor"), ml_Description(1815, "Show source code strings in an editor window, when they are selected in the grid."), [DefaultValue](True)> _
  Property ShowSelectedLine() As Boolean
    Get
      Return mShowSelectedLine
    End Get
    Set(ByVal value As Boolean)
      mShowSelectedLine = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as ShowSelectedControl and loaded as True when absent.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1816, "Select control in designer"), ml_Description(1817, "Select the applicable control in a designer window, when a property is selected in the grid."), [DefaultValue](True)> _
  Property ShowSelectedControl() As Boolean
    Get
      Return mShowSelectedControl
    End Get
    Set(ByVal value As Boolean)
      mShowSelectedControl = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as WebShowAllProperties and loaded as False when absent.
  ''' </summary>
  <ml_Category(1818, "Web projects"), ml_DisplayName(1330, "Show all text properties"), ml_Description(1819, "Show all text properties and not only properties with the Localizable attribute."), [DefaultValue](False)> _
  Property WebShowAllProperties() As Boolean
    Get
      Return mWebShowAllProperties
    End Get
    Set(ByVal value As Boolean)
      mWebShowAllProperties = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as WebScanCodeInAspFiles and loaded as False when absent.
  ''' </summary>
  <ml_Category(1818, "Web projects"), ml_DisplayName(1470, "Scan code in ASP files"), ml_Description(1820, "Scan script code embedded in ASP files."), [DefaultValue](False)> _
  Property WebScanCodeInAspFiles() As Boolean
    Get
      Return mWebScanCodeInAspFiles
    End Get
    Set(ByVal value As Boolean)
      mWebScanCodeInAspFiles = value
    End Set
  End Property


  ''' <summary>
  ''' The property name is spelled differently from the field mScanLocalResources and the registry
  ''' value ScanLocalResources. Name-based lookups must use each spelling where it applies.
  ''' </summary>
  <ml_Category(1335, "Additional resources"), ml_DisplayName(1822, "Scan local resource files"), ml_Description(1823, "Scan not only global resource files, but also resource files associated with individual components."), [DefaultValue](True)> _
  Property ScanLocalResoources() As Boolean
    Get
      Return mScanLocalResources
    End Get
    Set(ByVal value As Boolean)
      mScanLocalResources = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as HideIgnoredModules and loaded as True when absent.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1476, "Hide ignored modules"), ml_Description(1824, "When hidden texts are actually hidden, then ignored modules are also hidden."), [DefaultValue](True)> _
  Property HideIgnoredModules() As Boolean
    Get
      Return mHideIgnoredModules
    End Get
    Set(ByVal value As Boolean)
      mHideIgnoredModules = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as UseNamedResources and loaded as True when absent.
  ''' </summary>
  <ml_Category(2150, "Defaults for new projects"), ml_DisplayName(1732, "Use named resources"), ml_Description(1825, "Use named resources to translate texts in the source code. Default value for new projects."), [DefaultValue](True)> _
  Property UseNamedResources() As Boolean
    Get
      Return mUseNamedResources
    End Get
    Set(ByVal value As Boolean)
      mUseNamedResources = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CppCliAsManagedCode and loaded as True when absent.
  ''' </summary>
  <ml_Category(2150, "Defaults for new projects"), ml_DisplayName(2152, "Handle C++/CLI as .NET code"), ml_Description(2151, "Handle C++/CLI projects as .NET code (True) or native code (False)."), [DefaultValue](True)> _
  Property CppCliAsManagedCode() As Boolean
    Get
      Return mCppCliAsManagedCode
    End Get
    Set(ByVal value As Boolean)
      mCppCliAsManagedCode = value
    End Set
  End Property

  ''' <summary>
  ''' Saved as the culture's Name, and an empty name loads as the current thread's UI culture. The
  ''' invariant culture, whose Name is an empty string, therefore reads back as the current UI
  ''' culture. SaveToRegistry reads Name directly, so this must not be Nothing when saving.
  ''' </summary>
  <ml_Category(2150, "Defaults for new projects"), ml_DisplayName(2153, "Default original language"), ml_Description(2154, "Default value for the original project language."), TypeConverter(GetType(CultureDisplayNameConverter))> _
  Property DefaultOriginalLanguage() As CultureInfo
    Get
      Return mDefaultOriginalLanguage
    End Get
    Set(ByVal value As CultureInfo)
      mDefaultOriginalLanguage = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as an integer under HtmlLocalization. A missing value loads as UseAspLiteral (0).
  ''' </summary>
  <ml_Category(2150, "Defaults for new projects"), ml_DisplayName(2155, "Use ASP Literal control"), ml_Description(2156, "Use ASP Literal control to localize plain HTML texts. Default value for new projects."), [DefaultValue](True)> _
  Property HtmlLocalization() As PlainHtmlLocalization
    Get
      Return mHtmlLocalization
    End Get
    Set(ByVal value As PlainHtmlLocalization)
      mHtmlLocalization = value
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the grid and stored in the shared key, so all host versions use one proxy address.
  ''' </summary>
  <Browsable(False)> _
  Property ProxyAddress() As String
    Get
      Return mProxyAddress
    End Get
    Set(ByVal value As String)
      mProxyAddress = value
    End Set
  End Property

  ''' <summary>
  ''' Stored in the shared key as 1 or 0. LoadFromRegistry assigns the raw registry value without
  ''' CBool and relies on implicit conversion, so any nonzero integer reads as True.
  ''' </summary>
  <Browsable(False)> _
  Property UseProxyAddress() As Boolean
    Get
      Return mUseProxyAddress
    End Get
    Set(ByVal value As Boolean)
      mUseProxyAddress = value
    End Set
  End Property


  ''' <summary>
  ''' Stored in the per-version settings key and loaded as True when absent.
  ''' </summary>
  <ml_Category(1266, "Online translation"), ml_DisplayName(1829, "Enable Microsoft translator"), ml_Description(1830, "Enable Microsoft translator for online translation."), [DefaultValue](True)> _
  Property UseMicrosoftTranslator() As Boolean
    Get
      Return mUseMicrosoftTranslator
    End Get
    Set(ByVal value As Boolean)
      mUseMicrosoftTranslator = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as UseGoogleTranslator and loaded as True when absent.
  ''' </summary>
  <ml_Category(1266, "Online translation"), ml_DisplayName(1831, "Enable Google translator"), ml_Description(1832, "Enable Google translator for online translation."), [DefaultValue](True)> _
  Property UseGoogleTranslator() As Boolean
    Get
      Return mUseGoogleTranslator
    End Get
    Set(ByVal value As Boolean)
      mUseGoogleTranslator = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as a plain string in the per-version settings key, so each host version keeps its own
  ''' value. It loads as an empty string when absent.
  ''' </summary>
  <ml_Category(1266, "Online translation"), ml_DisplayName(1833, "Google API key"), ml_Description(1834, "API key for Google translator API v2.")> _
  Property GoogleApiKey() As String
    Get
      Return mGoogleApiKey
    End Get
    Set(ByVal value As String)
      mGoogleApiKey = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as an integer under WPF_SupportMode. LoadFromRegistry keeps the three defined members,
  ''' including the hidden LocBAML, and turns any other integer into GlobalResources.
  ''' </summary>
  <ml_Category(1835, "WPF and Silverlight"), ml_DisplayName(1836, "Support mode"), ml_Description(1837, "Support mode for WPF and Silverlight projects."), [DefaultValue](enumWpfSupportMode.GlobalResources)> _
  Property WpfSupportMode() As enumWpfSupportMode
    Get
      Return mWpfSupportMode
    End Get
    Set(ByVal value As enumWpfSupportMode)
      mWpfSupportMode = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_MLWpfTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1835, "WPF and Silverlight"), ml_DisplayName(2157, "Support code module (VB.NET)"), ml_Description(2158, "Code file with support code for WPF and Silverlight projects."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property VBMLWpfTemplate() As String
    Get
      Return mVBMLWpfTemplate
    End Get
    Set(ByVal value As String)
      mVBMLWpfTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_MLWpfTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1835, "WPF and Silverlight"), ml_DisplayName(2159, "Support code module (C#)"), ml_Description(2158, "Code file with support code for WPF and Silverlight projects."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property CSMLWpfTemplate() As String
    Get
      Return mCSMLWpfTemplate
    End Get
    Set(ByVal value As String)
      mCSMLWpfTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as XAML_WPF_LangSelectTemplate. It shares its display text numbers with the Windows
  ''' Store .xaml template.
  ''' </summary>
  <ml_Category(1835, "WPF and Silverlight"), ml_DisplayName(1838, "Language selection template (.xaml)"), ml_Description(1839, "This is the template file for the language selection dialog (.xaml file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WpfXamlLangSelectTemplate() As String
    Get
      Return mWpfXamlLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWpfXamlLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as VB_WPF_LangSelectTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1835, "WPF and Silverlight"), ml_DisplayName(1840, "Language selection template (.vb)"), ml_Description(1841, "This is the template file for the language selection dialog (.vb file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WpfVbLangSelectTemplate() As String
    Get
      Return mWpfVbLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWpfVbLangSelectTemplate = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CS_WPF_LangSelectTemplate and loaded as an empty string when absent.
  ''' </summary>
  <ml_Category(1835, "WPF and Silverlight"), ml_DisplayName(1842, "Language selection template (.cs)"), ml_Description(1843, "This is the template file for the language selection dialog (.cs file)."), _
   Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Property WpfCsLangSelectTemplate() As String
    Get
      Return mWpfCsLangSelectTemplate
    End Get
    Set(ByVal value As String)
      mWpfCsLangSelectTemplate = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as an integer under UpdateControlsMode. When the value is absent, LoadFromRegistry uses
  ''' ImplicitLocal (2).
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1844, "Update controls mode"), ml_Description(1845, "Option for code generation in the function ml_UpdateControls."), [DefaultValue](enumUpdateControlsMode.ExplicitGlobal)> _
  Property UpdateControlsMode() As enumUpdateControlsMode
    Get
      Return mUpdateControlsMode
    End Get
    Set(ByVal value As enumUpdateControlsMode)
      mUpdateControlsMode = value
    End Set
  End Property


  ''' <summary>
  ''' Stored as MfcSatelliteDllDefault and loaded as True when absent.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1846, "MFC satellite DLLs (default)"), ml_Description(1847, "Default option for MFC satellite DLLs in new projects."), [DefaultValue](True)> _
  Property MfcSatelliteDllDefault() As Boolean
    Get
      Return mMfcSatelliteDllDefault
    End Get
    Set(ByVal value As Boolean)
      mMfcSatelliteDllDefault = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as MfcAllStringsInStringTable and loaded as False when absent.
  ''' </summary>
  <Category("Unmanaged C++/MFC"), ml_DisplayName(1848, "Save all to STRINGTABLE"), ml_Description(1849, "Save all strings to the STRINGTABLE in the .rc file."), [DefaultValue](False)> _
  Property MfcAllStringsInStringTable() As Boolean
    Get
      Return mMfcAllStringsInStringTable
    End Get
    Set(ByVal value As Boolean)
      mMfcAllStringsInStringTable = value
    End Set
  End Property


  ''' <summary>
  ''' Hidden from the grid, like the eight status flags after it. All nine are saved and loaded
  ''' under their property names as 1 or 0.
  ''' </summary>
  <DefaultValue(False)> _
  <Browsable(False)> _
  Property ExcelExportByStatus() As Boolean
    Get
      Return mExcelExportByStatus
    End Get
    Set(ByVal value As Boolean)
      mExcelExportByStatus = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusMissing() As Boolean
    Get
      Return mExcelExportStatusMissing
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusMissing = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusOriginal() As Boolean
    Get
      Return mExcelExportStatusOriginal
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusOriginal = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusEdited() As Boolean
    Get
      Return mExcelExportStatusEdited
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusEdited = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusGlobalDB() As Boolean
    Get
      Return mExcelExportStatusGlobalDB
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusGlobalDB = value
    End Set
  End Property

  <DefaultValue(False)> _
  <Browsable(False)> _
  Property ExcelExportStatusExcelImp() As Boolean
    Get
      Return mExcelExportStatusExcelImp
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusExcelImp = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusOnline() As Boolean
    Get
      Return mExcelExportStatusOnline
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusOnline = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusImported() As Boolean
    Get
      Return mExcelExportStatusImported
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusImported = value
    End Set
  End Property

  <DefaultValue(True)> _
  <Browsable(False)> _
  Property ExcelExportStatusOutOfDate() As Boolean
    Get
      Return mExcelExportStatusOutOfDate
    End Get
    Set(ByVal value As Boolean)
      mExcelExportStatusOutOfDate = value
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the grid. Unlike the other properties, the getter supplies its own default instead
  ''' of relying on LoadFromRegistry.
  ''' </summary>
  <Browsable(False)> _
  Property ExcelRecentDirectory() As String
    Get
      ' An empty or missing registry value loads as an empty string, and the first read replaces
      ' it with the user's personal documents folder. Because the getter stores that path in the
      ' field, the next SaveToRegistry writes it. If the getter is never called, the empty string
      ' is saved back unchanged.
      If String.IsNullOrEmpty(mExcelRecentDirectory) Then
        mExcelRecentDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
      End If
      Return mExcelRecentDirectory
    End Get
    Set(ByVal value As String)
      mExcelRecentDirectory = value
    End Set
  End Property

  ''' <summary>
  ''' One of only two setters that write to the registry straight away, so the choice survives even
  ''' if SaveToRegistry is never called. LoadFromRegistry assigns the field directly, so loading
  ''' does not cause a write; when absent, it loads as True.
  ''' </summary>
  <DefaultValue(False)> _
  <Browsable(False)> _
  Property FlatPropertiesList() As Boolean
    Get
      Return mFlatPropertiesList
    End Get
    Set(ByVal value As Boolean)
      mFlatPropertiesList = value
      ' CreateSubKey opens the settings key or creates it if needed. Only this one value is
      ' written, and all other values in the key stay as they are.
      Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeySettings)
      Key.SetValue("FlatPropertiesList", IIf(mFlatPropertiesList, 1, 0))
      Key.Close()
    End Set
  End Property

  ''' <summary>
  ''' Like FlatPropertiesList, this setter writes its value to the settings key at once.
  ''' SaveToRegistry also writes it, so the two writes agree.
  ''' </summary>
  <DefaultValue(False)> _
  <Browsable(False)> _
  Property ShowHiddenProperties() As Boolean
    Get
      Return mShowHiddenProperties
    End Get
    Set(ByVal value As Boolean)
      mShowHiddenProperties = value
      Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeySettings)
      Key.SetValue("ShowHiddenProperties", IIf(mShowHiddenProperties, 1, 0))
      Key.Close()
    End Set
  End Property

  ''' <summary>
  ''' Stored as ComponentsAtTopLevel and loaded as True when absent.
  ''' </summary>
  <ml_Category(1423, "Display"), ml_DisplayName(1850, "Nested controls at top level"), ml_Description(1851, "Show nested controls, such as menu items, at the top level of the hierarchy."), [DefaultValue](True)> _
  Property ComponentsAtTopLevel() As Boolean
    Get
      Return mComponentsAtTopLevel
    End Get
    Set(ByVal value As Boolean)
      mComponentsAtTopLevel = value
    End Set
  End Property

  ''' <summary>
  ''' Hidden from the grid and not persisted. The constructor's Arial 8 stays in effect until a
  ''' caller replaces it here.
  ''' </summary>
  <Browsable(False)> _
  Property FontForTextMeasurement() As Font
    Get
      Return mFontForTextMeasurement
    End Get
    Set(ByVal value As Font)
      mFontForTextMeasurement = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as an integer under DefaultProjectStorage. A missing value loads as
  ''' enumProjectStorage.SingleXML.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1852, "Format for project database"), ml_Description(1853, "Default format for the project database."), [DefaultValue](enumProjectStorage.SingleXML)> _
  Property DefaultProjectStorage() As enumProjectStorage
    Get
      Return mDefaultProjectStorage
    End Get
    Set(ByVal value As enumProjectStorage)
      mDefaultProjectStorage = value
    End Set
  End Property

  ''' <summary>
  ''' Stored as CacheAdditionalInformation and loaded as True when absent.
  ''' </summary>
  <ml_Category(1738, "General"), ml_DisplayName(1675, "Cache additional information"), ml_Description(1854, "Store additional information in temporary files, which can be used to restore the grids without rescanning the project."), Browsable(True)> _
  Property CacheAdditionalInformation() As Boolean
    Get
      Return mCacheAdditionalInformation
    End Get
    Set(ByVal value As Boolean)
      mCacheAdditionalInformation = value
    End Set
  End Property


  ''' <summary>
  ''' RefreshProperties.All makes the grid re-read every property after this one changes. That is
  ''' what lets the new ReadOnly state of the colour properties, set in this setter, show up at
  ''' once.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2161, "Colour configuration"), ml_Description(2162, "Colour configuration option, default/text editor/user defined."), [ReadOnly](False), Browsable(True), RefreshPropertiesAttribute(RefreshProperties.All)> _
  Property ColourConfig() As enumColourConfig
    Get
      Return mColourConfiguration
    End Get
    Set(ByVal Value As enumColourConfig)
      mColourConfiguration = Value
      ' Passes True, which locks the colours, for UseDefaults and UseTextEditorColours, and False
      ' only for UseCustomColours. LoadFromRegistry also goes through this setter, so the lock
      ' matches the loaded configuration.
      ReadOnlyColourProperties(mColourConfiguration <> enumColourConfig.UseCustomColours)
    End Set
  End Property

  ''' <summary>
  ''' The eight colour properties start with ReadOnly(True). ReadOnlyColourProperties rewrites that
  ''' attribute whenever ColourConfig is set, and they are saved only while the configuration is
  ''' UseCustomColours.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2163, "Plain text foreground"), ml_Description(2164, "Foreground colour for text, if no other colour logic applies"), [ReadOnly](True), Browsable(True)> _
  Property PlainTextForeground() As System.Drawing.Color
    Get
      Return mPlainTextForeground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mPlainTextForeground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to the system window colour when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2165, "Plain text background"), ml_Description(2166, "Background colour for text, if no other colour logic applies"), [ReadOnly](True), Browsable(True)> _
  Property PlainTextBackground() As System.Drawing.Color
    Get
      Return mPlainTextBackground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mPlainTextBackground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to the system highlight-text colour when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2167, "Selected text colour"), ml_Description(2168, "Colour for text selected in the grid"), [ReadOnly](True), Browsable(True)> _
  Property SelectedTextForeground() As System.Drawing.Color
    Get
      Return mSelectedTextForeground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mSelectedTextForeground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to the system highlight colour when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2169, "Selected text background"), ml_Description(2170, "Background colour for selected text"), [ReadOnly](True), Browsable(True)> _
  Property SelectedTextBackground() As System.Drawing.Color
    Get
      Return mSelectedTextBackground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mSelectedTextBackground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to DarkGray when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2171, "Fallback text colour"), ml_Description(2172, "Colour for text generated by resource fallback logic"), [ReadOnly](True), Browsable(True)> _
  Property FallbackForeground() As System.Drawing.Color
    Get
      Return mFallbackForeground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mFallbackForeground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to the system window colour when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2173, "Fallback text background"), ml_Description(2174, "Background colour text generated by resource fallback logic"), [ReadOnly](True), Browsable(True)> _
  Property FallbackBackground() As System.Drawing.Color
    Get
      Return mFallbackBackground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mFallbackBackground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to DarkGray when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2175, "Not-Translated Colour"), ml_Description(2176, "Colour for text which has not been selected for translation"), [ReadOnly](True), Browsable(True)> _
  Property NotSelectedForeground() As System.Drawing.Color
    Get
      Return mNotSelectedForeground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mNotSelectedForeground = Value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to LightGray when the registry has no valid value.
  ''' </summary>
  <ml_Category(2160, "Colours"), ml_DisplayName(2177, "Not-Translated background"), ml_Description(2178, "Background colour for text which has not been selected for translation"), [ReadOnly](True), Browsable(True)> _
  Property NotSelectedBackground() As System.Drawing.Color
    Get
      Return mNotSelectedBackground
    End Get
    Set(ByVal Value As System.Drawing.Color)
      mNotSelectedBackground = Value
    End Set
  End Property


  ''' <summary>
  ''' Exposes the per-version key path chosen in the constructor, so other code can use the same
  ''' key.
  ''' </summary>
  <Browsable(False)> _
  ReadOnly Property RegKeySettings() As String
    Get
      Return mRegKeySettings
    End Get
  End Property

  ''' <summary>
  ''' The registry stores this and every other enum here as its integer, so reordering or inserting
  ''' members changes what existing stored numbers mean. Here ExplicitGlobal is 0, ExplicitLocal is
  ''' 1 and ImplicitLocal is 2.
  ''' </summary>
  <TypeConverterAttribute(GetType(EnumDescConverter))> _
  Public Enum enumUpdateControlsMode
    <ml_Description(2136, "EXPLICIT initialisation of all properties from GLOBAL resources")> _
    ExplicitGlobal
    <ml_Description(2137, "EXPLICIT initialisation of all properties from LOCAL resources")> _
    ExplicitLocal
    <ml_Description(2138, "IMPLICIT initialisation of properties from LOCAL resrouces using the ApplyResources function")> _
    ImplicitLocal
  End Enum

  ''' <summary>
  ''' Stored under UiLanguageMode as 0, 1 or 2, and LoadFromRegistry uses ShowDialog (2) when
  ''' absent. Unlike two other enums here, out-of-range numbers are not checked on load.
  ''' </summary>
  Public Enum enumStartupMode
    UseDefaultCulture
    UseSavedCulture
    ShowDialog
  End Enum

  ''' <summary>
  ''' Left is 0 and Right is 1. These are the numbers written under CommentInLastColumn.
  ''' </summary>
  <TypeConverterAttribute(GetType(EnumDescConverter))> _
  Public Enum LeftOrRight
    <ml_Description(1735, "Left hand side")> Left
    <ml_Description(1736, "Right hand side")> Right
  End Enum

  ''' <summary>
  ''' EscapeSequences is 0 and FormattedText is 1. The IIf in SaveToRegistry produces exactly these
  ''' numbers.
  ''' </summary>
  <TypeConverterAttribute(GetType(EnumDescConverter))> _
  Public Enum DisplayEscapeSequences
    <ml_Description(1737, "Show escape sequences")> EscapeSequences
    <ml_Description(1425, "Show formatted text")> FormattedText
  End Enum

  ''' <summary>
  ''' GlobalResources is 0, LocalResources is 1 and LocBAML is 2. LocBAML is hidden from the grid
  ''' but still accepted by the check in LoadFromRegistry.
  ''' </summary>
  Public Enum enumWpfSupportMode
    GlobalResources
    LocalResources
    <Browsable(False)> LocBAML
  End Enum

  ''' <summary>
  ''' Access is 0, ConnectionString is 1 and SQLServerCompact is 2.
  ''' </summary>
  <TypeConverterAttribute(GetType(EnumDescConverter))> _
  Public Enum enumGbdConnectionMode
    <ml_Description(2134, "Access Database")> Access
    <ml_Description(1799, "Connection string")> ConnectionString
    <Description("SQL Server Compact")> SQLServerCompact
    ''' <summary>
    ''' Has the same value, 2, as SQLServerCompact, so it is not a separate stored number. The check
    ''' in LoadFromRegistry accepts it as SQLServerCompact.
    ''' </summary>
    <Browsable(False)> DefaultMode = SQLServerCompact
  End Enum

  ''' <summary>
  ''' UseAspLiteral is 0 and UseGlobalResource is 1. A missing registry value loads as 0.
  ''' </summary>
  <TypeConverterAttribute(GetType(EnumDescConverter))> _
  Public Enum PlainHtmlLocalization
    <ml_Description(1882, "Use ASP Literal control with local resource string")> UseAspLiteral
    <ml_Description(1881, "Use <%= %> with global resource string")> UseGlobalResource
  End Enum

  ''' <summary>
  ''' UseDefaults is 0, UseTextEditorColours is 1 and UseCustomColours is 2. Only 2 unlocks the
  ''' colour properties and causes them to be saved.
  ''' </summary>
  <TypeConverterAttribute(GetType(EnumDescConverter))> _
  Public Enum enumColourConfig
    <ml_Description(2141, "Use default colours")> UseDefaults
    <ml_Description(2142, "Use visual studio text-editor colours")> UseTextEditorColours
    <ml_Description(2143, "Use custom colours")> UseCustomColours
  End Enum

  ''' <summary>
  ''' Backing fields for the path settings. They are Nothing until LoadFromRegistry runs, and it
  ''' sets every one of them to a string, which is an empty string when unset.
  ''' </summary>
  Private mHelpFileName As String
  Private mPdbTemplate As String
  Private mSdfTemplate As String

  Private mVBMlStringTemplate As String
  Private mVBLangSelectTemplate As String
  Private mCSMlStringTemplate As String
  Private mCSLangSelectTemplate As String
  Private mSD_VBMlStringTemplate As String
  Private mSD_VBLangSelectTemplate As String
  Private mSD_CSMlStringTemplate As String
  Private mSD_CSLangSelectTemplate As String
  Private mWeb_VBMlStringTemplate As String
  Private mWebApp_VBMlStringTemplate As String
  Private mWeb_VBLangSelectTemplate As String
  Private mWeb_CSMlStringTemplate As String
  Private mWebApp_CSMlStringTemplate As String
  Private mWeb_CSLangSelectTemplate As String
  Private mWinStore_CSMlStringTemplate As String
  Private mWinStore_VBMlStringTemplate As String
  Private mWinStore_VBMLRuntimeTemplate As String
  Private mWinStore_CSMLRuntimeTemplate As String
  Private mWinStore_XamlLangSelectTemplate As String
  Private mWinStore_VbLangSelectTemplate As String
  Private mWinStore_CsLangSelectTemplate As String

  Private mCPPMlStringTemplate_cpp As String
  Private mCPPMlStringTemplate_h As String
  Private mCPPLangSelectTemplate_cpp As String
  Private mCPPLangSelectTemplate_h As String
  Private mCPPLangSelectTemplate_resx As String

  Private mUnmanaged_MlString_cpp As String
  Private mUnmanaged_MlString_h As String
  Private mUnmanaged_SatelliteDll_prj As String
  Private mUnmanaged_SelectTemplate_cpp As String
  Private mUnmanaged_SelectTemplate_h As String
  Private mUnmanaged_SelectTemplate_ini As String

  Private mVBMLRuntimeTemplate As String
  Private mCSMLRuntimeTemplate As String
  Private mExcelTemplate As String

  ''' <summary>
  ''' Loaded from and saved to the common key only.
  ''' </summary>
  Private mLicenseKey As String
  Private mLicenseOwner As String


  ''' <summary>
  ''' These Booleans stay False until LoadFromRegistry gives them their registry values or defaults.
  ''' </summary>
  Private mShowSelectDialog As Boolean
  Private mShowRescanDialog As Boolean
  Private mShowCommentColumn As Boolean
  Private mCommentInLastColumn As LeftOrRight
  Private mShowDetailedProgress As Boolean
  Private mShowDebugMessages As Boolean
  Private mShowReselectedDialog As Boolean
  Private mExportWithResourceFallback As Boolean
  Private mImportSetStatusOfAllTexts As Boolean
  Private mWrapText As Boolean
  Private mShowEscapeSequences As DisplayEscapeSequences
  Private mTranslationStatusColours As Boolean
  Private mTranslationStatusTooltips As Boolean
  Private mShowSelectedLine As Boolean
  Private mShowSelectedControl As Boolean
  Private mWebShowAllProperties As Boolean
  Private mWebScanCodeInAspFiles As Boolean
  Private mScanLocalResources As Boolean
  Private mHideIgnoredModules As Boolean

  Private mUseNamedResources As Boolean
  Private mCppCliAsManagedCode As Boolean
  Private mHtmlLocalization As PlainHtmlLocalization
  ''' <summary>
  ''' LoadFromRegistry always sets this to a culture unless it stops early. SaveToRegistry reads its
  ''' Name without a null check.
  ''' </summary>
  Private mDefaultOriginalLanguage As CultureInfo

  Private mShowHiddenProperties As Boolean
  Private mFlatPropertiesList As Boolean
  Private mComponentsAtTopLevel As Boolean

  Private mUpdateControlsMode As enumUpdateControlsMode

  Private mUiCulture As CultureInfo
  Private mUiLanguageMode As enumStartupMode

  Private mGlobalDBAlwaysScan As Boolean
  Private mGlobalDBConnectionMode As enumGbdConnectionMode
  Private mGlobalDBConnectString As String
  Private mGlobalDBAccessFileName As String
  Private mGlobalDBSQLCompactFileName As String

  Private mGlobalDBStoreAll As Boolean

  ''' <summary>
  ''' The proxy fields are edited in frmProxy, not in the property grid.
  ''' </summary>
  Private mProxyAddress As String
  ''' <summary>
  ''' Written as 1 or 0 in the shared key next to mProxyAddress.
  ''' </summary>
  Private mUseProxyAddress As Boolean

  Private mUseMicrosoftTranslator As Boolean
  Private mUseGoogleTranslator As Boolean
  Private mGoogleApiKey As String

  Private mWpfSupportMode As enumWpfSupportMode
  Private mWpfXamlLangSelectTemplate As String
  Private mWpfVbLangSelectTemplate As String
  Private mWpfCsLangSelectTemplate As String
  Private mVBMLWpfTemplate As String
  Private mCSMLWpfTemplate As String

  Private mMfcSatelliteDllDefault As Boolean
  Private mMfcAllStringsInStringTable As Boolean

  ''' <summary>
  ''' All nine Excel export flags are hidden from the grid and persisted under their property names.
  ''' </summary>
  Private mExcelExportByStatus As Boolean
  Private mExcelExportStatusMissing As Boolean
  Private mExcelExportStatusOriginal As Boolean
  Private mExcelExportStatusEdited As Boolean
  Private mExcelExportStatusGlobalDB As Boolean
  Private mExcelExportStatusExcelImp As Boolean
  Private mExcelExportStatusOnline As Boolean
  Private mExcelExportStatusImported As Boolean
  Private mExcelExportStatusOutOfDate As Boolean
  ''' <summary>
  ''' Read through the ExcelRecentDirectory getter, which fills it when empty. SaveToRegistry writes
  ''' the field directly and does not call the getter.
  ''' </summary>
  Private mExcelRecentDirectory As String

  ''' <summary>
  ''' Not persisted; the constructor gives it its only starting value.
  ''' </summary>
  Private mFontForTextMeasurement As Font

  Private mDefaultProjectStorage As enumProjectStorage
  Private mCacheAdditionalInformation As Boolean

  ''' <summary>
  ''' Starts as UseDefaults (0). LoadFromRegistry sets it through the ColourConfig property, not the
  ''' field, so that the ReadOnly attributes are updated as well.
  ''' </summary>
  Private mColourConfiguration As enumColourConfig

  ''' <summary>
  ''' These starting colours match the defaults passed to GetColourFromRegistry. If loading stops
  ''' before the colours are read, the grid still shows sensible values.
  ''' </summary>
  Private mPlainTextForeground As Color = SystemColors.WindowText
  Private mPlainTextBackground As Color = SystemColors.Window
  Private mSelectedTextForeground As Color = SystemColors.HighlightText
  Private mSelectedTextBackground As Color = SystemColors.Highlight
  Private mFallbackForeground As Color = Color.DarkGray
  Private mFallbackBackground As Color = SystemColors.Window
  Private mNotSelectedForeground As Color = Color.DarkGray
  Private mNotSelectedBackground As Color = Color.LightGray

  ''' <summary>
  ''' One converter serves both saving and loading, so colours round-trip through the same string
  ''' form. A named colour such as DarkGray or the system colour Window is stored by name, and other
  ''' colours as a list of their component numbers.
  ''' </summary>
  Private mColorConv As New System.Drawing.ColorConverter()

  ''' <summary>
  ''' Writes every persisted field to the three keys, each under the same value name that
  ''' LoadFromRegistry reads. Any exception stops the remaining writes and is shown through
  ''' frmError.ShowError. It is not rethrown, so the caller cannot tell that saving failed.
  ''' </summary>
  Public Sub SaveToRegistry()
    Try
      ' CreateSubKey opens each key or creates it, so saving also works on a machine where the
      ' add-in has never stored settings.
      Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeySettings)
      Dim KeyCommon As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyCommon)
      Dim KeyBoulevard As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyBoulevard)

      ' Only the licence values go to the common key; every other value goes to the per-version
      ' key or the shared key.
      KeyCommon.SetValue("LicenseKey", mLicenseKey)
      KeyCommon.SetValue("LicenseOwner", mLicenseOwner)
      Key.SetValue("HelpFileName", mHelpFileName)
      Key.SetValue("PdbTemplate", mPdbTemplate)
      Key.SetValue("SdfTemplate", mSdfTemplate)
      Key.SetValue("VB_MlStringTemplate", mVBMlStringTemplate)
      Key.SetValue("VB_LangSelectTemplate", mVBLangSelectTemplate)
      Key.SetValue("CS_MlStringTemplate", mCSMlStringTemplate)
      Key.SetValue("CS_LangSelectTemplate", mCSLangSelectTemplate)
      Key.SetValue("VB_SD_MlStringTemplate", mSD_VBMlStringTemplate)
      Key.SetValue("VB_SD_LangSelectTemplate", mSD_VBLangSelectTemplate)
      Key.SetValue("CS_SD_MlStringTemplate", mSD_CSMlStringTemplate)
      Key.SetValue("CS_SD_LangSelectTemplate", mSD_CSLangSelectTemplate)
      Key.SetValue("VB_Web_MlStringTemplate", mWeb_VBMlStringTemplate)
      Key.SetValue("VB_WebApp_MlStringTemplate", mWebApp_VBMlStringTemplate)
      Key.SetValue("VB_Web_LangSelectTemplate", mWeb_VBLangSelectTemplate)
      Key.SetValue("CS_Web_MlStringTemplate", mWeb_CSMlStringTemplate)
      Key.SetValue("CS_WebApp_MlStringTemplate", mWebApp_CSMlStringTemplate)
      Key.SetValue("CS_Web_LangSelectTemplate", mWeb_CSLangSelectTemplate)
      Key.SetValue("CS_WinStore_MlStringTemplate", mWinStore_CSMlStringTemplate)
      Key.SetValue("VB_WinStore_MlStringTemplate", mWinStore_VBMlStringTemplate)
      Key.SetValue("CS_WinStore_MLRuntimeTemplate", mWinStore_CSMLRuntimeTemplate)
      Key.SetValue("VB_WinStore_MLRuntimeTemplate", mWinStore_VBMLRuntimeTemplate)
      Key.SetValue("XAML_WinStore_LangSelectTemplate", mWinStore_XamlLangSelectTemplate)
      Key.SetValue("CS_WinStore_LangSelectTemplate", mWinStore_CsLangSelectTemplate)
      Key.SetValue("VB_WinStore_LangSelectTemplate", mWinStore_VbLangSelectTemplate)
      Key.SetValue("CPP_MlStringTemplate_cpp", mCPPMlStringTemplate_cpp)
      Key.SetValue("CPP_MlStringTemplate_h", mCPPMlStringTemplate_h)
      Key.SetValue("CPP_LangSelectTemplate_cpp", mCPPLangSelectTemplate_cpp)
      Key.SetValue("CPP_LangSelectTemplate_h", mCPPLangSelectTemplate_h)
      Key.SetValue("CPP_LangSelectTemplate_resx", mCPPLangSelectTemplate_resx)
      Key.SetValue("Unmanaged_MlString_cpp", mUnmanaged_MlString_cpp)
      Key.SetValue("Unmanaged_MlString_h", mUnmanaged_MlString_h)
      Key.SetValue("Unmanaged_SatelliteDll_prj", mUnmanaged_SatelliteDll_prj)
      Key.SetValue("Unmanaged_SelectTemplate_cpp", mUnmanaged_SelectTemplate_cpp)
      Key.SetValue("Unmanaged_SelectTemplate_h", mUnmanaged_SelectTemplate_h)
      Key.SetValue("Unmanaged_SelectTemplate_ini", mUnmanaged_SelectTemplate_ini)
      ' IIf returns the integer 1 or 0 boxed as Object, so SetValue stores a DWORD rather than the
      ' text True or False. LoadFromRegistry's CBool turns that DWORD back into a Boolean.
      Key.SetValue("MfcSatelliteDllDefault", IIf(mMfcSatelliteDllDefault, 1, 0))
      Key.SetValue("MfcAllStringsInStringTable", IIf(mMfcAllStringsInStringTable, 1, 0))
      Key.SetValue("VB_MLRuntimeTemplate", mVBMLRuntimeTemplate)
      Key.SetValue("CS_MLRuntimeTemplate", mCSMLRuntimeTemplate)
      Key.SetValue("ExcelTemplate", mExcelTemplate)
      Key.SetValue("ShowSelectDialog", IIf(mShowSelectDialog, 1, 0))
      Key.SetValue("ShowRescanDialog", IIf(mShowRescanDialog, 1, 0))
      Key.SetValue("ShowReselectedDialog", IIf(mShowReselectedDialog, 1, 0))
      Key.SetValue("ShowCommentColumn", IIf(mShowCommentColumn, 1, 0))
      ' Enums are written as plain integers. LoadFromRegistry reads them with CInt and narrows
      ' them back into the enum type.
      Key.SetValue("CommentInLastColumn", CInt(mCommentInLastColumn))
      Key.SetValue("ShowDetailedProgress", IIf(mShowDetailedProgress, 1, 0))
      Key.SetValue("ShowDebugMessages", IIf(mShowDebugMessages, 1, 0))
      Key.SetValue("ExportWithResourceFallback", IIf(mExportWithResourceFallback, 1, 0))
      Key.SetValue("ImportSetStatusOfAllTexts", IIf(mImportSetStatusOfAllTexts, 1, 0))
      Key.SetValue("WrapText", IIf(mWrapText, 1, 0))
      ' Writes 1 for FormattedText and 0 for EscapeSequences. These equal the members' own values,
      ' which the load relies on.
      Key.SetValue("ShowEscapeSequences", IIf(mShowEscapeSequences <> DisplayEscapeSequences.EscapeSequences, 1, 0))
      Key.SetValue("TranslationStatusColours", IIf(mTranslationStatusColours, 1, 0))
      Key.SetValue("TranslationStatusTooltips", IIf(mTranslationStatusTooltips, 1, 0))
      Key.SetValue("ShowSelectedLine", IIf(mShowSelectedLine, 1, 0))
      Key.SetValue("ShowSelectedControl", IIf(mShowSelectedControl, 1, 0))
      Key.SetValue("WebShowAllProperties", IIf(mWebShowAllProperties, 1, 0))
      Key.SetValue("WebScanCodeInAspFiles", IIf(mWebScanCodeInAspFiles, 1, 0))
      Key.SetValue("ScanLocalResources", IIf(mScanLocalResources, 1, 0))
      Key.SetValue("HideIgnoredModules", IIf(mHideIgnoredModules, 1, 0))
      Key.SetValue("UseNamedResources", IIf(mUseNamedResources, 1, 0))
      Key.SetValue("CppCliAsManagedCode", IIf(mCppCliAsManagedCode, 1, 0))
      ' Writes the culture name, for example "en-US". It assumes LoadFromRegistry has already set
      ' this field.
      Key.SetValue("DefaultOriginalLanguage", mDefaultOriginalLanguage.Name)
      Key.SetValue("UpdateControlsMode", CInt(mUpdateControlsMode))
      Key.SetValue("HtmlLocalization", CInt(mHtmlLocalization))
      Key.SetValue("FlatPropertiesList", IIf(mFlatPropertiesList, 1, 0))
      Key.SetValue("ShowHiddenProperties", IIf(mShowHiddenProperties, 1, 0))
      Key.SetValue("ComponentsAtTopLevel", IIf(mComponentsAtTopLevel, 1, 0))
      ' Written under UiLanguage, the name that LoadFromRegistry reads, rather than the property
      ' name UiCulture.
      Key.SetValue("UiLanguage", mUiCulture.Name)
      Key.SetValue("UiLanguageMode", CInt(mUiLanguageMode))
      Key.SetValue("GlobalDBAlwaysScan", IIf(mGlobalDBAlwaysScan, 1, 0))
      Key.SetValue("GlobalDBStoreAll", IIf(mGlobalDBStoreAll, 1, 0))
      ' The connection and proxy values go to the shared key, so saving from one host version
      ' changes them for all versions. GlobalDBAlwaysScan and GlobalDBStoreAll above stay in the
      ' per-version key.
      KeyBoulevard.SetValue("GlobalDBUseConnect", CInt(mGlobalDBConnectionMode))
      KeyBoulevard.SetValue("GlobalDBConnectString", mGlobalDBConnectString)
      KeyBoulevard.SetValue("GlobalDBFileName", mGlobalDBAccessFileName) ' Access db
      KeyBoulevard.SetValue("GlobalDBSQLCompactFileName", mGlobalDBSQLCompactFileName) ' SQL server compact db
      KeyBoulevard.SetValue("ProxyAddress", mProxyAddress)
      KeyBoulevard.SetValue("UseProxyAddress", IIf(mUseProxyAddress, 1, 0))
      Key.SetValue("UseMicrosoftTranslator", IIf(mUseMicrosoftTranslator, 1, 0))
      Key.SetValue("UseGoogleTranslator", IIf(mUseGoogleTranslator, 1, 0))
      Key.SetValue("GoogleApiKey", mGoogleApiKey)
      Key.SetValue("WPF_SupportMode", CInt(mWpfSupportMode))
      Key.SetValue("XAML_WPF_LangSelectTemplate", mWpfXamlLangSelectTemplate)
      Key.SetValue("CS_WPF_LangSelectTemplate", mWpfCsLangSelectTemplate)
      Key.SetValue("VB_WPF_LangSelectTemplate", mWpfVbLangSelectTemplate)
      Key.SetValue("VB_MLWpfTemplate", mVBMLWpfTemplate)
      Key.SetValue("CS_MLWpfTemplate", mCSMLWpfTemplate)
      Key.SetValue("ExcelExportByStatus", IIf(mExcelExportByStatus, 1, 0))
      Key.SetValue("ExcelExportStatusMissing", IIf(mExcelExportStatusMissing, 1, 0))
      Key.SetValue("ExcelExportStatusOriginal", IIf(mExcelExportStatusOriginal, 1, 0))
      Key.SetValue("ExcelExportStatusEdited", IIf(mExcelExportStatusEdited, 1, 0))
      Key.SetValue("ExcelExportStatusGlobalDB", IIf(mExcelExportStatusGlobalDB, 1, 0))
      Key.SetValue("ExcelExportStatusExcelImp", IIf(mExcelExportStatusExcelImp, 1, 0))
      Key.SetValue("ExcelExportStatusOnline", IIf(mExcelExportStatusOnline, 1, 0))
      Key.SetValue("ExcelExportStatusImported", IIf(mExcelExportStatusImported, 1, 0))
      Key.SetValue("ExcelExportStatusOutOfDate", IIf(mExcelExportStatusOutOfDate, 1, 0))
      Key.SetValue("DefaultProjectStorage", CInt(mDefaultProjectStorage))
      Key.SetValue("CacheAdditionalInformation", IIf(mCacheAdditionalInformation, 1, 0))

      ' The configuration itself is always saved, but the colour values are written only in custom
      ' mode. In the other modes the values from an earlier custom save stay in the registry, and
      ' LoadFromRegistry reads them back.
      Key.SetValue("ColourConfiguration", CInt(mColourConfiguration))
      Dim bSaveColours As Boolean = (mColourConfiguration = enumColourConfig.UseCustomColours)
      If bSaveColours Then
        Key.SetValue("PlainTextForeground", mColorConv.ConvertToString(mPlainTextForeground))
        Key.SetValue("PlainTextBackground", mColorConv.ConvertToString(mPlainTextBackground))
        Key.SetValue("SelectedTextForeground", mColorConv.ConvertToString(mSelectedTextForeground))
        Key.SetValue("SelectedTextBackground", mColorConv.ConvertToString(mSelectedTextBackground))
        Key.SetValue("FallbackForeground", mColorConv.ConvertToString(mFallbackForeground))
        Key.SetValue("FallbackBackground", mColorConv.ConvertToString(mFallbackBackground))
        Key.SetValue("NotSelectedForeground", mColorConv.ConvertToString(mNotSelectedForeground))
        Key.SetValue("NotSelectedBackground", mColorConv.ConvertToString(mNotSelectedBackground))
      End If

      ' Writes the field as it is. It is the Documents path only if the ExcelRecentDirectory
      ' getter was read since loading, and otherwise the loaded string.
      Key.SetValue("ExcelRecentDirectory", mExcelRecentDirectory)
      Key.Close()
      KeyCommon.Close()
      KeyBoulevard.Close()

    Catch ex As Exception
      ' The Using block disposes the error form once ShowError returns.
      Using frmErr As New frmError
        frmErr.ShowError(ex, "Error storing Add-In settings to registry")
      End Using
    End Try
  End Sub

  ''' <summary>
  ''' Fills every field from the three keys, supplying a default wherever a value is missing.
  ''' Integers are cast back into enums, and two enums are checked against their defined members. An
  ''' exception at any step jumps to the Catch, so fields later in the sequence keep their previous
  ''' values. The constructor calls this method, and it can be called again to discard unsaved
  ''' changes.
  ''' </summary>
  Public Sub LoadFromRegistry()
    Try
      ' The help file defaults to MLNET.chm beside the add-in assembly. For example, an assembly
      ' at C:\AddIn\ml.dll gives C:\AddIn\MLNET.chm. A saved HelpFileName overrides this. CodeBase is the
      ' assembly's own place also when it runs from a shadow copy.
      Dim strLocationOfDLL As String = New Uri(System.Reflection.Assembly.GetExecutingAssembly.CodeBase).LocalPath
      Dim strDirectoryOfDLL As String = System.IO.Path.GetDirectoryName(strLocationOfDLL)
      mHelpFileName = strDirectoryOfDLL + "\MLNET.chm"
      ' CreateSubKey is used instead of OpenSubKey so that a first run gets empty keys rather than
      ' Nothing. Every GetValue then simply returns its default.
      Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(mRegKeySettings)
      Dim KeyCommon As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyCommon)
      Dim KeyBoulevard As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKeyBoulevard)
      ' The managed-code templates ship in Templates beside the add-in assembly. They are used when
      ' the registry has no path or an empty one (SaveToRegistry stores unset paths as "").
      Dim Template = Function(Name As String, FileName As String) As String
                       ' The helper reads from Key and strDirectoryOfDLL, which it captures, so it
                       ' is only usable before Key.Close below.
                       Dim Value As String = Key.GetValue(Name, "")
                       Return If(String.IsNullOrEmpty(Value), System.IO.Path.Combine(strDirectoryOfDLL, "Templates", FileName), Value)
                     End Function

      ' Missing licence values load as empty strings.
      mLicenseKey = KeyCommon.GetValue("LicenseKey", "")
      mLicenseOwner = KeyCommon.GetValue("LicenseOwner", "")
      ' The default passed here is the computed path beside the assembly, so it is kept only when
      ' the registry has no HelpFileName.
      mHelpFileName = Key.GetValue("HelpFileName", mHelpFileName)
      mPdbTemplate = Key.GetValue("PdbTemplate", "")
      mSdfTemplate = Key.GetValue("SdfTemplate", "")
      ' For an assembly in C:\AddIn with no VB_MlStringTemplate value, this yields
      ' C:\AddIn\Templates\MlString.vb. A stored path such as D:\T\My.vb is returned unchanged.
      mVBMlStringTemplate = Template("VB_MlStringTemplate", "MlString.vb")
      mVBLangSelectTemplate = Template("VB_LangSelectTemplate", "SelectLanguage.vb")
      mCSMlStringTemplate = Template("CS_MlStringTemplate", "MlString.cs")
      mCSLangSelectTemplate = Template("CS_LangSelectTemplate", "SelectLanguage.cs")
      ' From here on, template paths load as stored or as an empty string; only the four lines
      ' above have the Templates-folder fallback.
      mSD_VBMlStringTemplate = Key.GetValue("VB_SD_MlStringTemplate", "")
      mSD_VBLangSelectTemplate = Key.GetValue("VB_SD_LangSelectTemplate", "")
      mSD_CSMlStringTemplate = Key.GetValue("CS_SD_MlStringTemplate", "")
      mSD_CSLangSelectTemplate = Key.GetValue("CS_SD_LangSelectTemplate", "")
      mWeb_VBMlStringTemplate = Key.GetValue("VB_Web_MlStringTemplate", "")
      mWebApp_VBMlStringTemplate = Key.GetValue("VB_WebApp_MlStringTemplate", "")
      mWeb_VBLangSelectTemplate = Key.GetValue("VB_Web_LangSelectTemplate", "")
      mWeb_CSMlStringTemplate = Key.GetValue("CS_Web_MlStringTemplate", "")
      mWebApp_CSMlStringTemplate = Key.GetValue("CS_WebApp_MlStringTemplate", "")
      mWeb_CSLangSelectTemplate = Key.GetValue("CS_Web_LangSelectTemplate", "")
      mWinStore_CSMlStringTemplate = Key.GetValue("CS_WinStore_MlStringTemplate", "")
      mWinStore_VBMlStringTemplate = Key.GetValue("VB_WinStore_MlStringTemplate", "")
      mWinStore_CSMLRuntimeTemplate = Key.GetValue("CS_WinStore_MLRuntimeTemplate", "")
      mWinStore_VBMLRuntimeTemplate = Key.GetValue("VB_WinStore_MLRuntimeTemplate", "")
      mWinStore_XamlLangSelectTemplate = Key.GetValue("XAML_WinStore_LangSelectTemplate", "")
      mWinStore_CsLangSelectTemplate = Key.GetValue("CS_WinStore_LangSelectTemplate", "")
      mWinStore_VbLangSelectTemplate = Key.GetValue("VB_WinStore_LangSelectTemplate", "")
      mCPPMlStringTemplate_cpp = Key.GetValue("CPP_MlStringTemplate_cpp", "")
      mCPPMlStringTemplate_h = Key.GetValue("CPP_MlStringTemplate_h", "")
      mCPPLangSelectTemplate_cpp = Key.GetValue("CPP_LangSelectTemplate_cpp", "")
      mCPPLangSelectTemplate_h = Key.GetValue("CPP_LangSelectTemplate_h", "")
      mCPPLangSelectTemplate_resx = Key.GetValue("CPP_LangSelectTemplate_resx", "")
      mUnmanaged_MlString_cpp = Key.GetValue("Unmanaged_MlString_cpp", "")
      mUnmanaged_MlString_h = Key.GetValue("Unmanaged_MlString_h", "")
      mUnmanaged_SatelliteDll_prj = Key.GetValue("Unmanaged_SatelliteDll_prj", "")
      mUnmanaged_SelectTemplate_cpp = Key.GetValue("Unmanaged_SelectTemplate_cpp", "")
      mUnmanaged_SelectTemplate_h = Key.GetValue("Unmanaged_SelectTemplate_h", "")
      mUnmanaged_SelectTemplate_ini = Key.GetValue("Unmanaged_SelectTemplate_ini", "")
      ' A stored DWORD 1 or 0 becomes True or False through CBool. When the value is missing, the
      ' Boolean default is used as it is.
      mMfcSatelliteDllDefault = CBool(Key.GetValue("MfcSatelliteDllDefault", True))
      mMfcAllStringsInStringTable = CBool(Key.GetValue("MfcAllStringsInStringTable", False))
      mVBMLRuntimeTemplate = Key.GetValue("VB_MLRuntimeTemplate", "")
      mCSMLRuntimeTemplate = Key.GetValue("CS_MLRuntimeTemplate", "")
      mExcelTemplate = Key.GetValue("ExcelTemplate", "")
      mShowSelectDialog = CBool(Key.GetValue("ShowSelectDialog", True))
      mShowRescanDialog = CBool(Key.GetValue("ShowRescanDialog", True))
      mShowReselectedDialog = CBool(Key.GetValue("ShowReselectedDialog", True))
      mShowCommentColumn = CBool(Key.GetValue("ShowCommentColumn", True))
      ' CInt turns the stored number into an integer, which is then narrowed implicitly into the
      ' enum. For example, a stored 0 gives Left, and a missing value gives Right.
      mCommentInLastColumn = CInt(Key.GetValue("CommentInLastColumn", LeftOrRight.Right))
      mShowDetailedProgress = CBool(Key.GetValue("ShowDetailedProgress", False))
      mShowDebugMessages = CBool(Key.GetValue("ShowDebugMessages", False))
      mExportWithResourceFallback = CBool(Key.GetValue("ExportWithResourceFallback", False))
      mImportSetStatusOfAllTexts = CBool(Key.GetValue("ImportSetStatusOfAllTexts", False))
      mWrapText = CBool(Key.GetValue("WrapText", True))
      ' A stored 1 gives FormattedText, and a missing value gives EscapeSequences (0).
      mShowEscapeSequences = CInt(Key.GetValue("ShowEscapeSequences", DisplayEscapeSequences.EscapeSequences))
      mTranslationStatusColours = CBool(Key.GetValue("TranslationStatusColours", True))
      mTranslationStatusTooltips = CBool(Key.GetValue("TranslationStatusTooltips", False))
      mShowSelectedLine = CBool(Key.GetValue("ShowSelectedLine", True))
      mShowSelectedControl = CBool(Key.GetValue("ShowSelectedControl", True))
      mWebShowAllProperties = CBool(Key.GetValue("WebShowAllProperties", False))
      mWebScanCodeInAspFiles = CBool(Key.GetValue("WebScanCodeInAspFiles", False))
      mScanLocalResources = CBool(Key.GetValue("ScanLocalResources", True))
      mHideIgnoredModules = CBool(Key.GetValue("HideIgnoredModules", True))
      mUseNamedResources = CBool(Key.GetValue("UseNamedResources", True))
      mCppCliAsManagedCode = CBool(Key.GetValue("CppCliAsManagedCode", True))
      ' When the value is missing, this loads as ImplicitLocal (2).
      mUpdateControlsMode = CInt(Key.GetValue("UpdateControlsMode", enumUpdateControlsMode.ImplicitLocal))
      mHtmlLocalization = CInt(Key.GetValue("HtmlLocalization", PlainHtmlLocalization.UseAspLiteral))
      ' Assigns the field and not the property, so loading does not write the value straight back
      ' to the registry. When absent, it loads as True.
      mFlatPropertiesList = CBool(Key.GetValue("FlatPropertiesList", True))
      mShowHiddenProperties = CBool(Key.GetValue("ShowHiddenProperties", False))
      mComponentsAtTopLevel = CBool(Key.GetValue("ComponentsAtTopLevel", True))
      ' The mode is read before the culture is parsed, so a bad culture name does not stop the
      ' mode from loading.
      Dim strTemp As String = Key.GetValue("UiLanguage", "")
      mUiLanguageMode = CInt(Key.GetValue("UiLanguageMode", enumStartupMode.ShowDialog))
      If strTemp.Length = 0 Then
        mUiCulture = System.Threading.Thread.CurrentThread.CurrentUICulture
      Else
        ' New CultureInfo throws for a name it does not recognise. That sends control to the
        ' Catch, and every setting read after this point is left unset.
        mUiCulture = New CultureInfo(strTemp)
      End If
      strTemp = Key.GetValue("DefaultOriginalLanguage", "")
      ' An empty or missing name gives the current thread's UI culture. A stored name goes through
      ' New CultureInfo, which throws for an unknown name just as above.
      If String.IsNullOrEmpty(strTemp) Then
        mDefaultOriginalLanguage = System.Threading.Thread.CurrentThread.CurrentUICulture
      Else
        mDefaultOriginalLanguage = New CultureInfo(strTemp)
      End If
      mGlobalDBAlwaysScan = CBool(Key.GetValue("GlobalDBAlwaysScan", True))
      ' When the value is missing, this loads as True.
      mGlobalDBStoreAll = CBool(Key.GetValue("GlobalDBStoreAll", True))
      ' Read from the shared key under GlobalDBUseConnect, with Access (0) used when the value is
      ' missing.
      mGlobalDBConnectionMode = CInt(KeyBoulevard.GetValue("GlobalDBUseConnect", enumGbdConnectionMode.Access))
      mGlobalDBConnectString = KeyBoulevard.GetValue("GlobalDBConnectString", "")
      mGlobalDBAccessFileName = KeyBoulevard.GetValue("GlobalDBFileName", "") ' Access db file with global MultiLang resources
      mGlobalDBSQLCompactFileName = KeyBoulevard.GetValue("GlobalDBSQLCompactFileName", "") ' SQL server compact db file with global MultiLang resources
      ' Keeps 0, 1 and 2 and replaces anything else. For example, a stored 7 becomes
      ' SQLServerCompact (2). DefaultMode also equals 2, so it counts as SQLServerCompact.
      Select Case mGlobalDBConnectionMode
        Case enumGbdConnectionMode.Access, enumGbdConnectionMode.ConnectionString, enumGbdConnectionMode.SQLServerCompact
          ' No changes
        Case Else
          mGlobalDBConnectionMode = enumGbdConnectionMode.SQLServerCompact
      End Select
      mProxyAddress = KeyBoulevard.GetValue("ProxyAddress", "")
      ' No CBool here. The stored 1 or 0 converts to Boolean implicitly, and a missing value gives
      ' the Boolean False directly.
      mUseProxyAddress = KeyBoulevard.GetValue("UseProxyAddress", False)
      mUseMicrosoftTranslator = CBool(Key.GetValue("UseMicrosoftTranslator", True))
      mUseGoogleTranslator = CBool(Key.GetValue("UseGoogleTranslator", True))
      mGoogleApiKey = Key.GetValue("GoogleApiKey", "")
      mWpfSupportMode = CInt(Key.GetValue("WPF_SupportMode", enumWpfSupportMode.GlobalResources))
      mWpfXamlLangSelectTemplate = Key.GetValue("XAML_WPF_LangSelectTemplate", "")
      mWpfCsLangSelectTemplate = Key.GetValue("CS_WPF_LangSelectTemplate", "")
      mWpfVbLangSelectTemplate = Key.GetValue("VB_WPF_LangSelectTemplate", "")
      mVBMLWpfTemplate = Key.GetValue("VB_MLWpfTemplate", "")
      mCSMLWpfTemplate = Key.GetValue("CS_MLWpfTemplate", "")
      ' A stored number such as 5 is outside 0 to 2 and becomes GlobalResources (0). LocBAML (2)
      ' is kept even though the grid hides it.
      Select Case mWpfSupportMode
        Case enumWpfSupportMode.GlobalResources, enumWpfSupportMode.LocalResources, enumWpfSupportMode.LocBAML
          ' Ok
        Case Else
          mWpfSupportMode = enumWpfSupportMode.GlobalResources
      End Select
      mExcelExportByStatus = CBool(Key.GetValue("ExcelExportByStatus", False))
      mExcelExportStatusMissing = CBool(Key.GetValue("ExcelExportStatusMissing", True))
      mExcelExportStatusOriginal = CBool(Key.GetValue("ExcelExportStatusOriginal", True))
      mExcelExportStatusEdited = CBool(Key.GetValue("ExcelExportStatusEdited", True))
      mExcelExportStatusGlobalDB = CBool(Key.GetValue("ExcelExportStatusGlobalDB", True))
      mExcelExportStatusExcelImp = CBool(Key.GetValue("ExcelExportStatusExcelImp", False))
      mExcelExportStatusOnline = CBool(Key.GetValue("ExcelExportStatusOnline", True))
      mExcelExportStatusImported = CBool(Key.GetValue("ExcelExportStatusImported", True))
      mExcelExportStatusOutOfDate = CBool(Key.GetValue("ExcelExportStatusOutOfDate", True))

      ' When the value is missing, this loads as enumProjectStorage.SingleXML.
      mDefaultProjectStorage = CInt(Key.GetValue("DefaultProjectStorage", enumProjectStorage.SingleXML))
      mCacheAdditionalInformation = CBool(Key.GetValue("CacheAdditionalInformation", True))

      ' Goes through the ColourConfig setter rather than the field, so the ReadOnly state of the
      ' colour properties is updated as part of loading. For example, a stored 2 selects
      ' UseCustomColours and unlocks them.
      Me.ColourConfig = CInt(Key.GetValue("ColourConfiguration", enumColourConfig.UseDefaults))
      ' The colours are read whatever the configuration is, so custom values saved earlier come
      ' back even in the default or text-editor mode.
      mPlainTextForeground = GetColourFromRegistry(Key, "PlainTextForeground", SystemColors.WindowText)
      mPlainTextBackground = GetColourFromRegistry(Key, "PlainTextBackground", SystemColors.Window)
      mSelectedTextForeground = GetColourFromRegistry(Key, "SelectedTextForeground", SystemColors.HighlightText)
      mSelectedTextBackground = GetColourFromRegistry(Key, "SelectedTextBackground", SystemColors.Highlight)
      mFallbackForeground = GetColourFromRegistry(Key, "FallbackForeground", Color.DarkGray)
      mFallbackBackground = GetColourFromRegistry(Key, "FallbackBackground", SystemColors.Window)
      mNotSelectedForeground = GetColourFromRegistry(Key, "NotSelectedForeground", Color.DarkGray)
      mNotSelectedBackground = GetColourFromRegistry(Key, "NotSelectedBackground", Color.LightGray)

      ' A missing value loads as an empty string, which the ExcelRecentDirectory getter later
      ' replaces with the Documents folder.
      mExcelRecentDirectory = Key.GetValue("ExcelRecentDirectory", "")
      Key.Close()
      KeyCommon.Close()
      KeyBoulevard.Close()


    Catch ex As Exception
      ' Reports the failure and returns normally, so the constructor still finishes with whatever
      ' fields were set before the error.
      Using frmErr As New frmError
        frmErr.ShowError(ex, "Error reading Add-In settings from registry")
      End Using
    End Try
  End Sub

  ''' <summary>
  ''' Locks (True) or unlocks (False) the eight colour properties in the grid by rewriting their
  ''' ReadOnly attributes through reflection. The descriptors are obtained for the type, not for
  ''' this instance, so the change is not tied to this object. ColourConfig's RefreshProperties.All
  ''' then makes the grid show the new state.
  ''' </summary>
  Private Sub ReadOnlyColourProperties(ByVal value As Boolean)
    ' These strings must match the colour property names exactly. For a name that is not found,
    ' Item returns Nothing and the next lines fail.
    Dim colourProps As String() = {"PlainTextForeground", "PlainTextBackground", "SelectedTextForeground", "SelectedTextBackground", "FallbackForeground", "FallbackBackground", "NotSelectedForeground", "NotSelectedBackground"}
    ' Fetched once and reused for all eight names in the loop.
    Dim propertyDescPropertyCollection As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me.GetType())
    For Each name As String In colourProps
      Dim propertyDesc As PropertyDescriptor = propertyDescPropertyCollection.Item(name)
      ' Each property carries a ReadOnly attribute in its declaration, so this lookup finds that
      ' attribute instance rather than creating a new one.
      Dim attib As ReadOnlyAttribute = CType(propertyDesc.Attributes(GetType(ReadOnlyAttribute)), ReadOnlyAttribute)
      ' This writes the private field of the ReadOnlyAttribute instance that belongs to one
      ' property: "isReadOnly" on the .NET Framework, the auto-property's backing field on Mono.
      Dim isReadOnlyField As FieldInfo = If(attib.GetType().GetField("isReadOnly", (BindingFlags.Instance Or BindingFlags.NonPublic)),
                                            attib.GetType().GetField("<IsReadOnly>k__BackingField", (BindingFlags.Instance Or BindingFlags.NonPublic)))
      ' Set new value
      isReadOnlyField.SetValue(attib, value)
    Next
  End Sub

  ''' <summary>
  ''' Returns the colour stored under ValueName, or DefaultColour when the value is missing, empty
  ''' or not understood by the converter. For example, "DarkGray" gives Color.DarkGray, while "xyz"
  ''' or no value gives the default.
  ''' </summary>
  Private Function GetColourFromRegistry(ByVal RegKey As RegistryKey, ByVal ValueName As String, ByVal DefaultColour As Color) As Color
    ' GetValue without a default returns Nothing for a missing value, which the
    ' String.IsNullOrEmpty check below treats like an empty string.
    Dim strColourDef As String = RegKey.GetValue(ValueName)
    Dim Result As Color = DefaultColour
    If Not String.IsNullOrEmpty(strColourDef) Then
      Try
        ' ConvertFromString throws on text it cannot parse. The Catch turns that into the default,
        ' so one bad colour does not abort the load that called this method.
        Result = CType(mColorConv.ConvertFromString(strColourDef), Color)
      Catch ex As Exception
        Result = DefaultColour
      End Try
    End If
    Return Result
  End Function

End Class
