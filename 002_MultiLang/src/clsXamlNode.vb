''' <summary>
''' Controls grid row for an element, attribute or text of a XAML file. The fields shared with
''' other control rows (SimpleName, ArrayIndexOrCount, ResourceName, ProgID, CompilerName) live in
''' the ControlsNodeInfo held as AssociatedObject, as the grid, tooltip and parser read them there.
''' XPath locates the element, attribute or text in the document; LineNumber, LinePosition and
''' Length give its place in the file text.
''' </summary>
Friend Class clsXamlNode
    Inherits clsLanguageGridRow

    ''' <summary>
    ''' These fields are held only on this node, not in the ControlsNodeInfo, so anything that reads
    ''' only the info object does not see them.
    ''' </summary>
    Private mXPath As String = ""
    Private mControlName As String = ""
    Private mUid As String = ""
    ''' <summary>
    ''' Line number and position start at -1 until they are assigned, so -1 marks a node with no
    ''' place set in the file text; Length starts at 0.
    ''' </summary>
    Private mLineNumber As Integer = -1
    Private mLinePosition As Integer = -1
    Private mLength As Integer
    Private mIsResource As Boolean

    Public Sub New(ByVal NType As enumNodeType, ByVal Project As clsProject, ByVal Name As String, ByVal ComponentName As String)
        ' Each node creates its own ControlsNodeInfo and passes it to the base constructor, which
        ' keeps it as mAssociatedObject; Info relies on this to cast it back.
        MyBase.New(NType, Project, Name, ComponentName, New ControlsNodeInfo)
    End Sub

    ''' <summary>
    ''' DirectCast throws InvalidCastException if mAssociatedObject has been replaced by something
    ''' other than a ControlsNodeInfo; if it is Nothing, the wrapper properties fail on their first
    ''' member access.
    ''' </summary>
    Private ReadOnly Property Info() As ControlsNodeInfo
        Get
            Return DirectCast(mAssociatedObject, ControlsNodeInfo)
        End Get
    End Property

    ''' <summary>
    ''' The getter and setter pass straight through to Info, so the value exists only in the
    ''' associated object; the four properties below work the same way.
    ''' </summary>
    Public Property SimpleName() As String
        Get
            Return Info.SimpleName
        End Get
        Set(ByVal Value As String)
            Info.SimpleName = Value
        End Set
    End Property
    Public Property ArrayIndexOrCount() As Integer
        Get
            Return Info.ArrayIndexOrCount
        End Get
        Set(ByVal Value As Integer)
            Info.ArrayIndexOrCount = Value
        End Set
    End Property
    Public Property ResourceName() As String
        Get
            Return Info.ResourceName
        End Get
        Set(ByVal Value As String)
            Info.ResourceName = Value
        End Set
    End Property
    Public Property ProgID() As String
        Get
            Return Info.ProgID
        End Get
        Set(ByVal Value As String)
            Info.ProgID = Value
        End Set
    End Property
    Public Property CompilerName() As String
        Get
            Return Info.CompilerName
        End Get
        Set(ByVal Value As String)
            Info.CompilerName = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given, with no check that it matches the document.
    ''' </summary>
    Public Property XPath() As String
        Get
            Return mXPath
        End Get
        Set(ByVal Value As String)
            mXPath = Value
        End Set
    End Property
    Public Property ControlName() As String
        Get
            Return mControlName
        End Get
        Set(ByVal Value As String)
            mControlName = Value
        End Set
    End Property
    Public Property Uid() As String
        Get
            Return mUid
        End Get
        Set(ByVal Value As String)
            mUid = Value
        End Set
    End Property
    Public Property LineNumber() As Integer
        Get
            Return mLineNumber
        End Get
        Set(ByVal Value As Integer)
            mLineNumber = Value
        End Set
    End Property
    Public Property LinePosition() As Integer
        Get
            Return mLinePosition
        End Get
        Set(ByVal Value As Integer)
            mLinePosition = Value
        End Set
    End Property
    Public Property Length() As Integer
        Get
            Return mLength
        End Get
        Set(ByVal Value As Integer)
            mLength = Value
        End Set
    End Property
    Public Property IsResource() As Boolean
        Get
            Return mIsResource
        End Get
        Set(ByVal Value As Boolean)
            mIsResource = Value
        End Set
    End Property

End Class
