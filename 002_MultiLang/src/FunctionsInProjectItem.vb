''' <summary>
''' Code elements of one source file, as collected by modCodeModel from the code model: Functions
''' maps the start line of each class, function, property, variable... to its dotted name (e.g.
''' "Form1.Button1_Click"), sorted by line. Blocked lists the functions (InitializeComponent,
''' ml_UpdateControls) whose strings are not to be localized in the source.
''' </summary>
Friend Class FunctionsInProjectItem
    Private mFunctions As New SortedDictionary(Of Integer, String)
    Private mBlocked As New List(Of BlockedFunction)

    Public ReadOnly Property Functions() As SortedDictionary(Of Integer, String)
        Get
            Return mFunctions
        End Get
    End Property

    Public ReadOnly Property Blocked() As List(Of BlockedFunction)
        Get
            Return mBlocked
        End Get
    End Property
End Class

''' <summary>
''' A function by name and the document lines it spans.
''' </summary>
Friend Class BlockedFunction
    Private mName As String
    Private mStartLine As Integer
    Private mEndLine As Integer

    Public Sub New(ByVal Name As String, ByVal StartLine As Integer, ByVal EndLine As Integer)
        mName = Name
        mStartLine = StartLine
        mEndLine = EndLine
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return mName
        End Get
    End Property
    Public ReadOnly Property StartLine() As Integer
        Get
            Return mStartLine
        End Get
    End Property
    Public ReadOnly Property EndLine() As Integer
        Get
            Return mEndLine
        End Get
    End Property
End Class
