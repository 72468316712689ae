''' <summary>
''' One language entry in an import list, with a display name, an IETF tag, whether the project
''' already has it, a column number, an optional CultureInfo and a selection flag. Both constructors
''' set the selection flag to True.
''' </summary>
Friend Class clsImportLangListItem
    Private mSelected As Boolean
    Private mInProject As Boolean
    Private mLanguage As String
    Private mIetfTag As String
    Private mExcelColumn As Integer
    Private mCi As System.Globalization.CultureInfo = Nothing

    ''' <summary>
    ''' Builds the entry from a given name and tag; CultureInfo then stays Nothing.
    ''' </summary>
    Sub New(ByVal NewLanguage As String, ByVal NewIetfTag As String, ByVal NewInProject As Boolean, ByVal NewExcelColumn As Integer)
        mLanguage = NewLanguage
        mIetfTag = NewIetfTag
        mSelected = True
        mInProject = NewInProject
        mExcelColumn = NewExcelColumn
    End Sub

    ''' <summary>
    ''' Derives name and tag from the culture; for example, en-US gives the tag en-US and a display
    ''' name such as English (United States). ci must not be Nothing.
    ''' </summary>
    Sub New(ByVal ci As System.Globalization.CultureInfo, ByVal NewInProject As Boolean, ByVal NewExcelColumn As Integer)
        mCi = ci
        mLanguage = ci.DisplayName
        mIetfTag = ci.Name
        mSelected = True
        mInProject = NewInProject
        mExcelColumn = NewExcelColumn
    End Sub


    Public ReadOnly Property Language() As String
        Get
            Return mLanguage
        End Get
    End Property

    Public ReadOnly Property IetfTag() As String
        Get
            Return mIetfTag
        End Get
    End Property
    Public ReadOnly Property InProject() As Boolean
        Get
            Return mInProject
        End Get
    End Property

    Public Property [Selected]() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    Public ReadOnly Property ExcelColumn() As Integer
        Get
            Return mExcelColumn
        End Get
    End Property
    Public ReadOnly Property CultureInfo() As System.Globalization.CultureInfo
        Get
            Return mCi
        End Get
    End Property
    ''' <summary>
    ''' Returns the same text as Language; there is no separate field behind it.
    ''' </summary>
    Public ReadOnly Property VisibleName() As String
        Get
            Return mLanguage
        End Get
    End Property

End Class
