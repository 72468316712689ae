' Stand-in for Visual Studio: the code model (CodeModel, FileCodeModel, CodeElements and the code elements:
' namespaces, classes, functions, variables, properties, attributes, imports) of the VB and C# sources, built by
' Roslyn from the current text of each file. Element points are EditPoints on that text, so they follow edits.
Imports EnvDTE
Imports EnvDTE80
Imports RC = Microsoft.CodeAnalysis
Imports VBS = Microsoft.CodeAnalysis.VisualBasic.Syntax
Imports CSS = Microsoft.CodeAnalysis.CSharp.Syntax
Imports System.IO

''' <summary>A project's code model (Item Is Nothing) or a file's.</summary>
Partial Public Class CodeMdl
    Implements CodeModel, FileCodeModel

    Private ReadOnly mProj As Proj
    Private ReadOnly mItem As Item
    Private mKey As String
    Private mElements As List(Of CodeEl)

    Private Shared ReadOnly RefCache As New Dictionary(Of String, RC.MetadataReference)
    Private Shared ReadOnly Compilations As New Dictionary(Of Proj, Tuple(Of String, RC.Compilation))

    Friend Sub New(ByVal P As Proj, ByVal I As Item)
        mProj = P
        mItem = I
    End Sub

    ''' <summary>The project's compilation over the current text of its source files (made again after an edit).</summary>
    Private Shared Function Compile(ByVal P As Proj, ByRef Key As String) As RC.Compilation
        Dim Host As DteRoot = DirectCast(P.DTE, DteRoot)
        Dim Sources As List(Of Item) = P.AllItems().Where(Function(I) I.IsSource).ToList()
        Key = String.Join("|", Sources.Select(Function(I) I.FullPath & ":" & Host.Buffer(I.FullPath, I).Version))
        Dim Known As Tuple(Of String, RC.Compilation) = Nothing
        If Compilations.TryGetValue(P, Known) AndAlso Known.Item1 = Key Then Return Known.Item2
        Dim Runtime As String = Path.GetDirectoryName(GetType(Object).Assembly.Location)
        Dim Names As IEnumerable(Of String) = {"mscorlib", "System", "System.Core", "System.Drawing", "System.Windows.Forms", "System.Data", "System.Xml"}.
            Concat(If(P.IsVB, {"Microsoft.VisualBasic"}, {})).Concat(DirectCast(P.References, Refs).Cast(Of Ref)().Select(Function(R) R.Path)).Distinct()
        Dim MetaRefs As New List(Of RC.MetadataReference)
        For Each N As String In Names
            Dim F As String = If(File.Exists(N), N, Path.Combine(Runtime, N & ".dll"))
            If Not File.Exists(F) Then Continue For
            If Not RefCache.ContainsKey(F) Then RefCache(F) = RC.MetadataReference.CreateFromFile(F)
            MetaRefs.Add(RefCache(F))
        Next
        Dim C As RC.Compilation
        If P.IsVB Then
            Dim GlobalImports As IEnumerable(Of String) = CType(P.Imports, Imps).Cast(Of String)()
            Dim Options As New RC.VisualBasic.VisualBasicCompilationOptions(RC.OutputKind.DynamicallyLinkedLibrary, rootNamespace:=P.RootNamespace, globalImports:=RC.VisualBasic.GlobalImport.Parse(GlobalImports))
            C = RC.VisualBasic.VisualBasicCompilation.Create(P.Name, Sources.Select(Function(I) RC.VisualBasic.VisualBasicSyntaxTree.ParseText(Host.Buffer(I.FullPath, I).Text, path:=I.FullPath)), MetaRefs, Options)
        Else
            C = RC.CSharp.CSharpCompilation.Create(P.Name, Sources.Select(Function(I) RC.CSharp.CSharpSyntaxTree.ParseText(Host.Buffer(I.FullPath, I).Text, path:=I.FullPath)), MetaRefs, New RC.CSharp.CSharpCompilationOptions(RC.OutputKind.DynamicallyLinkedLibrary))
        End If
        Compilations(P) = Tuple.Create(Key, C)
        Return C
    End Function

    ''' <summary>The file's top-level elements, made again when any source of the project changed.</summary>
    Friend Function Elements() As List(Of CodeEl)
        Dim Key As String = Nothing
        Dim C As RC.Compilation = Compile(mProj, Key)
        If Key <> mKey OrElse mElements Is Nothing Then
            Dim Tree As RC.SyntaxTree = C.SyntaxTrees.First(Function(T) T.FilePath = mItem.FullPath)
            Dim Host As DteRoot = DirectCast(mProj.DTE, DteRoot)
            mElements = CodeEl.ChildrenOf(Tree.GetRoot(), C.GetSemanticModel(Tree), mItem, Host.Buffer(mItem.FullPath, mItem), Me)
            mKey = Key
        End If
        Return mElements
    End Function

    ''' <summary>The code element that declares a symbol of the project's source (its part at Reference).</summary>
    Friend Shared Function Find(ByVal P As Proj, ByVal Reference As RC.SyntaxReference) As CodeEl
        Dim I As Item = P.AllItems().FirstOrDefault(Function(X) X.FullPath = Reference.SyntaxTree.FilePath)
        If I Is Nothing OrElse I.Model Is Nothing Then Return Nothing
        Dim Found As CodeEl = Nothing
        Dim Level As IEnumerable(Of CodeEl) = I.Model.Elements()
        Do
            Dim Inner As CodeEl = Level.FirstOrDefault(Function(E) E.Node.Span.Contains(Reference.Span.Start))
            If Inner Is Nothing Then Return Found
            Found = Inner
            Level = Inner.Kids
        Loop
    End Function

    ''' <summary>
    ''' The project-level collection holds only namespaces and types declared in the project's own
    ''' source files, unlike Visual Studio, whose project code model also lists the namespaces of
    ''' referenced assemblies.
    ''' </summary>
    Public ReadOnly Property CodeElements As CodeElements Implements CodeModel.CodeElements, FileCodeModel.CodeElements
        Get
            If mItem IsNot Nothing Then Return New CodeEls(Me, Elements())
            ' The project's: every source file's namespaces and types.
            Return New CodeEls(Me, mProj.AllItems().Where(Function(I) I.IsSource).SelectMany(Function(I) I.Model.Elements()).
                Where(Function(E) E.Kind <> vsCMElement.vsCMElementImportStmt AndAlso E.Kind <> vsCMElement.vsCMElementAttribute))
        End Get
    End Property

    Public ReadOnly Property Language As String Implements CodeModel.Language, FileCodeModel.Language
        Get
            Return If(mProj.IsVB, CodeModelLanguageConstants.vsCMLanguageVB, CodeModelLanguageConstants.vsCMLanguageCSharp)
        End Get
    End Property

    Public ReadOnly Property Parent As Project Implements CodeModel.Parent
        Get
            Return mProj
        End Get
    End Property

    Private ReadOnly Property FileParent As ProjectItem Implements FileCodeModel.Parent
        Get
            Return mItem
        End Get
    End Property

    Public ReadOnly Property DTE As DTE Implements CodeModel.DTE, FileCodeModel.DTE
        Get
            Return mProj.DTE
        End Get
    End Property
End Class

Partial Public Class CodeEls
    Implements CodeElements

    Private ReadOnly mParent As Object
    Private ReadOnly mList As List(Of CodeEl)

    Friend Sub New(ByVal Parent As Object, ByVal L As IEnumerable(Of CodeEl))
        mParent = Parent
        mList = L.ToList()
    End Sub

    Public ReadOnly Property Count As Integer Implements CodeElements.Count
        Get
            Return mList.Count
        End Get
    End Property

    Public Function Item(ByVal index As Object) As CodeElement Implements CodeElements.Item
        Dim E As CodeEl = If(TypeOf index Is String, mList.FirstOrDefault(Function(X) X.Name = CStr(index)), mList.ElementAtOrDefault(CInt(index) - 1))
        If E Is Nothing Then Throw New ArgumentException("No code element " & CStr(index))
        Return E
    End Function

    Public Function GetEnumerator() As IEnumerator Implements CodeElements.GetEnumerator, IEnumerable.GetEnumerator
        Return mList.GetEnumerator()
    End Function

    Public ReadOnly Property Parent As Object Implements CodeElements.Parent
        Get
            Return mParent
        End Get
    End Property
End Class

''' <summary>
''' One code element of any kind; Kind tells which interface applies (CodeNamespace, CodeClass2, CodeFunction,
''' CodeAttribute, or only CodeElement). An element of a referenced assembly (a base class) has a symbol but no
''' syntax, and its location is vsCMInfoLocationExternal.
''' </summary>
Partial Public Class CodeEl
    Implements CodeElement, CodeNamespace, CodeClass2, CodeFunction, CodeAttribute

    Private ReadOnly mKind As vsCMElement
    Private ReadOnly mModel As RC.SemanticModel
    Private ReadOnly mSymbol As RC.ISymbol
    Private ReadOnly mItem As Item
    Private ReadOnly mDoc As Doc
    Private ReadOnly mParent As Object
    Private ReadOnly mStart As EditPt
    Private ReadOnly mEnd As EditPt
    Private mKids As List(Of CodeEl)
    Friend ReadOnly Node As RC.SyntaxNode

    Private Shared ReadOnly FullFormat As New RC.SymbolDisplayFormat(RC.SymbolDisplayGlobalNamespaceStyle.Omitted,
        RC.SymbolDisplayTypeQualificationStyle.NameAndContainingTypesAndNamespaces, RC.SymbolDisplayGenericsOptions.IncludeTypeParameters,
        RC.SymbolDisplayMemberOptions.IncludeContainingType)

    Private Sub New(ByVal Kind As vsCMElement, ByVal Node As RC.SyntaxNode, ByVal Model As RC.SemanticModel, ByVal Item As Item, ByVal D As Doc, ByVal Parent As Object)
        mKind = Kind
        Me.Node = Node
        mModel = Model
        mItem = Item
        mDoc = D
        mParent = Parent
        If Kind <> vsCMElement.vsCMElementAttribute AndAlso Kind <> vsCMElement.vsCMElementImportStmt Then mSymbol = RC.ModelExtensions.GetDeclaredSymbol(Model, Node)
        ' A variable covers its whole field declaration.
        Dim Whole As RC.SyntaxNode = If(Kind = vsCMElement.vsCMElementVariable AndAlso (TypeOf Node Is VBS.ModifiedIdentifierSyntax OrElse TypeOf Node Is CSS.VariableDeclaratorSyntax), Node.Parent.Parent, Node)
        mStart = New EditPt(D, Whole.SpanStart)
        mEnd = New EditPt(D, Whole.Span.End)
    End Sub

    ''' <summary>An element of a referenced assembly.</summary>
    Private Sub New(ByVal Symbol As RC.ISymbol)
        mKind = If(DirectCast(Symbol, RC.ITypeSymbol).TypeKind = RC.TypeKind.Interface, vsCMElement.vsCMElementInterface, vsCMElement.vsCMElementClass)
        mSymbol = Symbol
        mKids = New List(Of CodeEl)
    End Sub

    Private Shared Function KindOf(ByVal N As RC.SyntaxNode) As vsCMElement
        Select Case True
            Case TypeOf N Is VBS.NamespaceBlockSyntax, TypeOf N Is CSS.BaseNamespaceDeclarationSyntax
                Return vsCMElement.vsCMElementNamespace
            Case TypeOf N Is VBS.ClassBlockSyntax, TypeOf N Is CSS.ClassDeclarationSyntax, TypeOf N Is CSS.RecordDeclarationSyntax
                Return vsCMElement.vsCMElementClass
            Case TypeOf N Is VBS.ModuleBlockSyntax
                Return vsCMElement.vsCMElementModule
            Case TypeOf N Is VBS.StructureBlockSyntax, TypeOf N Is CSS.StructDeclarationSyntax
                Return vsCMElement.vsCMElementStruct
            Case TypeOf N Is VBS.InterfaceBlockSyntax, TypeOf N Is CSS.InterfaceDeclarationSyntax
                Return vsCMElement.vsCMElementInterface
            Case TypeOf N Is VBS.EnumBlockSyntax, TypeOf N Is CSS.EnumDeclarationSyntax
                Return vsCMElement.vsCMElementEnum
            Case TypeOf N Is VBS.DelegateStatementSyntax, TypeOf N Is CSS.DelegateDeclarationSyntax
                Return vsCMElement.vsCMElementDelegate
            Case TypeOf N Is VBS.MethodBlockBaseSyntax AndAlso Not TypeOf N Is VBS.AccessorBlockSyntax, TypeOf N Is CSS.BaseMethodDeclarationSyntax,
                 (TypeOf N Is VBS.MethodBaseSyntax AndAlso TypeOf N.Parent Is VBS.TypeBlockSyntax AndAlso Not TypeOf N Is VBS.PropertyStatementSyntax AndAlso Not TypeOf N Is VBS.EventStatementSyntax)
                Return vsCMElement.vsCMElementFunction
            Case TypeOf N Is VBS.PropertyBlockSyntax, TypeOf N Is CSS.PropertyDeclarationSyntax, TypeOf N Is CSS.IndexerDeclarationSyntax,
                 TypeOf N Is VBS.PropertyStatementSyntax AndAlso Not TypeOf N.Parent Is VBS.PropertyBlockSyntax
                Return vsCMElement.vsCMElementProperty
            Case TypeOf N Is VBS.EventBlockSyntax, TypeOf N Is CSS.EventDeclarationSyntax,
                 TypeOf N Is VBS.EventStatementSyntax AndAlso Not TypeOf N.Parent Is VBS.EventBlockSyntax,
                 TypeOf N Is CSS.VariableDeclaratorSyntax AndAlso TypeOf N.Parent.Parent Is CSS.EventFieldDeclarationSyntax
                Return vsCMElement.vsCMElementEvent
            Case TypeOf N Is VBS.ModifiedIdentifierSyntax AndAlso TypeOf N.Parent.Parent Is VBS.FieldDeclarationSyntax,
                 TypeOf N Is CSS.VariableDeclaratorSyntax AndAlso TypeOf N.Parent.Parent Is CSS.FieldDeclarationSyntax,
                 TypeOf N Is VBS.EnumMemberDeclarationSyntax, TypeOf N Is CSS.EnumMemberDeclarationSyntax
                Return vsCMElement.vsCMElementVariable
            Case TypeOf N Is VBS.AttributeSyntax, TypeOf N Is CSS.AttributeSyntax
                Return vsCMElement.vsCMElementAttribute
            Case TypeOf N Is VBS.ImportsStatementSyntax, TypeOf N Is CSS.UsingDirectiveSyntax
                Return vsCMElement.vsCMElementImportStmt
        End Select
        Return vsCMElement.vsCMElementOther
    End Function

    ''' <summary>The elements nearest below a node (not below other elements).</summary>
    Friend Shared Function ChildrenOf(ByVal N As RC.SyntaxNode, ByVal Model As RC.SemanticModel, ByVal Item As Item, ByVal D As Doc, ByVal Parent As Object) As List(Of CodeEl)
        Return N.DescendantNodes(Function(X) X Is N OrElse KindOf(X) = vsCMElement.vsCMElementOther).
            Where(Function(X) KindOf(X) <> vsCMElement.vsCMElementOther).
            Select(Function(X) New CodeEl(KindOf(X), X, Model, Item, D, Parent)).ToList()
    End Function

    Friend ReadOnly Property Kids As List(Of CodeEl)
        Get
            If mKids Is Nothing Then mKids = ChildrenOf(Node, mModel, mItem, mDoc, Me)
            Return mKids
        End Get
    End Property

    Public ReadOnly Property Kind As vsCMElement Implements CodeElement.Kind, CodeNamespace.Kind, CodeClass.Kind, CodeClass2.Kind, CodeFunction.Kind, CodeAttribute.Kind
        Get
            Return mKind
        End Get
    End Property

    Public Property Name As String Implements CodeElement.Name, CodeNamespace.Name, CodeClass.Name, CodeClass2.Name, CodeFunction.Name, CodeAttribute.Name
        Get
            Select Case True
                Case TypeOf Node Is VBS.NamespaceBlockSyntax
                    Return DirectCast(Node, VBS.NamespaceBlockSyntax).NamespaceStatement.Name.ToString()
                Case TypeOf Node Is CSS.BaseNamespaceDeclarationSyntax
                    Return DirectCast(Node, CSS.BaseNamespaceDeclarationSyntax).Name.ToString()
                Case TypeOf Node Is VBS.AttributeSyntax
                    Return DirectCast(Node, VBS.AttributeSyntax).Name.ToString()
                Case TypeOf Node Is CSS.AttributeSyntax
                    Return DirectCast(Node, CSS.AttributeSyntax).Name.ToString()
                Case TypeOf Node Is VBS.ImportsStatementSyntax
                    Return DirectCast(Node, VBS.ImportsStatementSyntax).ImportsClauses.ToString()
                Case TypeOf Node Is CSS.UsingDirectiveSyntax
                    Return DirectCast(Node, CSS.UsingDirectiveSyntax).Name.ToString()
                Case mSymbol Is Nothing
                    Return ""
                Case mSymbol.Name = ".ctor"
                    Return If(TypeOf Node Is RC.VisualBasic.VisualBasicSyntaxNode, "New", mSymbol.ContainingType.Name)
            End Select
            Return mSymbol.Name
        End Get
        Set(ByVal value As String)
            ' Setting a name throws in this stub, unlike Visual Studio, where assigning Name
            ' renames the element in its source text.
            Throw New NotImplementedException()
        End Set
    End Property

    ''' <summary>Qualified by namespaces (a VB project's root namespace included) and containing types.</summary>
    Public ReadOnly Property FullName As String Implements CodeElement.FullName, CodeNamespace.FullName, CodeClass.FullName, CodeClass2.FullName, CodeFunction.FullName, CodeAttribute.FullName
        Get
            If mKind = vsCMElement.vsCMElementAttribute Then
                Dim T As RC.ITypeSymbol = RC.ModelExtensions.GetTypeInfo(mModel, Node).Type
                Return If(T Is Nothing OrElse T.TypeKind = RC.TypeKind.Error, Name, T.ToDisplayString(FullFormat))
            End If
            Return If(mSymbol Is Nothing, Name, mSymbol.ToDisplayString(FullFormat))
        End Get
    End Property

    Public ReadOnly Property InfoLocation As vsCMInfoLocation Implements CodeElement.InfoLocation, CodeNamespace.InfoLocation, CodeClass.InfoLocation, CodeClass2.InfoLocation, CodeFunction.InfoLocation, CodeAttribute.InfoLocation
        Get
            Return If(Node Is Nothing, vsCMInfoLocation.vsCMInfoLocationExternal, vsCMInfoLocation.vsCMInfoLocationProject)
        End Get
    End Property

    Public ReadOnly Property IsCodeType As Boolean Implements CodeElement.IsCodeType, CodeNamespace.IsCodeType, CodeClass.IsCodeType, CodeClass2.IsCodeType, CodeFunction.IsCodeType, CodeAttribute.IsCodeType
        Get
            Return TypeOf mSymbol Is RC.ITypeSymbol
        End Get
    End Property

    Public ReadOnly Property Language As String Implements CodeElement.Language, CodeNamespace.Language, CodeClass.Language, CodeClass2.Language, CodeFunction.Language, CodeAttribute.Language
        Get
            Return If(TypeOf Node Is RC.CSharp.CSharpSyntaxNode, CodeModelLanguageConstants.vsCMLanguageCSharp, CodeModelLanguageConstants.vsCMLanguageVB)
        End Get
    End Property

    Public ReadOnly Property ProjectItem As ProjectItem Implements CodeElement.ProjectItem, CodeNamespace.ProjectItem, CodeClass.ProjectItem, CodeClass2.ProjectItem, CodeFunction.ProjectItem, CodeAttribute.ProjectItem
        Get
            Return mItem
        End Get
    End Property

    ''' <summary>The start, with or without the attributes, of the body, or of the name.</summary>
    Public Function GetStartPoint(Optional ByVal Part As vsCMPart = vsCMPart.vsCMPartWholeWithAttributes) As TextPoint Implements CodeElement.GetStartPoint, CodeNamespace.GetStartPoint, CodeClass.GetStartPoint, CodeClass2.GetStartPoint, CodeFunction.GetStartPoint, CodeAttribute.GetStartPoint
        If Node Is Nothing Then Throw New Runtime.InteropServices.COMException("No text for an external element")
        Select Case Part
            Case vsCMPart.vsCMPartWhole
                Dim First As RC.SyntaxToken = Node.DescendantTokens().FirstOrDefault(Function(T) Not T.Parent.AncestorsAndSelf().Any(Function(A) TypeOf A Is VBS.AttributeListSyntax OrElse TypeOf A Is CSS.AttributeListSyntax))
                Return New EditPt(mDoc, If(First.RawKind = 0, Node.SpanStart, First.SpanStart))
            Case vsCMPart.vsCMPartBody, vsCMPart.vsCMPartNavigate
                Return New EditPt(mDoc, BodySpan().Start)
            Case vsCMPart.vsCMPartName, vsCMPart.vsCMPartHeader
                Dim Id As RC.SyntaxToken = If(mSymbol Is Nothing, Nothing, Node.DescendantTokens().FirstOrDefault(Function(T) T.ValueText = mSymbol.Name))
                Return New EditPt(mDoc, If(Id.RawKind = 0, Node.SpanStart, Id.SpanStart))
        End Select
        Return mStart.CreateEditPoint()
    End Function

    Public Function GetEndPoint(Optional ByVal Part As vsCMPart = vsCMPart.vsCMPartWholeWithAttributes) As TextPoint Implements CodeElement.GetEndPoint, CodeNamespace.GetEndPoint, CodeClass.GetEndPoint, CodeClass2.GetEndPoint, CodeFunction.GetEndPoint, CodeAttribute.GetEndPoint
        If Node Is Nothing Then Throw New Runtime.InteropServices.COMException("No text for an external element")
        If Part = vsCMPart.vsCMPartBody Then Return New EditPt(mDoc, BodySpan().End)
        Return mEnd.CreateEditPoint()
    End Function

    ''' <summary>VB: from the line after the declaration up to the End line; C#: inside the braces.</summary>
    Private Function BodySpan() As RC.Text.TextSpan
        Dim Open As RC.SyntaxToken = Node.ChildTokens().FirstOrDefault(Function(T) T.ValueText = "{")
        If Open.RawKind = 0 AndAlso TypeOf Node Is RC.CSharp.CSharpSyntaxNode Then Open = Node.DescendantTokens().FirstOrDefault(Function(T) T.ValueText = "{")
        If Open.RawKind <> 0 Then Return RC.Text.TextSpan.FromBounds(Open.Span.End, Math.Max(Open.Span.End, Node.Span.End - 1))
        Dim Statements As List(Of RC.SyntaxNode) = Node.ChildNodes().ToList()
        If Statements.Count < 2 Then Return Node.Span
        Dim S As Integer = mDoc.LineStart(mDoc.LineOf(Statements(0).Span.End) + 1)
        Dim E As Integer = mDoc.LineStart(mDoc.LineOf(Statements.Last().SpanStart))
        Return RC.Text.TextSpan.FromBounds(Math.Min(S, E), E)
    End Function

    Public ReadOnly Property StartPoint As TextPoint Implements CodeElement.StartPoint, CodeNamespace.StartPoint, CodeClass.StartPoint, CodeClass2.StartPoint, CodeFunction.StartPoint, CodeAttribute.StartPoint
        Get
            Return GetStartPoint()
        End Get
    End Property

    Public ReadOnly Property EndPoint As TextPoint Implements CodeElement.EndPoint, CodeNamespace.EndPoint, CodeClass.EndPoint, CodeClass2.EndPoint, CodeFunction.EndPoint, CodeAttribute.EndPoint
        Get
            Return GetEndPoint()
        End Get
    End Property

    Public ReadOnly Property Children As CodeElements Implements CodeElement.Children, CodeNamespace.Children, CodeClass.Children, CodeClass2.Children, CodeFunction.Children, CodeAttribute.Children
        Get
            Return New CodeEls(Me, Kids)
        End Get
    End Property

    ''' <summary>The children without attributes and imports.</summary>
    Public ReadOnly Property Members As CodeElements Implements CodeNamespace.Members, CodeClass.Members, CodeClass2.Members
        Get
            Return New CodeEls(Me, Kids.Where(Function(E) E.Kind <> vsCMElement.vsCMElementAttribute AndAlso E.Kind <> vsCMElement.vsCMElementImportStmt))
        End Get
    End Property

    Public ReadOnly Property Attributes As CodeElements Implements CodeClass.Attributes, CodeClass2.Attributes, CodeFunction.Attributes
        Get
            Return New CodeEls(Me, Kids.Where(Function(E) E.Kind = vsCMElement.vsCMElementAttribute))
        End Get
    End Property

    ''' <summary>The base class (or, for an interface, the base interfaces): the project's element for a class of
    ''' the project, else an external one.</summary>
    Public ReadOnly Property Bases As CodeElements Implements CodeClass.Bases, CodeClass2.Bases
        Get
            Dim T As RC.INamedTypeSymbol = TryCast(mSymbol, RC.INamedTypeSymbol)
            Dim L As New List(Of CodeEl)
            If T IsNot Nothing Then
                For Each B As RC.INamedTypeSymbol In If(T.TypeKind = RC.TypeKind.Interface, T.Interfaces.ToArray(), If(T.BaseType Is Nothing, {}, {T.BaseType}))
                    Dim InProject As CodeEl = If(B.DeclaringSyntaxReferences.Length = 0 OrElse mItem Is Nothing, Nothing, CodeMdl.Find(DirectCast(mItem.ContainingProject, Proj), B.DeclaringSyntaxReferences(0)))
                    L.Add(If(InProject, New CodeEl(B)))
                Next
            End If
            Return New CodeEls(Me, L)
        End Get
    End Property

    ''' <summary>Every part of a partial class (the element itself when it has one).</summary>
    Public ReadOnly Property Parts As CodeElements Implements CodeClass2.Parts
        Get
            Dim Refs As IEnumerable(Of RC.SyntaxReference) = If(mSymbol Is Nothing OrElse mItem Is Nothing, Enumerable.Empty(Of RC.SyntaxReference)(), mSymbol.DeclaringSyntaxReferences)
            Dim L As List(Of CodeEl) = Refs.Select(Function(R) CodeMdl.Find(DirectCast(mItem.ContainingProject, Proj), R)).Where(Function(E) E IsNot Nothing).ToList()
            Return New CodeEls(Me, If(L.Count = 0, {Me}.ToList(), L))
        End Get
    End Property

    Public Property IsShared As Boolean Implements CodeClass2.IsShared, CodeFunction.IsShared
        Get
            Return mSymbol IsNot Nothing AndAlso mSymbol.IsStatic
        End Get
        Set(ByVal value As Boolean)
            ' Setting throws in this stub, unlike Visual Studio, where assigning IsShared adds or
            ' removes the Shared (static) modifier in the source.
            Throw New NotImplementedException()
        End Set
    End Property

    Public Property Access As vsCMAccess Implements CodeClass.Access, CodeClass2.Access, CodeFunction.Access
        Get
            Select Case If(mSymbol Is Nothing, RC.Accessibility.Public, mSymbol.DeclaredAccessibility)
                Case RC.Accessibility.Private
                    Return vsCMAccess.vsCMAccessPrivate
                Case RC.Accessibility.Protected
                    Return vsCMAccess.vsCMAccessProtected
                Case RC.Accessibility.Internal
                    Return vsCMAccess.vsCMAccessProject
                Case RC.Accessibility.ProtectedOrInternal
                    Return vsCMAccess.vsCMAccessProjectOrProtected
            End Select
            Return vsCMAccess.vsCMAccessPublic
        End Get
        Set(ByVal value As vsCMAccess)
            ' Setting throws in this stub, unlike Visual Studio, where assigning Access rewrites
            ' the element's access modifier in the source.
            Throw New NotImplementedException()
        End Set
    End Property

    ''' <summary>An attribute's arguments as written.</summary>
    Public Property Value As String Implements CodeAttribute.Value
        Get
            Dim Args As RC.SyntaxNode = If(TypeOf Node Is VBS.AttributeSyntax, DirectCast(DirectCast(Node, VBS.AttributeSyntax).ArgumentList, RC.SyntaxNode), If(TypeOf Node Is CSS.AttributeSyntax, DirectCast(Node, CSS.AttributeSyntax).ArgumentList, Nothing))
            Return If(Args Is Nothing, "", Args.ToString().Trim().TrimStart("("c).TrimEnd(")"c))
        End Get
        Set(ByVal value As String)
            ' Setting throws in this stub, unlike Visual Studio, where assigning Value replaces
            ' the attribute's argument text in the source.
            Throw New NotImplementedException()
        End Set
    End Property

    Public ReadOnly Property Parent As Object Implements CodeClass.Parent, CodeClass2.Parent, CodeNamespace.Parent, CodeFunction.Parent, CodeAttribute.Parent
        Get
            Return mParent
        End Get
    End Property

    Public ReadOnly Property DTE As DTE Implements CodeElement.DTE, CodeNamespace.DTE, CodeClass.DTE, CodeClass2.DTE, CodeFunction.DTE, CodeAttribute.DTE
        Get
            ' An element of a referenced assembly has no item, so it gives Nothing here, unlike
            ' Visual Studio, where every code element's DTE returns the environment object.
            Return If(mItem Is Nothing, Nothing, mItem.DTE)
        End Get
    End Property
End Class
