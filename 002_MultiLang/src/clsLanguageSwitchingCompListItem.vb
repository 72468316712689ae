''' <summary>
''' Holds one component's entry in a selectable, sortable list. The entry keeps its form-or-control
''' owner, a read-only name, a class name, a selection flag and three status-and-text pairs. Each
''' pair has separate Status and Text properties plus a Bind property that joins them into a
''' clsTristateAndText. CompareTo orders items by name for sorting.
''' </summary>
Friend Class clsLanguageSwitchingCompListItem
    Implements IComparable

    Private mFoc As clsFormOrControl
    Private mName As String
    Private mClassName As String
    ''' <summary>
    ''' Items start selected, every status starts at IsFalse with empty text, and mClassName stays
    ''' Nothing until ClassName is set.
    ''' </summary>
    Private mSelected As Boolean = True
    Private mMlUpdateControlsStatus As enumTristate = enumTristate.IsFalse
    Private mMlUpdateControlsText As String = ""
    Private mAddHandlerStatus As enumTristate = enumTristate.IsFalse
    Private mAddHandlerText As String = ""
    Private mRemoveHandlerStatus As enumTristate = enumTristate.IsFalse
    Private mRemoveHandlerText As String = ""

    ''' <summary>
    ''' The name is fixed here because ComponentName has no setter, so an item's sort position never
    ''' changes.
    ''' </summary>
    Sub New(ByVal foc As clsFormOrControl, ByVal Name As String)
        mFoc = foc
        mName = Name
    End Sub


    Public ReadOnly Property FormOrControl() As clsFormOrControl
        Get
            Return mFoc
        End Get
    End Property
    Public ReadOnly Property ComponentName() As String
        Get
            Return mName
        End Get
    End Property

    Public Property [Selected]() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property

    Public Property MlUpdateControlsStatus() As enumTristate
        Get
            Return mMlUpdateControlsStatus
        End Get
        Set(ByVal value As enumTristate)
            mMlUpdateControlsStatus = value
        End Set
    End Property
    Public Property MlUpdateControlsText() As String
        Get
            Return mMlUpdateControlsText
        End Get
        Set(ByVal value As String)
            mMlUpdateControlsText = value
        End Set
    End Property
    ''' <summary>
    ''' Each read builds a new object from the pair's current values; the AddHandler and
    ''' RemoveHandler binds below work the same way.
    ''' </summary>
    Public ReadOnly Property MlUpdateControlsBind() As clsTristateAndText
        Get
            Return (New clsTristateAndText(mMlUpdateControlsStatus, mMlUpdateControlsText))
        End Get
    End Property

    Public Property AddHandlerStatus() As enumTristate
        Get
            Return mAddHandlerStatus
        End Get
        Set(ByVal value As enumTristate)
            mAddHandlerStatus = value
        End Set
    End Property
    Public Property AddHandlerText() As String
        Get
            Return mAddHandlerText
        End Get
        Set(ByVal value As String)
            mAddHandlerText = value
        End Set
    End Property
    Public ReadOnly Property AddHandlerBind() As clsTristateAndText
        Get
            Return (New clsTristateAndText(mAddHandlerStatus, mAddHandlerText))
        End Get
    End Property
    Public Property RemoveHandlerStatus() As enumTristate
        Get
            Return mRemoveHandlerStatus
        End Get
        Set(ByVal value As enumTristate)
            mRemoveHandlerStatus = value
        End Set
    End Property
    Public Property RemoveHandlerText() As String
        Get
            Return mRemoveHandlerText
        End Get
        Set(ByVal value As String)
            mRemoveHandlerText = value
        End Set
    End Property
    Public ReadOnly Property RemoveHandlerBind() As clsTristateAndText
        Get
            Return (New clsTristateAndText(mRemoveHandlerStatus, mRemoveHandlerText))
        End Get
    End Property

    Public Property ClassName() As String
        Get
            Return mClassName
        End Get
        Set(ByVal value As String)
            mClassName = value
        End Set
    End Property

    ''' <summary>
    ''' Culture-sensitive comparison of names. obj must be a non-null item of this class, because
    ''' CType throws for other types and a Nothing argument fails when its name is read.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim compare As clsLanguageSwitchingCompListItem
        compare = CType(obj, clsLanguageSwitchingCompListItem)
        Return mName.CompareTo(compare.mName)
    End Function
End Class
