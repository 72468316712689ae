''' <summary>
''' Pairs a resource file name with a namespace, both set only in the constructor and exposed
''' through read-only properties; clsResourceString refers to one of these.
''' </summary>
Friend Class clsResourceFile
    Private mFilename As String
    Private mNameSpace As String

    Public Sub New(ByVal FileName As String, ByVal _NameSpace As String)
        mFilename = FileName
        mNameSpace = _NameSpace
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return mFilename
        End Get
    End Property

    Public ReadOnly Property _NameSpace() As String
        Get
            Return mNameSpace
        End Get
    End Property
End Class
