''' <summary>
''' Holds the state of one component in a selectable, sortable list. That state is the
''' form-or-control it belongs to, its name and class name, a selection flag, and three
''' status-and-text pairs. Each pair is set through its own Status and Text properties, and its Bind
''' property joins the two into a clsTristateAndText for display. CompareTo orders items by
''' component name, so lists of them can be put in order with Sort.
''' </summary>
Friend Class clsAltSupportCompListItem
    Implements IComparable

    Private mFoc As clsFormOrControl
    Private mName As String
    Private mClassName As String
    ''' <summary>
    ''' New items start selected, every status starts at IsFalse with empty text, and mClassName
    ''' stays Nothing until ClassName is set.
    ''' </summary>
    Private mSelected As Boolean = True
    Private mMlUpdateControlsStatus As enumTristate = enumTristate.IsFalse
    Private mMlUpdateControlsText As String = ""
    Private mAddCallMlUpdateStatus As enumTristate = enumTristate.IsFalse
    Private mAddCallMlUpdateText As String = ""
    Private mLocalizableFalseStatus As enumTristate = enumTristate.IsFalse
    Private mLocalizableFalseText As String = ""

    ''' <summary>
    ''' Only the owner and name are taken here; class name, selection and the status pairs keep
    ''' their defaults until set through the properties.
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

    ''' <summary>
    ''' Renaming changes the order CompareTo gives, so a list already sorted by name must be sorted
    ''' again.
    ''' </summary>
    Public Property ComponentName() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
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
    ''' Builds a new object from the current status and text on each read, so a later change to
    ''' either field shows up only in the next read; the other two Bind properties work the same
    ''' way.
    ''' </summary>
    Public ReadOnly Property MlUpdateControlsBind() As clsTristateAndText
        Get
            Return New clsTristateAndText(mMlUpdateControlsStatus, mMlUpdateControlsText)
        End Get
    End Property

    Public Property AddCallMlUpdateStatus() As enumTristate
        Get
            Return mAddCallMlUpdateStatus
        End Get
        Set(ByVal value As enumTristate)
            mAddCallMlUpdateStatus = value
        End Set
    End Property

    Public Property AddCallMlUpdateText() As String
        Get
            Return mAddCallMlUpdateText
        End Get
        Set(ByVal value As String)
            mAddCallMlUpdateText = value
        End Set
    End Property

    Public ReadOnly Property AddCallMlUpdateBind() As clsTristateAndText
        Get
            Return New clsTristateAndText(mAddCallMlUpdateStatus, mAddCallMlUpdateText)
        End Get
    End Property

    Public Property LocalizableFalseStatus() As enumTristate
        Get
            Return mLocalizableFalseStatus
        End Get
        Set(ByVal value As enumTristate)
            mLocalizableFalseStatus = value
        End Set
    End Property

    Public Property LocalizableFalseText() As String
        Get
            Return mLocalizableFalseText
        End Get
        Set(ByVal value As String)
            mLocalizableFalseText = value
        End Set
    End Property

    Public ReadOnly Property LocalizableFalseBind() As clsTristateAndText
        Get
            Return New clsTristateAndText(mLocalizableFalseStatus, mLocalizableFalseText)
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
    ''' Orders by component name with String.CompareTo, which is culture-sensitive. obj must be a
    ''' non-null item of this class, because CType throws for any other type and a Nothing argument
    ''' fails when its name is read.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim compare As clsAltSupportCompListItem
        compare = CType(obj, clsAltSupportCompListItem)
        Return mName.CompareTo(compare.mName)
    End Function
End Class
