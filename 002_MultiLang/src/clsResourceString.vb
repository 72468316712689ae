''' <summary>
''' Holds one string resource: the clsResourceFile it belongs to, its resource name and its text,
''' all set only in the constructor and read back through read-only properties, with no checking of
''' empty or Nothing values.
''' </summary>
Friend Class clsResourceString
    Private mResourceFile As clsResourceFile
    Private mResourceName As String
    Private mText As String

    Public Sub New(ByVal ResourceFile As clsResourceFile, ByVal ResourceName As String, ByVal Text As String)
        mResourceFile = ResourceFile
        mResourceName = ResourceName
        mText = Text
    End Sub

    Public ReadOnly Property ResourceFile() As clsResourceFile
        Get
            Return mResourceFile
        End Get
    End Property

    Public ReadOnly Property ResourceName() As String
        Get
            Return mResourceName
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property
End Class
