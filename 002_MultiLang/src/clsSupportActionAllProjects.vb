''' <summary>
''' Holds one support action that can run across several projects: its name, whether it is selected
''' (true from construction) and a status text that starts empty, plus a per-project record of
''' whether the action has already been performed there.
''' </summary>
Friend Class clsSupportActionAllProjects
    Private mActionName As String
    Private mSelected As Boolean
    Private mPerformed As New Dictionary(Of clsProject, Boolean)
    Private mStatusText As String

    Public Sub New(ActionName As String)
        mActionName = ActionName
        mSelected = True
        mStatusText = ""
    End Sub

    Public Property ActionName As String
        Get
            Return mActionName
        End Get
        Set(value As String)
            mActionName = value
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return mSelected
        End Get
        Set(value As Boolean)
            mSelected = value
        End Set
    End Property

    ''' <summary>
    ''' Default indexer, so obj(project) reads or sets the flag; a project never set reads as False
    ''' without being added, while setting adds or overwrites its entry.
    ''' </summary>
    Default Public Property Performed(MLProject As clsProject) As Boolean
        Get
            If mPerformed.ContainsKey(MLProject) Then
                Return mPerformed(MLProject)
            Else
                Return False
            End If
        End Get
        Set(Value As Boolean)
            mPerformed(MLProject) = Value
        End Set
    End Property

    Public Property StatusText As String
        Get
            Return mStatusText
        End Get
        Set(value As String)
            mStatusText = value
        End Set
    End Property
End Class
