''' <summary>
''' Checkbox list entry holding a text and a selection flag, sortable by text and comparable
''' directly against a string.
''' </summary>
Friend Class clsCheckboxListItem
    Implements IComparable

    Private mSelected As Boolean
    Private mText As String

    Sub New(ByVal IsSelected As Boolean, ByVal Text As String)
        mSelected = IsSelected
        mText = Text
    End Sub

    Public Property [Selected]() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property
    Public Sub Toggle()
        mSelected = Not mSelected
    End Sub

    ''' <summary>
    ''' A string argument is matched against the text with String.Equals, which is ordinal and
    ''' case-sensitive; any other argument falls back to reference equality.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
        If TypeOf obj Is String Then
            Return mText.Equals(obj)
        Else
            Return MyBase.Equals(obj)
        End If
    End Function

    ''' <summary>
    ''' Orders by text; obj must be another item of this class.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Dim compare As clsCheckboxListItem
        compare = CType(obj, clsCheckboxListItem)
        Return mText.CompareTo(compare.mText)
    End Function
End Class
