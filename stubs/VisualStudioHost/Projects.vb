' Stand-in for Visual Studio: the solution (Solution, Projects) and its VB and C# projects (Project, VSLangProj's
' VSProject with References and Imports), read from the .sln and the project files on disk. Changes to a project
' (added items, item properties) are written back to its project file at once.
Imports EnvDTE
Imports VSLangProj
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Partial Public Class Sln
    Implements Solution, Projects

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mFile As String
    Friend ReadOnly List As New List(Of Proj)

    ''' <summary>A .sln file (its VB and C# projects), or a folder and the project files below it.</summary>
    Friend Sub New(ByVal Host As DteRoot, ByVal SolutionPath As String)
        mHost = Host
        If Directory.Exists(SolutionPath) Then
            Dim Dir As String = SolutionPath.TrimEnd(Path.DirectorySeparatorChar)
            ' For a folder, the solution path is made up from the folder's name, and no .sln is
            ' read or written. FullName may then name a file that does not exist, unlike Visual
            ' Studio, where FullName is the solution file it opened.
            mFile = Path.Combine(Dir, Path.GetFileName(Dir) & ".sln")
            For Each F As String In Directory.GetFiles(Dir, "*.*proj", SearchOption.AllDirectories).OrderBy(Function(X) X)
                If Regex.IsMatch(F, "\.(vb|cs)proj$", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(F, "[\\/](bin|obj)[\\/]") Then List.Add(New Proj(Host, Me, F, Nothing))
            Next
        Else
            mFile = SolutionPath
            ' Only entries whose path ends in .vbproj or .csproj become projects, so solution
            ' folders and other project types are left out. Visual Studio's Projects collection
            ' lists those too.
            For Each M As Match In Regex.Matches(File.ReadAllText(SolutionPath), "^Project\(""[^""]*""\)\s*=\s*""([^""]*)""\s*,\s*""([^""]*\.(?:vb|cs)proj)""", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                List.Add(New Proj(Host, Me, Path.Combine(Path.GetDirectoryName(SolutionPath), M.Groups(2).Value.Replace("\"c, Path.DirectorySeparatorChar)), M.Groups(1).Value))
            Next
        End If
    End Sub

    ''' <summary>The project item of a file, in any project (Nothing if none).</summary>
    Friend Function FindItem(ByVal FileName As String) As Item
        Dim Full As String = Path.GetFullPath(FileName.Replace("\"c, Path.DirectorySeparatorChar))
        Return List.SelectMany(Function(P) P.AllItems()).FirstOrDefault(Function(I) String.Equals(I.FullPath, Full, StringComparison.OrdinalIgnoreCase))
    End Function

    Public ReadOnly Property FullName As String Implements _Solution.FullName, _Solution.FileName
        Get
            Return mFile
        End Get
    End Property

    Public ReadOnly Property IsOpen As Boolean Implements _Solution.IsOpen
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements Projects.Count, _Solution.Count
        Get
            Return List.Count
        End Get
    End Property

    ''' <summary>By 1-based number, name or unique name (no match throws, as in Visual Studio).</summary>
    Public Function Item(ByVal index As Object) As Project Implements Projects.Item, _Solution.Item
        Dim P As Proj = If(TypeOf index Is String, List.FirstOrDefault(Function(X) X.Name = CStr(index) OrElse X.UniqueName = CStr(index)), List.ElementAtOrDefault(CInt(index) - 1))
        If P Is Nothing Then Throw New ArgumentException("No project " & CStr(index))
        Return P
    End Function

    Public Function GetEnumerator() As IEnumerator Implements Projects.GetEnumerator, _Solution.GetEnumerator, IEnumerable.GetEnumerator
        Return List.ToList().GetEnumerator()
    End Function

    Public ReadOnly Property Projects As Projects Implements _Solution.Projects
        Get
            Return Me
        End Get
    End Property

    Public Function FindProjectItem(ByVal FileName As String) As ProjectItem Implements _Solution.FindProjectItem
        Return FindItem(FileName)
    End Function

    Public ReadOnly Property DTE As DTE Implements Projects.DTE, _Solution.DTE, Projects.Parent, _Solution.Parent
        Get
            Return mHost
        End Get
    End Property
End Class

Partial Public Class Proj
    Implements Project, VSProject

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mSln As Sln
    Private ReadOnly mFile As String
    Private ReadOnly mName As String
    Private ReadOnly mModel As CodeMdl
    Friend ReadOnly Xml As XDocument
    Friend ReadOnly Ns As XNamespace
    Friend ReadOnly IsVB As Boolean
    Friend ReadOnly Top As Items

    Friend Sub New(ByVal Host As DteRoot, ByVal Sln As Sln, ByVal FileName As String, ByVal Name As String)
        mHost = Host
        mSln = Sln
        mFile = Path.GetFullPath(FileName)
        mName = If(Name, Path.GetFileNameWithoutExtension(FileName))
        Xml = XDocument.Load(mFile)
        Ns = Xml.Root.Name.Namespace
        IsVB = mFile.EndsWith(".vbproj", StringComparison.OrdinalIgnoreCase)
        Top = New Items(Host, Me, Nothing)
        mModel = New CodeMdl(Me, Nothing)
        Dim Found As New List(Of Item)
        For Each E As XElement In Xml.Root.Elements(Ns + "ItemGroup").Elements().Where(Function(X) Item.IsFileItem(X.Name.LocalName))
            Dim Inc As String = If(CStr(E.Attribute("Include")), CStr(E.Attribute("Update")))
            ' Include or Update values holding a wildcard are skipped rather than expanded as
            ' MSBuild does. Such files appear only if the SDK scan below picks them up.
            If Inc IsNot Nothing AndAlso Not Inc.Contains("*") Then Found.Add(New Item(Host, Me, E, FullOf(Inc), E.Name.LocalName = "Folder"))
        Next
        If Xml.Root.Attribute("Sdk") IsNot Nothing Then
            ' SDK-style projects take the files below them by default.
            For Each F As String In Directory.GetFiles(Dir, "*.*", SearchOption.AllDirectories)
                ' Implicit items cover only source files in the project's language and .resx
                ' files, and Remove items are not honoured. Visual Studio also shows the other
                ' files that MSBuild's default globs take in.
                If Regex.IsMatch(F, "\." & If(IsVB, "vb", "cs") & "$|\.resx$", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(RelativeOf(F), "^(bin|obj)\\") AndAlso Not Found.Any(Function(I) I.FullPath = F) Then
                    Found.Add(New Item(Host, Me, Nothing, F, False))
                End If
            Next
        End If
        For Each I As Item In Found
            Place(I, Found)
        Next
    End Sub

    ''' <summary>Puts an item under the file it depends on, else in its folder (folders are made as needed).</summary>
    Friend Sub Place(ByVal I As Item, ByVal Candidates As IEnumerable(Of Item))
        Dim Dep As String = I.Meta("DependentUpon")
        Dim Folder As String = Path.GetDirectoryName(I.FullPath.TrimEnd(Path.DirectorySeparatorChar))
        If Dep = "" AndAlso Xml.Root.Attribute("Sdk") IsNot Nothing AndAlso Regex.IsMatch(I.FullPath, "\.(Designer\.\w+|resx)$", RegexOptions.IgnoreCase) Then
            Dep = Regex.Replace(Path.GetFileName(I.FullPath), "\.(Designer\.\w+|resx)$", "." & If(IsVB, "vb", "cs"), RegexOptions.IgnoreCase)
        End If
        Dim Parent As Item = Nothing
        If Dep <> "" Then
            Dim DepPath As String = Path.GetFullPath(Path.Combine(Folder, Dep.Replace("\"c, Path.DirectorySeparatorChar)))
            Parent = Candidates.FirstOrDefault(Function(X) X IsNot I AndAlso String.Equals(X.FullPath, DepPath, StringComparison.OrdinalIgnoreCase))
        End If
        If Parent Is Nothing Then Parent = FolderItem(Folder)
        Dim Owner As Items = If(Parent Is Nothing, Top, Parent.Children)
        If Not Owner.List.Any(Function(X) String.Equals(X.FullPath, I.FullPath, StringComparison.OrdinalIgnoreCase)) Then Owner.List.Add(I)
        I.Owner = Owner
    End Sub

    ''' <summary>The folder item of a directory below the project (Nothing for the project's own directory).</summary>
    Private Function FolderItem(ByVal Folder As String) As Item
        If Folder.TrimEnd(Path.DirectorySeparatorChar).Length <= Dir.Length OrElse Not Folder.StartsWith(Dir) Then Return Nothing
        Dim Full As String = Folder.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim Existing As Item = AllItems().FirstOrDefault(Function(X) X.IsFolder AndAlso X.FullPath = Full)
        If Existing IsNot Nothing Then Return Existing
        Dim F As New Item(mHost, Me, Nothing, Full, True)
        Place(F, New Item() {})
        Return F
    End Function

    Friend ReadOnly Property Dir As String
        Get
            Return Path.GetDirectoryName(mFile)
        End Get
    End Property

    Friend Function FullOf(ByVal Include As String) As String
        Dim Full As String = Path.GetFullPath(Path.Combine(Dir, Include.Replace("\"c, Path.DirectorySeparatorChar)))
        Return If(Include.EndsWith("\"), Full.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, Full)
    End Function

    ''' <summary>A path as the project file writes it: relative to the project, with backslashes.</summary>
    Friend Function RelativeOf(ByVal Full As String) As String
        Dim Rel As String = Uri.UnescapeDataString(New Uri(Dir & Path.DirectorySeparatorChar).MakeRelativeUri(New Uri(Full)).ToString())
        Return Rel.Replace("/"c, "\"c)
    End Function

    Friend Function AllItems() As IEnumerable(Of Item)
        Return Top.All()
    End Function

    ''' <summary>An item element in an ItemGroup holding elements of its type (or a new group).</summary>
    Friend Function NewElement(ByVal ItemType As String, ByVal Include As String) As XElement
        Dim E As New XElement(Ns + ItemType, New XAttribute("Include", Include))
        Dim Group As XElement = Xml.Root.Elements(Ns + "ItemGroup").FirstOrDefault(Function(G) G.Elements(Ns + ItemType).Any())
        If Group Is Nothing Then
            Group = New XElement(Ns + "ItemGroup")
            Dim Last As XElement = Xml.Root.Elements(Ns + "ItemGroup").LastOrDefault()
            If Last Is Nothing Then Xml.Root.Add(Group) Else Last.AddAfterSelf(Group)
        End If
        Group.Add(E)
        Return E
    End Function

    Friend Sub Save()
        Xml.Save(mFile)
    End Sub

    ''' <summary>The project's properties: those in its file's unconditional property groups (else the first
    ''' conditional one that has them, e.g. OutputPath), FullPath, FileName, LocalPath, DefaultNamespace, and the
    ''' usual ones (RootNamespace, AssemblyName, OutputPath, OutputType, StartupObject) even when the file has none.</summary>
    Friend Function PropEl(ByVal Name As String) As XElement
        Dim Groups As IEnumerable(Of XElement) = Xml.Root.Elements(Ns + "PropertyGroup")
        Return If(Groups.Where(Function(G) G.Attribute("Condition") Is Nothing).Elements(Ns + Name).FirstOrDefault(), Groups.Elements(Ns + Name).FirstOrDefault())
    End Function

    Public ReadOnly Property Properties As Properties Implements Project.Properties
        Get
            Dim Names As New List(Of String) From {"FullPath", "FileName", "LocalPath", "DefaultNamespace", "RootNamespace", "AssemblyName", "OutputPath", "OutputType", "StartupObject"}
            Names.AddRange(Xml.Root.Elements(Ns + "PropertyGroup").Elements().Select(Function(E) E.Name.LocalName).Except(Names).Distinct())
            Return New Props(mHost, Me, Names,
                Function(N As String) As Object
                    Select Case N
                        Case "FullPath"
                            Return Dir & Path.DirectorySeparatorChar
                        Case "FileName"
                            Return Path.GetFileName(mFile)
                        Case "LocalPath"
                            Return Dir & Path.DirectorySeparatorChar
                        Case "DefaultNamespace", "RootNamespace", "AssemblyName"
                            Return If(CStr(PropEl(If(N = "AssemblyName", N, "RootNamespace"))), mName)
                    End Select
                    Return If(CStr(PropEl(N)), "")
                End Function,
                Sub(N As String, V As Object)
                    If N = "DefaultNamespace" Then N = "RootNamespace"
                    Dim E As XElement = PropEl(N)
                    If E Is Nothing Then
                        E = New XElement(Ns + N)
                        Xml.Root.Elements(Ns + "PropertyGroup").First().Add(E)
                    End If
                    E.Value = CStr(V)
                    Save()
                End Sub)
        End Get
    End Property

    Public ReadOnly Property RootNamespace As String
        Get
            Return If(CStr(PropEl("RootNamespace")), mName)
        End Get
    End Property

    Public Property Name As String Implements Project.Name
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            ' Setting Name throws in this stub, unlike Visual Studio, where setting it renames the
            ' project.
            Throw New NotImplementedException()
        End Set
    End Property

    Public ReadOnly Property FullName As String Implements Project.FullName, Project.FileName
        Get
            Return mFile
        End Get
    End Property

    Public ReadOnly Property UniqueName As String Implements Project.UniqueName
        Get
            Return New Uri(Path.GetDirectoryName(mSln.FullName) & Path.DirectorySeparatorChar).MakeRelativeUri(New Uri(mFile)).ToString().Replace("/"c, "\"c)
        End Get
    End Property

    Public ReadOnly Property Kind As String Implements Project.Kind
        Get
            Return If(IsVB, PrjKind.prjKindVBProject, PrjKind.prjKindCSharpProject)
        End Get
    End Property

    Public ReadOnly Property ProjectItems As ProjectItems Implements Project.ProjectItems
        Get
            Return Top
        End Get
    End Property

    Public ReadOnly Property CodeModel As CodeModel Implements Project.CodeModel
        Get
            Return mModel
        End Get
    End Property

    ''' <summary>The project as VSLangProj's VSProject.</summary>
    Public ReadOnly Property [Object] As Object Implements Project.Object
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Project As Project Implements VSProject.Project
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Collection As Projects Implements Project.Collection
        Get
            Return mSln
        End Get
    End Property

    ''' <summary>
    ''' The setter ignores its value, so Saved stays True even after it is set to False, unlike
    ''' Visual Studio, where the flag follows what was set.
    ''' </summary>
    Public Property Saved As Boolean Implements Project.Saved
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public ReadOnly Property DTE As DTE Implements Project.DTE, VSProject.DTE
        Get
            Return mHost
        End Get
    End Property

    Public ReadOnly Property References As References Implements VSProject.References
        Get
            Return New Refs(Me, Xml.Root.Descendants(Ns + "Reference").Select(Function(E) New Ref(Me, E)))
        End Get
    End Property

    ''' <summary>The project-wide imports of a VB project (Nothing for C#).</summary>
    Public ReadOnly Property [Imports] As [Imports] Implements VSProject.Imports
        Get
            If Not IsVB Then Return Nothing
            Return New Imps(Me, Xml.Root.Descendants(Ns + "Import").Select(Function(E) CStr(E.Attribute("Include"))).Where(Function(S) S IsNot Nothing))
        End Get
    End Property
End Class

Partial Public Class Refs
    Implements References

    Private ReadOnly mProj As Proj
    Private ReadOnly mList As List(Of Ref)

    Friend Sub New(ByVal P As Proj, ByVal L As IEnumerable(Of Ref))
        mProj = P
        mList = L.ToList()
    End Sub

    Public ReadOnly Property Count As Integer Implements References.Count
        Get
            Return mList.Count
        End Get
    End Property

    Public Function Item(ByVal index As Object) As Reference Implements References.Item
        Dim R As Ref = If(TypeOf index Is String, mList.FirstOrDefault(Function(X) X.Name = CStr(index)), mList.ElementAtOrDefault(CInt(index) - 1))
        If R Is Nothing Then Throw New ArgumentException("No reference " & CStr(index))
        Return R
    End Function

    Public Function GetEnumerator() As IEnumerator Implements References.GetEnumerator, IEnumerable.GetEnumerator
        Return mList.GetEnumerator()
    End Function

    Public ReadOnly Property ContainingProject As Project Implements References.ContainingProject
        Get
            Return mProj
        End Get
    End Property
End Class

''' <summary>An assembly reference; Path is its HintPath, else the runtime's assembly of that name (or empty).</summary>
Partial Public Class Ref
    Implements Reference

    Private ReadOnly mProj As Proj
    Private ReadOnly mEl As XElement

    Friend Sub New(ByVal P As Proj, ByVal E As XElement)
        mProj = P
        mEl = E
    End Sub

    Public ReadOnly Property Name As String Implements Reference.Name, Reference.Identity
        Get
            Return CStr(mEl.Attribute("Include")).Split(","c)(0).Trim()
        End Get
    End Property

    Public ReadOnly Property Path As String Implements Reference.Path
        Get
            Dim Hint As String = CStr(mEl.Element(mProj.Ns + "HintPath"))
            If Hint IsNot Nothing Then Return mProj.FullOf(Hint)
            ' Without a HintPath, only the runtime's own directory is searched. Visual Studio
            ' instead reports the path MSBuild resolved, which can lie among the reference
            ' assemblies or in the GAC.
            Dim InRuntime As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Object).Assembly.Location), Name & ".dll")
            Return If(File.Exists(InRuntime), InRuntime, "")
        End Get
    End Property

    Public ReadOnly Property ContainingProject As Project Implements Reference.ContainingProject
        Get
            Return mProj
        End Get
    End Property
End Class

Partial Public Class Imps
    Implements [Imports]

    Private ReadOnly mProj As Proj
    Private ReadOnly mList As List(Of String)

    Friend Sub New(ByVal P As Proj, ByVal L As IEnumerable(Of String))
        mProj = P
        mList = L.ToList()
    End Sub

    Public ReadOnly Property Count As Integer Implements [Imports].Count
        Get
            Return mList.Count
        End Get
    End Property

    Public Function Item(ByVal lIndex As Integer) As String Implements [Imports].Item
        Return mList(lIndex - 1)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements [Imports].GetEnumerator, IEnumerable.GetEnumerator
        Return mList.GetEnumerator()
    End Function

    Public Sub Add(ByVal bstrImport As String) Implements [Imports].Add
        Dim P As XElement = mProj.NewElement("Import", bstrImport)
        mList.Add(bstrImport)
        mProj.Save()
    End Sub

    Public ReadOnly Property ContainingProject As Project Implements [Imports].ContainingProject
        Get
            Return mProj
        End Get
    End Property
End Class
