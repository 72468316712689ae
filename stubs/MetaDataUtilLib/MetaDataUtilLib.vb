' Stand-in for MetaDataUtilLib (the metadata reader used for the XAML scan): opens a .dll or .winmd
' without loading it and exposes its types, base types, XmlnsDefinition and ContentProperty
' attributes and property types. The reading is handed on to Mono.Cecil.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports Mono.Cecil

Namespace MetaDataUtilLib

    Public Interface IMetaData
        ''' <summary>Reads the metadata of an assembly file. Throws when the file is no .NET assembly.</summary>
        Function OpenScope(path As String) As MetaDataScope
    End Interface

    Public Interface IMetaDataScope
        ''' <summary>The assembly name (for a file without a manifest, the module name without extension).</summary>
        ReadOnly Property Name As String
        ReadOnly Property TypeDefs As ITypeDefs
    End Interface

    ''' <summary>The top-level types of a scope in metadata order, also looked up by full name.</summary>
    Public Interface ITypeDefs
        Inherits IEnumerable(Of ITypeDef)
        ''' <summary>The type with this full name ("Namespace.Name`1"), Nothing when unknown.</summary>
        Default ReadOnly Property Item(fullName As String) As ITypeDef
    End Interface

    Public Interface ITypeDef
        ''' <summary>The metadata name, with any arity suffix ("List`1").</summary>
        ReadOnly Property Name As String
        ReadOnly Property [Namespace] As String
        ''' <summary>The name given by a ContentPropertyAttribute on this type, "" when there is none.</summary>
        ReadOnly Property ContentProperty As String
        ''' <summary>The base type when it is defined in the same scope, else Nothing until set.</summary>
        Property Parent As ITypeDef
        ''' <summary>For a base type in another assembly: its full name and that assembly; else Nothing, Nothing.</summary>
        Sub ExternalParent(ByRef typeName As String, ByRef assemblyRef As IAssemblyRef)
        ''' <summary>A property declared on this type, Nothing when there is none.</summary>
        Function GetProperty(name As String) As IPropertyDef
    End Interface

    Public Interface IAssemblyRef
        ReadOnly Property Name As String
    End Interface

    Public Interface IPropertyDef
        ReadOnly Property IsString As Boolean
        ReadOnly Property IsObject As Boolean
        ReadOnly Property IsInlineCollection As Boolean
    End Interface

    ''' <summary>An assembly-level XmlnsDefinitionAttribute.</summary>
    Public Class XmlnsAttribute
        Public Sub New(xmlNamespace As String, clrNamespace As String)
            Me.XmlNamespace = xmlNamespace
            Me.ClrNamespace = clrNamespace
        End Sub
        Public ReadOnly Property XmlNamespace As String
        Public ReadOnly Property ClrNamespace As String
    End Class

    Public Class MetaData
        Implements IMetaData

        Public Function OpenScope(path As String) As MetaDataScope Implements IMetaData.OpenScope
            ' InMemory: the file is not kept open, so the project can still rebuild it.
            Dim m As ModuleDefinition = ModuleDefinition.ReadModule(path, New ReaderParameters With {.InMemory = True})
            Return New MetaDataScope(m)
        End Function
    End Class

    Public Class MetaDataScope
        Implements IMetaDataScope

        Private ReadOnly mModule As ModuleDefinition
        Private ReadOnly mTypeDefs As TypeDefs

        Friend Sub New(m As ModuleDefinition)
            mModule = m
            mTypeDefs = New TypeDefs(Me, m)
        End Sub

        Public ReadOnly Property Name As String Implements IMetaDataScope.Name
            Get
                If mModule.Assembly IsNot Nothing Then Return mModule.Assembly.Name.Name
                Return Path.GetFileNameWithoutExtension(mModule.Name)
            End Get
        End Property

        Public ReadOnly Property TypeDefs As ITypeDefs Implements IMetaDataScope.TypeDefs
            Get
                Return mTypeDefs
            End Get
        End Property

        Public ReadOnly Property XmlnsAttributes As IEnumerable(Of XmlnsAttribute)
            Get
                If mModule.Assembly Is Nothing Then Return Enumerable.Empty(Of XmlnsAttribute)()
                Return From a In mModule.Assembly.CustomAttributes
                       Where a.AttributeType.Name = "XmlnsDefinitionAttribute" AndAlso a.ConstructorArguments.Count >= 2
                       Select New XmlnsAttribute(CStr(a.ConstructorArguments(0).Value), CStr(a.ConstructorArguments(1).Value))
            End Get
        End Property
    End Class

    Friend Class TypeDefs
        Implements ITypeDefs

        Private ReadOnly mList As New List(Of ITypeDef)
        Private ReadOnly mByName As New Dictionary(Of String, TypeDef)(StringComparer.Ordinal)

        Public Sub New(scope As MetaDataScope, m As ModuleDefinition)
            For Each t As TypeDefinition In m.Types
                If t.Name = "<Module>" Then Continue For
                Dim d As New TypeDef(scope, t)
                mList.Add(d)
                mByName(t.FullName) = d
            Next
        End Sub

        Default Public ReadOnly Property Item(fullName As String) As ITypeDef Implements ITypeDefs.Item
            Get
                Dim d As TypeDef = Nothing
                If fullName IsNot Nothing AndAlso mByName.TryGetValue(fullName, d) Then Return d
                Return Nothing
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ITypeDef) Implements IEnumerable(Of ITypeDef).GetEnumerator
            Return mList.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Friend Class TypeDef
        Implements ITypeDef

        Private ReadOnly mScope As MetaDataScope
        Private ReadOnly mType As TypeDefinition
        Private mParent As ITypeDef
        Private mParentRead As Boolean

        Public Sub New(scope As MetaDataScope, t As TypeDefinition)
            mScope = scope
            mType = t
        End Sub

        Public ReadOnly Property Name As String Implements ITypeDef.Name
            Get
                Return mType.Name
            End Get
        End Property

        Public ReadOnly Property [Namespace] As String Implements ITypeDef.Namespace
            Get
                Return mType.Namespace
            End Get
        End Property

        ''' <summary>WPF/Silverlight give the name as constructor argument, Windows Runtime as the Name field.</summary>
        Public ReadOnly Property ContentProperty As String Implements ITypeDef.ContentProperty
            Get
                For Each a As CustomAttribute In mType.CustomAttributes
                    If a.AttributeType.Name <> "ContentPropertyAttribute" Then Continue For
                    If a.ConstructorArguments.Count > 0 AndAlso TypeOf a.ConstructorArguments(0).Value Is String Then
                        Return CStr(a.ConstructorArguments(0).Value)
                    End If
                    For Each n As CustomAttributeNamedArgument In a.Fields.Concat(a.Properties)
                        If n.Name = "Name" AndAlso TypeOf n.Argument.Value Is String Then Return CStr(n.Argument.Value)
                    Next
                Next
                Return ""
            End Get
        End Property

        ''' <summary>The base type reference, without generic arguments.</summary>
        Private ReadOnly Property BaseType As TypeReference
            Get
                Dim b As TypeReference = mType.BaseType
                If TypeOf b Is GenericInstanceType Then b = DirectCast(b, GenericInstanceType).ElementType
                Return b
            End Get
        End Property

        Public Property Parent As ITypeDef Implements ITypeDef.Parent
            Get
                If Not mParentRead Then
                    mParentRead = True
                    Dim b As TypeReference = BaseType
                    If b IsNot Nothing AndAlso Not TypeOf b.Scope Is AssemblyNameReference Then
                        mParent = mScope.TypeDefs(b.FullName)
                    End If
                End If
                Return mParent
            End Get
            Set(value As ITypeDef)
                mParentRead = True
                mParent = value
            End Set
        End Property

        Public Sub ExternalParent(ByRef typeName As String, ByRef assemblyRef As IAssemblyRef) Implements ITypeDef.ExternalParent
            typeName = Nothing
            assemblyRef = Nothing
            Dim b As TypeReference = BaseType
            If b Is Nothing Then Return
            Dim r As AssemblyNameReference = TryCast(b.Scope, AssemblyNameReference)
            If r IsNot Nothing Then
                typeName = b.FullName
                assemblyRef = New AssemblyRef(r.Name)
            End If
        End Sub

        Public Function GetProperty(name As String) As IPropertyDef Implements ITypeDef.GetProperty
            For Each p As PropertyDefinition In mType.Properties
                If p.Name = name Then Return New PropertyDef(p.PropertyType)
            Next
            Return Nothing
        End Function
    End Class

    Friend Class AssemblyRef
        Implements IAssemblyRef

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String Implements IAssemblyRef.Name
    End Class

    Friend Class PropertyDef
        Implements IPropertyDef

        Private ReadOnly mType As TypeReference

        Public Sub New(t As TypeReference)
            mType = t
        End Sub

        Public ReadOnly Property IsString As Boolean Implements IPropertyDef.IsString
            Get
                Return mType.FullName = "System.String"
            End Get
        End Property

        Public ReadOnly Property IsObject As Boolean Implements IPropertyDef.IsObject
            Get
                Return mType.FullName = "System.Object"
            End Get
        End Property

        ''' <summary>System.Windows.Documents.InlineCollection or Windows.UI.Xaml.Documents.InlineCollection.</summary>
        Public ReadOnly Property IsInlineCollection As Boolean Implements IPropertyDef.IsInlineCollection
            Get
                Return mType.Name = "InlineCollection" AndAlso mType.Namespace.EndsWith(".Documents", StringComparison.Ordinal)
            End Get
        End Property
    End Class

End Namespace
