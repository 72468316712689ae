Imports System.IO
''' <summary>
''' One project file. Paths, extension and language are all derived from the ProjectItem by Reinit.
''' </summary>
Class clsFile
    Implements IComparable

    ' Class to represent a file in the project
    Private mPit As EnvDTE.ProjectItem
    Private mInternalName As String ' Same as Pit.Name for now. But if there are two files withe same
    ' name, we may use this name to clarify in the main log what pertains to what
    Private mRelativePath As String
    Private mDotExtension As String
    Private mFullPath As String
    Private mProgLang As enumProgrammingLanguage
    Private mMLProject As clsProject
    Private mAliasMap As Dictionary(Of String, String) = Nothing
    Private mUsingList As List(Of String) = Nothing

    Public Sub New(ByVal Project As clsProject, ByVal Pit As EnvDTE.ProjectItem)
        mMLProject = Project
        mPit = Pit
        ' Reinit runs at once, so Project must already answer GetRelativePath and
        ' ProgrammingLanguage.
        Reinit()
    End Sub

    Public ReadOnly Property Pit() As EnvDTE.ProjectItem
        Get
            Return mPit
        End Get
    End Property

    Public Property InternalName() As String
        Get
            Return mInternalName
        End Get
        Set(ByVal value As String)
            mInternalName = value
        End Set
    End Property

    Public ReadOnly Property RelativePath() As String
        Get
            Return mRelativePath
        End Get
    End Property

    Public ReadOnly Property FullPath() As String
        Get
            Return mFullPath
        End Get
    End Property

    Public ReadOnly Property DotExtension() As String
        Get
            Return mDotExtension
        End Get
    End Property

    Public ReadOnly Property CodeFile() As Boolean
        Get
            ' The checks are case-insensitive, although Reinit already stores the extension
            ' lowercased.
            If String.Compare(mDotExtension, ".vb", True) = 0 OrElse String.Compare(mDotExtension, ".cs", True) = 0 _
            OrElse String.Compare(mDotExtension, ".c", True) = 0 OrElse String.Compare(mDotExtension, ".cpp", True) = 0 _
            OrElse String.Compare(mDotExtension, ".h", True) = 0 OrElse String.Compare(mDotExtension, ".hpp", True) = 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property MLProject() As clsProject
        Get
            Return mMLProject
        End Get
    End Property

    Public ReadOnly Property ProgLang() As enumProgrammingLanguage
        Get
            Return mProgLang
        End Get
    End Property

    Public Property AliasMap() As Dictionary(Of String, String)
        ' Map from a short alias to a namespace. In VB, aliases are usually handled in import statements
        ' in C#, I'm assuming that we will collect and compile the global list of aliases from
        ' the assembly attributes and from any using statements; these last will be replicated by
        ' the formatter actions.
        Get
            Return mAliasMap
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            mAliasMap = value
        End Set
    End Property

    Public Property UsingList() As List(Of String)
        ' List of namespace names included in using/import statements
        Get
            Return mUsingList
        End Get
        Set(ByVal value As List(Of String))
            mUsingList = value
        End Set
    End Property

    Public Function FileExists() As Boolean
        Dim b As Boolean
        Try
            ' Reads the path from the item itself, not from mFullPath. Any failure counts as a
            ' missing file.
            Dim sFile As String = mPit.Properties.Item("FullPath").Value
            b = IO.File.Exists(sFile)
        Catch e As Exception
            b = False
        End Try
        Return b
    End Function

    Public Sub Reinit()
        ' Re-initializes various function results (may change with unloading/reloading file).
        mInternalName = mPit.Name
        Log("File: {0}", mInternalName)
        Try
            ' If this fails, the bare name is used instead, so FullPath can be relative and
            ' File.Exists checks on it may fail.
            mFullPath = mPit.FileNames(0)
        Catch e As Exception
            ' No dice.  Try mInternalName.  Sometimes this happens in VC projects.
            mFullPath = mInternalName
        End Try
        mRelativePath = mMLProject.GetRelativePath(mFullPath)
        ' The extension is lowercased, e.g. Form1.VB gives .vb. A name with no extension gives an
        ' empty string.
        mDotExtension = Path.GetExtension(mFullPath).ToLower
        ' The project's language is the default; only the extensions below override it.
        mProgLang = mMLProject.ProgrammingLanguage
        Select Case mDotExtension
            Case ".vb"
                mProgLang = enumProgrammingLanguage.clVisualBasic
            Case ".cs"
                mProgLang = enumProgrammingLanguage.clCSharp
            Case ".cpp", ".c", ".h", ".hpp"
                mProgLang = enumProgrammingLanguage.clCpp
        End Select
    End Sub

    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim f As clsFile = CType(obj, clsFile)
        ' Culture-sensitive compare on InternalName. Names differing only in case still sort next
        ' to each other, which SortAndAssignInternalNames relies on.
        Return mInternalName.CompareTo(f.mInternalName)
    End Function
End Class


''' <summary>
''' Project files; FindByProjectItem keeps AddProjectItem from adding the same item twice.
''' </summary>
Class clsFiles
    Inherits List(Of clsFile)

    Public Function AddProjectItem(ByVal Project As clsProject, ByVal Pit As EnvDTE.ProjectItem) As clsFile
        ' An item already in the list is returned as is, with no new existence check.
        Dim f As clsFile = FindByProjectItem(Pit)
        Dim bFileExists As Boolean = False
        If f Is Nothing Then
            f = New clsFile(Project, Pit)
            Try
                bFileExists = File.Exists(f.FullPath)
                If Not bFileExists Then
                    ' Don't terminally bail on file errors
                    Log("Project item {0} references non existent file {1}", Pit.Name, f.FullPath)
                End If
            Catch ex As Exception
                ' Likely the file name is invalid (e.g., contains a ':' as in 'http://localhost/mysite')
                ' In any case, we don't want any files with junk like this
                bFileExists = False
                Log("Exception {0} ({1}) calling File.Exists({2})", ex.GetType().ToString(), ex.Message, f.FullPath)
                Log("Stack trace:")
                Log(ex.StackTrace)

            End Try

            ' A missing or invalid file is still returned but never added. A later call for the
            ' same item therefore builds a new clsFile again.
            If bFileExists Then
                Add(f)
            End If
        End If
        Return f
    End Function

    Public Function FindByInternalName(ByVal InternalName As String) As clsFile
        For Each f As clsFile In Me
            ' Case-insensitive text compare. When names repeat, the first match wins.
            If StrComp(InternalName, f.InternalName, CompareMethod.Text) = 0 Then
                Return f
            End If
        Next
        Return Nothing
    End Function

    Public Function GetPitByInternalName(ByVal InternalName As String) As EnvDTE.ProjectItem
        For Each f As clsFile In Me
            If StrComp(InternalName, f.InternalName, CompareMethod.Text) = 0 Then
                Return f.Pit
            End If
        Next
        Return Nothing
    End Function

    Public Function FindByProjectItem(ByVal Pit As EnvDTE.ProjectItem) As clsFile
        For Each f As clsFile In Me
            ' Matches by reference identity on the ProjectItem, not by name or path.
            If f.Pit Is Pit Then
                Return f
            End If
        Next
        Return Nothing
    End Function

    Public Sub SortAndAssignInternalNames()
        ' Sort the list and then assign internal names to ensure they are unique
        Sort()
        ' Example: sorted Form1.vb, form1.vb, Main.vb. At i=0, j stops at 2, so both Form1 entries
        ' take their relative paths and Main.vb keeps its name.
        Dim i As Integer = 0
        ' The last element alone cannot start a duplicate run. An empty list skips the loop.
        While (i < Count - 1)
            Dim sName As String = Me(i).InternalName
            ' Find all names that are same and assign them scheme to have relative paths
            Dim j As Integer = i + 1
            While (j < Count AndAlso StrComp(Me(j).InternalName, sName, CompareMethod.Text) = 0)
                j += 1
            End While
            If j - i > 1 Then
                ' We have two or more
                For k As Integer = i To j - 1
                    ' Renamed entries keep their positions, so the list may no longer be sorted by
                    ' InternalName.
                    Me(k).InternalName = Me(k).RelativePath
                Next
            End If
            i = j
        End While
    End Sub


End Class
