' Stand-in for Microsoft.VisualStudio.VCCodeModel (Visual Studio C++ code model interop): the code
' elements the VS host hands in for C++ classes, namespaces and base classes. Only the members called.
Imports EnvDTE

Namespace Microsoft.VisualStudio.VCCodeModel

    Public Interface VCCodeClass
        ReadOnly Property Name As String
        ReadOnly Property Members As CodeElements
    End Interface

    Public Interface VCCodeNamespace
        ReadOnly Property Members As CodeElements
    End Interface

    Public Interface VCCodeBase
        ''' <summary>The class element that the base refers to.</summary>
        ReadOnly Property [Class] As CodeElement
    End Interface

End Namespace
