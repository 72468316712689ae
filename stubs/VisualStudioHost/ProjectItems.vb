' Stand-in for Visual Studio: project items (ProjectItems, ProjectItem, VSLangProj's VSProjectItem) and property
' bags (Properties, Property). Files that depend on another (Form1.Designer.vb, Form1.resx) are its children.
Imports EnvDTE
Imports VSLangProj
Imports System.CodeDom.Compiler
Imports System.IO
Imports System.Resources.Tools
Imports System.Xml.Linq

Partial Public Class Items
    Implements ProjectItems

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mProj As Proj
    Private ReadOnly mParent As Item
    Friend ReadOnly List As New List(Of Item)

    Friend Sub New(ByVal Host As DteRoot, ByVal P As Proj, ByVal Parent As Item)
        mHost = Host
        mProj = P
        mParent = Parent
    End Sub

    Friend Function All() As IEnumerable(Of Item)
        Return List.SelectMany(Function(I) {I}.Concat(I.Children.All()))
    End Function

    Public ReadOnly Property Count As Integer Implements ProjectItems.Count
        Get
            Return List.Count
        End Get
    End Property

    ''' <summary>By 1-based number or file name (no match throws, as in Visual Studio).</summary>
    Public Function Item(ByVal index As Object) As ProjectItem Implements ProjectItems.Item
        Dim I As Item = If(TypeOf index Is String, List.FirstOrDefault(Function(X) String.Equals(X.Name, CStr(index), StringComparison.OrdinalIgnoreCase)), List.ElementAtOrDefault(CInt(index) - 1))
        If I Is Nothing Then Throw New ArgumentException("No project item " & CStr(index))
        Return I
    End Function

    Public Function GetEnumerator() As IEnumerator Implements ProjectItems.GetEnumerator, IEnumerable.GetEnumerator
        Return List.ToList().GetEnumerator()
    End Function

    ''' <summary>Adds a file to the project file: under this item when the collection is a file's, else in its folder.</summary>
    Public Function AddFromFile(ByVal FileName As String) As ProjectItem Implements ProjectItems.AddFromFile
        Dim Full As String = Path.GetFullPath(FileName.Replace("\"c, Path.DirectorySeparatorChar))
        Dim Existing As Item = mProj.AllItems().FirstOrDefault(Function(X) String.Equals(X.FullPath, Full, StringComparison.OrdinalIgnoreCase))
        If Existing IsNot Nothing Then Return Existing
        Dim ItemType As String
        Select Case Path.GetExtension(Full).ToLowerInvariant()
            Case ".vb", ".cs"
                ItemType = "Compile"
            Case ".resx"
                ItemType = "EmbeddedResource"
            Case ".xaml"
                ItemType = "Page"
            Case Else
                ItemType = "None"
        End Select
        Dim E As XElement = mProj.NewElement(ItemType, mProj.RelativeOf(Full))
        If mParent IsNot Nothing AndAlso Not mParent.IsFolder Then E.Add(New XElement(mProj.Ns + "DependentUpon", mParent.Name))
        Dim I As New Item(mHost, mProj, E, Full, False)
        mProj.Place(I, mProj.AllItems())
        mProj.Save()
        mHost.Evs.RaiseItemAdded(I)
        Return I
    End Function

    ''' <summary>Copies the template into this collection's folder under the given name, then adds it.</summary>
    Public Function AddFromTemplate(ByVal FileName As String, ByVal Name As String) As ProjectItem Implements ProjectItems.AddFromTemplate
        Dim Folder As String = If(mParent Is Nothing, mProj.Dir, Path.GetDirectoryName(mParent.FullPath))
        Dim Dest As String = Path.Combine(Folder, Name)
        File.Copy(FileName.Replace("\"c, Path.DirectorySeparatorChar), Dest)
        Return AddFromFile(Dest)
    End Function

    Public ReadOnly Property Parent As Object Implements ProjectItems.Parent
        Get
            Return If(mParent Is Nothing, DirectCast(mProj, Object), mParent)
        End Get
    End Property

    Public ReadOnly Property ContainingProject As Project Implements ProjectItems.ContainingProject
        Get
            Return mProj
        End Get
    End Property

    Public ReadOnly Property DTE As DTE Implements ProjectItems.DTE
        Get
            Return mHost
        End Get
    End Property
End Class

Partial Public Class Item
    Implements ProjectItem, VSProjectItem

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mProj As Proj
    Private mEl As XElement
    Private ReadOnly mModel As CodeMdl
    Friend ReadOnly FullPath As String
    Friend ReadOnly IsFolder As Boolean
    Friend ReadOnly Children As Items
    Friend Owner As Items

    Friend Sub New(ByVal Host As DteRoot, ByVal P As Proj, ByVal El As XElement, ByVal FullPath As String, ByVal IsFolder As Boolean)
        mHost = Host
        mProj = P
        mEl = El
        Me.FullPath = FullPath
        Me.IsFolder = IsFolder
        Children = New Items(Host, P, Me)
        If Not IsFolder AndAlso String.Equals(Path.GetExtension(FullPath), If(P.IsVB, ".vb", ".cs"), StringComparison.OrdinalIgnoreCase) Then mModel = New CodeMdl(P, Me)
    End Sub

    Friend Shared Function IsFileItem(ByVal ItemType As String) As Boolean
        Return {"Compile", "EmbeddedResource", "None", "Content", "Page", "ApplicationDefinition", "Resource", "Folder"}.Contains(ItemType)
    End Function

    Friend ReadOnly Property IsSource As Boolean
        Get
            Return mModel IsNot Nothing AndAlso (mEl Is Nothing OrElse mEl.Name.LocalName = "Compile")
        End Get
    End Property

    Friend ReadOnly Property Model As CodeMdl
        Get
            Return mModel
        End Get
    End Property

    ''' <summary>An item metadata value ("" when absent).</summary>
    Friend Function Meta(ByVal Name As String) As String
        If mEl Is Nothing Then Return ""
        Return If(CStr(mEl.Element(mProj.Ns + Name)), "")
    End Function

    ''' <summary>Writes an item metadata value (empty removes it), or the item type, to the project file.</summary>
    Private Sub SetMeta(ByVal Name As String, ByVal Value As String)
        If mEl Is Nothing Then mEl = mProj.NewElement(If(Path.GetExtension(FullPath) = ".resx", "EmbeddedResource", "Compile"), mProj.RelativeOf(FullPath))
        If Name = "ItemType" Then
            mEl.Name = mProj.Ns + Value
        ElseIf String.IsNullOrEmpty(Value) Then
            mEl.Elements(mProj.Ns + Name).Remove()
        Else
            mEl.SetElementValue(mProj.Ns + Name, Value)
        End If
        mProj.Save()
    End Sub

    Private Shared ReadOnly BuildActions As String() = {"None", "Compile", "Content", "EmbeddedResource"}

    ''' <summary>FullPath, FileName, LocalPath, Extension, BuildAction, ItemType, CustomTool, CustomToolNamespace,
    ''' CustomToolOutput, SubType, DependentUpon, IsDependentFile; writing one changes the project file.</summary>
    Public ReadOnly Property Properties As Properties Implements ProjectItem.Properties
        Get
            ' Only these twelve names exist in this stub's property bag, and every name outside
            ' the setter's cases is read-only here. Visual Studio's property bag for VB and C#
            ' file items holds many more, such as CopyToOutputDirectory.
            Dim Names As String() = {"FullPath", "FileName", "LocalPath", "Extension", "BuildAction", "ItemType", "CustomTool", "CustomToolNamespace", "CustomToolOutput", "SubType", "DependentUpon", "IsDependentFile"}
            Return New Props(mHost, Me, Names,
                Function(N As String) As Object
                    Select Case N
                        Case "FullPath", "LocalPath"
                            Return FullPath
                        Case "FileName"
                            Return Name
                        Case "Extension"
                            Return Path.GetExtension(FullPath)
                        Case "BuildAction"
                            Return CType(Math.Max(0, Array.IndexOf(BuildActions, ItemType)), prjBuildAction)
                        Case "ItemType"
                            Return ItemType
                        Case "CustomTool"
                            Return Meta("Generator")
                        Case "CustomToolOutput"
                            Return Meta("LastGenOutput")
                        Case "IsDependentFile"
                            Return Owner IsNot Nothing AndAlso TypeOf Owner.Parent Is Item AndAlso Not DirectCast(Owner.Parent, Item).IsFolder
                        Case Else
                            Return Meta(N)
                    End Select
                End Function,
                Sub(N As String, V As Object)
                    Select Case N
                        Case "BuildAction"
                            SetMeta("ItemType", BuildActions(CInt(V)))
                        Case "ItemType", "CustomToolNamespace", "SubType", "DependentUpon"
                            SetMeta(N, CStr(V))
                        Case "CustomTool"
                            SetMeta("Generator", CStr(V))
                        Case Else
                            Throw New ArgumentException("Property " & N & " is read-only.")
                    End Select
                End Sub)
        End Get
    End Property

    Private ReadOnly Property ItemType As String
        Get
            Return If(mEl Is Nothing, If(Path.GetExtension(FullPath) = ".resx", "EmbeddedResource", "Compile"), mEl.Name.LocalName)
        End Get
    End Property

    Public Property Name As String Implements ProjectItem.Name
        Get
            Return Path.GetFileName(FullPath.TrimEnd(Path.DirectorySeparatorChar))
        End Get
        Set(ByVal value As String)
            ' Setting Name throws in this stub, unlike Visual Studio, where setting it renames the
            ' item and its file.
            Throw New NotImplementedException()
        End Set
    End Property

    Public ReadOnly Property FileNames(ByVal index As Short) As String Implements ProjectItem.FileNames
        Get
            ' The index is ignored, so every value returns the one full path. Visual Studio
            ' instead picks the file by its 1-based index.
            Return FullPath
        End Get
    End Property

    Public ReadOnly Property FileCount As Short Implements ProjectItem.FileCount
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property Kind As String Implements ProjectItem.Kind
        Get
            Return If(IsFolder, Constants.vsProjectItemKindPhysicalFolder, Constants.vsProjectItemKindPhysicalFile)
        End Get
    End Property

    Public ReadOnly Property ProjectItems As ProjectItems Implements ProjectItem.ProjectItems
        Get
            Return Children
        End Get
    End Property

    Public ReadOnly Property ContainingProject As Project Implements ProjectItem.ContainingProject, VSProjectItem.ContainingProject
        Get
            Return mProj
        End Get
    End Property

    Public ReadOnly Property Collection As ProjectItems Implements ProjectItem.Collection
        Get
            Return Owner
        End Get
    End Property

    Public ReadOnly Property SubProject As Project Implements ProjectItem.SubProject
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property FileCodeModel As FileCodeModel Implements ProjectItem.FileCodeModel
        Get
            Return mModel
        End Get
    End Property

    ''' <summary>The item as VSLangProj's VSProjectItem.</summary>
    Public ReadOnly Property [Object] As Object Implements ProjectItem.Object
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ProjectItem As ProjectItem Implements VSProjectItem.ProjectItem
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Document As Document Implements ProjectItem.Document
        Get
            Return mHost.OpenDocs().FirstOrDefault(Function(D) String.Equals(D.FullName, FullPath, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property

    Public ReadOnly Property IsOpen(Optional ByVal ViewKind As String = Constants.vsViewKindAny) As Boolean Implements ProjectItem.IsOpen
        Get
            Dim D As Doc = DirectCast(Document, Doc)
            Return D IsNot Nothing AndAlso D.IsOpenIn(ViewKind)
        End Get
    End Property

    ''' <summary>Opens the file in a hidden window; a designer view has no designer here (its Object is Nothing).</summary>
    Public Function Open(Optional ByVal ViewKind As String = Constants.vsViewKindPrimary) As Window Implements ProjectItem.Open
        Return mHost.Buffer(FullPath, Me).OpenWindow(ViewKind)
    End Function

    Public Property Saved As Boolean Implements ProjectItem.Saved
        Get
            Return Document Is Nothing OrElse Document.Saved
        End Get
        Set(ByVal value As Boolean)
            If Document IsNot Nothing Then Document.Saved = value
        End Set
    End Property

    Public Sub Save(Optional ByVal FileName As String = "") Implements ProjectItem.Save
        If Document IsNot Nothing Then Document.Save(FileName)
    End Sub

    Public Sub Remove() Implements ProjectItem.Remove
        If mEl IsNot Nothing Then mEl.Remove()
        Owner.List.Remove(Me)
        mProj.Save()
        mHost.Evs.RaiseItemRemoved(Me)
    End Sub

    Public Sub Delete() Implements ProjectItem.Delete
        Remove()
        If IsFolder Then Directory.Delete(FullPath, True) Else File.Delete(FullPath)
    End Sub

    ''' <summary>Runs the item's custom tool: a ResXFileCodeGenerator (public, VB "My" variants too) writes the .resx's
    ''' strongly typed class with StronglyTypedResourceBuilder into X.Designer.vb/.cs, added as a dependent file.</summary>
    Public Sub RunCustomTool() Implements VSProjectItem.RunCustomTool
        Dim Tool As String = Meta("Generator")
        ' Only the ResXFileCodeGenerator family is run here. Any other Generator value, or a file
        ' that is not a .resx, makes this call do nothing, whereas Visual Studio runs whichever
        ' custom tool is registered under that name.
        If Not Tool.EndsWith("ResXFileCodeGenerator") OrElse Not FullPath.EndsWith(".resx", StringComparison.OrdinalIgnoreCase) Then Return
        Dim BaseName As String = Path.GetFileNameWithoutExtension(FullPath)
        Dim Folder As String = Path.GetDirectoryName(mProj.RelativeOf(FullPath).Replace("\"c, "/"c)).Replace("/"c, "."c)
        ' The manifest name: VB leaves the folders out.
        Dim ResourcesNs As String = mProj.RootNamespace & If(mProj.IsVB OrElse Folder = "", "", "." & Folder)
        Dim CodeNs As String = Meta("CustomToolNamespace")
        If CodeNs = "" AndAlso Not mProj.IsVB Then CodeNs = ResourcesNs
        If CodeNs = "" AndAlso Tool.Contains("VbMyResources") Then CodeNs = "My.Resources"
        Dim Provider As CodeDomProvider = CodeDomProvider.CreateProvider(If(mProj.IsVB, "VisualBasic", "CSharp"))
        Dim Unmatchable As String() = Nothing
        Dim Unit As CodeDom.CodeCompileUnit = StronglyTypedResourceBuilder.Create(FullPath, BaseName, CodeNs, ResourcesNs, Provider, Not Tool.StartsWith("Public"), Unmatchable)
        Dim OutFile As String = Path.ChangeExtension(FullPath, ".Designer." & Provider.FileExtension)
        Using W As New StreamWriter(OutFile)
            Provider.GenerateCodeFromCompileUnit(Unit, W, New CodeGeneratorOptions())
        End Using
        SetMeta("LastGenOutput", Path.GetFileName(OutFile))
        Dim Gen As Item = DirectCast(Children.AddFromFile(OutFile), Item)
        Gen.SetMeta("AutoGen", "True")
        Gen.SetMeta("DesignTime", "True")
        mHost.Buffer(OutFile, Gen).Load()
    End Sub

    Public ReadOnly Property DTE As DTE Implements ProjectItem.DTE, VSProjectItem.DTE
        Get
            Return mHost
        End Get
    End Property
End Class

''' <summary>A property bag read and written through the owner's functions.</summary>
Partial Public Class Props
    Implements Properties

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mOwner As Object
    Private ReadOnly mNames As IList(Of String)
    Friend ReadOnly GetValue As Func(Of String, Object)
    Friend ReadOnly SetValue As Action(Of String, Object)

    Friend Sub New(ByVal Host As DteRoot, ByVal Owner As Object, ByVal Names As IList(Of String), ByVal GetValue As Func(Of String, Object), ByVal SetValue As Action(Of String, Object))
        mHost = Host
        mOwner = Owner
        mNames = Names
        Me.GetValue = GetValue
        Me.SetValue = SetValue
    End Sub

    Public Function Item(ByVal index As Object) As [Property] Implements Properties.Item
        Dim N As String = If(TypeOf index Is String, mNames.FirstOrDefault(Function(X) String.Equals(X, CStr(index), StringComparison.OrdinalIgnoreCase)), mNames.ElementAtOrDefault(CInt(index) - 1))
        If N Is Nothing Then Throw New ArgumentException("No property " & CStr(index))
        Return New Prop(Me, N)
    End Function

    Public ReadOnly Property Count As Integer Implements Properties.Count
        Get
            Return mNames.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements Properties.GetEnumerator, IEnumerable.GetEnumerator
        Return mNames.Select(Function(N) New Prop(Me, N)).GetEnumerator()
    End Function

    Public ReadOnly Property Parent As Object Implements Properties.Parent
        Get
            Return mOwner
        End Get
    End Property

    Public ReadOnly Property DTE As DTE Implements Properties.DTE
        Get
            Return mHost
        End Get
    End Property
End Class

Partial Public Class Prop
    Implements [Property]

    Private ReadOnly mBag As Props
    Private ReadOnly mName As String

    Friend Sub New(ByVal Bag As Props, ByVal Name As String)
        mBag = Bag
        mName = Name
    End Sub

    Public ReadOnly Property Name As String Implements [Property].Name
        Get
            Return mName
        End Get
    End Property

    Public Property Value As Object Implements [Property].Value
        Get
            Return mBag.GetValue(mName)
        End Get
        Set(ByVal value As Object)
            mBag.SetValue(mName, value)
        End Set
    End Property

    Public Sub let_Value(ByVal lppvReturn As Object) Implements [Property].let_Value
        Value = lppvReturn
    End Sub

    Public ReadOnly Property Collection As Properties Implements [Property].Collection, [Property].Parent
        Get
            Return mBag
        End Get
    End Property

    Public ReadOnly Property DTE As DTE Implements [Property].DTE
        Get
            Return mBag.DTE
        End Get
    End Property
End Class
