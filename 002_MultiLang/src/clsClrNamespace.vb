' Pairs a namespace name with either a loaded reflection assembly or a metadata scope, so
' candidate base types can be looked up either way. clsClrNamespace reads the assembly's type list
' once, in its constructor, and afterward only hands that array out. clsClrNamespace2 just keeps
' the scope it is given and reads nothing itself.
Imports MetaDataUtilLib
Imports System.Reflection
Public Class clsClrNamespace
    ' Represents a namespace with a collection of all classes from which controls may
    ' be inherited
    Private mNameSpace As String
    Private mAssembly As System.Reflection.Assembly
    ''' <summary>
    ''' Stays Nothing when no assembly is passed or GetTypes throws, so callers of Types must check
    ''' for Nothing.
    ''' </summary>
    Private mTypeArray As System.Type() = Nothing
    Public Sub New(ByVal NamespaceParam As String, ByVal AssemblyParam As System.Reflection.Assembly)
        mNameSpace = NamespaceParam
        mAssembly = AssemblyParam
        If mAssembly Is Nothing Then
            mTypeArray = Nothing
        Else
            Try
                mTypeArray = AssemblyParam.GetTypes
            Catch ex As Exception
                mTypeArray = Nothing
            End Try
        End If
    End Sub
    Public ReadOnly Property Name_Space() As String
        Get
            Return mNameSpace
        End Get
    End Property
    Public ReadOnly Property AssemblyObject() As System.Reflection.Assembly
        Get
            Return mAssembly
        End Get
    End Property
    Public ReadOnly Property Types() As System.Type()
        Get
            Return mTypeArray
        End Get
    End Property
End Class

Public Class clsClrNamespace2
    ' Represents a namespace with a collection of all classes from which controls may
    ' be inherited
    Private mNameSpace As String
    Private mScope As MetaDataScope

    ''' <summary>
    ''' The scope is stored without any check, so a Nothing scope is kept as is.
    ''' </summary>
    Public Sub New(ByVal NamespaceParam As String, ByVal Scope As MetaDataScope)
        mNameSpace = NamespaceParam
        mScope = Scope
    End Sub

    Public ReadOnly Property Name_Space() As String
        Get
            Return mNameSpace
        End Get
    End Property
    Public ReadOnly Property Scope() As MetaDataScope
        Get
            Return mScope
        End Get
    End Property
End Class
