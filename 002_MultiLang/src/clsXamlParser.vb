' Reads a project's XAML file into a LINQ to XML document, walks it to build grid rows for
' translatable text, and writes edits back to the file. The text comes from text content, string
' or object attributes, and x:Static or Binding markup extensions resolved through resx files.
' Edits turn selected texts into markup extensions or restore the original text, add x:Name or
' x:Uid, declare namespaces and add resource entries. Each public entry point first sets mFoc,
' mCompName and mMLProject, then calls LoadXDocmuent and usually ProcessNamespaces, which fill the
' document, the namespace manager, the prefixes and the prefix-dependent XPath strings that later
' helpers read; FreeSomeStuff clears most of that afterwards. Rows store an XPath built at scan
' time, and XPathInXDocument later turns it back into an element, attribute or text node.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Xml.XPath

Imports EnvDTE
Imports Wintellect.PowerCollections

''' <summary>
''' All per-document state lives in instance fields that every public entry point overwrites, so one
''' call must finish before another starts on the same instance. ApplicationResourcesMap and
''' ResourcesForWindowsStoreScan persist across files until they are rebuilt or cleared.
''' </summary>
Friend Class clsXamlParser

#Region " Class variables "

    ''' <summary>
    ''' Nothing for the application-definition calls (startup handler and application resources).
    ''' AddTextNode and ProcessNode dereference it, so a scan needs it set.
    ''' </summary>
    Private mFoc As clsFormOrControl
    ''' <summary>
    ''' Compared with ComponentName of grid rows so that only rows of this file are touched, and
    ''' used as the component key in ProjectInfo lookups.
    ''' </summary>
    Private mCompName As String
    Private mMLProject As clsProject

    ''' <summary>
    ''' Root element of xd, set by LoadXDocmuent. Locals named RootNode in ScanSingleXamlFile and
    ''' ProcessNode shadow it, which is why those methods write Me.RootNode.
    ''' </summary>
    Private RootNode As XElement
    Private xd As XDocument
    ''' <summary>
    ''' Maps prefixes to namespace URIs for every XPath query. AddNamespaces fills it from the
    ''' declarations in the file and registers a default xmlns under the prefix "def".
    ''' </summary>
    Private xn As XmlNamespaceManager
    ''' <summary>
    ''' Stays Nothing until HandleXamlNamespace sees the XAML language namespace or
    ''' Check_x_Namespace declares it. Code that reads x:Key, x:Name or x:Uid checks it for Nothing
    ''' first.
    ''' </summary>
    Private xx As XNamespace '  x namespace
    Private xdef As XNamespace '  default namespace
    ''' <summary>
    ''' Nothing means the file declares no XAML language namespace, an empty string means that
    ''' namespace is the default one, and any other value is its prefix. AddNamespaces picks its
    ''' XPath and regex forms from these three cases.
    ''' </summary>
    Private Xaml_def_Prefix As String
    Private Xaml_x_Prefix As String
    ''' <summary>
    ''' Opened lazily by FindStaticProperty2 and reused for later lookups. ScanSingleXamlFile
    ''' disposes it at the end of each file.
    ''' </summary>
    Private mResSet As System.Resources.ResourceSet = Nothing
    Private mResxFilePath As String = Nothing

    ''' <summary>
    ''' These arrays are passed to String.Split with a count of 2, so only the first delimiter
    ''' splits the string and the remainder stays whole.
    ''' </summary>
    Private ReadOnly mDelimiterColon() As Char = {":"c}
    Private ReadOnly mDelimiterSemiColon() As Char = {";"c}
    Private ReadOnly mDelimiterEquals() As Char = {"="c}
    Private ReadOnly mDelimiterDot() As Char = {"."c}


    ''' <summary>
    ''' Rebuilt by AddNamespaces for the current x prefix. The value group takes everything after
    ''' "Static " up to the first closing brace, e.g. "{x:Static ml:MultiLang._12}" gives
    ''' "ml:MultiLang._12".
    ''' </summary>
    Private RegExMarkupExtensionStatic As Regex
    ''' <summary>
    ''' The XPath strings below are set by AddNamespaces to match the way the x prefix is declared.
    ''' Each begins with //, so it is evaluated from the document root even when called on an
    ''' element.
    ''' </summary>
    Private KeyMlPath As String
    Private KeyEndsWithMlPath As String
    Private Path_StartsWith_x_Name_ML As String
    Private Path_StartsWith_x_Uid_ML As String

    ''' <summary>
    ''' "{Binding Path=_12, Source={StaticResource ml}}" gives prop "_12" and key "ml"; "Path=" is
    ''' optional. A binding without a Source StaticResource does not match.
    ''' </summary>
    Private ReadOnly RegExMarkupExtensionBinding As New Regex("\{\s*Binding\s+(Path\s*=\s*)?(?<prop>[^\s,]+)\s*,\s*Source\s*=\s*\{\s*StaticResource\s*(?<key>[^\s\}]*)\s*\}\s*\}", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' "MultiLang._12" gives id "12". AddAttributeNodes parses it into the string ID detected in
    ''' the markup.
    ''' </summary>
    Private ReadOnly RegExMultiLangResource As New Regex("MultiLang\._(?<id>[0-9]+)", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' ".../def:TextBlock[1]/text()[2]" gives base ".../def:TextBlock[1]" and index 2, used to pick
    ''' the second text child.
    ''' </summary>
    Private ReadOnly RegExXPathText As New Regex("(?<base>.*)/text\(\)\[(?<index>[0-9]+)\]$", RegexOptions.IgnoreCase)
    Private ReadOnly RegExXPathTextReplace As New Regex("/text\(\)(\[[0-9]+\])?$", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Same split for node() steps, which count every kind of child node and not only text nodes.
    ''' </summary>
    Private ReadOnly RegExXPathNode As New Regex("(?<base>.*)/node\(\)\[(?<index>[0-9]+)\]$", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Used to swap the trailing node() step of a stored XPath for an attribute step or for the
    ''' path of a new Run element.
    ''' </summary>
    Private ReadOnly RegExXPathNodeReplace As New Regex("/node\(\)(\[[0-9]+\])?$", RegexOptions.IgnoreCase)

    ''' <summary>
    ''' Set by GetMaxMLID; -1 when the file has no ML_ names or Uids.
    ''' </summary>
    Private mMaxMLID As Integer
    ' Event Resources for entire application
    Private ApplicationResourcesMap As Dictionary(Of String, String)
    ' Named Resources for file which needs to be recorded for the Windows Store scan
    Private FileResourcesMap As Dictionary(Of String, String)

    ''' <summary>
    ''' Keyed by the part of a resource FullName before its first dot, which is compared with
    ''' element Uids. Each value pairs a property name with its text. Built by
    ''' GetResourcesForWindowsStoreScan, cleared by PostScan, and Nothing for other project types.
    ''' </summary>
    Private ResourcesForWindowsStoreScan As MultiDictionary(Of String, Tuple(Of String, String))

#End Region 'Class variables

    ''' <summary>
    ''' Scan single XAML file
    ''' </summary>                                             
    ''' <param name="foc">Form or Control</param>
    Public Function ScanSingleXamlFile(ByVal foc As clsFormOrControl) As clsLanguageGridRow
        ' Stays Nothing when the root element is an Application or FlowDocument, or when an
        ' exception occurs before ProcessNode returns.
        Dim RootNode As clsLanguageGridRow = Nothing

        mFoc = foc
        mCompName = mFoc.InternalName
        mMLProject = mFoc.MLProject
        Try
            Log("ScanSingleXamlFile: {0}", mCompName)
            LoadXDocmuent(foc.MainPit)

            If Me.ApplicationResourcesMap IsNot Nothing Then
                ' The copy keeps keys that GetDeclaredResources adds for this file out of the
                ' application-wide map. GetApplicationResources must run before the scan for
                ' application keys to resolve bindings here.
                Me.FileResourcesMap = New Dictionary(Of String, String)(Me.ApplicationResourcesMap)
            Else
                Me.FileResourcesMap = New Dictionary(Of String, String)()
            End If

            ' Must come before ProcessNode, because it sets xn, xx and RegExMarkupExtensionStatic,
            ' which AddAttributeNodes and the XPath checks read.
            ProcessNamespaces(Me.RootNode)

            ' A Nothing parent marks the top-level call, and the empty string is the XPath base
            ' that the root step is appended to.
            RootNode = ProcessNode(Me.RootNode, "", Nothing, Nothing, "", False)
            FreeSomeStuff()

            If mResSet IsNot Nothing Then
                mResSet.Dispose()
                mResSet = Nothing
            End If

            Log("ScanSingleXamlFile done: {0}", mCompName)
        Catch ex As Exception
            ' The error is shown in a dialog and not rethrown, so callers see only the return
            ' value.
            Using frm = New frmError
                frm.ShowError(ex, String.Format("Error scanning XAML file {0}", mCompName))
            End Using
        End Try

        Return RootNode
    End Function

    ''' <summary>
    ''' Get maximum ID of already assigned Multilanguage strings
    ''' </summary>
    '''<param name="foc">Form or Control</param>
    Public Function GetMaxMLIdForXamlInFile(ByVal foc As clsFormOrControl) As Integer
        mFoc = foc
        mCompName = mFoc.InternalName
        mMLProject = mFoc.MLProject

        Try
            Log("GetMaxMLIdForXamlInFile: {0}", mCompName)
            LoadXDocmuent(foc.MainPit)
            ProcessNamespaces(RootNode)

            ' GetMaxMLID relies on xx and Path_StartsWith_* as set by ProcessNamespaces just
            ' before.
            GetMaxMLID()
            FreeSomeStuff()
        Catch ex As Exception
            Using frm = New frmError
                frm.ShowError(ex, String.Format("Error getting max ID in XAML file {0}", mCompName))
            End Using
        End Try

        Return mMaxMLID
    End Function

    ''' <summary>
    ''' Declares xmlns:ml with "clr-namespace:&lt;RootNamespace&gt;.ml_resources" on the root, e.g.
    ''' RootNamespace "App" gives "clr-namespace:App.ml_resources". Nothing is added when
    ''' RootNamespace is Nothing or when a prefixed declaration with that exact value already
    ''' exists, whatever its prefix. It returns True only when it adds the attribute.
    ''' </summary>
    Private Function AddMultiLangNamespaceInternal(ByVal MLProject As clsProject) As Boolean
        Dim NamespaceAdded As Boolean = False
        Dim strRootNamespace As String = MLProject.RootNamespace
        If strRootNamespace IsNot Nothing Then
            Dim Val = String.Format("clr-namespace:{0}.ml_resources", strRootNamespace)

            Dim FoundAtt = False
            For Each att As XAttribute In RootNode.Attributes()
                ' Only prefixed namespace declarations are compared; a default xmlns with the same
                ' value does not count.
                If RootNode.GetPrefixOfNamespace(att.Name.Namespace) = "xmlns" Then
                    If att.Value = Val Then
                        FoundAtt = True
                        Exit For
                    End If
                End If
            Next
            If Not FoundAtt Then
                ' If ml is already declared with another value, SetAttributeValue overwrites that
                ' declaration.
                RootNode.SetAttributeValue(xd.Root.GetNamespaceOfPrefix("xmlns") + "ml", Val)
                NamespaceAdded = True
            End If
        End If
        Return NamespaceAdded
    End Function

    ''' <summary>
    ''' Removes the xmlns:ml declaration, because SetAttributeValue with Nothing deletes the
    ''' attribute, and saves the file. It does not run ProcessNamespaces, since no prefix lookups
    ''' are needed.
    ''' </summary>
    Public Sub RemoveMultiLangNamespace(ByVal foc As clsFormOrControl)
        mFoc = foc
        mCompName = mFoc.InternalName
        mMLProject = mFoc.MLProject

        Dim Val = foc.MLProject.RootNamespace
        If Val IsNot Nothing Then
            Dim Pit = foc.MainPit
            CheckOutProjectItem(Pit)
            LoadXDocmuent(Pit)
            RootNode.SetAttributeValue(xd.Root.GetNamespaceOfPrefix("xmlns") + "ml", Nothing)
            SaveXmlDocument(Pit)
            FreeSomeStuff()
        End If
    End Sub

    ''' <summary>
    ''' Applies a selection change to the XAML. An attribute row is rewritten to a markup extension
    ''' when selected or back to its original text when not. A selected text row is moved into an
    ''' attribute, wrapping Inlines in a Run first. A row whose XPath reaches only an element gets
    ''' its text written as an attribute. Rows of other files are ignored, and the file is saved in
    ''' every case.
    ''' </summary>
    Public Sub SelectOrDeselectNodes(ByVal NewState As Boolean, ByVal Nodes As List(Of clsLanguageGridRow), ByVal foc As clsFormOrControl)
        Dim FilesChanged As Boolean = False
        Dim Node As clsXamlNode
        Dim XPathNode As String
        Dim ParentElement As XElement
        Dim Attribute As XAttribute
        Dim Element As XElement
        Dim Text As XText
        Dim NewText As String

        mFoc = foc
        mCompName = mFoc.InternalName
        mMLProject = mFoc.MLProject

        Dim Pit = foc.MainPit
        CheckOutProjectItem(Pit)
        LoadXDocmuent(Pit)
        ProcessNamespaces(RootNode)
        ' Declares the x namespace up front, so that x:Name and x:Uid written by
        ' MakeSureElementHasName have a prefix.
        Check_x_Namespace()

        For Each XamlNode In Nodes
            Node = TryCast(XamlNode, clsXamlNode)
            ' FilesChanged is set for every matching row even when nothing is written, so the
            ' namespace and Dirty steps after the loop still run.
            If Node IsNot Nothing AndAlso XamlNode.ComponentName = mCompName Then
                FilesChanged = True
                XPathNode = Node.XPath

                Element = Nothing
                Attribute = Nothing
                Text = Nothing
                ParentElement = Nothing

                ' The three outputs are reset before each call; at most one of Attribute and Text
                ' comes back set.
                XPathInXDocument(XPathNode, xd, xn, Element, Attribute, Text)
                If Attribute IsNot Nothing Then

                    ' For Windows Store projects the attribute value is left as it is; only the
                    ' Uid step further down applies.
                    If mMLProject.WindowsStoreApp Then
                        ' Nothing to do
                    ElseIf NewState Then
                        If mMLProject.SilverlightProject Then
                            If AddInSettings.WpfSupportMode = clsAddInSettings.enumWpfSupportMode.LocalResources Then
                                ' Doubled braces are literal braces in String.Format. With
                                ' mCompName "Main.xaml" and ResourceName "ML_0007_Content" this
                                ' gives "{Binding ML_0007_Content, Source={StaticResource
                                ' Main_ml}}".
                                Attribute.Value = String.Format("{{Binding {1}, Source={{StaticResource {0}_ml}}}}", IO.Path.GetFileNameWithoutExtension(mCompName), Node.ResourceName)

                            Else
                                ' StringId 12 gives "{Binding _12, Source={StaticResource ml}}",
                                ' which refers to the x:Key "ml" entry that
                                ' AddApplicationResources creates.
                                Attribute.Value = String.Format("{{Binding _{0}, Source={{StaticResource ml}}}}", XamlNode.StringId)
                            End If

                        Else
                            Check_x_Namespace()  ' If Static markup extensions are present, then namespace is already present
                            If AddInSettings.WpfSupportMode = clsAddInSettings.enumWpfSupportMode.LocalResources Then
                                ' Gives e.g. "{x:Static ml:Main.ML_0007_Content}"; the ml prefix
                                ' is declared by AddMultiLangNamespaceInternal after the loop.
                                Attribute.Value = String.Format("{{{0}:Static ml:{1}.{2}}}", Xaml_x_Prefix, IO.Path.GetFileNameWithoutExtension(mCompName), Node.ResourceName)
                            Else
                                ' Gives e.g. "{x:Static ml:MultiLang._12}", the form that
                                ' RegExMarkupExtensionStatic and RegExMultiLangResource recognise
                                ' on the next scan to recover ID 12.
                                Attribute.Value = String.Format("{{{0}:Static ml:MultiLang._{1}}}", Xaml_x_Prefix, XamlNode.StringId)
                            End If

                        End If

                    Else
                        Attribute.Value = XamlNode.OriginalText
                    End If
                    ' On deselect ParentElement stays Nothing, so MakeSureElementHasName leaves
                    ' the element untouched.
                    If NewState Then
                        ParentElement = Element
                    End If
                ElseIf Text IsNot Nothing Then
                    If NewState Then
                        ParentElement = Element
                        ' For Inlines rows this moves the text into a new Run and repoints
                        ' ParentElement, Text, the row's XPath and its SimpleName at that Run.
                        ' This happens for Windows Store projects too.
                        TransformInlineElement(ParentElement, Text, Node)
                        ' For Windows Store apps, the WPF compatibility stuff is not required because the text can
                        ' simply be set in the code-behind. This is the simplest solution, since any changes to the
                        ' text do not require a corresponding change in the XAML code, even the addition of the Run element.
                        If mMLProject.WindowsStoreApp Then
                            ' Nothing to do here
                        Else
                            ' The text child is dropped and its content becomes an attribute named
                            ' after the property, e.g. <TextBlock>Hello</TextBlock> becomes
                            ' <TextBlock Text="{x:Static ml:MultiLang._12}"/>.
                            Text.Remove()
                            NewText = Nothing
                            If mMLProject.SilverlightProject Then
                                If AddInSettings.WpfSupportMode = clsAddInSettings.enumWpfSupportMode.LocalResources Then
                                    NewText = String.Format("{{Binding {1}, Source={{StaticResource {0}_ml}}}}", IO.Path.GetFileNameWithoutExtension(mCompName), Node.ResourceName)
                                Else
                                    NewText = String.Format("{{Binding _{0}, Source={{StaticResource ml}}}}", XamlNode.StringId)
                                End If
                            Else
                                Check_x_Namespace()
                                If AddInSettings.WpfSupportMode = clsAddInSettings.enumWpfSupportMode.LocalResources Then
                                    NewText = String.Format("{{{0}:Static ml:{1}.{2}}}", Xaml_x_Prefix, IO.Path.GetFileNameWithoutExtension(mCompName), Node.ResourceName)
                                Else
                                    NewText = String.Format("{{{0}:Static ml:MultiLang._{1}}}", Xaml_x_Prefix, XamlNode.StringId)
                                End If
                            End If
                            ParentElement.SetAttributeValue(CType(Node.SimpleName, XName), NewText)
                            ' ".../def:TextBlock[1]/node()[1]" becomes
                            ' ".../def:TextBlock[1]/@Text", so that later calls find an attribute
                            ' at this row's XPath.
                            XPathNode = RegExXPathNodeReplace.Replace(Node.XPath, "/@" + Node.SimpleName)
                            Node.XPath = XPathNode
                        End If
                    End If
                Else
                    ' Reached when the XPath resolves to an element only, whatever NewState is.
                    ' The original text is written as an attribute named after the property, and
                    ' the stored XPath gains the matching /@ step.
                    ParentElement = Element
                    ParentElement.SetAttributeValue(CType(Node.SimpleName, XName), XamlNode.OriginalText)
                    XPathNode = Node.XPath + "/@" + Node.SimpleName
                    Node.XPath = XPathNode
                End If
                MakeSureElementHasName(ParentElement, Node)
                If NewState AndAlso Node.IsResource Then
                    mMLProject.WPFLocalizedResources = True
                End If
            End If
        Next

        ' Only plain WPF projects get the xmlns:ml declaration here; Silverlight uses bindings and
        ' Windows Store uses Uids.
        If FilesChanged Then
            If foc.MLProject.SilverlightProject Then
                'Nothing else to do
            ElseIf foc.MLProject.WindowsStoreApp Then
                'Nothing else to do
            Else
                AddMultiLangNamespaceInternal(foc.MLProject)
            End If
            ' In LocalResources mode the project is not marked dirty by this method.
            If AddInSettings.WpfSupportMode <> clsAddInSettings.enumWpfSupportMode.LocalResources Then
                mFoc.MLProject.Dirty = True
            End If
        End If

        SaveXmlDocument(Pit)
        FreeSomeStuff()
    End Sub

    ''' <summary>
    ''' Only for Windows Store projects: writes TextForUpdate into the attribute or text node that
    ''' each row's XPath names. Rows whose XPath reaches only an element are left unchanged.
    ''' </summary>
    Public Sub UpdateOriginalString(ByVal Nodes As List(Of clsLanguageGridRow), ByVal foc As clsFormOrControl)
        If foc.MLProject.WindowsStoreApp Then
            mFoc = foc
            mCompName = mFoc.InternalName
            mMLProject = mFoc.MLProject

            Dim Pit = foc.MainPit
            CheckOutProjectItem(Pit)
            LoadXDocmuent(Pit)
            ProcessNamespaces(RootNode)

            For Each XamlNode In Nodes
                Dim Node = TryCast(XamlNode, clsXamlNode)
                If Node IsNot Nothing AndAlso XamlNode.ComponentName = mCompName Then
                    Dim XPathNode = Node.XPath
                    Dim Element As XElement = Nothing
                    Dim Attribute As XAttribute = Nothing
                    Dim Text As XText = Nothing
                    XPathInXDocument(XPathNode, xd, xn, Element, Attribute, Text)
                    If Attribute IsNot Nothing Then
                        Attribute.Value = XamlNode.TextForUpdate
                    ElseIf Text IsNot Nothing Then
                        Text.Value = XamlNode.TextForUpdate
                    End If
                End If
            Next
            SaveXmlDocument(Pit)
            FreeSomeStuff()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the row is not a XAML row, its component cannot be found, or the XPath
    ''' selects nothing. For an element, the start is its "&lt;" and the end is the start of the
    ''' next node, with Length -1. For an attribute or text, EndLine and EndColumn are -1 and Length
    ''' is the length of its OuterXml.
    ''' </summary>
    Public Function GetLineAndColumn(ByVal Node As clsLanguageGridRow, ByRef StartLine As Integer, ByRef StartColumn As Integer, ByRef EndLine As Integer, ByRef EndColumn As Integer, ByRef Length As Integer) As Boolean
        GetLineAndColumn = False
        Dim XamlNode = TryCast(Node, clsXamlNode)
        If XamlNode IsNot Nothing Then
            mMLProject = Node.MLProject
            mCompName = Node.ComponentName
            mFoc = mMLProject.FormsAndControls.FindByInternalName(mCompName)
            If mFoc IsNot Nothing Then
                Dim Pit = mFoc.MainPit
                ' ProcessNamespaces needs the metadata's prefix map, so the metadata is loaded
                ' first when missing.
                If Me.mMLProject.MetaData Is Nothing Then
                    Me.mMLProject.LoadMetaData()
                End If
                LoadXDocmuent(Pit)
                ProcessNamespaces(RootNode)
                Dim XPathNode = XamlNode.XPath
                Dim xpd As XPath.XPathDocument
                ' The file is read a second time through an XPathNavigator so that the selected
                ' node's IXmlLineInfo can be read. Whitespace is preserved, as during the scan, so
                ' node() indexes count the same children.
                Using sr As New IO.StreamReader(Pit.FileNames(0), GetEncoding(Pit.FileNames(0)))
                    Dim myXDoc = XDocument.Load(sr, LoadOptions.PreserveWhitespace Or LoadOptions.SetLineInfo)
                    xpd = New XPath.XPathDocument(myXDoc.CreateReader(), XmlSpace.Preserve)
                End Using
                Dim xNavigator As XPath.XPathNavigator = xpd.CreateNavigator()
                Dim expression As XPath.XPathExpression = xNavigator.Compile(XPathNode)
                ' Without this context, prefixes such as def: in the stored XPath would not
                ' resolve.
                expression.SetContext(xn)
                Dim iterator As XPath.XPathNodeIterator = xNavigator.Select(expression)
                If iterator.MoveNext() Then
                    Dim Result = iterator.Current
                    Dim ln As IXmlLineInfo = Result
                    StartLine = ln.LineNumber
                    StartColumn = ln.LinePosition
                    ' Elements serialise starting with "<" and their line position points after
                    ' it, hence the decrement, e.g. column 6 becomes 5.
                    If Result.OuterXml.StartsWith("<") Then
                        StartColumn -= 1
                        ' The end is the next sibling, or the next node in document order when
                        ' there is none.
                        Dim Found As Boolean = Result.MoveToNext()
                        If Not Found Then
                            Result.MoveToFollowing(XPath.XPathNodeType.All)
                        End If
                        EndLine = ln.LineNumber
                        EndColumn = ln.LinePosition
                        Length = -1
                        If Result.OuterXml.StartsWith("<") Then
                            EndColumn -= 1
                        End If
                    Else
                        EndLine = -1
                        EndColumn = -1
                        Length = Result.OuterXml.Length
                    End If
                    GetLineAndColumn = True
                End If
                FreeSomeStuff()
            End If
        End If
    End Function

    ''' <summary>
    ''' Ensures every row's element can be addressed at run time by converting Inlines text to a Run
    ''' and adding x:Name or x:Uid where missing. The file is saved only when at least one element
    ''' changed.
    ''' </summary>
    Public Sub MakeSureParentsHaveNames(ByVal Nodes As List(Of clsLanguageGridRow), ByVal foc As clsFormOrControl)
        Dim FilesChanged As Boolean = False
        Dim Node As clsXamlNode
        Dim XPathNode As String
        Dim Attribute As XAttribute
        Dim Element As XElement
        Dim Text As XText
        Dim FilePointChanged As Boolean = False

        mFoc = foc
        mCompName = mFoc.InternalName
        mMLProject = mFoc.MLProject

        Dim Pit = foc.MainPit
        CheckOutProjectItem(Pit)
        LoadXDocmuent(Pit)
        ProcessNamespaces(RootNode)
        Check_x_Namespace()

        For Each XamlNode In Nodes
            Node = TryCast(XamlNode, clsXamlNode)
            If Node IsNot Nothing AndAlso XamlNode.ComponentName = mCompName Then
                XPathNode = Node.XPath
                Element = Nothing
                Attribute = Nothing
                Text = Nothing
                XPathInXDocument(XPathNode, xd, xn, Element, Attribute, Text)
                FilePointChanged = TransformInlineElement(Element, Text, Node)
                ' The two flags are OR-ed into FilesChanged, so a change from any row triggers the
                ' save.
                FilesChanged = FilePointChanged Or FilesChanged
                FilePointChanged = MakeSureElementHasName(Element, Node)
                FilesChanged = FilePointChanged Or FilesChanged
            End If
        Next
        If FilesChanged Then
            SaveXmlDocument(Pit)
        End If
        FreeSomeStuff()
    End Sub

    ''' <summary>
    ''' Find startup handler in XAML application definition file (Windows Store apps and WPF)
    ''' </summary>
    ''' <param name="MLProject">The MultiLanguage project</param>
    Public Sub FindStartupHandler(ByVal Pit As ProjectItem, ByVal MLProject As clsProject, ByRef ClassName As String, ByRef StartupHandlerName As String)
        ' Reads the Startup handler and x:Class from the root Application element and returns
        ' empty strings for whatever is absent. The "def" prefix in the XPath exists only when the
        ' root declares a default xmlns.
        Dim RootElement As XElement = Nothing
        Dim xaStartup As XAttribute = Nothing

        mFoc = Nothing
        mCompName = Nothing
        mMLProject = MLProject
        ClassName = ""
        StartupHandlerName = ""
        LoadXDocmuent(Pit)
        ProcessNamespaces(RootNode)

        RootElement = xd.XPathSelectElement("/def:Application", xn)
        xaStartup = RootElement.Attribute("Startup")
        If xaStartup IsNot Nothing Then
            StartupHandlerName = xaStartup.Value
        End If
        If xx IsNot Nothing Then
            xaStartup = RootElement.Attribute(xx + "Class")
            If xaStartup IsNot Nothing Then
                ClassName = xaStartup.Value
            End If
        End If
        FreeSomeStuff()
    End Sub

    ''' <summary>
    ''' Adds startup handler for application in XAML application definition file (Windows Store apps and WPF)
    ''' </summary>
    ''' <param name="MLProject">The MultiLanguage project</param>
    Public Sub AddStartupHandler(ByVal Pit As ProjectItem, ByVal MLProject As clsProject, ByRef ClassName As String, ByRef StartupName As String)
        ' Like FindStartupHandler, but when Startup is missing it sets
        ' Startup="Application_Startup", saves the file and returns that name.
        Dim RootElement As XElement
        Dim xaStartup As XAttribute = Nothing

        mFoc = Nothing
        mCompName = Nothing
        mMLProject = MLProject
        ClassName = ""
        StartupName = ""
        LoadXDocmuent(Pit)
        ProcessNamespaces(RootNode)

        RootElement = xd.XPathSelectElement("/def:Application", xn)

        If xx IsNot Nothing Then
            xaStartup = RootElement.Attribute(xx + "Class")
            If xaStartup IsNot Nothing Then
                ClassName = xaStartup.Value
            End If
        End If

        xaStartup = RootElement.Attribute("Startup")
        If xaStartup IsNot Nothing Then
            StartupName = xaStartup.Value
        Else
            StartupName = "Application_Startup"
            RootElement.SetAttributeValue("Startup", StartupName)
            SaveXmlDocument(Pit)
        End If
        FreeSomeStuff()

    End Sub

    ''' <summary>
    ''' Fills ApplicationResourcesMap from the Application.Resources element (keys "ml" or ending in
    ''' "_ml" mapped to CLR type names). ScanSingleXamlFile later copies this map for each file.
    ''' </summary>
    Public Sub GetApplicationResources(ByVal Pit As ProjectItem, ByVal MLProject As clsProject)
        Dim AppResNode As XElement

        mFoc = Nothing
        mCompName = Nothing
        mMLProject = MLProject
        Me.ApplicationResourcesMap = New Dictionary(Of String, String)
        LoadXDocmuent(Pit)
        ProcessNamespaces(RootNode)
        AppResNode = xd.XPathSelectElement("//def:Application.Resources", xn)
        If AppResNode IsNot Nothing Then
            GetDeclaredResources(AppResNode, Me.ApplicationResourcesMap)
        End If
        FreeSomeStuff()
    End Sub

    ''' <summary>
    ''' Ensures the application definition contains &lt;res:MultiLang x:Key="ml"/&gt; with res bound
    ''' to "clr-namespace:&lt;RootNamespace&gt;.ml_resources". It creates Application.Resources as
    ''' the last child of the root if missing and saves only when the ml entry is added.
    ''' </summary>
    Public Sub AddApplicationResources(ByVal MLProject As clsProject)
        Dim Pit As ProjectItem
        Dim AppResNode As XElement
        Dim MlResNode As XElement
        Dim RootNamespaceString As String
        Dim RootNamespace As XNamespace

        mFoc = Nothing
        mCompName = Nothing
        mMLProject = MLProject
        Pit = MLProject.GetApplicationDefinitionPit()
        If Pit IsNot Nothing Then
            LoadXDocmuent(Pit)
            ProcessNamespaces(RootNode)
            AppResNode = xd.XPathSelectElement("//def:Application.Resources", xn)
            If AppResNode Is Nothing Then
                AppResNode = New XElement(xdef + "Application.Resources")
                RootNode.Add(AppResNode)
            End If

            ' KeyMlPath starts with //, so an element keyed "ml" anywhere in the document counts,
            ' not only under AppResNode.
            MlResNode = AppResNode.XPathSelectElement(KeyMlPath, xn)
            If MlResNode Is Nothing Then

                Check_x_Namespace()
                RootNamespaceString = String.Format("clr-namespace:{0}.ml_resources", MLProject.RootNamespace)
                RootNamespace = CType(RootNamespaceString, XNamespace)
                MlResNode = New XElement(RootNamespace + "MultiLang")
                ' The res prefix is declared on the new element itself, so the element serialises
                ' as e.g. <res:MultiLang xmlns:res="clr-namespace:App.ml_resources" x:Key="ml" />.
                MlResNode.SetAttributeValue(xd.Root.GetNamespaceOfPrefix("xmlns") + "res", RootNamespace)
                MlResNode.SetAttributeValue(xx + "Key", "ml")
                AppResNode.Add(MlResNode)
                SaveXmlDocument(Pit)
            End If
            ' Set whether the entry was found or just added; it stays unchanged when the project
            ' has no application definition.
            MLProject.SilverlightAppResourcesPresent = True
            FreeSomeStuff()
        End If
    End Sub

    ''' <summary>
    ''' Check if Application.Resources contain MultiLang resource tag
    ''' </summary>
    ''' <param name="MLProject">MultiLanguage project</param>
    Public Sub CheckApplicationResources(ByVal MLProject As clsProject)
        ' The flag becomes True only when an application definition exists and contains an element
        ' keyed "ml"; without an application definition it becomes False.
        Dim Pit As ProjectItem
        Dim AppResNode As XElement
        Dim MlResNode As XElement = Nothing

        mFoc = Nothing
        mCompName = Nothing
        mMLProject = MLProject
        Pit = MLProject.GetApplicationDefinitionPit()
        If Pit IsNot Nothing Then
            LoadXDocmuent(Pit)
            ProcessNamespaces(RootNode)
            AppResNode = xd.XPathSelectElement("//def:Application.Resources", xn)
            If AppResNode IsNot Nothing Then
                MlResNode = AppResNode.XPathSelectElement(KeyMlPath, xn)
            End If
            FreeSomeStuff()
        End If
        MLProject.SilverlightAppResourcesPresent = (MlResNode IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Check if Control.Resource containt resource with MultiLang strings and if required, add it
    ''' </summary>
    ''' <param name="foc">Form or control</param>
    Public Sub CheckAndAddMlResources(ByVal foc As clsFormOrControl, ByVal BaseName As String)
        ' Looks for "<Root>.Resources", e.g. "//def:Window.Resources" for a Window root. If no
        ' element there has a key ending in "_ml", it adds <res:BaseName x:Key="BaseName_ml"/>,
        ' first creating the Resources element as the root's first child if needed. The file is
        ' saved only when the entry is added.
        Dim ResNode As XElement
        Dim MlResNode As XElement = Nothing

        mFoc = foc
        mCompName = mFoc.InternalName
        mMLProject = mFoc.MLProject

        Try
            Log("CheckAndAddMlResources: {0}", mCompName)
            LoadXDocmuent(foc.MainPit)
            ProcessNamespaces(RootNode)

            Dim RootName As String = RootNode.Name.LocalName
            Dim xpResNode As String = "//def:" & RootName & ".Resources"
            ResNode = xd.XPathSelectElement(xpResNode, xn)

            If ResNode IsNot Nothing Then
                ' KeyEndsWithMlPath compares the last three characters of x:Key: for "Main_ml" (7
                ' characters) substring from position 5 is "_ml", since XPath positions start at
                ' 1.
                MlResNode = ResNode.XPathSelectElement(KeyEndsWithMlPath, xn)
            Else
                ResNode = New XElement(xdef + String.Concat(RootName, ".Resources"))
                RootNode.AddFirst(ResNode)
            End If

            If MlResNode Is Nothing Then
                Check_x_Namespace()
                Dim RootNamespaceString = String.Format("clr-namespace:{0}.ml_resources", mMLProject.RootNamespace)
                Dim RootNamespace = CType(RootNamespaceString, XNamespace)
                MlResNode = New XElement(RootNamespace + BaseName)
                MlResNode.SetAttributeValue(xd.Root.GetNamespaceOfPrefix("xmlns") + "res", RootNamespace)
                MlResNode.SetAttributeValue(xx + "Key", BaseName & "_ml")
                ResNode.Add(MlResNode)
                SaveXmlDocument(foc.MainPit)
            End If

            FreeSomeStuff()
            Log("CheckAndAddMlResources done: {0}", mCompName)
        Catch ex As Exception
            Using frm = New frmError
                frm.ShowError(ex, String.Format("Error adding ml_resources resource to XAML file {0}", mCompName))
            End Using
        End Try

    End Sub

    ''' <summary>
    ''' Get a list of resources required for post scan, but only for Windows Store projects
    ''' </summary>
    ''' <param name="MLProject">The multilanguage project</param>
    Public Sub GetResourcesForWindowsStoreScan(ByVal MLProject As clsProject)
        ' Builds ResourcesForWindowsStoreScan from the named-resources file: a row with FullName
        ' "ML_0007.Content" is stored under "ML_0007" as ("Content", its text). Rows whose
        ' FullName has no dot are skipped, and non-Windows Store projects get Nothing.
        If MLProject.WindowsStoreApp Then
            Static Delimiter As Char() = {"."c}
            Dim AppResource As clsLanguageGridRow
            Dim ResourceList As List(Of clsLanguageGridRow)
            Dim Resource As clsLanguageGridRow
            Dim Splits() As String
            Dim RDLC As String
            Dim CtlId As String
            Dim Prop As String

            Me.ResourcesForWindowsStoreScan = New MultiDictionary(Of String, Tuple(Of String, String))(False)

            AppResource = FindComponentNodeInResourcesTree(MLProject, MLProject.FileForNamedResources)
            If AppResource IsNot Nothing Then
                ResourceList = New List(Of clsLanguageGridRow)()
                GetTranslatableNodes(AppResource.Nodes, ResourceList)
                For Each Resource In ResourceList
                    Splits = Resource.FullName.Split(Delimiter, 2)
                    If Splits.Length = 2 Then
                        RDLC = Splits(0)
                        CtlId = Splits(1)
                        Prop = Resource.OriginalText
                        Me.ResourcesForWindowsStoreScan.Add(RDLC, New Tuple(Of String, String)(CtlId, Prop))
                    End If
                Next
            End If
        Else
            Me.ResourcesForWindowsStoreScan = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Things to do after scanning all Winddows Store xaml files
    ''' </summary>
    Public Sub PostScan()
        Me.ResourcesForWindowsStoreScan = Nothing
    End Sub

#Region "Private Functions"

    ''' <summary>
    ''' Recreates the prefix-to-CLR map in the project metadata and then adds the root's
    ''' declarations, so each document starts from its own root mappings.
    ''' </summary>
    Private Sub ProcessNamespaces(ByVal RootNode As XElement)
        mMLProject.MetaData.CreatePrefixClrMap()
        Log("Calling AddNamespaces() for root node")
        AddNamespaces(RootNode)
    End Sub

    ''' <summary>
    ''' Registers the namespace declarations on one element: clr-namespace and using: values go into
    ''' the metadata's prefix map, and other URIs go through HandleXamlNamespace. Prefixed
    ''' declarations are added to xn, and a default one is added as "def". Afterwards the
    ''' x-prefix-dependent regex and XPath strings are rebuilt, which also happens each time a
    ''' nested element brings new declarations.
    ''' </summary>
    Private Sub AddNamespaces(ByVal RootNode As XElement)
        Dim xp As String   ' x-Prefix string
        Dim xm As String   ' x-Name-space
        Dim lAssembly As String   ' name of assembly
        Dim clrns() As String   ' Split Clr-Namespace
        Dim clrnsSplit() As String   ' Split Clr-Namespace
        Dim Assignment() As String
        Dim ClrPropertyValue As String

        If RootNode Is Nothing Then
            Log("AddNamespaces(): Ignoring RootNode=Nothing")
        ElseIf RootNode.Attributes Is Nothing Then
            Log("AddNamespaces(): Ignoring RootNode.Attributes=Nothing")
        Else
            ' The loop variable xx shadows the field of the same name, so the field is set only
            ' inside HandleXamlNamespace.
            For Each xx As XAttribute In RootNode.Attributes
                If RootNode.GetPrefixOfNamespace(xx.Name.Namespace) = "xmlns" Then
                    If xx.Value.StartsWith("clr-namespace:") Then
                        ' "clr-namespace:App.Views;assembly=AppLib" gives xm "App.Views" and, from
                        ' the loop below, lAssembly "AppLib"; the first part has no "=" and so
                        ' never matches "assembly".
                        clrns = xx.Value.Split(mDelimiterSemiColon)
                        clrnsSplit = clrns(0).Split(mDelimiterColon, 2)
                        xm = clrnsSplit(1)
                        lAssembly = Nothing  ' Must set to an explicit value here because VB is more retentive than the Java VM!!!!
                        If clrns.Length > 1 Then
                            For Each ClrProperty As String In clrns
                                Assignment = ClrProperty.Split(mDelimiterEquals, 2)
                                If Assignment(0) = "assembly" Then
                                    lAssembly = Assignment(1)
                                End If
                            Next
                        End If

                        If Not lAssembly Is Nothing Then
                            mMLProject.MetaData.AddToPrefixClrMap(xx.Name.LocalName, xm, lAssembly)
                        Else
                            mMLProject.MetaData.AddToPrefixClrMap(xx.Name.LocalName, xm)
                        End If
                    ElseIf xx.Value.StartsWith("using:") Then
                        ' "using:App.Models" maps the prefix to "App.Models"; no assembly can be
                        ' given in this form.
                        ClrPropertyValue = xx.Value.Split(mDelimiterColon, 2)(1)
                        mMLProject.MetaData.AddToPrefixClrMap(xx.Name.LocalName, ClrPropertyValue)
                    Else
                        HandleXamlNamespace(xx.Name.LocalName, xx.Value)
                    End If
                    xn.AddNamespace(xx.Name.LocalName, xx.Value)
                ElseIf xx.Name.Namespace Is XNamespace.None Then
                    ' Default mapping
                    If xx.Name.LocalName = "xmlns" Then
                        HandleXamlNamespace("", xx.Value)
                        ' Only a default declaration is registered as "def"; prefixed ones keep
                        ' their own names in xn.
                        xn.AddNamespace("def", xx.Value)
                    End If
                End If
            Next
        End If

        If Me.Xaml_x_Prefix Is Nothing Then
            xp = "\{x:Static (?<value>[^\}]+)\}"
            Me.KeyMlPath = "//*[@x:Key='ml']"
            Me.KeyEndsWithMlPath = "//*['_ml' = substring(@x:Key, string-length(@x:Key) - 2)]"
            Me.Path_StartsWith_x_Name_ML = "//*[starts-with(@x:Name,'ML_')]"
            Me.Path_StartsWith_x_Uid_ML = "//*[starts-with(@x:Uid,'ML_')]"

        ElseIf Me.Xaml_x_Prefix.Length = 0 Then  '  Default namespace = Microsoft
            xp = "\{Static (?<value>[^\}]+)\}"
            Me.KeyMlPath = "//*[@Key='ml']"
            Me.KeyEndsWithMlPath = "//*['_ml' = substring(@Key, string-length(@Key) - 2)]"
            Me.Path_StartsWith_x_Name_ML = "//*[starts-with(@Name,'ML_')]"
            Me.Path_StartsWith_x_Uid_ML = "//*[starts-with(@Uid,'ML_')]"

        Else
            xp = "\{" + Me.Xaml_x_Prefix + ":Static (?<value>[^\}]+)\}"
            Me.KeyMlPath = "//*[@" + Me.Xaml_x_Prefix + ":Key='ml']"
            Me.KeyEndsWithMlPath = "//*['_ml' = substring(@" + Me.Xaml_x_Prefix + ":Key, string-length(@" + Me.Xaml_x_Prefix + ":Key) - 2)]"
            Me.Path_StartsWith_x_Name_ML = "//*[starts-with(@" + Me.Xaml_x_Prefix + ":Name,'ML_')]"
            Me.Path_StartsWith_x_Uid_ML = "//*[starts-with(@" + Me.Xaml_x_Prefix + ":Uid,'ML_')]"
        End If
        RegExMarkupExtensionStatic = New Regex(xp, RegexOptions.IgnoreCase)
    End Sub

    Private Sub HandleXamlNamespace(ByVal Prefix As String, uri As String)
        ' The URI comparisons are case-insensitive, and both namespace lookups are resolved
        ' against the document root.
        mMLProject.MetaData.CopyFromXmlClrMapToPrefixClrMap(Prefix, uri, mMLProject.WindowsStoreApp)
        If String.Compare(uri, "http://schemas.microsoft.com/winfx/2006/xaml/presentation", True) = 0 Then
            If IsNullOrEmpty(Prefix) Then
                Xaml_def_Prefix = "def"
                xdef = RootNode.GetDefaultNamespace()
            Else
                Xaml_def_Prefix = Prefix
                xdef = RootNode.GetNamespaceOfPrefix(Prefix)
            End If
        ElseIf String.Compare(uri, "http://schemas.microsoft.com/winfx/2006/xaml", True) = 0 Then
            Xaml_x_Prefix = Prefix
            xx = RootNode.GetNamespaceOfPrefix(Prefix)
        End If
    End Sub

    'Recurse through the XML tree.
    Private Function ProcessNode(ByVal Node As XNode, ByVal ParentTypeFullName As String, ByVal ParentElementName As String, ByVal ParentNode As clsLanguageGridRow, ByVal XPathNode As String, ByVal IsResource As Boolean) As clsLanguageGridRow

        ' Recursive walk. Only the top-level call returns a row, which is the file's component
        ' row, or Nothing for Application and FlowDocument roots. Elements of known types become
        ' control rows with an XPath by Uid, Name or position. Text in string, object or inline
        ' properties becomes property rows. Control rows that end with no children are pruned.
        Dim RootNode As clsLanguageGridRow = Nothing

        Dim NodeElement = TryCast(Node, XElement)
        Dim NodeText = TryCast(Node, XText)
        ' Every XNode implements IXmlLineInfo, and line data is present because LoadXDocmuent
        ' loads with SetLineInfo.
        Dim NodeLineInfo = CType(Node, IXmlLineInfo)

        If NodeElement IsNot Nothing Then
            Dim PrefixName As String = NodeElement.GetPrefixOfNamespace(NodeElement.Name.Namespace)
            Dim Prefix As String = PrefixName
            Dim NodeTypeName As String = NodeElement.Name.LocalName
            Dim ProgId As String = ""
            Dim SubElementName As String = "Content"
            Dim SimpleName As String
            Dim Splits() As String

            Dim xControl = TryCast(ParentNode, clsXamlNode)
            Dim ControlName As String = Nothing
            Dim Uid As String = Nothing
            ' Unprefixed elements use "" as the key in the metadata map but "def" in XPath steps.
            If String.IsNullOrEmpty(PrefixName) Then
                PrefixName = ""
                Prefix = "def"
            End If
            ' A prefix declared on a nested element is registered when that element is reached.
            If Not mMLProject.MetaData.PrefixClrMapContainsKey(PrefixName) Then
                Log("Calling AddNamespaces() for node {0}", NodeElement.Name.LocalName)
                AddNamespaces(NodeElement)
            End If

            If ParentNode Is Nothing Then
                'Top-level call
                SimpleName = NodeTypeName
                ProgId = mMLProject.MetaData.GetTypeFullNameForPrefixAndTypeName(PrefixName, NodeTypeName)

                If String.Compare(ProgId, "System.Windows.Application", True) = 0 Then
                    'It's a XAML application, not form
                    Return RootNode
                ElseIf String.Compare(ProgId, "System.Windows.Documents.FlowDocument", True) = 0 Then
                    'It's a FlowDocument
                    Return RootNode
                Else
                    ' The component row is reused when one of that name exists under the project's
                    ' controls node, with its children cleared and made visible, so a rescan
                    ' replaces its content.
                    ParentNode = mFoc.MLProject.RootNodeControls   ' Make sure parent node is specified
                    For Each XamlComponent As clsLanguageGridRow In ParentNode.Nodes
                        If XamlComponent.NodeType = enumNodeType.ntComponent AndAlso XamlComponent.Name = mCompName Then
                            XamlComponent.Nodes.Clear()
                            XamlComponent.IsHidden = False
                            xControl = TryCast(XamlComponent, clsXamlNode)
                            Exit For
                        End If
                    Next

                    If xControl Is Nothing Then
                        xControl = New clsXamlNode(enumNodeType.ntComponent, mFoc.MLProject, mCompName, mCompName)
                        SetComponentNodeImageControls(xControl, ProgId)
                        InsertNodeAlphabetically(ParentNode.Nodes, xControl)
                    End If
                    xControl.Collapse()
                    RootNode = xControl
                    ' With no parent, the index is taken among document-level matches, so a root
                    ' <Window> in the default namespace gives "/def:Window[1]".
                    XPathNode = ExtendXPathWithIndexedElement(NodeElement, Prefix, SimpleName, "")
                    With xControl
                        .SimpleName = mCompName
                        .ArrayIndexOrCount = -1
                        .ProgID = ProgId
                        .XPath = XPathNode
                        If NodeLineInfo IsNot Nothing AndAlso NodeLineInfo.HasLineInfo Then
                            .LineNumber = NodeLineInfo.LineNumber
                            .LinePosition = NodeLineInfo.LinePosition
                        End If
                        .Length = NodeElement.Value.Length
                    End With
                    ' The "B" prefix keeps component rows apart from the "L…C…" keys of control
                    ' and property rows.
                    xControl.SortKey = "B" + mCompName
                    ' For Windows Store projects, attributes on the root element are not scanned.
                    If Not mMLProject.WindowsStoreApp Then
                        AddAttributeNodes(NodeElement, xControl, ProgId, XPathNode, "", Nothing, IsResource)
                    End If
                End If
            Else
                'Element is to be processed
                If mMLProject.MetaData.PrefixClrMapContainsKey(PrefixName) Then
                    'We know the Prefix is valid but not that the type is valid

                    If NodeElement.Parent IsNot Nothing AndAlso NodeTypeName.StartsWith(NodeElement.Parent.Name.LocalName + ".") Then
                        'Node is a manually inserted XAML property
                        Log("XAML property node {0}", NodeTypeName)
                        ' For <Grid.Resources> inside <Grid>, SubElementName becomes "Resources"
                        ' and ProgId stays Grid's type. The XPath step carries no index because
                        ' property elements do not repeat within one parent.
                        SubElementName = NodeTypeName.Substring(Node.Parent.Name.LocalName.Length + 1)
                        ProgId = ParentTypeFullName
                        XPathNode = String.Format("{0}/{1}:{2}", XPathNode, Prefix, NodeTypeName)
                        If SubElementName = "Resources" Then
                            GetDeclaredResources(NodeElement, Me.FileResourcesMap)
                            ' Every descendant of a Resources property element is scanned as a
                            ' resource, which changes its CompilerName in AddTextNode.
                            IsResource = True
                        End If
                    ElseIf NodeTypeName.Contains(".") Then
                        'It's an attached property
                        Splits = NodeTypeName.Split(mDelimiterDot, 2)
                        ' "Grid.Row" looks up the type of "Grid" and sets SubElementName to "Row";
                        ' an unknown type gives an empty ProgId and a log line.
                        ProgId = mMLProject.MetaData.GetTypeFullNameForPrefixAndTypeName(PrefixName, Splits(0))
                        If ProgId.Length = 0 Then
                            Log("Could not find type information for attached property {0}{1}{2}",
                                PrefixName, IIf(PrefixName.Length > 0, ":", ""), NodeTypeName)
                        End If

                        SubElementName = Splits(1)
                        XPathNode = String.Format("{0}/{1}:{2}", XPathNode, Prefix, NodeTypeName)
                    Else
                        'Control is to be processed
                        ProgId = mMLProject.MetaData.GetTypeFullNameForPrefixAndTypeName(PrefixName, NodeTypeName)
                        ' Elements of unknown types create no row, but their children are still
                        ' walked and attach to the parent's row.
                        If HasContent(ProgId) Then
                            Log("XAML node {0} type {1}", NodeTypeName, ProgId)

                            ' Text children of this element are treated as values of the type's
                            ' default property.
                            SubElementName = mMLProject.MetaData.DefaultPropertyName(ProgId)

                            ' An unqualified Name is tried first, then x:Name; UpperName records
                            ' that the x-qualified form was found so the XPath uses the same form.
                            Dim Name As XAttribute = NodeElement.Attribute("Name")
                            Dim Uids As XAttribute = NodeElement.Attribute(xx + "Uid")
                            Dim UpperName As Boolean = False 'If True, the Name attribute was prefixed by the xx-namespace, else just by x or without namespace
                            If Name Is Nothing Then
                                If xx IsNot Nothing Then
                                    Name = NodeElement.Attribute(xx + "Name")
                                    UpperName = True
                                End If
                            End If
                            If Uids IsNot Nothing Then
                                If Name IsNot Nothing Then
                                    Uid = Uids.Value
                                    ControlName = Name.Value
                                Else
                                    Uid = Uids.Value
                                    ControlName = Uid
                                End If
                                ' E.g. "/def:Window[1]/def:Button[@x:Uid="ML_0007"]"; the control
                                ' name is the Name value when one exists, otherwise the Uid.
                                XPathNode = String.Format("{0}/{1}:{2}[@{3}:Uid=""{4}""]", XPathNode, Prefix, NodeTypeName, Xaml_x_Prefix, Uid)
                            Else
                                ' A new ID is taken from the project for every known element
                                ' without a Uid, whether or not it ends up with rows; 7 formats as
                                ' "ML_0007".
                                Uid = String.Format("ML_{0:0000}", mMLProject.NextMLIdForXaml)
                                If Name IsNot Nothing Then
                                    ControlName = Name.Value
                                    XPathNode = String.Format("{0}/{1}:{2}[@{3}Name=""{4}""]", XPathNode, Prefix, NodeTypeName, IIf(UpperName, Xaml_x_Prefix + ":", ""), ControlName)
                                Else
                                    ControlName = Uid
                                    ' With neither Name nor Uid the element is addressed by its
                                    ' position among siblings of the same name, e.g.
                                    ' "def:Button[3]".
                                    XPathNode = ExtendXPathWithIndexedElement(NodeElement, Prefix, NodeTypeName, XPathNode)
                                End If
                            End If

                            'Test if XPathNode matches
                            If xd.XPathSelectElement(XPathNode, xn) IsNot Node Then
                                ' The XPath must select this very element. Duplicate names or Uids
                                ' make it select an earlier one, and then no row is created,
                                ' although the children are still walked.
                                Log("Skipping node which does not match XPath {0}", XPathNode)
                            Else
                                xControl = New clsXamlNode(enumNodeType.ntControl, mFoc.MLProject, ControlName, mCompName)
                                ParentNode.Nodes.Add(xControl)
                                xControl.Image = My.Resources.ImageResources.Control
                                With xControl
                                    .SimpleName = ControlName
                                    .ControlName = ControlName
                                    .Uid = Uid
                                    .ArrayIndexOrCount = -1
                                    .ProgID = ProgId
                                    .XPath = XPathNode
                                    If NodeLineInfo IsNot Nothing AndAlso NodeLineInfo.HasLineInfo Then
                                        .LineNumber = NodeLineInfo.LineNumber
                                        .LinePosition = NodeLineInfo.LinePosition
                                    End If
                                    .Length = NodeElement.Value.Length
                                End With
                                If NodeLineInfo IsNot Nothing AndAlso NodeLineInfo.HasLineInfo Then
                                    xControl.SortKey = String.Format("L{0:00000}C{1:0000}", NodeLineInfo.LineNumber, NodeLineInfo.LinePosition)
                                End If
                                AddAttributeNodes(NodeElement, xControl, ProgId, XPathNode, ControlName, Uid, IsResource)
                            End If
                        End If
                    End If
                Else
                    'Prefix does not exist, so namespace was not added to xml prefix to clr-namespace cross check table
                    Log("No entries in Prefix to CLR-Namespace map for {0}", IIf(PrefixName.Length > 0, PrefixName, "<empty>"))
                    XPathNode = ExtendXPathWithIndexedElement(NodeElement, Prefix, NodeTypeName, XPathNode)
                End If
            End If

            'WPF allows implicit containers in the document, e.g. a TextBlock can have a Text property in its body or it can push the Text inside the element's body
            'Here, we rewrite the code from:
            '<TextBlock>
            '    <TextBlock.Inlines>Some text</TextBlock.Inlines>
            '</TextBlock>
            'to:
            '<TextBlock>
            '    Some text
            '</TextBlock>
            If SubElementName = "Inlines" AndAlso NodeElement.Nodes().Count = 1 Then
                Dim IsProperty As Boolean = False
                Dim IsString As Boolean = False
                Dim IsObject As Boolean = False
                Dim IsInline As Boolean = False
                ' Only whether the type has a Text property matters here; the other flags are not
                ' read.
                mMLProject.MetaData.PropertyInfo(ProgId, "Text", IsProperty, IsString, IsObject, IsInline)
                If IsProperty Then
                    SubElementName = "Text"
                End If
            End If

            'Recurse through sub-nodes
            For Each nod In NodeElement.Nodes()
                ' Children get this element's type, property name, row and XPath; xControl is the
                ' parent's row when this element made none.
                ProcessNode(nod, ProgId, SubElementName, xControl, XPathNode, IsResource)
            Next

            ' Runs after the children so that it can skip properties that the children already
            ' produced as rows.
            GetInferredAttributes(NodeElement, xControl, ProgId, XPathNode, ControlName, Uid, IsResource)

            ' xControl equals ParentNode when this element made no row, so an inherited row is
            ' never removed here. An empty component row is removed from the project's controls
            ' node.
            If xControl IsNot Nothing Then
                If xControl.Nodes.Count = 0 Then
                    If xControl IsNot ParentNode Then
                        ParentNode.Nodes.Remove(xControl)
                    End If
                End If
            End If
        ElseIf NodeText IsNot Nothing Then
            'Text (resources?) to be processed
            Log("XAML text node {0}", NodeText.Value)
            ' Text is kept only when the parent type is known and the property it fills accepts a
            ' string, an object or inlines.
            If ParentTypeFullName.Length > 0 Then
                Dim IsProperty As Boolean = False
                Dim IsString As Boolean = False
                Dim IsObject As Boolean = False
                Dim IsInline As Boolean = False
                mMLProject.MetaData.PropertyInfo(ParentTypeFullName, ParentElementName, IsProperty, IsString, IsObject, IsInline)
                Log("Property {0} Type {1}", ParentElementName, ParentTypeFullName)
                If IsProperty Then
                    If IsString OrElse IsObject OrElse IsInline Then
                        Dim cn = CType(ParentNode.AssociatedObject, ControlsNodeInfo)
                        If cn IsNot Nothing Then
                            Dim NodeIndex As String
                            Dim TextValue As String
                            Dim StringId As String

                            ' node() counts all preceding siblings, including whitespace and
                            ' elements: in <TextBlock>Hello<LineBreak/>World</TextBlock>, "World"
                            ' is node()[3]. This matches XPathInXDocument because both loads
                            ' preserve whitespace.
                            NodeIndex = String.Format("{0}/node()[{1}]", XPathNode, NodeText.NodesBeforeSelf().Count + 1)
                            TextValue = NodeText.Value
                            TextValue = TextValue.Trim
                            ' "  Hello\n   World " becomes "Hello World"; text that is only
                            ' whitespace is dropped by the HasContent check below.
                            TextValue = Regex.Replace(TextValue, "\s+", " ")
                            If HasContent(TextValue) Then
                                If IsInline Then
                                    ' Each inline text gets a new ML_ ID as both control name and
                                    ' Uid, which TransformInlineElement later puts on the Run that
                                    ' holds it.
                                    StringId = String.Format("ML_{0:0000}", mMLProject.NextMLIdForXaml)
                                    AddTextNode(CType(ParentNode, clsXamlNode), ParentTypeFullName, StringId, StringId, ParentElementName, TextValue, NodeIndex, -1, NodeLineInfo, TextValue.Length, IsResource, False)
                                Else
                                    AddTextNode(CType(ParentNode, clsXamlNode), ParentTypeFullName, cn.SimpleName, cn.SimpleName, ParentElementName, TextValue, NodeIndex, -1, NodeLineInfo, TextValue.Length, IsResource, False)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Log("XAML text node done")
        End If

        Return RootNode
    End Function

    ''' <summary>
    ''' Adds one property row per attribute whose property accepts text. Name and Uid are skipped.
    ''' x:Static values are resolved through the code model and resx; Binding values with a Source
    ''' StaticResource are resolved through FileResourcesMap. Other markup extensions are ignored,
    ''' and plain string or object attributes are taken as literal text.
    ''' </summary>
    Private Sub AddAttributeNodes(ByVal Node As XElement, ByVal ComponentNode As clsXamlNode, ByVal TypeFullName As String, ByVal XPathNode As String, ByVal ControlName As String, ByVal UidName As String, ByVal IsResource As Boolean)
        Dim Attributes = Node.Attributes()
        For Each Attribute As XAttribute In Attributes
            Dim IsNameOrUid As Boolean
            Dim IsProperty As Boolean = False
            Dim IsString As Boolean = False
            Dim IsObject As Boolean = False
            Dim IsInline As Boolean = False
            Dim NodeLineInfo = CType(Attribute, IXmlLineInfo)

            Dim SimpleName As String = Attribute.Name.LocalName
            Dim PropertyText As String = Attribute.Value
            mMLProject.MetaData.PropertyInfo(TypeFullName, SimpleName, IsProperty, IsString, IsObject, IsInline)
            ' Only local names are compared, case-insensitively, so Name, x:Name and x:Uid are all
            ' skipped.
            IsNameOrUid = String.Compare(SimpleName, "Name", True) = 0 OrElse
                          String.Compare(SimpleName, "Uid", True) = 0
            If IsNameOrUid Then
                Continue For
            End If
            If IsProperty Then
                Log("Property {0}", SimpleName)
                ' Any value wrapped in braces is a markup extension and never taken as literal
                ' text, even when neither regex matches.
                Dim IsStaticExtension As Boolean = PropertyText.StartsWith("{") AndAlso PropertyText.EndsWith("}")
                If IsStaticExtension Then
                    'Handle static reference
                    Log("Detected markup extension {0}", PropertyText)
                    Dim MarkupMatcher = RegExMarkupExtensionStatic.Match(PropertyText)
                    If MarkupMatcher.Success Then
                        Dim bindingGroup As Group = MarkupMatcher.Groups("value")
                        Dim bindingText As String = bindingGroup.Value
                        Dim Splits() As String = bindingText.Split(mDelimiterColon, 2)
                        Dim PropertyName As String = Nothing
                        Dim StringId As Integer = -1
                        Log("Matched to static reference {0}", bindingText)
                        If Splits.Length > 1 Then
                            Dim clrns = Node.GetNamespaceOfPrefix(Splits(0))
                            If clrns Is Nothing Then
                                Log("Node.GetNamespaceOfPrefix(""{0}"") returned null", Splits(0))
                            Else
                                Dim Usings As String = clrns.NamespaceName
                                Log("Namespace {0} translated to {1}", Splits(0), Usings)
                                Dim FoundAt = Usings.IndexOf(":"c)
                                If FoundAt >= 0 Then
                                    ' With ml bound to "clr-namespace:App.ml_resources",
                                    ' "ml:MultiLang._12" gives "App.ml_resources.MultiLang._12";
                                    ' everything after the first colon of the namespace is used.
                                    PropertyName = Usings.Substring(FoundAt + 1) + "." + Splits(1)
                                End If

                                ' A recognised ID is passed on as DetectedStringID so AddTextNode
                                ' can relink the property to a stored translation. An ID beyond
                                ' the Integer range fails TryParse and stays -1.
                                Dim rm = RegExMultiLangResource.Match(Splits(1))
                                If rm.Success Then
                                    Dim sid = rm.Groups("id").Value
                                    Dim success = Integer.TryParse(sid, StringId)
                                    If Not success Then
                                        StringId = -1
                                    End If
                                    Log("Matched to multilanguage with StringID = {0}", StringId)
                                End If
                            End If
                        End If

                        If PropertyName IsNot Nothing Then
                            Dim StaticPropertyText As String = Nothing
                            Dim PropertyFound As Boolean = False
                            FindStaticProperty2(PropertyName, StaticPropertyText, PropertyFound)
                            If PropertyFound Then
                                Log("Static property {0} translated to text {1}", PropertyName, StaticPropertyText)
                                Dim lXapth As String = XPathNode + "/@" + SimpleName
                                ' The length is that of the serialised attribute: Content="OK"
                                ' gives 12.
                                AddTextNode(ComponentNode, TypeFullName, ControlName, UidName, SimpleName, StaticPropertyText, lXapth,
                                            StringId, NodeLineInfo, Attribute.ToString.Length, IsResource, False)
                            Else
                                Log("Static property {0} not found", PropertyName)
                            End If
                        End If
                    Else
                        Dim matcher = RegExMarkupExtensionBinding.Match(PropertyText)
                        If matcher.Success Then
                            Dim path = matcher.Groups("prop").Value
                            Dim keyText = matcher.Groups("key").Value
                            Log("Matched to binding Property={0}, Key={1}", path, keyText)
                            ' A key such as "ml", mapped to "App.ml_resources.MultiLang", gives
                            ' "App.ml_resources.MultiLang._12" for path "_12". Bindings never
                            ' carry a detected ID, hence -1 below.
                            If Me.FileResourcesMap.ContainsKey(keyText) Then
                                Dim propName = Me.FileResourcesMap.Item(keyText) & "." & path
                                Dim PropertyFound As Boolean = False
                                Dim StaticPropertyText As String = Nothing
                                Log("Looking for property={0}", propName)
                                FindStaticProperty2(propName, StaticPropertyText, PropertyFound)
                                If PropertyFound Then
                                    Log("property={0} translated to {1}", propName, StaticPropertyText)
                                    Dim lXapth As String = XPathNode + "/@" + SimpleName
                                    AddTextNode(ComponentNode, TypeFullName, ControlName, UidName, SimpleName, StaticPropertyText,
                                                lXapth, -1, NodeLineInfo, Attribute.ToString.Length, IsResource,
                                                False)
                                End If
                            End If
                        End If
                    End If
                ElseIf IsString OrElse IsObject Then
                    'Handle string property
                    If IsString Then
                        Log("String property={0} with text {1}", SimpleName, PropertyText)
                    ElseIf IsObject Then
                        Log("Object property={0} with text {1}", SimpleName, PropertyText)
                    End If
                    ' The literal attribute value becomes the row's text, addressed by an
                    ' attribute step such as ".../@Text".
                    Dim lXapth As String = XPathNode + "/@" + SimpleName
                    AddTextNode(ComponentNode, TypeFullName, ControlName, UidName, SimpleName, PropertyText, lXapth,
                                -1, NodeLineInfo, Attribute.ToString.Length, IsResource, False)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' For Windows Store apps, get any inferred attributes due to implicit declarations
    ''' </summary>
    ''' <param name="Node">The node element</param>
    ''' <param name="ComponentNode">The parent component node</param>
    ''' <param name="TypeFullName">The full-qualified type name and DLL of the node</param>
    ''' <param name="XPathNode">The XPath matching the node</param>
    ''' <param name="ControlName">The name of the control containing the node</param>
    ''' <param name="UidName">the Uid attributr of the node</param>
    Private Sub GetInferredAttributes(ByVal Node As XElement, ByVal ComponentNode As clsLanguageGridRow, ByVal TypeFullName As String, ByVal XPathNode As String, ByVal ControlName As String, ByVal UidName As String, ByVal IsResource As Boolean)
        ' Windows Store only: for each property that the named-resources file lists for this Uid
        ' and the element lacks as a row, a row is added with the text from that file. It needs
        ' ResourcesForWindowsStoreScan to be built first and the Uid to be non-empty.
        If mMLProject.WindowsStoreApp AndAlso HasContent(UidName) AndAlso ResourcesForWindowsStoreScan.ContainsKey(UidName) Then
            For Each CtrlValue In ResourcesForWindowsStoreScan(UidName)
                Dim AlreadyPresent As Boolean = False
                For Each Component As clsLanguageGridRow In ComponentNode.Nodes
                    Dim PropertyNode = TryCast(Component, clsXamlNode)
                    If PropertyNode IsNot Nothing AndAlso PropertyNode.SimpleName = CtrlValue.Item1 Then
                        AlreadyPresent = True
                        Exit For
                    End If
                Next
                If Not AlreadyPresent Then
                    Dim NodeLineInfo As IXmlLineInfo = Node
                    ' The length is the whole serialised element, or, when the next sibling starts
                    ' on the same line, the distance between the two: columns 5 and 30 give 25.
                    Dim OuterLength = Node.ToString.Length
                    Dim NextNode = Node.NextNode
                    If NextNode IsNot Nothing Then
                        Dim NextLineInfo As IXmlLineInfo = NextNode
                        If NodeLineInfo IsNot Nothing AndAlso NextNode IsNot Nothing Then
                            If NodeLineInfo.LineNumber = NextLineInfo.LineNumber Then
                                OuterLength = NextLineInfo.LinePosition - NodeLineInfo.LinePosition
                            End If
                        End If
                    End If
                    ' The row keeps the element's XPath with no attribute step, which
                    ' SelectOrDeselectNodes handles as the element-only case.
                    AddTextNode(CType(ComponentNode, clsXamlNode), TypeFullName, ControlName, UidName, CtrlValue.Item1, CtrlValue.Item2, XPathNode, -1, NodeLineInfo, OuterLength, IsResource, True)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends "/prefix:name[n]", where n is the 1-based position among same-named children of the
    ''' parent, e.g. the third Button gives "/def:Button[3]". The XPath comes back unchanged when
    ''' the element is not found among them.
    ''' </summary>
    Private Function ExtendXPathWithIndexedElement(ByVal Node As XElement, ByVal XpPrefix As String, ByVal LocalName As String, ByVal XPathNode As String) As String
        Dim NodeParent As XElement = Node.Parent
        If NodeParent IsNot Nothing Then
            Dim Path As String = String.Format("{0}:{1}", XpPrefix, LocalName)
            Dim Siblings As IEnumerable(Of XElement) = NodeParent.XPathSelectElements(Path, xn)
            Dim Index As Integer = 1
            Dim Limit As Integer = Siblings.Count

            While Index <= Limit
                If Siblings.ElementAtOrDefault(Index - 1) Is Node Then
                    XPathNode = String.Format("{0}/{1}:{2}[{3}]", XPathNode, XpPrefix, LocalName, Index)
                    Exit While
                End If
                Index += 1
            End While
        Else
            Dim xDoc As XDocument = Node.Document
            If xDoc IsNot Nothing Then
                Dim Path As String = String.Format("{0}:{1}", XpPrefix, LocalName)
                Dim NodeCollection As IEnumerable(Of XElement) = xDoc.XPathSelectElements(Path, xn)
                Dim Index As Integer = 1
                Dim Limit As Integer = NodeCollection.Count

                While Index <= Limit
                    If NodeCollection.ElementAtOrDefault(Index - 1) Is Node Then
                        XPathNode = String.Format("{0}/{1}:{2}[{3}]", XPathNode, XpPrefix, LocalName, Index)
                        Exit While
                    End If
                    Index += 1
                End While
            End If
        End If
        Return XPathNode
    End Function

    ''' <summary>
    ''' Appends "/text()[n]", counting only text children, so in "a&lt;b/&gt;c" the text "c" is
    ''' text()[2].
    ''' </summary>
    Private Function ExtendXPathWithIndexedText(ByVal Text As XText, ByVal XPathNode As String) As String
        Dim NodeParent As XElement = Text.Parent
        If NodeParent IsNot Nothing Then
            Dim Index As Integer = 0
            For Each child As XNode In NodeParent.Nodes
                Dim ChildText = TryCast(child, XText)
                If ChildText IsNot Nothing Then
                    Index += 1
                    If ChildText Is Text Then
                        XPathNode = String.Format("{0}/text()[{1}]", XPathNode, Index)
                        Exit For
                    End If
                End If
            Next
        Else
            Dim xDoc As XDocument = Text.Document
            If xDoc IsNot Nothing Then
                Dim Index As Integer = 0
                For Each child As XNode In xDoc.Nodes
                    Dim ChildText = TryCast(child, XText)
                    If ChildText IsNot Nothing Then
                        Index += 1
                        If ChildText Is Text Then
                            XPathNode = String.Format("{0}/text()[{1}]", XPathNode, Index)
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        Return XPathNode
    End Function

    ''' <summary>
    ''' Creates one property row and decides its selection and string ID from ProjectInfo. NewName
    ''' is the ProjectInfo key and Corresponding is the resource name. For WPF, control "btnOk" with
    ''' Uid "ML_0007" and property "Content" gives "btnOk.Content" and "ML_0007_Content"; with no
    ''' control name they are "Content" and "_this_Content". For Windows Store both are
    ''' "ML_0007.Content".
    ''' </summary>
    Private Sub AddTextNode(ByVal ComponentNode As clsXamlNode, ByVal NodeTypeName As String, ByVal ControlName As String, ByVal UidName As String, ByVal PropertyName As String, ByVal PropertyValue As String, ByVal xp As String, ByVal DetectedStringID As Integer, ByVal LineInfo As IXmlLineInfo, ByVal OuterLength As Integer, ByVal IsResource As Boolean, ByVal IsInferred As Boolean)
        Const Inline As String = "Inlines"
        Const Text As String = "Text"
        Dim NewName As String
        Dim CompilerName As String
        Dim Corresponding As String
        Dim IsStringPresent As Boolean = False
        Dim IsMl As Boolean = False
        Dim Prp As IControlProperty
        Dim Prp2 As IControlProperty
        Dim prpNode As clsXamlNode
        Dim CodeElementName As String
        Dim FoundStringID As Integer = -1
        Dim AlreadySelected As Boolean = False

        Log("XAML Object property {0}={1}", PropertyName, PropertyValue)

        ' Code names use "Text" for Inlines, but SimpleName keeps "Inlines", which
        ' TransformInlineElement checks for.
        If PropertyName = Inline Then
            CodeElementName = Text
        Else
            CodeElementName = PropertyName
        End If
        prpNode = New clsXamlNode(enumNodeType.ntSimplePropertyDisabled, mFoc.MLProject, CodeElementName, mCompName)
        ComponentNode.Nodes.Add(prpNode)
        ' When the named-resources file has an entry for this Uid and property, its text replaces
        ' the value read from the XAML.
        If Not IsInferred AndAlso mMLProject.WindowsStoreApp AndAlso ResourcesForWindowsStoreScan.ContainsKey(UidName) Then
            Dim tData = ResourcesForWindowsStoreScan(UidName).FirstOrDefault(Function(x) x.Item1 = CodeElementName)
            If tData IsNot Nothing Then
                PropertyValue = tData.Item2
                IsInferred = True
            End If
        End If
        If mMLProject.WindowsStoreApp Then
            Corresponding = UidName + "." + CodeElementName
            NewName = Corresponding
        Else
            If ControlName.Length = 0 Then
                NewName = CodeElementName
                Corresponding = "_this_" + CodeElementName
            Else
                NewName = ControlName + "." + CodeElementName
                Corresponding = UidName + "_" + CodeElementName
            End If
        End If
        If LineInfo IsNot Nothing AndAlso LineInfo.HasLineInfo Then
            prpNode.SortKey = String.Format("L{0:00000}C{1:0000}", LineInfo.LineNumber, LineInfo.LinePosition)
        End If
        Prp = mMLProject.ProjectInfo.FindProperty(mCompName, NewName)
        ' Windows Store projects keep two entries in sync, the component's and the named-resources
        ' file's. If both exist, the resource ID wins and the property is selected. If only the
        ' component entry exists and is selected, the resource entry is added. If only the
        ' resource entry exists, the component entry is added as selected. Otherwise the row
        ' starts unselected.
        If mMLProject.WindowsStoreApp Then
            Prp2 = mMLProject.ProjectInfo.FindProperty(mMLProject.FileForNamedResources, Corresponding)
            If Prp IsNot Nothing Then
                If Prp2 IsNot Nothing Then
                    FoundStringID = Prp2.StringID
                    AlreadySelected = True
                    mMLProject.ProjectInfo.SetStringID(Prp, FoundStringID)
                    mMLProject.ProjectInfo.SetSelected(Prp, True)
                Else
                    FoundStringID = Prp.StringID
                    AlreadySelected = Prp.Selected
                    If AlreadySelected Then
                        Prp2 = mMLProject.ProjectInfo.AddProperty(mMLProject.FileForNamedResources, Corresponding, FoundStringID, True, Corresponding, False)
                    End If
                End If
            ElseIf Prp2 IsNot Nothing Then
                FoundStringID = Prp2.StringID
                AlreadySelected = True
                If AlreadySelected Then
                    Prp = mMLProject.ProjectInfo.AddProperty(mCompName, NewName, FoundStringID, True, Corresponding, False)
                End If
            Else
                FoundStringID = -1
                AlreadySelected = False
            End If
        Else
            If Prp IsNot Nothing Then
                FoundStringID = Prp.StringID
                AlreadySelected = Prp.Selected
            Else
                FoundStringID = -1
                AlreadySelected = False
            End If
            ' For WPF, if ProjectInfo has no entry but the markup carried a MultiLang ID that the
            ' translation store knows, e.g. 12, the property is registered as selected with ID 12.
            If (FoundStringID = -1) AndAlso (DetectedStringID <> -1) Then

                Dim StoredStringID = mFoc.MLProject.TranslationStore.GetStringID(DetectedStringID)
                If StoredStringID IsNot Nothing Then
                    FoundStringID = DetectedStringID
                    AlreadySelected = True
                    IsMl = False
                    mFoc.MLProject.ProjectInfo.AddProperty(mCompName, NewName, FoundStringID, True, Corresponding, False)
                End If
            End If
        End If
        prpNode.StringId = FoundStringID
        If AlreadySelected Then
            prpNode.NodeType = enumNodeType.ntSimpleProperty
        Else
            prpNode.NodeType = enumNodeType.ntSimplePropertyDisabled
        End If
        prpNode.IsHidden = IsMl
        prpNode.FullName = NewName
        CompilerName = NewName
        ' For resources the code name reaches the object through FindResourceByName, e.g.
        ' "((Ns.TextBlock)this.FindResourceByName("ML_0007")).Text" in C#. Other languages keep
        ' NewName.
        If IsResource Then
            If mFoc.MLProject.ProgrammingLanguage = enumProgrammingLanguage.clCSharp Then
                CompilerName = String.Format("(({0})this.FindResourceByName(""{1}"")).{2}", NodeTypeName, UidName, CodeElementName)
            ElseIf mFoc.MLProject.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                CompilerName = String.Format("DirectCast(Me.FindResourceByName(""{1}""),{0}).{2}", NodeTypeName, UidName, CodeElementName)
            End If
        End If

        With prpNode
            .SimpleName = PropertyName
            .ControlName = ControlName
            .Uid = UidName
            .ArrayIndexOrCount = -1
            .ResourceName = Corresponding
            .CompilerName = CompilerName
            .ProgID = NodeTypeName
            .XPath = xp
            If LineInfo IsNot Nothing AndAlso LineInfo.HasLineInfo Then
                .LineNumber = LineInfo.LineNumber
                .LinePosition = LineInfo.LinePosition
            End If
            .Length = OuterLength
            .IsResource = IsResource
        End With

        prpNode.OriginalText = PropertyValue

        ' A selected row inside resources marks the project as using localized WPF resources.
        If AlreadySelected AndAlso IsResource Then
            mFoc.MLProject.WPFLocalizedResources = True
        End If
    End Sub

    ''' <summary>
    ''' Finds the named non-shared property in the project's code model and reads its text from the
    ''' resx beside the code file, keyed by the element name: "Resources.Designer.vb" maps to
    ''' "Resources.resx". PropertyFound is True whenever the property exists; without a resx file
    ''' PropertyText is left unchanged.
    ''' </summary>
    Private Sub FindStaticProperty2(ByVal StaticProperty As String, ByRef PropertyText As String, ByRef PropertyFound As Boolean)
        Dim CodeElement As CodeElement

        CodeElement = RecursiveFindCodeElement(StaticProperty, vsCMElement.vsCMElementProperty, mFoc.MLProject.Project.CodeModel.CodeElements, enumShared.IsNotShared, enumScanClasses.Yes, True, 0)
        If Not CodeElement Is Nothing Then
            PropertyFound = True
            Dim Filename As String = CodeElement.ProjectItem.FileNames(0)
            Dim FileDir = IO.Path.GetDirectoryName(Filename)
            Dim LPath As String = IO.Path.GetFileName(Filename)
            Dim Splits = LPath.Split(mDelimiterDot, 2)
            Dim ResxName = String.Concat(FileDir, "\", Splits(0), ".resx")
            If IO.File.Exists(ResxName) Then
                ' A resource set from a different file is disposed before the new one is opened.
                If mResSet IsNot Nothing AndAlso mResxFilePath <> ResxName Then
                    mResSet.Dispose()
                    mResSet = Nothing
                End If
                If mResSet Is Nothing Then
                    Using resxReader As New System.Resources.ResXResourceReader(ResxName, mFoc.MLProject.TypeResolver)
                        If resxReader IsNot Nothing Then
                            resxReader.BasePath = FileDir
                            mResSet = New System.Resources.ResourceSet(resxReader)
                            Log("Resx file opened: {0}", ResxName)
                        Else
                            Log("Failed to open resx file: {0}", ResxName)
                        End If
                    End Using
                End If
                If mResSet IsNot Nothing Then
                    PropertyText = GetStringFromResourceSet(mResSet, CodeElement.Name)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes xd back without an XML declaration, indented, in the file's detected encoding. If the
    ''' file is open in a text view, the editor buffer is replaced and saved through the IDE so that
    ''' editor and disk agree; otherwise the file is overwritten directly.
    ''' </summary>
    Private Sub SaveXmlDocument(ByVal Pit As ProjectItem)
        Dim Enc As Text.Encoding
        Dim IsOpen As Boolean

        IsOpen = Pit.IsOpen(EnvDTE.Constants.vsViewKindTextView)
        Enc = GetEncoding(Pit.FileNames(0))
        Dim xws As New XmlWriterSettings
        xws.OmitXmlDeclaration = True
        xws.Indent = True
        xws.Encoding = Enc
        If IsOpen Then
            Using sw As New IO.StringWriter
                Using xmlWriter As XmlWriter = System.Xml.XmlWriter.Create(sw, xws)
                    xd.WriteTo(xmlWriter)  ' Write the entire document to the temporary string writer
                    xmlWriter.Flush()
                    Dim textDoc = CType(Pit.Document.Object(""), TextDocument)
                    Dim StartEditPoint As EditPoint = textDoc.StartPoint.CreateEditPoint
                    ' Replaces everything from the start point to the end point of the document
                    ' with the new XML text.
                    StartEditPoint.ReplaceText(textDoc.EndPoint, sw.ToString, 0)
                    SaveProjectItem(Pit)
                End Using
            End Using
        Else
            Using sw As New IO.StreamWriter(Pit.FileNames(0), False, Enc)
                Using xmlWriter As XmlWriter = System.Xml.XmlWriter.Create(sw, xws)
                    xd.WriteTo(xmlWriter)  ' Directly write to file
                End Using
            End Using
        End If
    End Sub

    Private Sub GetMaxMLID()
        Dim x() As XElement
        Dim xa As XAttribute
        Dim ID As Integer
        Dim ParsedID As UInteger

        mMaxMLID = -1

        ' "ML_0012" gives Substring(3) = "0012" and so 12. A suffix that is not a plain
        ' unsigned number is skipped; one above Integer.MaxValue throws, and
        ' GetMaxMLIdForXamlInFile then reports the error.
        x = xd.XPathSelectElements("//*[starts-with(@Name,'ML_')]", xn).ToArray
        For Each xe In x
            xa = xe.Attribute("Name")
            If UInteger.TryParse(xa.Value.Substring(3), ParsedID) Then
                ID = CInt(ParsedID)
                If ID > mMaxMLID Then mMaxMLID = ID
            End If
        Next

        ' The x:Name and x:Uid variants are searched only when the x namespace is declared; a
        ' query that throws adds nothing.
        If xx IsNot Nothing Then
            Try
                x = xd.XPathSelectElements(Path_StartsWith_x_Name_ML, xn).ToArray
            Catch ex As Exception
                x = Nothing
            End Try
            If Not x Is Nothing Then
                For Each xe In x
                    xa = xe.Attribute(xx + "Name")
                    If UInteger.TryParse(xa.Value.Substring(3), ParsedID) Then
                        ID = CInt(ParsedID)
                        If ID > mMaxMLID Then mMaxMLID = ID
                    End If
                Next
            End If

            Try
                x = xd.XPathSelectElements(Path_StartsWith_x_Uid_ML, xn).ToArray
            Catch ex As Exception
                x = Nothing
            End Try
            If Not x Is Nothing Then
                For Each xe In x
                    xa = xe.Attribute(xx + "Uid")
                    If UInteger.TryParse(xa.Value.Substring(3), ParsedID) Then
                        ID = CInt(ParsedID)
                        If ID > mMaxMLID Then mMaxMLID = ID
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' For each direct child keyed "ml" or ending in "_ml", records its CLR type name:
    ''' &lt;res:MultiLang xmlns:res="clr-namespace:App.ml_resources" x:Key="ml"/&gt; maps "ml" to
    ''' "App.ml_resources.MultiLang". Children whose prefix has no CLR mapping are skipped, and
    ''' nothing happens while xx is Nothing.
    ''' </summary>
    Public Sub GetDeclaredResources(ByVal ResNode As XElement, ByVal ResMap As Dictionary(Of String, String))
        If xx IsNot Nothing Then
            For Each child As XElement In ResNode.Elements
                Dim keyAtt As XAttribute = child.Attribute(xx + "Key")
                If keyAtt IsNot Nothing Then
                    Dim key As String = keyAtt.Value
                    If key = "ml" OrElse key.EndsWith("_ml") Then
                        Dim prefix As String = If(child.GetPrefixOfNamespace(child.Name.NamespaceName), "")
                        Dim assignPrefix As String = If((prefix.Length = 0), "def", prefix)
                        Dim LocalName As String = child.Name.LocalName
                        ' A prefix declared on the resource element itself is registered here
                        ' before the lookup.
                        If Not mMLProject.MetaData.PrefixClrMapContainsKey(prefix) Then
                            Log("Calling AddNamespaces() for node {0}", child.Name.LocalName)
                            AddNamespaces(child)
                        End If
                        If mMLProject.MetaData.PrefixClrMapContainsKey(prefix) Then
                            Dim FirstClrNamespace = mMLProject.MetaData.GetFirstClrNamespace(prefix)
                            Dim TypeFullName = FirstClrNamespace + "." + LocalName
                            ' A key already present, for example one that Application.Resources
                            ' already declares, is replaced by the one declared here.
                            ResMap(key) = TypeFullName
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub LoadXDocmuent(ByVal Pit As ProjectItem)
        Dim doc As EnvDTE.Document

        doc = Pit.Document
        ' Unsaved editor changes are written first, so the parse sees what the user sees.
        If doc IsNot Nothing AndAlso Not doc.Saved Then
            doc.Save("")  'No syntax error in XAML file, therefore save to disk
        End If

        ' The file is read with the same encoding SaveXmlDocument writes it with. Line
        ' info is kept for positions and sort keys.
        Using sr As New IO.StreamReader(Pit.FileNames(0), GetEncoding(Pit.FileNames(0)))
            xd = XDocument.Load(sr, LoadOptions.PreserveWhitespace Or LoadOptions.SetLineInfo)
        End Using

        Dim xr = xd.CreateReader
        ' The manager shares the reader's name table; AddNamespaces fills in the prefixes.
        xn = New XmlNamespaceManager(xr.NameTable)
        RootNode = xd.Root
    End Sub

    ''' <summary>
    ''' Clears the per-document fields once a call is done; the resource maps and project references
    ''' are kept.
    ''' </summary>
    Private Sub FreeSomeStuff()
        RootNode = Nothing
        xn = Nothing
        xd = Nothing
        xx = Nothing
        Xaml_def_Prefix = Nothing
        Xaml_x_Prefix = Nothing
        RegExMarkupExtensionStatic = Nothing
        KeyMlPath = Nothing
        KeyEndsWithMlPath = Nothing
        Path_StartsWith_x_Name_ML = Nothing
    End Sub

    Private Sub XPathInXDocument(ByVal xp As String, ByVal xd As XDocument, ByVal xn As XmlNamespaceManager, ByRef element As XElement, ByRef attribute As XAttribute, ByRef text As XText)
        Dim sp As Integer
        Dim Matcher1 As Match
        Dim Matcher2 As Match
        Dim ParentXpath As String
        Dim AttName As String
        Dim ColonIndex As Object
        Dim PrefixName As String
        Dim ChildNodeName As String
        Dim ContentString As String
        Dim found As Integer
        Dim GroupBase As Group
        Dim BaseXp As String
        Dim GroupNode As Group
        Dim StringIndex As String
        Dim NodeIndex As Integer
        Dim sse As XNode

        element = Nothing
        attribute = Nothing
        text = Nothing

        Log("Evaluating XPath {0}", xp)
        sp = xp.LastIndexOf("/@")
        Matcher2 = RegExXPathText.Match(xp)
        Matcher1 = RegExXPathNode.Match(xp)
        If sp >= 0 Then
            'XPath addresses a node attribute
            ParentXpath = xp.Substring(0, sp)
            AttName = xp.Substring(sp + 2)
            Log("Evaluating XPath {0}", ParentXpath)
            element = xd.XPathSelectElement(ParentXpath, xn)
            ColonIndex = AttName.IndexOf(":")
            If ColonIndex >= 0 Then
                PrefixName = AttName.Substring(0, CInt(ColonIndex))
                ChildNodeName = AttName.Substring(CInt(ColonIndex + 1))
                ' For "x:Uid" the prefix is resolved on the root element and then combined with
                ' the local name "Uid".
                attribute = element.Attribute(xd.Root.GetNamespaceOfPrefix(PrefixName) + ChildNodeName)
            Else
                attribute = element.Attribute(CType(AttName, XName))
            End If
        ElseIf xp.EndsWith("/text()") Then
            'XPath addresses the first text string in the node
            ContentString = xp.Substring(0, xp.Length - 7)
            Log("Evaluating XPath {0}", ContentString)
            element = xd.XPathSelectElement(ContentString, xn)
            For Each childNode In element.Nodes
                text = TryCast(childNode, XText)
                If text IsNot Nothing Then
                    Exit For
                End If
            Next
        ElseIf Matcher2.Success Then
            '  "(?<base>.*)/text\(\)\[(?<index>[0-9]+)\]$"
            'XPath addresses the xxx-th of possibly more text strings in the node
            GroupBase = Matcher2.Groups("base")
            BaseXp = GroupBase.Value
            GroupNode = Matcher2.Groups("index")
            StringIndex = GroupNode.Value
            NodeIndex = Integer.Parse(StringIndex)
            ' Counts only text children, 1-based, and stops at the n-th one.
            found = 0

            Log("Evaluating XPath {0}", BaseXp)
            element = xd.XPathSelectElement(BaseXp, xn)
            For Each childNode In element.Nodes
                text = TryCast(childNode, XText)
                If text IsNot Nothing Then
                    found += 1
                    If found = NodeIndex Then
                        Exit For
                    End If
                End If
            Next
        ElseIf Matcher1.Success Then
            'XPath addresses the n-th node of the parent's child node list
            GroupBase = Matcher1.Groups("base")
            BaseXp = GroupBase.Value
            GroupNode = Matcher1.Groups("index")
            StringIndex = GroupNode.Value
            NodeIndex = Integer.Parse(StringIndex)
            Log("Evaluating XPath {0}", BaseXp)
            element = xd.XPathSelectElement(BaseXp, xn)
            ' Counts every child node. A past-the-end index leaves both element and text Nothing;
            ' an element at that position replaces element.
            sse = element.Nodes.ElementAtOrDefault(NodeIndex - 1)
            text = TryCast(sse, XText)
            If text Is Nothing Then
                element = TryCast(sse, XElement)
            End If
        Else
            'XPath addresses a node
            element = xd.XPathSelectElement(xp, xn)
        End If
    End Sub

    ''' <summary>
    ''' When the file declares no x namespace, declares xmlns:x on the root and points xx at it. The
    ''' regex and XPath strings built earlier by AddNamespaces are not rebuilt.
    ''' </summary>
    Private Sub Check_x_Namespace()
        If Xaml_x_Prefix Is Nothing Then
            Xaml_x_Prefix = "x"
            RootNode.SetAttributeValue(xd.Root.GetNamespaceOfPrefix("xmlns") + Xaml_x_Prefix, "http://schemas.microsoft.com/winfx/2006/xaml")
            xx = RootNode.GetNamespaceOfPrefix(Xaml_x_Prefix)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when it adds an attribute. The root element is skipped, because its Parent
    ''' is Nothing. Windows Store elements get x:Uid from the row when missing; others keep an
    ''' existing Name or x:Name, or get x:Name set to the row's ControlName.
    ''' </summary>
    Private Function MakeSureElementHasName(ByVal ElementNode As XElement, ByVal XamlNode As clsXamlNode) As Boolean
        MakeSureElementHasName = False

        If ElementNode IsNot Nothing AndAlso ElementNode.Parent IsNot Nothing AndAlso (ElementNode.Parent.NodeType <> XmlNodeType.Document) Then
            If mMLProject.WindowsStoreApp Then
                Dim UidAtt As XAttribute = ElementNode.Attribute(xx + "Uid")
                If UidAtt Is Nothing Then
                    ElementNode.SetAttributeValue(xx + "Uid", XamlNode.Uid)
                    MakeSureElementHasName = True
                End If
            Else
                Dim NameAtt As XAttribute = ElementNode.Attribute("Name")
                If NameAtt Is Nothing Then
                    NameAtt = ElementNode.Attribute(xx + "Name")
                End If
                If NameAtt Is Nothing Then
                    ' If the element has no Name or x:Name attribute, insert name stored in XamlNode (for runtime binding)
                    ElementNode.SetAttributeValue(xx + "Name", XamlNode.ControlName)
                    MakeSureElementHasName = True
                End If
            End If
        End If

    End Function

    Private Function TransformInlineElement(ByRef ParentElement As XElement, ByRef PropertyText As XText, ByVal XamlNode As clsXamlNode) As Boolean
        TransformInlineElement = False
        If XamlNode.SimpleName = "Inlines" Then
            Dim NewTextElement As XElement
            Dim NewPath As String = Nothing

            NewTextElement = New XElement(xdef + "Run")
            If mMLProject.WindowsStoreApp Then
                NewTextElement.SetAttributeValue(xx + "Uid", XamlNode.Uid)
                NewPath = String.Format("/{0}:Run[@{1}:Uid=""{2}""]/node()[1]", Xaml_def_Prefix, Xaml_x_Prefix, XamlNode.Uid)
            Else
                NewTextElement.SetAttributeValue(xx + "Name", XamlNode.ControlName)
                NewPath = String.Format("/{0}:Run[@{1}:Name=""{2}""]/node()[1]", Xaml_def_Prefix, Xaml_x_Prefix, XamlNode.ControlName)
            End If

            NewTextElement.Value = XamlNode.OriginalText

            'Insert Element after Elements text
            PropertyText.AddAfterSelf(NewTextElement)
            'Remove Elements text
            PropertyText.Remove()
            'Reset new text pointer
            PropertyText = CType(NewTextElement.Nodes()(0), XText)
            'Replace XPath and property name
            XamlNode.XPath = RegExXPathNodeReplace.Replace(XamlNode.XPath, NewPath)
            XamlNode.SimpleName = "Text"

            'Set new parent
            ParentElement = NewTextElement

            TransformInlineElement = True
        End If
    End Function

#End Region 'Private Functions

End Class
