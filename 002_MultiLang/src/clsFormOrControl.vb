' Wraps one localizable UI item, such as a form, control, code file or global resource file, as a
' main file and an optional secondary file, each with its EnvDTE project item, plus per-item state
' used while switching languages. Two string sets record pending work: languages whose resources
' need writing, and resource names whose keys are to be removed. Both sets are created on first
' write or first read through their properties. SetDirtyLanguage asks the owning clsProject and
' its ResXUtil whether a language should be recorded at all. Instances order by the main file's
' InternalName, so comparison needs a main file on both sides.
Imports MultiLang.clsXmlMain.enumProgrammingLanguage
Imports Wintellect.PowerCollections

Friend Class clsFormOrControl
    Implements IComparable

    Private mMainFile As clsFile
    Private mSecondaryFile As clsFile

    ''' <summary>
    ''' These two fields are snapshots taken in the constructor and are read only by IsThisPit. The
    ''' MainPit and DesignerPit properties instead read the file's Pit on every call, so if a file's
    ''' Pit later changes the two can disagree.
    ''' </summary>
    Private mMainPit As EnvDTE.ProjectItem
    Private mDesignerPit As EnvDTE.ProjectItem
    Private mSelected As Boolean
    Private mControlsGridID As Integer
    Private mCurrentLanguage As MyCultureInfo           '//set after the language changes, the rest of the time this lags 1 click behind.

    ''' <summary>
    ''' Chooses which file holds user code: True selects the secondary file, False the main file.
    ''' </summary>
    Private mUserCodeSecond As Boolean
    Private mIsAsp As Boolean
    Private mUiType As enumFormOrControl
    Private mBaseClassName As String

    Private mDirtyLanguages As [Set](Of String)
    Private mDeletedResources As [Set](Of String)     '//ResourceNames whose keys are to be removed from all resource files.

    ''' <summary>
    ''' Plain flags set and cleared by callers; nothing in this class acts on them.
    ''' </summary>
    Private mUpdateControlsDirty As Boolean = False
    Private mRescanResourceNames As Boolean = False

    Private mScriptLanguage As clsXmlMain.enumProgrammingLanguage = clsXmlMain.enumProgrammingLanguage.clVisualBasic  '//initial state, override after construction

    Private mMLProject As clsProject

    ''' <summary>
    ''' Either file may be Nothing, and the matching project item field then stays Nothing. A new
    ''' item starts selected with no current language. The script language keeps its Visual Basic
    ''' default until the setter is used.
    ''' </summary>
    Public Sub New(ByVal MainFile As clsFile, ByVal SecondaryFile As clsFile, ByVal UiType As enumFormOrControl, ByVal Project As clsProject, Optional ByVal UserCodeSecond As Boolean = False, Optional ByVal IsAspFile As Boolean = False, Optional ByVal BaseClassName As String = "")
        mMainFile = MainFile
        mSecondaryFile = SecondaryFile
        mUserCodeSecond = UserCodeSecond
        mIsAsp = IsAspFile
        mBaseClassName = BaseClassName
        mMLProject = Project

        If mMainFile Is Nothing Then
            mMainPit = Nothing
        Else
            mMainPit = mMainFile.Pit
        End If

        If mSecondaryFile Is Nothing Then
            mDesignerPit = Nothing
        Else
            mDesignerPit = mSecondaryFile.Pit
        End If

        mSelected = True
        mCurrentLanguage = Nothing
        mUiType = UiType
    End Sub

    Public ReadOnly Property MainFile As clsFile
        Get
            Return mMainFile
        End Get
    End Property
    Public ReadOnly Property SecondaryFile As clsFile
        Get
            Return mSecondaryFile
        End Get
    End Property
    ''' <summary>
    ''' When UserCodeSecond was passed True this returns the secondary file, which can be Nothing.
    ''' </summary>
    Public ReadOnly Property UserCodeFile As clsFile
        Get
            If mUserCodeSecond Then
                Return mSecondaryFile
            Else
                Return mMainFile
            End If
        End Get
    End Property

    Public ReadOnly Property MainPit As EnvDTE.ProjectItem
        Get
            If mMainFile Is Nothing Then
                Return Nothing
            End If

            Return mMainFile.Pit
        End Get
    End Property

    Public ReadOnly Property DesignerPit As EnvDTE.ProjectItem
        Get
            If mSecondaryFile Is Nothing Then
                Return Nothing
            End If

            Return mSecondaryFile.Pit
        End Get
    End Property

    ''' <summary>
    ''' Same choice as UserCodeFile, but reads the chosen file's Pit live and returns Nothing when
    ''' that file is absent.
    ''' </summary>
    Public ReadOnly Property UserCodePit As EnvDTE.ProjectItem
        Get
            If mUserCodeSecond Then
                If mSecondaryFile Is Nothing Then
                    Return Nothing
                End If

                Return mSecondaryFile.Pit
            Else
                If mMainFile Is Nothing Then
                    Return Nothing
                End If

                Return mMainFile.Pit
            End If
        End Get
    End Property

    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    Public Property ControlsGridID() As Integer
        Get
            Return mControlsGridID
        End Get
        Set(ByVal Value As Integer)
            mControlsGridID = Value
        End Set
    End Property

    Public ReadOnly Property HasDesigner() As Boolean
        Get
            Select Case mUiType
                ' Global resource files and plain code files (NoneOfThem, as clsFormsAndControls
                ' adds them) have no designer; every other UI type reports one.
                Case enumFormOrControl.GlobalResourceFile, enumFormOrControl.CodeFile, enumFormOrControl.NoneOfThem
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property


    Public ReadOnly Property UiType As enumFormOrControl
        Get
            Return mUiType
        End Get
    End Property

    '//used to disable various display functions
    Public ReadOnly Property DerivedClass() As Boolean
        Get
            Select Case mUiType
                Case enumFormOrControl.DerivedFormControl, enumFormOrControl.kcDerivedClass
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Property CurrentLanguage() As MyCultureInfo
        Get
            Return mCurrentLanguage
        End Get
        Set(ByVal Value As MyCultureInfo)
            mCurrentLanguage = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing rather than throwing when there is no main file, unlike CompareTo below.
    ''' </summary>
    Public ReadOnly Property InternalName() As String
        Get
            If mMainFile Is Nothing Then
                Return Nothing
            End If

            Return mMainFile.InternalName
        End Get
    End Property

    Public ReadOnly Property RelativePath() As String
        Get
            If mMainFile Is Nothing Then
                Return Nothing
            End If

            Return mMainFile.RelativePath
        End Get
    End Property

    Public ReadOnly Property IsAsp() As Boolean
        Get
            Return mIsAsp
        End Get
    End Property

    Public ReadOnly Property BaseClassName As String
        Get
            Return Me.mBaseClassName
        End Get
    End Property

    ''' <summary>
    ''' Reading this property allocates the set if it does not yet exist; AnyDirtyLanguages tests
    ''' for pending languages without allocating.
    ''' </summary>
    Public ReadOnly Property DirtyLanguages() As [Set](Of String)
        Get
            If mDirtyLanguages Is Nothing Then
                mDirtyLanguages = New [Set](Of String)
            End If

            Return mDirtyLanguages
        End Get
    End Property

    Public ReadOnly Property AnyDirtyLanguages() As Boolean
        Get
            If mDirtyLanguages Is Nothing Then
                Return False
            End If

            Return (mDirtyLanguages.Count > 0)
        End Get
    End Property

    ''' <summary>
    ''' Like DirtyLanguages, this allocates on first read; AnyDeletedResources checks without
    ''' allocating.
    ''' </summary>
    Public ReadOnly Property DeletedResources As Wintellect.PowerCollections.Set(Of String)
        Get
            If mDeletedResources Is Nothing Then
                mDeletedResources = New Wintellect.PowerCollections.Set(Of String)
            End If

            Return mDeletedResources
        End Get
    End Property

    Public ReadOnly Property AnyDeletedResources As Boolean
        Get
            If mDeletedResources Is Nothing Then
                Return False
            End If

            Return (mDeletedResources.Count > 0)
        End Get
    End Property


    Public Property MlUpdateControlsDirty() As Boolean
        Get
            Return mUpdateControlsDirty
        End Get
        Set(ByVal Value As Boolean)
            mUpdateControlsDirty = Value
        End Set
    End Property

    Public Property RescanResourceNames As Boolean
        Get
            Return mRescanResourceNames
        End Get
        Set(value As Boolean)
            mRescanResourceNames = value
        End Set
    End Property


    Public Property ScriptLanguage() As clsXmlMain.enumProgrammingLanguage
        Get
            Return mScriptLanguage
        End Get
        Set(ByVal Value As clsXmlMain.enumProgrammingLanguage)
            mScriptLanguage = Value
        End Set
    End Property


    Public ReadOnly Property MLProject As clsProject
        Get
            Return mMLProject
        End Get
    End Property

    Public Function IsThisPit(ByVal Pit As EnvDTE.ProjectItem) As Boolean
        ' Reference identity against the constructor snapshots, not equality of paths or names.
        Return (Pit Is mDesignerPit) OrElse (Pit Is mMainPit)
    End Function

    ''' <summary>
    ''' Global resource files are always recorded. Other items must pass two gates. First, the
    ''' project is unmanaged or web, the item is a Window, the project has more than one language,
    ''' or ResXUtil reports it localizable. Second, the tag is not the original language, or the
    ''' project is unmanaged, or it keeps resx for the original language. For example, in a managed
    ''' project with original language "en" and ResxForOriginalLang False, "en" is dropped while
    ''' "fr" passes the second gate.
    ''' </summary>
    Public Sub SetDirtyLanguage(ByVal IetfTag As String)
        Dim ok As Boolean = True
        If mUiType = enumFormOrControl.GlobalResourceFile Then
            '//ok
        Else
            ' OrElse short-circuits, so ResXUtil.QuickIsLocalizable runs only when every cheaper
            ' test before it is False.
            If (Not mMLProject.ManagedCode OrElse mMLProject.WebProject OrElse mUiType = enumFormOrControl.Window OrElse mMLProject.Languages.Count > 1 OrElse mMLProject.ResXUtil.QuickIsLocalizable(Me)) = False Then
                ok = False
            End If

            If (Not MLProject.IsOriginalLanguage(IetfTag) OrElse Not mMLProject.ManagedCode OrElse mMLProject.ResxForOriginalLang) = False Then
                ok = False
            End If
        End If

        If ok Then
            If mDirtyLanguages Is Nothing Then
                mDirtyLanguages = New [Set](Of String)
            End If

            ' The set ignores a tag already present, so repeated calls for the same language leave
            ' one entry.
            mDirtyLanguages.Add(IetfTag)
        End If
    End Sub

    ''' <summary>
    ''' With no set yet, or a tag not in it, nothing changes.
    ''' </summary>
    Public Sub ClearDirtyLanguage(ByVal IetfTag As String)
        If mDirtyLanguages IsNot Nothing Then
            mDirtyLanguages.Remove(IetfTag)
        End If
    End Sub


    Public Sub ClearAllDirtyLanguages()
        If mDirtyLanguages IsNot Nothing Then
            mDirtyLanguages.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Duplicate names collapse into one entry, so deleting the same resource twice records it
    ''' once.
    ''' </summary>
    Public Sub DeleteResource(ByVal ResourceName As String)
        If mDeletedResources Is Nothing Then
            mDeletedResources = New Wintellect.PowerCollections.Set(Of String)
        End If

        mDeletedResources.Add(ResourceName)
    End Sub

    Public Sub ClearDeletedResources()
        If mDeletedResources IsNot Nothing Then
            mDeletedResources.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the project's ResXUtil with this item, so a project must have been supplied at
    ''' construction.
    ''' </summary>
    Public Function QuickIsLocalizable() As Boolean
        Return Me.mMLProject.ResXUtil.QuickIsLocalizable(Me)
    End Function

    ''' <summary>
    ''' Returns whatever ResXUtil.SetLocalizableFoc reports for the change of state.
    ''' </summary>
    Public Function SetLocalizableFoc(ByVal NewState As Boolean) As Boolean
        Return Me.mMLProject.ResXUtil.SetLocalizableFoc(Me, NewState)
    End Function


    '//the dictionary is sorted once by InternalName so compare to that.   since the pairs
    '//are unique by InternalName we don't need to go any further.
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        ' CType throws InvalidCastException when obj is not a clsFormOrControl. A Nothing
        ' argument, or either side lacking a main file, leads to a NullReferenceException below.
        Dim frm2 As clsFormOrControl = CType(obj, clsFormOrControl)

        ' String.CompareTo is a culture-sensitive comparison, so "FormA" against "FormB" gives a
        ' negative value and equal names give zero.
        Return Me.mMainFile.InternalName.CompareTo(frm2.mMainFile.InternalName)
    End Function

End Class
