''' <summary>
''' The string IDs of one translation store that are in use, and the open projects that share the
''' store (filled by ArrayOfUsedStringIDs).
''' </summary>
Friend Class UsedIDsInStore
    Private mTransStore As ITranslationStore
    Private mProjectList As New List(Of clsProject)
    Private mUsedIDs As New HashSet(Of Integer)

    Public Sub New(ByVal TransStore As ITranslationStore)
        mTransStore = TransStore
    End Sub

    Public ReadOnly Property TransStore() As ITranslationStore
        Get
            Return mTransStore
        End Get
    End Property

    Public ReadOnly Property ProjectList() As List(Of clsProject)
        Get
            Return mProjectList
        End Get
    End Property

    Public ReadOnly Property UsedIDs(ByVal ID As Integer) As Boolean
        Get
            Return mUsedIDs.Contains(ID)
        End Get
    End Property

    Friend Sub AddUsedID(ByVal ID As Integer)
        mUsedIDs.Add(ID)
    End Sub
End Class

Friend Module modUsedStringIDs

    ''' <summary>
    ''' Fills Map, per translation store, with the string IDs in use: those of the enabled rows of
    ''' the three grids and those of the stored component properties. Project Nothing takes all
    ''' open projects; otherwise the open projects that share its store.
    ''' </summary>
    Friend Sub ArrayOfUsedStringIDs(ByVal Project As clsProject, ByVal Map As Dictionary(Of ITranslationStore, UsedIDsInStore))
        For Each p As clsProject In ActiveProjects
            If Project Is Nothing OrElse p.TranslationStore Is Project.TranslationStore Then
                Dim Used As UsedIDsInStore = Nothing
                If Not Map.TryGetValue(p.TranslationStore, Used) Then
                    Used = New UsedIDsInStore(p.TranslationStore)
                    Map.Add(p.TranslationStore, Used)
                End If
                Used.ProjectList.Add(p)
                For Each ID As Integer In ListOfUsedIDs(p)
                    Used.AddUsedID(ID)
                Next
                For Each Component As String In p.ProjectInfo.Components
                    For Each Prop As IControlProperty In p.ProjectInfo.PropertiesForComponent(Component)
                        If Prop.StringID <> -1 Then Used.AddUsedID(Prop.StringID)
                    Next
                Next
            End If
        Next
    End Sub

End Module
