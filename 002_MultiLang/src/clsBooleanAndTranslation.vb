''' <summary>
''' Pairs a translation with the store it came from and a projects string, plus a selection flag for
''' a checklist that starts as False.
''' </summary>
Friend Class clsBooleanAndTranslation

    Private mSelected As Boolean = False
    Private mTranslation As ITranslation
    Private mStore As ITranslationStore
    Private mProjects As String

    Sub New(ByVal Trans As ITranslation, _
            ByVal ts As ITranslationStore, _
            ByVal Projects As String)
        mTranslation = Trans
        mStore = ts
        mProjects = Projects
    End Sub

    Public Property [Selected]() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' Text and ID read through to the wrapped translation on every access instead of keeping
    ''' copies, so they need a non-null translation.
    ''' </summary>
    Public ReadOnly Property Text() As String
        Get
            Return mTranslation.Text
        End Get
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            Return mTranslation.ID
        End Get
    End Property

    Public ReadOnly Property Translation() As ITranslation
        Get
            Return mTranslation
        End Get
    End Property

    Public ReadOnly Property Projects() As String
        Get
            Return mProjects
        End Get
    End Property

    Public ReadOnly Property TranslationStore() As ITranslationStore
        Get
            Return mStore
        End Get
    End Property

End Class
