''' <summary>
''' Records one regex match found in a file's code, keeping the match, the clsFile it came from and
''' the text of its named group "param". File and Pit are read through the clsFile on each call, so
''' they follow any later change to its InternalName. ResourceText and ResourceExists start as an
''' empty string and False and change only through their setters.
''' </summary>
Class clsExistingLocalization
    ' This class is used to accumulate information about places in the code where we actually
    ' have something that is likely to string a phrase in the current language!
    Private mFile As clsFile
    Private mMatch As System.Text.RegularExpressions.Match
    Private mParam As String
    Private mResourceText As String
    Private mResourceExists As Boolean

    Public Sub New(ByVal File As clsFile, ByVal mat As System.Text.RegularExpressions.Match)
        mFile = File
        mMatch = mat
        ' If the pattern has no group named param, or that group did not take part in the match,
        ' grp.Value is an empty string, so mParam is empty rather than Nothing.
        Dim grp As System.Text.RegularExpressions.Group = mat.Groups("param")
        mParam = grp.Value
        mResourceText = ""
        mResourceExists = False
    End Sub

    Public ReadOnly Property Pit() As EnvDTE.ProjectItem
        Get
            Return mFile.Pit
        End Get
    End Property

    Public ReadOnly Property Match() As System.Text.RegularExpressions.Match
        Get
            Return mMatch
        End Get
    End Property

    Public ReadOnly Property File() As String
        Get
            Return mFile.InternalName
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return mMatch.Value
        End Get
    End Property

    Public ReadOnly Property Param() As String
        Get
            Return mParam
        End Get
    End Property

    Public Property ResourceText() As String
        Get
            Return mResourceText
        End Get
        Set(ByVal value As String)
            mResourceText = value
        End Set
    End Property

    Public Property ResourceExists() As Boolean
        Get
            Return mResourceExists
        End Get
        Set(ByVal value As Boolean)
            mResourceExists = value
        End Set
    End Property
End Class
