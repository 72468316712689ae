Imports Wintellect.PowerCollections

''' <summary>
''' Row of the cleanup wizard's lists of missing components and missing controls: a component (and
''' control) still named in a project's database but gone from the project, with the names that
''' do exist there (sorted) as the candidates for a rename.
''' </summary>
Friend Class clsProjectAndComponent

    Private mProject As clsProject
    Private mComponentName As String
    Private mControlName As String
    Private mExistingItems As List(Of String)

    Public Sub New(ByVal Project As clsProject, ByVal Component As String, ByVal ExistingItems As List(Of String))
        Me.New(Project, Component, "", CType(ExistingItems, IEnumerable(Of String)))
    End Sub

    Public Sub New(ByVal Project As clsProject, ByVal Component As String, ByVal Control As String, ByVal ExistingItems As [Set](Of String))
        Me.New(Project, Component, Control, CType(ExistingItems, IEnumerable(Of String)))
    End Sub

    Private Sub New(ByVal Project As clsProject, ByVal Component As String, ByVal Control As String, ByVal ExistingItems As IEnumerable(Of String))
        mProject = Project
        mComponentName = Component
        mControlName = Control
        mExistingItems = New List(Of String)(ExistingItems)
        mExistingItems.Sort(StringComparer.CurrentCultureIgnoreCase)
    End Sub

    Public ReadOnly Property Project() As clsProject
        Get
            Return mProject
        End Get
    End Property

    Public ReadOnly Property ProjectName() As String
        Get
            Return mProject.ProjectName
        End Get
    End Property

    Public ReadOnly Property ComponentName() As String
        Get
            Return mComponentName
        End Get
    End Property

    Public ReadOnly Property ControlName() As String
        Get
            Return mControlName
        End Get
    End Property

    Public ReadOnly Property ExistingItems() As List(Of String)
        Get
            Return mExistingItems
        End Get
    End Property

End Class
