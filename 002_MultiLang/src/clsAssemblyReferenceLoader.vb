' Loads a Visual Studio project's referenced assemblies and its build output by reflection, then
' answers XAML lookups: which CLR namespaces an XML namespace or prefix maps to, which type a
' prefixed element name resolves to, a type's content property, and facts about its properties.
' LoadReferences must run first, and CreatePrefixClrMap before any prefix mapping is added.
' GetTypeFullNameForPrefixAndTypeName fills the type cache that DefaultPropertyName and
' PropertyInfo read. While reflection runs, an AssemblyResolve handler finds dependencies through
' the reference map and then the AddPath directories. Progress and failures are reported through
' the Log event rather than thrown.
Imports System.IO
Imports System.Reflection
Imports System.Windows.Markup
Imports EnvDTE
Imports VSLangProj
Imports Wintellect

Public Class clsAssemblyReferenceLoader
    Inherits MarshalByRefObject

    ' Fired when there is some information to log
    Public Event Log(ByVal LogText As String)

    ''' <summary>
    ''' Separator used by MyResolveEventHandler to cut the simple name off a full assembly name.
    ''' </summary>
    Private ReadOnly mDelimiterComma() As Char = New Char() {","c}

    ' List of full paths to assemblies
    Private ReferencedAssemblies As PowerCollections.OrderedDictionary(Of String, Reflection.Assembly)
    ' Map AssemblyName to FullPath for references
    Private AssemblyNameToFileName As Dictionary(Of String, String)

    ''' <summary>
    ''' Search directories for the resolve handler, stored lowercased so paths differing only in
    ''' case count once.
    ''' </summary>
    Private mAssemblyPath As PowerCollections.Set(Of String)
    ' XmlNamespace -> clsClrNamespace
    Private XmlClrMap As PowerCollections.MultiDictionary(Of String, clsClrNamespace)
    ' Prefix -> clsClrNamespace
    Private PrefixClrMap As PowerCollections.MultiDictionary(Of String, clsClrNamespace)

    ' Lookup Type using TypeFullName key 
    Private mTypeCache As Dictionary(Of String, Type)

    ' Reference to the project assembly
    Private mProjectAssembly As Assembly = Nothing

    ''' <summary>
    ''' Only three collections are created here; XmlClrMap and mTypeCache are created by
    ''' LoadReferences and PrefixClrMap by CreatePrefixClrMap, so lookups before those calls hit
    ''' Nothing.
    ''' </summary>
    Sub New()
        ReferencedAssemblies = New PowerCollections.OrderedDictionary(Of String, Reflection.Assembly)
        AssemblyNameToFileName = New Dictionary(Of String, String)
        mAssemblyPath = New PowerCollections.Set(Of String)
    End Sub

    ''' <summary>
    ''' Returning Nothing gives the remoting lease no expiry, so a proxy to this object in another
    ''' AppDomain stays usable for as long as it is held.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public Sub LoadReferences(ByVal Prj As Project)

        ' Non-VSProject projects give Nothing here; reference scanning is then skipped, but the
        ' target assembly is still attempted.
        Dim vsProj As VSProject = TryCast(Prj.Object, VSProject)

        ' XmlClr namespace mapper
        XmlClrMap = New PowerCollections.MultiDictionary(Of String, clsClrNamespace)(False)

        ' Lookup Type using TypeFullName key 
        mTypeCache = New Dictionary(Of String, Type)

        ' Add callback for Assembly resolution event
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler

        ' The Finally detaches the resolve handler even when an exception escapes, so it never
        ' stays attached to the domain after this call.
        Try
            If vsProj IsNot Nothing Then
                'Bring the assembly names to path map
                For Each currentRef As VSLangProj.Reference In vsProj.References
                    ' This first pass fills the name-to-path map before anything is loaded, so the
                    ' resolve handler can already find sibling references while the second pass
                    ' reads attributes.
                    If Not String.IsNullOrEmpty(currentRef.Path) Then
                        Try
                            ' Dictionary.Add throws when two references share a full assembly
                            ' name; that duplicate is caught and logged as a name failure like any
                            ' other.
                            AssemblyNameToFileName.Add(AssemblyName.GetAssemblyName(currentRef.Path).ToString, currentRef.Path)
                        Catch ex As Exception
                            RaiseEvent Log(String.Format("XAML: Failed to get assembly name for file {0}", currentRef.Path))
                        End Try
                    End If
                Next

                ' Second pass loads each reference and records its XML-to-CLR namespace mappings.
                For Each currentRef As VSLangProj.Reference In vsProj.References
                    If Not String.IsNullOrEmpty(currentRef.Path) Then GetXmlnsMappings(currentRef)
                Next
            End If

            Dim TargetPath As String = Nothing
            Try
                ' Example: FullPath "C:\Proj\", OutputPath "bin\Debug\", OutputFileName "App.dll" give
                ' "C:\Proj\bin\Debug\App.dll". The output file name carries its own extension, so
                ' an .exe output is found as well.
                Dim outputPath As String = CStr(Prj.ConfigurationManager.ActiveConfiguration.Properties.Item("OutputPath").Value)
                Dim fullPath As String = Path.Combine(CStr(Prj.Properties.Item("FullPath").Value), outputPath)
                Dim assemblyName As String = Prj.Properties.Item("AssemblyName").Value.ToString()
                TargetPath = Path.Combine(fullPath, Prj.Properties.Item("OutputFileName").Value.ToString())

                ' Any failure building the path or loading leaves mProjectAssembly as Nothing,
                ' which AddToPrefixClrMap without an assembly name then stores as is.
                mProjectAssembly = LoadAssembly(TargetPath)
            Catch
                RaiseEvent Log(String.Format("XAML: Failed to load target assembly from file {0}", TargetPath))
                mProjectAssembly = Nothing
            End Try
        Finally
            ' remove the assembly resolve handler which was created earlier
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        End Try
    End Sub

    ''' <summary>
    ''' Caches by the exact path string, so a repeated reference is loaded once; a Nothing result is
    ''' cached too. Load exceptions are not caught here and reach the caller.
    ''' </summary>
    Private Function LoadAssembly(ByVal FullPath As String) As Reflection.Assembly
        Dim NewAssembly As Assembly = Nothing
        If ReferencedAssemblies.Keys.Contains(FullPath) Then
            NewAssembly = ReferencedAssemblies.Item(FullPath)
        Else

            ' .winmd files go to the reflection-only context, where types can be inspected but not
            ' executed; everything else is loaded normally.
            If System.String.Compare(System.IO.Path.GetExtension(FullPath), ".winmd", True) = 0 Then
                NewAssembly = Assembly.ReflectionOnlyLoadFrom(FullPath)
            Else
                NewAssembly = Assembly.LoadFile(FullPath)
            End If

            If NewAssembly Is Nothing Then
                RaiseEvent Log(String.Format("XAML: Failed to load assembly from file {0}", FullPath))
            End If
            ReferencedAssemblies.Add(FullPath, NewAssembly)
        End If

        Return NewAssembly
    End Function

    ''' <summary>
    ''' Matches the simple name only, ignoring version, culture and key; the first match in the
    ''' dictionary's key order wins, and Nothing means no loaded reference has that name.
    ''' </summary>
    Private Function GetLoadedAssemblyByName(ByVal ClrAssName As String) As Assembly
        For Each CurrentAssembly As System.Reflection.Assembly In ReferencedAssemblies.Values
            Dim Name As New AssemblyName(CurrentAssembly.FullName)
            If Name.Name = ClrAssName Then Return CurrentAssembly
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Calling this again discards all earlier prefix mappings.
    ''' </summary>
    Public Sub CreatePrefixClrMap()
        PrefixClrMap = New PowerCollections.MultiDictionary(Of String, clsClrNamespace)(False)
    End Sub

    Public Sub CopyFromXmlClrMapToPrefixClrMap(ByVal Prefix As String, ByVal XmlNamespace As String, ByVal IsWindowsStoreApp As Boolean)
        RaiseEvent Log(String.Format("XAML: Prefix: {0} XMLNamespace: {1}",
                     If(Prefix.Length > 0, Prefix, "<empty>"), XmlNamespace))

        ' An XML namespace that no reference declared gives a count of zero and takes the
        ' missing-reference branch.
        Dim mCount As Integer = XmlClrMap(XmlNamespace).Count
        If mCount > 0 Then
            RaiseEvent Log(String.Format("XAML: {0} CLR Namespaces", mCount))

            For Each CMap As clsClrNamespace In XmlClrMap(XmlNamespace)
                RaiseEvent Log(String.Format("XAML: {0}", CMap.Name_Space))
                PrefixClrMap.Add(Prefix, CMap)
            Next
        Else
            RaiseEvent Log("XAML: No CLR Namespaces found - might mean a missing reference.")
        End If
    End Sub

    ''' <summary>
    ''' Handles an explicit clr-namespace with an assembly name; only assemblies already loaded from
    ''' references can match, otherwise nothing is added and the prefix stays unresolved for that
    ''' namespace.
    ''' </summary>
    Public Sub AddToPrefixClrMap(ByVal Prefix As String, ByVal ClrNamespace As String, ByVal AssemblyName As String)
        Dim CurrentAssembly As Assembly = GetLoadedAssemblyByName(AssemblyName)

        If CurrentAssembly IsNot Nothing Then
            PrefixClrMap.Add(Prefix, New clsClrNamespace(ClrNamespace, CurrentAssembly))
            RaiseEvent Log(String.Format("XAML: clr-namespace: Prefix: {0} Namespace: {1} Assembly: {2}", Prefix, ClrNamespace, AssemblyName))
        Else
            RaiseEvent Log(String.Format("XAML: clr-namespace: ASSEMBLY NOT LOADED: Prefix: {0} Namespace: {1} Assembly: {2}", Prefix, ClrNamespace, AssemblyName))
        End If
    End Sub

    ''' <summary>
    ''' Without an assembly name the namespace is taken to live in the project's own output
    ''' assembly. The resolve handler wraps construction of clsClrNamespace so any assembly load it
    ''' triggers can be resolved.
    ''' </summary>
    Public Sub AddToPrefixClrMap(ByVal Prefix As String, ByVal ClrNamespace As String)
        ' Add callback for Assembly resolution event
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        Try
            PrefixClrMap.Add(Prefix, New clsClrNamespace(ClrNamespace, mProjectAssembly))
        Finally
            ' remove the assembly resolve handler which was created earlier
            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        End Try

        RaiseEvent Log(String.Format("XAML: Prefix: {0} Namespace: {1} No assembly name", Prefix, ClrNamespace))
    End Sub

    Public Sub AddPath(ByVal NewPath As String)
        mAssemblyPath.Add(NewPath.ToLower)
    End Sub

    Public Sub LogSearchPaths()
        RaiseEvent Log("XAML: Directories in search path")
        For Each CurrentPath As String In Me.mAssemblyPath
            RaiseEvent Log(String.Format("XAML: {0}", CurrentPath))
        Next
    End Sub

    Public Function PrefixClrMapContainsKey(ByVal Prefix As String) As Boolean
        Return PrefixClrMap.ContainsKey(Prefix)
    End Function

    ''' <summary>
    ''' Tries each CLR namespace mapped to the prefix in order, skipping entries with no assembly or
    ''' type list, and returns the first type in that exact namespace whose name matches. Example:
    ''' LocalName "Pair" matches "Pair`2" and returns its FullName, e.g. "Ns.Pair`2". An empty
    ''' string means no match.
    ''' </summary>
    Public Function GetTypeFullNameForPrefixAndTypeName(ByVal NameSpacePrefix As String, ByVal LocalName As String) As String
        Dim mType As Type = Nothing

        For Each [NameSpace] As clsClrNamespace In PrefixClrMap(NameSpacePrefix)
            If [NameSpace].AssemblyObject IsNot Nothing AndAlso [NameSpace].Types IsNot Nothing Then
                For Each CurrentType As System.Type In [NameSpace].Types
                    If CurrentType.Namespace = [NameSpace].Name_Space Then
                        Dim name As String = CurrentType.Name
                        ' Remove type parameters (`1, `2) suffix names, so as to match type names after removing the typeparams
                        Dim indexOfBacktick As Integer = name.IndexOf("`"c)
                        If indexOfBacktick >= 0 Then
                            name = name.Substring(0, indexOfBacktick)
                        End If

                        If name = LocalName Then
                            mType = CurrentType
                            Exit For
                        End If
                    End If
                Next
                If mType IsNot Nothing Then Exit For
            Else
                ' can't list types so there's no way to check
            End If
        Next

        If mType IsNot Nothing Then
            Dim strType As String = mType.FullName

            ' Caching the found type lets DefaultPropertyName and PropertyInfo answer for this
            ' full name later.
            If Not mTypeCache.ContainsKey(strType) Then
                mTypeCache.Add(strType, mType)
            End If

            Return strType
        End If

        Return ""
    End Function


    ''' <summary>
    ''' Returns "Content" when the type was never cached, carries no ContentPropertyAttribute, or
    ''' reflection throws; inherit True lets a base class's attribute count. Example: a type marked
    ''' ContentProperty("Items") returns "Items".
    ''' </summary>
    Public Function DefaultPropertyName(ByVal TypeFullName As String) As String
        Dim RetVal As String = "Content"

        If mTypeCache.ContainsKey(TypeFullName) Then
            Dim TypeWithAttribute As Type = mTypeCache.Item(TypeFullName)

            ' Reading attributes can load their defining assemblies, which the handler resolves.
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler

            Try
                If TypeWithAttribute.IsDefined(GetType(ContentPropertyAttribute), True) Then
                    Dim thisattributes As Object() = TypeWithAttribute.GetCustomAttributes(GetType(ContentPropertyAttribute), True)
                    Dim attr As ContentPropertyAttribute = CType(thisattributes(0), ContentPropertyAttribute)
                    RetVal = attr.Name
                End If
            Catch ex As Exception
                RaiseEvent Log(String.Format("XAML: Exception in DefaultPropertyName({0})", TypeFullName))
            Finally
                RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
            End Try
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' All flags are reset first, so an uncached type or unknown property reports everything False.
    ''' The type checks are exact identity, so only a property declared as exactly String, Object or
    ''' InlineCollection sets its flag.
    ''' </summary>
    Public Sub PropertyInfo(ByVal TypeFullName As String, ByVal PropertyName As String, ByRef Exists As Boolean, ByRef IsString As Boolean, ByRef IsObject As Boolean, ByRef IsInlineCollection As Boolean)
        Exists = False
        IsString = False
        IsObject = False
        IsInlineCollection = False

        If mTypeCache.ContainsKey(TypeFullName) Then
            Dim TypeWithAttribute As Type = mTypeCache.Item(TypeFullName)
            Dim PropInfo As System.Reflection.PropertyInfo = TypeWithAttribute.GetProperty(PropertyName)

            If PropInfo IsNot Nothing Then
                Exists = True
                IsString = PropInfo.PropertyType Is GetType(String)
                IsObject = PropInfo.PropertyType Is GetType(Object)
                IsInlineCollection = (PropInfo.PropertyType Is GetType(System.Windows.Documents.InlineCollection))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks the prefix's mappings and stops at the first one without an assembly, returning that
    ''' namespace; otherwise it returns the last one. Example: mappings A (with assembly), B
    ''' (without), C give "B". An unknown prefix gives "".
    ''' </summary>
    Public Function GetClrNamespace(ByVal NameSpacePrefix As String) As String
        Dim retval As String = ""

        For Each [NameSpace] As clsClrNamespace In PrefixClrMap(NameSpacePrefix)
            retval = [NameSpace].Name_Space
            If [NameSpace].AssemblyObject Is Nothing Then
                Exit For
            End If
        Next

        Return retval
    End Function

    ''' <summary>
    ''' Attributes are matched by type name rather than type identity and their members are read
    ''' late-bound, so an XmlnsDefinitionAttribute from any defining assembly is accepted. An
    ''' exception stops the scan of this assembly but keeps mappings already added.
    ''' </summary>
    Private Sub GetXmlnsMappings(ByVal Ref As VSLangProj.Reference)
        Try
            RaiseEvent Log(String.Format("XAML: Get XmlnsDefinitionAttribute attributes from {0}", Ref.Path))

            Dim NewAssembly As System.Reflection.Assembly = LoadAssembly(Ref.Path)

            If NewAssembly Is Nothing Then
                RaiseEvent Log(String.Format("XAML: Assembly is not loaded {0}", Ref.Path))
                Exit Sub
            End If

            Dim Xmlns As Boolean = False
            For Each CustomAttribute As Attribute In NewAssembly.GetCustomAttributes(False)
                If CustomAttribute.GetType.Name = "XmlnsDefinitionAttribute" Then
                    Xmlns = True
                    Dim CurrentAttribute As Object = CustomAttribute
                    Dim NewClrNameSpace As clsClrNamespace = New clsClrNamespace(CurrentAttribute.ClrNamespace, NewAssembly)
                    XmlClrMap.Add(CurrentAttribute.XmlNamespace, NewClrNameSpace)
                    RaiseEvent Log(String.Format("XAML: XmlnsDefinitionAttribute {0} {1}", CurrentAttribute.XmlNamespace, CurrentAttribute.ClrNamespace))
                End If
            Next

        Catch ex As Exception
            RaiseEvent Log(String.Format("XAML: Exception {0} reading assembly {1}", ex.GetType.ToString, Ref.Path))
        End Try
    End Sub

    ''' <summary>
    ''' First tries the exact full name against the project references, then the simple name plus
    ''' ".dll" in each search directory; load failures are swallowed so the next candidate is tried.
    ''' Returning Nothing leaves the runtime to report the failure.
    ''' </summary>
    Private Function MyResolveEventHandler(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As Assembly
        Dim AssemblyPath As String = ""

        'Check vsproject references by Assembly name
        If AssemblyNameToFileName.TryGetValue(args.Name, AssemblyPath) Then
            Try
                Dim MyAssembly As Assembly = Assembly.LoadFrom(AssemblyPath)
                RaiseEvent Log(String.Format("XAML: Assembly name {0}, path {1}", args.Name, AssemblyPath))
                Return MyAssembly
            Catch ex As Exception
            End Try
        End If

        Dim lookup_FileName() As String = args.Name.Split(mDelimiterComma, 2)
        Dim calc_FileName As String = lookup_FileName(0) & ".dll"

        For Each currect_AssPath As String In mAssemblyPath
            AssemblyPath = Path.Combine(currect_AssPath, calc_FileName)
            Try
                Dim MyAssembly As Assembly = Assembly.LoadFrom(AssemblyPath)
                RaiseEvent Log(String.Format("XAML: Assembly name {0}, path {1}", args.Name, AssemblyPath))
                Return MyAssembly
            Catch ex As Exception
            End Try
        Next

        RaiseEvent Log(String.Format("XAML: Failed to load assembly name {0}", args.Name))
        Return Nothing
    End Function
End Class
