''' <summary>
''' Loads assembly metadata for a project and its references, and answers the type questions a XAML
''' reader asks: which CLR type a prefixed element name means, what a type's default content
''' property is, and what kind of value a property takes. The constructor reads each referenced
''' assembly file, maps XML namespaces to CLR namespaces, and builds one name-to-type table per XML
''' namespace. CreatePrefixClrMap must run before any prefix is registered through
''' CopyFromXmlClrMapToPrefixClrMap or AddToPrefixClrMap. GetTypeFullNameForPrefixAndTypeName
''' resolves names and caches each type it finds, and DefaultPropertyName and PropertyInfo only see
''' types already in that cache.
''' </summary>
Public Class clsMetaData

    ''' <summary>
    ''' Opens each assembly file into a metadata scope. It is created in the constructor and also
    ''' used for the project output assembly.
    ''' </summary>
    Private mMetaDataUtil As MetaDataUtilLib.IMetaData = Nothing

    ''' <summary>
    ''' Scopes of the referenced assemblies, keyed by scope name. AddToPrefixClrMap and the
    ''' parent-type walks match assembly names against these keys. The project output scope is kept
    ''' apart in mProjectScope and is never added here.
    ''' </summary>
    Dim mMetaDataScopes As New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.IMetaDataScope)
    ''' <summary>
    ''' Maps each XML namespace to every (CLR namespace, scope) pair that the referenced assemblies'
    ''' xmlns attributes declare for it. One XML namespace can gather pairs from several assemblies.
    ''' </summary>
    Dim mXmlClrMap2 As Wintellect.PowerCollections.MultiDictionary(Of String, clsClrNamespace2)
    Dim mProjectScope As MetaDataUtilLib.IMetaDataScope
    ''' <summary>
    ''' Maps a full name ("Namespace.Name") to its type and is filled only by
    ''' GetTypeFullNameForPrefixAndTypeName. DefaultPropertyName and PropertyInfo return their
    ''' defaults for any type not resolved through that method first.
    ''' </summary>
    Dim mTypeCache As Dictionary(Of String, MetaDataUtilLib.ITypeDef)
    ''' <summary>
    ''' Maps each XML namespace to a table of short type name to type, built once in the
    ''' constructor. The inner tables are shared by reference with mPrefixTypeLookup, not copied.
    ''' </summary>
    Dim mXmlTypeLookup As Wintellect.PowerCollections.OrderedDictionary(Of String, Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef))
    ''' <summary>
    ''' Maps each prefix declared in the XAML document to its name-to-type table. It stays Nothing
    ''' until CreatePrefixClrMap runs, so every prefix method needs that call first.
    ''' </summary>
    Dim mPrefixTypeLookup As Wintellect.PowerCollections.OrderedDictionary(Of String, Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef))

    ''' <summary>
    ''' Windows Runtime namespaces whose types go into the presentation-namespace table when the
    ''' project is a Windows Store app.
    ''' </summary>
    Dim WindowsStoreNamespacesDefault As String() = New String() {
                "Windows.ApplicationModel",
                "Windows.ApplicationModel.Activation",
                "Windows.ApplicationModel.Appointments",
                "Windows.ApplicationModel.Appointments.AppointmentsProvider",
                "Windows.ApplicationModel.Background",
                "Windows.ApplicationModel.Calls",
                "Windows.ApplicationModel.Contacts",
                "Windows.ApplicationModel.Contacts.Provider",
                "Windows.ApplicationModel.Core",
                "Windows.ApplicationModel.DataTransfer",
                "Windows.ApplicationModel.DataTransfer.ShareTarget",
                "Windows.ApplicationModel.Resources",
                "Windows.ApplicationModel.Resources.Core",
                "Windows.ApplicationModel.Resources.Management",
                "Windows.ApplicationModel.Search",
                "Windows.ApplicationModel.Search.Core",
                "Windows.ApplicationModel.Store",
                "Windows.Data.Html",
                "Windows.Data.Json",
                "Windows.Data.Pdf",
                "Windows.Data.Text",
                "Windows.Data.Xml.Dom",
                "Windows.Data.Xml.Xsl",
                "Windows.Foundation",
                "Windows.Foundation.Collections",
                "Windows.Foundation.Diagnostics",
                "Windows.Foundation.Metadata",
                "Windows.Globalization",
                "Windows.Globalization.Collation",
                "Windows.Globalization.DateTimeFormatting",
                "Windows.Globalization.Fonts",
                "Windows.Globalization.NumberFormatting",
                "Windows.Graphics.Display",
                "Windows.Graphics.Imaging",
                "Windows.Graphics.Printing",
                "Windows.Graphics.Printing.OptionDetails",
                "Windows.Management.Core",
                "Windows.Management.Deployment",
                "Windows.Management.Workplace",
                "Windows.Media",
                "Windows.Media.Capture",
                "Windows.Media.ContentRestrictions",
                "Windows.Media.Core",
                "Windows.Media.Devices",
                "Windows.Media.Effects",
                "Windows.Media.MediaProperties",
                "Windows.Media.Playlists",
                "Windows.Media.PlayTo",
                "Windows.Media.Protection",
                "Windows.Media.Render",
                "Windows.Media.SpeechSynthesis",
                "Windows.Media.Transcoding",
                "Windows.Networking",
                "Windows.Networking.BackgroundTransfer",
                "Windows.Networking.Connectivity",
                "Windows.Networking.NetworkOperators",
                "Windows.Networking.Proximity",
                "Windows.Networking.PushNotifications",
                "Windows.Networking.Sockets",
                "Windows.Networking.Vpn",
                "Windows.Security.Authentication.OnlineId",
                "Windows.Security.Authentication.Web",
                "Windows.Security.Credentials",
                "Windows.Security.Credentials.UI",
                "Windows.Security.Cryptography",
                "Windows.Security.Cryptography.Certificates",
                "Windows.Security.Cryptography.Core",
                "Windows.Security.Cryptography.DataProtection",
                "Windows.Security.EnterpriseData",
                "Windows.Security.ExchangeActiveSyncProvisioning",
                "Windows.Storage",
                "Windows.Storage.AccessCache",
                "Windows.Storage.BulkAccess",
                "Windows.Storage.Compression",
                "Windows.Storage.FileProperties",
                "Windows.Storage.Pickers",
                "Windows.Storage.Pickers.Provider",
                "Windows.Storage.Provider",
                "Windows.Storage.Search",
                "Windows.Storage.Streams",
                "Windows.System",
                "Windows.System.Display",
                "Windows.System.Profile",
                "Windows.System.Profile.SystemManufacturers",
                "Windows.System.RemoteDesktop",
                "Windows.System.Threading",
                "Windows.System.Threading.Core",
                "Windows.System.UserProfile",
                "Windows.UI",
                "Windows.UI.ApplicationSettings",
                "Windows.UI.Core",
                "Windows.UI.Core.AnimationMetrics",
                "Windows.UI.Input",
                "Windows.UI.Input.Inking",
                "Windows.UI.Notifications",
                "Windows.UI.Popups",
                "Windows.UI.StartScreen",
                "Windows.UI.Text",
                "Windows.UI.ViewManagement",
                "Windows.UI.Xaml",
                "Windows.UI.Xaml.Automation",
                "Windows.UI.Xaml.Automation.Peers",
                "Windows.UI.Xaml.Automation.Provider",
                "Windows.UI.Xaml.Automation.Text",
                "Windows.UI.Xaml.Controls",
                "Windows.UI.Xaml.Controls.Primitives",
                "Windows.UI.Xaml.Data",
                "Windows.UI.Xaml.Documents",
                "Windows.UI.Xaml.Hosting",
                "Windows.UI.Xaml.Input",
                "Windows.UI.Xaml.Interop",
                "Windows.UI.Xaml.Markup",
                "Windows.UI.Xaml.Media",
                "Windows.UI.Xaml.Media.Animation",
                "Windows.UI.Xaml.Media.Imaging",
                "Windows.UI.Xaml.Media.Media3D",
                "Windows.UI.Xaml.Navigation",
                "Windows.UI.Xaml.Printing",
                "Windows.UI.Xaml.Resources",
                "Windows.UI.Xaml.Shapes",
                "Windows.Web",
                "Windows.Web.AtomPub",
                "Windows.Web.Http",
                "Windows.Web.Http.Filters",
                "Windows.Web.Http.Headers",
                "Windows.Web.Syndication"}

    ''' <summary>
    ''' Namespaces whose types go into the XAML-language-namespace table for Windows Store apps.
    ''' Types are matched by exact namespace, so an entry contributes only if some loaded type
    ''' carries that namespace.
    ''' </summary>
    Dim WindowsStoreNamespacesX As String() = New String() {"System.Collections.Concurrent",
                "System.Collections",
                "System.ComponentModel.Annotations",
                "System.ComponentModel.DataAnnotations",
                "System.ComponentModel",
                "System.ComponentModel.EventBasedAsync",
                "System.Core",
                "System.Diagnostics.Contracts",
                "System.Diagnostics.Debug",
                "System.Diagnostics.Tools",
                "System.Diagnostics.Tracing",
                "System",
                "System.Dynamic.Runtime",
                "System.Globalization",
                "System.IO.Compression",
                "System.IO",
                "System.Linq",
                "System.Linq.Expressions",
                "System.Linq.Parallel",
                "System.Linq.Queryable",
                "System.Net",
                "System.Net.Http",
                "System.Net.Http.Rtc",
                "System.Net.NetworkInformation",
                "System.Net.Primitives",
                "System.Net.Requests",
                "System.Numerics",
                "System.ObjectModel",
                "System.Reflection.Context",
                "System.Reflection",
                "System.Reflection.Extensions",
                "System.Reflection.Primitives",
                "System.Resources.ResourceManager",
                "System.Runtime",
                "System.Runtime.Extensions",
                "System.Runtime.InteropServices",
                "System.Runtime.InteropServices.WindowsRuntime",
                "System.Runtime.Numerics",
                "System.Runtime.Serialization",
                "System.Runtime.Serialization.Json",
                "System.Runtime.Serialization.Primitives",
                "System.Runtime.Serialization.Xml",
                "System.Runtime.WindowsRuntime",
                "System.Runtime.WindowsRuntime.UI.Xaml",
                "System.Security.Principal",
                "System.ServiceModel",
                "System.ServiceModel.Duplex",
                "System.ServiceModel.Http",
                "System.ServiceModel.NetTcp",
                "System.ServiceModel.Primitives",
                "System.ServiceModel.Security",
                "System.ServiceModel.Web",
                "System.Text.Encoding",
                "System.Text.Encoding.Extensions",
                "System.Text.RegularExpressions",
                "System.Threading",
                "System.Threading.Tasks",
                "System.Threading.Tasks.Parallel",
                "System.Threading.Timer",
                "System.Windows",
                "System.Xml",
                "System.Xml.Linq",
                "System.Xml.ReaderWriter",
                "System.Xml.Serialization",
                "System.Xml.XDocument",
                "System.Xml.XmlSerializer"}

    ''' <summary>
    ''' Reads metadata for every reference that resolves to an existing file, builds the
    ''' per-XML-namespace type tables, then opens the project's own output assembly. Windows Store
    ''' apps build their tables from fixed namespace lists; other projects follow the xmlns
    ''' attributes found in the references.
    ''' </summary>
    Public Sub New(ByVal Prj As EnvDTE.Project, IsWindowsStoreApp As Boolean)

        mMetaDataUtil = New MetaDataUtilLib.MetaData()
        mMetaDataScopes = New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.IMetaDataScope)()
        ' False means a value equal to one already stored under a key is not added to that key
        ' again.
        mXmlClrMap2 = New Wintellect.PowerCollections.MultiDictionary(Of String, clsClrNamespace2)(False)
        mTypeCache = New Dictionary(Of String, MetaDataUtilLib.ITypeDef)()

        ' Only projects whose Object is a VSProject expose References. For any other project no
        ' reference scope is loaded and the tables built below stay empty.
        Dim PrjAsVSProject = TryCast(Prj.Object, VSLangProj.VSProject)

        If PrjAsVSProject IsNot Nothing Then
            For Each Reference As VSLangProj.Reference In PrjAsVSProject.References

                ' References with no path, or a path to a missing file, are skipped without a
                ' message, so their types can't be resolved later.
                If Not String.IsNullOrEmpty(Reference.Path) Then
                    If System.IO.File.Exists(Reference.Path) Then

                        Log(String.Format("XAML meta data: Reading {0}", Reference.Path))
                        Dim Scope As MetaDataUtilLib.MetaDataScope = mMetaDataUtil.OpenScope(Reference.Path)
                        Log(String.Format("XAML meta data: Done"))

                        ' Keyed by the scope's own name, which is what assembly references and
                        ' AddToPrefixClrMap look up later.
                        mMetaDataScopes.Add(Scope.Name, Scope)

                        ' Each attribute pairs an XML namespace with a CLR namespace inside this
                        ' same scope. The pair keeps the scope so the types can be read from it
                        ' below.
                        For Each xmlns As MetaDataUtilLib.XmlnsAttribute In Scope.XmlnsAttributes
                            Dim Item1 = New clsClrNamespace2(xmlns.ClrNamespace, Scope)
                            mXmlClrMap2.Add(xmlns.XmlNamespace, Item1)
                            Log(String.Format("XAML meta data: XmlnsDefinitionAttribute {0} {1}", xmlns.XmlNamespace, xmlns.ClrNamespace))
                        Next
                    End If
                End If

            Next
        End If

        ' Windows Store metadata is matched against every loaded type by fixed namespace lists
        ' rather than through xmlns attributes, and exactly two XML namespaces get tables.
        If IsWindowsStoreApp Then
            Log("Creating type lookup")

            mXmlTypeLookup = New Wintellect.PowerCollections.OrderedDictionary(Of String, Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef))

            ' The sets make the per-type namespace test below a lookup instead of a scan over the
            ' arrays.
            Dim WindowsStoreNamespacesDefaultSet As New Wintellect.PowerCollections.OrderedSet(Of String)(WindowsStoreNamespacesDefault)
            Dim WindowsStoreNamespacesXSet As New Wintellect.PowerCollections.OrderedSet(Of String)(WindowsStoreNamespacesX)

            Dim Lookup1 As New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef)
            Dim Lookup2 As New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef)

            ' Lookup1 serves the presentation namespace and Lookup2 the XAML language namespace.
            ' No other XML namespace gets a table in this mode.
            mXmlTypeLookup.Add("http://schemas.microsoft.com/winfx/2006/xaml/presentation", Lookup1)
            mXmlTypeLookup.Add("http://schemas.microsoft.com/winfx/2006/xaml", Lookup2)

            For Each Scope1 As MetaDataUtilLib.IMetaDataScope In mMetaDataScopes.Values

                For Each TypeDef1 As MetaDataUtilLib.ITypeDef In Scope1.TypeDefs
                    Dim Name1 As Object = TypeDef1.Name
                    Dim Namespace1 As Object = TypeDef1.Namespace

                    If Name1 = "Panel" Then
                        Log("Namespace {0}.{1}", Namespace1, Name1)
                    End If

                    ' Names are stored here as given, so a generic type keeps its backtick arity
                    ' suffix, unlike in the other branch.
                    If WindowsStoreNamespacesDefaultSet.Contains(CStr(Namespace1)) Then
                        ' When two types share a short name, the first one met in the scope map's
                        ' order, then type order, keeps the key. Later ones are only logged.
                        If Lookup1.ContainsKey(CStr(Name1)) Then
                            Log("Duplicate key {0}", Name1)
                        Else
                            Lookup1.Add(CStr(Name1), TypeDef1)
                        End If
                    End If

                    If WindowsStoreNamespacesXSet.Contains(CStr(Namespace1)) Then
                        If Lookup2.ContainsKey(CStr(Name1)) Then
                            Log("Duplicate key {0}", Name1)
                        Else
                            Lookup2.Add(CStr(Name1), TypeDef1)
                        End If
                    End If

                Next

            Next

        Else
            Log("Creating type lookup")

            mXmlTypeLookup = New Wintellect.PowerCollections.OrderedDictionary(Of String, Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef))

            ' One table is built per XML namespace found in xmlns attributes. All CLR namespaces
            ' mapped to the same XML namespace feed the same table.
            For Each xmlns1 As String In mXmlClrMap2.Keys()
                Dim Lookup1 As New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef)
                mXmlTypeLookup.Add(xmlns1, Lookup1)
                For Each XmlAndClrNamespace As clsClrNamespace2 In mXmlClrMap2(xmlns1)

                    For Each TypeDef1 As MetaDataUtilLib.ITypeDef In XmlAndClrNamespace.Scope.TypeDefs
                        ' Only types in the CLR namespace named by the attribute are taken, since
                        ' the scope may hold other namespaces.
                        If TypeDef1.Namespace = XmlAndClrNamespace.Name_Space Then
                            Dim Name1 As Object = TypeDef1.Name
                            ' The backtick arity suffix is cut so XAML can name a generic by its
                            ' bare name: "Dictionary`2" gives k = 10 and the key "Dictionary". The
                            ' typedef itself keeps its full name.
                            Dim k As Integer = CInt(Name1.IndexOf("`"c))
                            If k >= 0 Then
                                Name1 = Name1.Substring(0, k)
                            End If
                            ' Cutting the suffix can make "Item" and "Item`1" collide; the first
                            ' one added keeps the key.
                            If Lookup1.ContainsKey(CStr(Name1)) Then
                                Log("Duplicate key {0}", Name1)
                            Else
                                Lookup1.Add(CStr(Name1), TypeDef1)
                            End If

                        End If
                    Next

                Next
            Next

            Log("Creating type lookup done")

        End If

        ' The path is FullPath + OutputPath + AssemblyName + ".dll". With "bin\Debug\" and "App"
        ' it ends in "bin\Debug\App.dll". When no ".dll" exists there, ".exe" is used instead.
        Dim ProjectOutputAssembly As String = Nothing

        ' Any failure while reading project properties or opening the file leaves mProjectScope
        ' Nothing instead of ending construction.
        Try
            Dim OutputPath As String = CType(Prj.ConfigurationManager.ActiveConfiguration.Properties.Item("OutputPath").Value, String)
            Dim Path1 As String = System.IO.Path.Combine(CType(Prj.Properties.Item("FullPath").Value, String), OutputPath)
            Dim Assemblyname1 = Prj.Properties.Item("AssemblyName").Value.ToString()
            ProjectOutputAssembly = System.IO.Path.Combine(Path1, Assemblyname1 & ".dll")
            If Not System.IO.File.Exists(ProjectOutputAssembly) Then
                ProjectOutputAssembly = System.IO.Path.Combine(Path1, Assemblyname1 & ".exe")
            End If
            ' Falls into the Catch when the chosen file can't be opened, for example when neither
            ' output file exists yet.
            mProjectScope = mMetaDataUtil.OpenScope(ProjectOutputAssembly)
        Catch ex As Exception
            Log($"XAML: Failed to read meta data from file {ProjectOutputAssembly}")
            mProjectScope = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Starts an empty prefix map. It must be called before any other prefix method, and calling it
    ''' again drops all prefixes registered so far.
    ''' </summary>
    Sub CreatePrefixClrMap()
        mPrefixTypeLookup = New Wintellect.PowerCollections.OrderedDictionary(Of String, Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef))
    End Sub

    ''' <summary>
    ''' Binds a prefix to the table prebuilt for an XML namespace. An XML namespace with no table
    ''' leaves the prefix unregistered, so PrefixClrMapContainsKey returns False for it.
    ''' </summary>
    Sub CopyFromXmlClrMapToPrefixClrMap(Prefix As String, XmlNamespace As String, IsWindowsStoreApp As Boolean)
        Log($"XAML meta data: Prefix: {IIf(Prefix.Length > 0, Prefix, "<empty>")} XMLNamespace: {XmlNamespace}")

        If mXmlTypeLookup.ContainsKey(XmlNamespace) Then
            Dim Lookup1 = mXmlTypeLookup(XmlNamespace)
            ' The same table object is stored, so the prefix sees exactly the types built for that
            ' XML namespace. The prefix must not already be present, since Add is used.
            mPrefixTypeLookup.Add(Prefix, Lookup1)
        End If

    End Sub

    ''' <summary>
    ''' Builds a new table for a prefix from one CLR namespace in one scope. It strips arity
    ''' suffixes as the constructor does for non-Store projects.
    ''' </summary>
    Sub AddToPrefixClrMap(Prefix As String, ClrNamespace As String, Scope As MetaDataUtilLib.IMetaDataScope)
        If Scope IsNot Nothing Then
            Log($"XAML: clr-namespace: Prefix: {Prefix} Namespace: {ClrNamespace} Scope.Name: {Scope.Name}")

            Dim Lookup1 As New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef)
            ' Registered before filling, so the prefix exists even when the namespace holds no
            ' types. Add requires that the prefix is not present yet.
            mPrefixTypeLookup.Add(Prefix, Lookup1)

            ' Every type in the scope is scanned, since types are not grouped by namespace here.
            For Each TypeDef1 As MetaDataUtilLib.ITypeDef In Scope.TypeDefs

                If TypeDef1.Namespace = ClrNamespace Then
                    Dim Name1 = TypeDef1.Name
                    Dim k = Name1.IndexOf("`"c)
                    If k >= 0 Then
                        Name1 = Name1.Substring(0, k)
                    End If
                    If Lookup1.ContainsKey(Name1) Then
                        Log("Duplicate key {0}", Name1)
                    Else
                        Lookup1.Add(Name1, TypeDef1)
                    End If

                End If

            Next

        Else
            Log($"XAML: clr-namespace: Prefix: {Prefix} Namespace: {ClrNamespace} Scope not loaded")
            ' With no scope the prefix still gets an empty table, so it counts as declared while
            ' resolving no names. An existing table for the prefix is left untouched.
            If Not mPrefixTypeLookup.ContainsKey(Prefix) Then
                Dim Lookup1 As New Wintellect.PowerCollections.OrderedDictionary(Of String, MetaDataUtilLib.ITypeDef)
                mPrefixTypeLookup.Add(Prefix, Lookup1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the assembly by scope name. An assembly missing from the loaded references is only
    ''' logged, and the prefix stays unregistered.
    ''' </summary>
    Sub AddToPrefixClrMap(Prefix As String, ClrNamespace As String, AssemblyName As String)
        If mMetaDataScopes.ContainsKey(AssemblyName) Then
            Dim Scope = mMetaDataScopes(AssemblyName)
            AddToPrefixClrMap(Prefix, ClrNamespace, Scope)
        Else
            Log($"XAML: clr-namespace: ASSEMBLY NOT LOADED: Prefix: {Prefix} Namespace: {ClrNamespace} Assembly: {AssemblyName}")
        End If
    End Sub

    ''' <summary>
    ''' Resolves against the project's own output assembly. If that could not be opened,
    ''' mProjectScope is Nothing and the prefix gets an empty table.
    ''' </summary>
    Sub AddToPrefixClrMap(Prefix As String, ClrNamespace As String)
        AddToPrefixClrMap(Prefix, ClrNamespace, mProjectScope)
    End Sub


    ''' <summary>
    ''' True for any registered prefix, including one bound to an empty table.
    ''' </summary>
    Function PrefixClrMapContainsKey(Prefix As String) As Boolean
        Return mPrefixTypeLookup.ContainsKey(Prefix)
    End Function

    ''' <summary>
    ''' Looks up a prefix and an element name. On a hit it stores the type in mTypeCache under its
    ''' full name, so DefaultPropertyName and PropertyInfo can find it. It returns "" when either
    ''' the prefix or the name is unknown.
    ''' </summary>
    Function GetTypeFullNameForPrefixAndTypeName(NameSpacePrefix As String, LocalName As String) As String
        Dim ITypeDef1 As MetaDataUtilLib.ITypeDef = Nothing

        Log("GetTypeFullNameForPrefixAndTypeName {0}.{1}", NameSpacePrefix, LocalName)

        If mPrefixTypeLookup.ContainsKey(NameSpacePrefix) Then
            Dim Lookup1 = mPrefixTypeLookup(NameSpacePrefix)
            If Lookup1.ContainsKey(LocalName) Then
                ITypeDef1 = Lookup1(LocalName)
            End If
        End If

        Log("GetTypeFullNameForPrefixAndTypeName() Done")

        If Not ITypeDef1 Is Nothing Then
            ' The full name uses the typedef's own name, so an arity suffix stripped for the key
            ' comes back: key "Box" for type "Box`1" in namespace "Ns" returns "Ns.Box`1".
            Dim FullName1 = ITypeDef1.Namespace & "." & ITypeDef1.Name
            ' Repeated lookups of the same type keep the first cache entry rather than failing on
            ' a duplicate key.
            If Not mTypeCache.ContainsKey(FullName1) Then
                mTypeCache.Add(FullName1, ITypeDef1)
            End If
            Return FullName1
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns "" for an unknown prefix or an empty table.
    ''' </summary>
    Function GetFirstClrNamespace(NameSpacePrefix As String) As String
        Dim Ret As String = ""
        If mPrefixTypeLookup.ContainsKey(NameSpacePrefix) Then
            If mPrefixTypeLookup(NameSpacePrefix).Count > 0 Then
                ' PowerCollections' OrderedDictionary keeps its keys sorted, so this is the
                ' namespace of the alphabetically first type name, not of the first type added.
                ' With "Grid" and "Button", it comes from Button.
                Ret = mPrefixTypeLookup(NameSpacePrefix).First().Value.Namespace
            End If
        End If
        Return Ret
    End Function

    ''' <summary>
    ''' Walks from a cached type up through its base types and returns the first content property
    ''' name that passes HasContent. "Content" is returned for an uncached type, or when the walk
    ''' ends without one.
    ''' </summary>
    Function DefaultPropertyName(TypeFullName As String) As String
        Dim NewDefaultPropertyName As String
        Dim DefaultPropertyName1 As String = "Content"
        If mTypeCache.ContainsKey(TypeFullName) Then
            Dim ITypeDef1 = mTypeCache(TypeFullName)
            Dim Next1 As MetaDataUtilLib.ITypeDef = Nothing
            Do

                ' The value is checked before use, so a type without a usable content property
                ' moves the walk to its base type.
                NewDefaultPropertyName = ITypeDef1.ContentProperty

                If HasContent(NewDefaultPropertyName) Then
                    DefaultPropertyName1 = NewDefaultPropertyName
                    Exit Do
                End If

                ' When Parent is Nothing, ExternalParent is asked for a type name and the assembly
                ' reference that holds it.
                Next1 = ITypeDef1.Parent
                If Next1 Is Nothing Then
                    Dim ParentNamespace As String = Nothing
                    Dim AssemblyRef1 As MetaDataUtilLib.IAssemblyRef = Nothing
                    ITypeDef1.ExternalParent(ParentNamespace, AssemblyRef1)
                    If HasContent(ParentNamespace) And AssemblyRef1 IsNot Nothing Then

                        Dim AssemblyName As String = AssemblyRef1.Name

                        ' The base type can only be found when its assembly is among the loaded
                        ' reference scopes; otherwise the walk stops below.
                        If mMetaDataScopes.ContainsKey(AssemblyName) Then
                            Dim Scope = mMetaDataScopes(AssemblyName)
                            Next1 = Scope.TypeDefs(ParentNamespace)
                            If Next1 IsNot Nothing Then
                                ' Storing the resolved parent lets later walks over this type go
                                ' straight to Parent without repeating the cross-assembly lookup.
                                ITypeDef1.Parent = Next1
                            End If
                        End If

                    End If

                    ' An unresolvable base ends the walk, leaving "Content" as the result.
                    If Next1 Is Nothing Then
                        Exit Do
                    End If

                End If
                ITypeDef1 = Next1

            Loop While Not HasContent(NewDefaultPropertyName)

        End If

        Return DefaultPropertyName1
    End Function

    ''' <summary>
    ''' Reports whether a cached type or any of its base types declares the property. If one does,
    ''' the string, object and inline-collection flags come from the nearest declaring type.
    ''' </summary>
    Sub PropertyInfo(TypeFullName As String, PropertyName As String, ByRef Exists As Boolean, ByRef IsString As Boolean, ByRef IsObject As Boolean, ByRef IsInlineCollection As Boolean)

        ' All four outputs start False, so a miss, an uncached type or an unresolved base leaves
        ' them False.
        Exists = False
        IsString = False
        IsObject = False
        IsInlineCollection = False
        If mTypeCache.ContainsKey(TypeFullName) Then

            Dim ITypeDef1 = mTypeCache(TypeFullName)
            Dim IPropertyDef1 As MetaDataUtilLib.IPropertyDef = ITypeDef1.GetProperty(PropertyName)

            ' Each pass moves one step up the base chain and resolves cross-assembly bases the
            ' same way DefaultPropertyName does. It stops at the first type that declares the
            ' property.
            While IPropertyDef1 Is Nothing
                Dim Next1 As MetaDataUtilLib.ITypeDef = ITypeDef1.Parent
                If Next1 Is Nothing Then

                    Dim NameSpace1 As String = Nothing
                    Dim AssemblyRef1 As MetaDataUtilLib.IAssemblyRef = Nothing
                    ITypeDef1.ExternalParent(NameSpace1, AssemblyRef1)

                    If HasContent(NameSpace1) Then

                        If AssemblyRef1 IsNot Nothing Then
                            Dim AssemblyName = AssemblyRef1.Name

                            If mMetaDataScopes.ContainsKey(AssemblyName) Then

                                Dim Scope1 As MetaDataUtilLib.IMetaDataScope = mMetaDataScopes(AssemblyName)

                                Next1 = Scope1.TypeDefs(NameSpace1)

                                If Next1 IsNot Nothing Then
                                    ' Cached on the child typedef, so DefaultPropertyName and
                                    ' later PropertyInfo calls reuse the resolved base.
                                    ITypeDef1.Parent = Next1
                                End If

                            End If
                        End If

                    End If
                End If

                ' Reached when the chain ends or its next base lies in an assembly that isn't
                ' loaded; the property then counts as missing.
                If Next1 Is Nothing Then
                    Exit While
                End If

                ITypeDef1 = Next1
                IPropertyDef1 = ITypeDef1.GetProperty(PropertyName)

            End While

            ' The nearest declaring type wins, so a property redeclared in a derived type reports
            ' the derived type's flags.
            If IPropertyDef1 IsNot Nothing Then
                Exists = True
                IsString = IPropertyDef1.IsString
                IsObject = IPropertyDef1.IsObject
                IsInlineCollection = IPropertyDef1.IsInlineCollection
            End If
        End If
    End Sub

End Class
