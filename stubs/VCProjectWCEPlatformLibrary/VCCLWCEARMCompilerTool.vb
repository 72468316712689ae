' Stand-in for VCProjectWCEPlatformLibrary.VCCLWCEARMCompilerTool (Visual Studio smart-device C++
' interop): the compiler tool the VS host hands in for a Windows CE/ARM configuration. Only the
' members called.
Namespace VCProjectWCEPlatformLibrary

    Public Interface VCCLWCEARMCompilerTool
        ''' <summary>The complete include path of the configuration.</summary>
        ReadOnly Property FullIncludePath As String
        ''' <summary>The additional include directories set on the tool.</summary>
        ReadOnly Property AdditionalIncludeDirectories As String
    End Interface

End Namespace
