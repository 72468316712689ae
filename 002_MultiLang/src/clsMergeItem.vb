''' <summary>
''' Node of the merge duplicate translations dialogs: a group node holds one original text found
''' under several string IDs of one store (Scope names the store); its children are those
''' translations. NewStringID is the ID a merged translation is to take.
''' </summary>
Friend Class clsMergeItem
    Inherits TreeGridViewVirtual.TreeGridNode

    Public Enum MergeItemType
        mitGroup
        mitTranslation
        mitTarget
        mitNoTarget
        mitToBeRemoved
    End Enum

    Private mNodeType As MergeItemType
    Private mTranslation As ITranslation
    Private mOriginalText As String
    Private mScope As String
    Private mTranslationStore As ITranslationStore
    Private mNewStringID As Integer = -1

    ''' <summary>
    ''' A group node for the text GroupText.
    ''' </summary>
    Public Sub New(ByVal GroupText As String, ByVal Scope As String, ByVal ts As ITranslationStore)
        mNodeType = MergeItemType.mitGroup
        mOriginalText = GroupText
        mScope = Scope
        mTranslationStore = ts
    End Sub

    ''' <summary>
    ''' A node for one translation in the original language.
    ''' </summary>
    Public Sub New(ByVal Translation As ITranslation, ByVal Scope As String, ByVal ts As ITranslationStore)
        mNodeType = MergeItemType.mitTranslation
        mTranslation = Translation
        mOriginalText = Translation.Text
        mScope = Scope
        mTranslationStore = ts
    End Sub

    Public Property NodeType() As MergeItemType
        Get
            Return mNodeType
        End Get
        Set(ByVal value As MergeItemType)
            mNodeType = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing for a group node.
    ''' </summary>
    Public ReadOnly Property Translation() As ITranslation
        Get
            Return mTranslation
        End Get
    End Property

    Public ReadOnly Property OriginalText() As String
        Get
            Return mOriginalText
        End Get
    End Property

    Public ReadOnly Property Scope() As String
        Get
            Return mScope
        End Get
    End Property

    Public ReadOnly Property TranslationStore() As ITranslationStore
        Get
            Return mTranslationStore
        End Get
    End Property

    ''' <summary>
    ''' The comment of the translation's string ID ("" for a group node or an ID without one).
    ''' </summary>
    Public ReadOnly Property Comment() As String
        Get
            If mTranslation Is Nothing Then Return ""
            Dim sid As IStringID = mTranslationStore.GetStringID(mTranslation.ID)
            If sid Is Nothing OrElse sid.Comment Is Nothing Then Return ""
            Return sid.Comment
        End Get
    End Property

    ''' <summary>
    ''' -1 until the dialog sets the ID of the merge target.
    ''' </summary>
    Public Property NewStringID() As Integer
        Get
            Return mNewStringID
        End Get
        Set(ByVal value As Integer)
            mNewStringID = value
        End Set
    End Property

End Class
