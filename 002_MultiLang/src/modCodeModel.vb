' Reads and edits VB, C# and C++ source files through the Visual Studio automation code model
' (EnvDTE plus the VC code model). It classifies a class as a form, control, web page or window by
' walking its base classes. It regenerates an ml_UpdateControls method that assigns a localized
' string to each enabled control node, and adds or removes the call to that method in the
' constructor or Page_Load. A group of mutually recursive finders locates members by name through
' namespaces and classes; CodeElementsCount treats unreadable collections as empty, and the search
' and function-map walkers stop descending at depth 20. Further walkers build maps from a start
' line to a dotted member name, blocked line ranges and a line-ordered attribute multimap,
' choosing the generated syntax by comparing FileCodeModel.Language with the three GUIDs that
' ComputerLanguage also returns.
Imports System.ComponentModel.Design
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports EnvDTE
Imports Microsoft.VisualStudio.VCCodeModel
Imports Wintellect.PowerCollections

Module modCodeModel

  ''' <summary>
  ''' Separator for Split in the ImplicitLocal branches of AddMlUpdateControlsProjectItemEx, which
  ''' take the part of a resource name before its first dot, e.g. "button1.Text" gives "button1".
  ''' </summary>
  Private ReadOnly DelimiterDot() As Char = {CChar(".")}

  ''' <summary>
  ''' Maps a project item's file extension to one of the three language GUIDs that the rest of the
  ''' module compares with FileCodeModel.Language. Extensions are compared case-insensitively, so
  ''' ".VB" and ".Cpp" also match. Any other extension leaves the result empty, and an empty result
  ''' matches none of the language branches used elsewhere.
  ''' </summary>
  Friend Function ComputerLanguage(ByVal Pit As ProjectItem) As String
    ' Returns '{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}' for Line in {".vb"}:  
    ' Returns '{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}' for Line in {".cs"}:  
    ' Returns '{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}' for Line in {".c", ".cpp", ".h", ".hpp"}:
    ComputerLanguage = ""
    Dim s As String = DotExtension(Pit)
    If String.Compare(s, ".vb", True) = 0 Then
      ComputerLanguage = "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}"
    ElseIf String.Compare(s, ".cs", True) = 0 Then
      ComputerLanguage = "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}"
    ElseIf (String.Compare(s, ".c", True) = 0) OrElse _
        (String.Compare(s, ".cpp", True) = 0) OrElse _
        (String.Compare(s, ".h", True) = 0) OrElse _
        (String.Compare(s, ".hpp", True) = 0) Then
      ComputerLanguage = "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}"
    End If
  End Function

  ''' <summary>
  ''' Called by AddMlUpdateControlsProjectItemEx for C# items when the project uses ml_string. The
  ''' regex allows leading blanks and spaces or tabs around the namespace name, so a line such as "
  ''' using   MultiLang ;" already counts as present and no duplicate is added.
  ''' </summary>
  Friend Sub CheckForUsingMultiLang(ByVal Pit As ProjectItem)
    Using sv As New TextViewWrapper(Pit, False)
      Dim ep1 As EditPoint = sv.StartEditPoint
      ep1.StartOfDocument()
      If ep1.FindPattern("^[ \t]*using[ \t]+MultiLang[ \t]*;", vsFindOptions.vsFindOptionsRegularExpression) = False Then
        ' ep1 was placed at the document start just above, and that is where the directive is
        ' inserted, as the first line of the file.
        sv.InsertLine(ep1, "using MultiLang;")
      End If
      sv.SaveConditional()
    End Using
  End Sub

  ''' <summary>
  ''' Removes the first "using MultiLang;" line found from the wrapper's start edit point. The
  ''' hidden-text option lets a directive inside a collapsed region be found as well.
  ''' </summary>
  Friend Sub RemoveUsingMultiLang(ByVal Pit As ProjectItem)
    Using sv As New TextViewWrapper(Pit, False)
      Dim ep1 As EditPoint = sv.StartEditPoint
      Dim ep2 As EditPoint = Nothing
      If ep1.FindPattern("^[ \t]*using[ \t]+MultiLang[ \t]*;", vsFindOptions.vsFindOptionsRegularExpression Or vsFindOptions.vsFindOptionsMatchInHiddenText, ep2) Then
        ' On success ep1 is at the start of the match and ep2 at its end. Both are moved so that
        ' the delete runs from the start of the directive's line to the start of the next line,
        ' which removes the line break too and leaves no blank line behind.
        ep1.StartOfLine()
        ep2.StartOfLine()
        ep2.LineDown(1)
        ep1.Delete(ep2)
      End If
      sv.SaveConditional()
    End Using
  End Sub

  ''' <summary>
  ''' Classifies a base class by its exact full name. C++ names are normalised from "::" to "."
  ''' first, so "System::Windows::Forms::Form" matches like the .NET form. WinForms Form gives Form.
  ''' WinForms UserControl and three other listed bases give Control. The ASP.NET page, user control
  ''' and master page get their own values. WPF and XAML windows, pages and user controls all give
  ''' Window, and any other name, including an empty one, gives NoneOfThem.
  ''' </summary>
  Friend Function UiType(ByVal FullName As String) As enumFormOrControl
    ' In VB9 this call to string.Replace() will bomb, if Option Compare is enabled,  FullName is known to be
    ' sometimes an empty string as well as the string all four control types.
    FullName = Replace(FullName, "::", ".")
    ' Only exact names match, so a class that derives from one of these types gives NoneOfThem
    ' here. AnyBasesFormOrControl handles deeper derivation by calling this again for each level
    ' up the hierarchy until a name matches.
    If FullName = "System.Windows.Forms.Form" Then
      UiType = enumFormOrControl.Form
    ElseIf FullName = "System.Windows.Forms.UserControl" Then
      UiType = enumFormOrControl.Control
    ElseIf FullName = "Microsoft.Office.Tools.Ribbon.OfficeRibbon" Then
      UiType = enumFormOrControl.Control
    ElseIf FullName = "AddinExpress.MSO.ADXAddinModule" Then
      UiType = enumFormOrControl.Control
    ElseIf FullName = "System.Web.UI.Page" Then
      UiType = enumFormOrControl.WebPage
    ElseIf FullName = "System.Web.UI.UserControl" Then
      UiType = enumFormOrControl.WebControl
    ElseIf FullName = "System.Web.UI.MasterPage" Then
      UiType = enumFormOrControl.MasterPage
    ElseIf FullName = "Prodige.Drawing.Picture" Then
      UiType = enumFormOrControl.ProdigeDrawingPicture
    ElseIf FullName = "DevExpress.XtraReports.UI.XtraReport" Then
      UiType = enumFormOrControl.Control
    ElseIf FullName = "System.Windows.Window" Then
      UiType = enumFormOrControl.Window
    ElseIf FullName = "System.Windows.Controls.UserControl" Then
      UiType = enumFormOrControl.Window
    ElseIf FullName = "Windows.UI.Xaml.Controls.Page" Then
      UiType = enumFormOrControl.Window
    ElseIf FullName = "Windows.UI.Xaml.Controls.UserControl" Then
      UiType = enumFormOrControl.Window
    Else
      UiType = enumFormOrControl.NoneOfThem
    End If
  End Function

  ''' <summary>
  ''' Walks up a class's chain of first base classes until UiType recognises one, and returns that
  ''' classification. BaseClassName receives the first non-empty base name the walk reads. The walk
  ''' stops when a class has no code model location or no bases, or when its first base is neither a
  ''' class nor a C++ base that resolves to a class. In each of those cases the result is
  ''' NoneOfThem.
  ''' </summary>
  Friend Function AnyBasesFormOrControl(ByVal cc As CodeClass, ByRef BaseClassName As String) As enumFormOrControl
    Dim Depth As Integer = 0
    Dim ClassDirectlyImplements As Boolean = False
    Dim Name As String = ""
    AnyBasesFormOrControl = enumFormOrControl.NoneOfThem
    BaseClassName = ""
    ' The loop ends as soon as a kind is found, or when cc becomes Nothing, which happens when a
    ' C++ base's class does not cast to CodeClass.
    Do Until (AnyBasesFormOrControl <> enumFormOrControl.NoneOfThem) OrElse (cc Is Nothing)
      If cc.InfoLocation = vsCMInfoLocation.vsCMInfoLocationNone Then
        Exit Do
      ElseIf CodeElementsCount(cc.Bases) = 0 Then
        Exit Do
      Else
        ' CodeElements collections are indexed from 1, so only the first listed base is followed
        ' at each level; for a C++ class with several bases, the others are not examined.
        Dim ce0 As CodeElement = cc.Bases.Item(1)
        If ce0 Is Nothing Then
          Exit Do
        Else
          Try
            ' Once any base on the way is found to be defined in the project, the flag stays set
            ' for the rest of the walk and drives the Derived promotion after the loop. If reading
            ' InfoLocation throws, the error is logged and the flag keeps its value.
            If (ce0.InfoLocation = vsCMInfoLocation.vsCMInfoLocationProject) Then
              ClassDirectlyImplements = True
            End If
          Catch ex As Exception
            Log("Error reading InfoLocation in modCodeModel.AnyBasesFormOrControl()")
          End Try
          Try
            ' If FullName throws, Name is cleared so this level is not classified. The class name
            ' and each of its files are logged, and the walk still moves on to this base's own
            ' bases below.
            Name = ce0.FullName
          Catch ex As Exception
            Name = ""
            Log("Error reading BaseClassName in modCodeModel.AnyBasesFormOrControl()")
            Log("Class={0}", cc.FullName)
            For fc As Integer = 0 To cc.ProjectItem.FileCount - 1
              Log("ProjectItem={0}", cc.ProjectItem.FileNames(CShort(fc)))
            Next
          End Try
          If Name.Length > 0 Then
            ' BaseClassName is filled only once. For Form1 : NS.MyBase : Form it keeps
            ' "NS.MyBase", while the returned kind comes from Form, found one level higher.
            If BaseClassName.Length = 0 Then
              BaseClassName = Name
            End If
            AnyBasesFormOrControl = UiType(Name)
          End If
          If AnyBasesFormOrControl = enumFormOrControl.NoneOfThem Then
            ' Moving cc to the base makes the next pass read that base's own first base. VB and C#
            ' bases arrive as CodeClass. C++ bases arrive as VCCodeBase and are followed through
            ' their Class property.
            If ce0.Kind = vsCMElement.vsCMElementClass Then
              cc = DirectCast(ce0, CodeClass)
            ElseIf ce0.Kind = vsCMElement.vsCMElementVCBase Then
              Dim caaf As VCCodeBase
              caaf = TryCast(ce0, VCCodeBase)
              If caaf Is Nothing Then
                Exit Do
              ElseIf caaf.Class Is Nothing Then
                Exit Do
              ElseIf caaf.Class.Kind = vsCMElement.vsCMElementClass Then
                cc = TryCast(caaf.Class, CodeClass)
              Else
                Exit Do
              End If
            Else
              Exit Do
            End If
          End If
          Depth += 1
        End If
      End If
    Loop
    ' Worked example: Form1 inherits NS.BaseForm, which is defined in this project and inherits
    ' System.Windows.Forms.Form. Pass 1 sets the flag and moves to BaseForm, pass 2 matches Form,
    ' and the result becomes DerivedForm. If Form1 inherited Form directly, only an external base
    ' would be seen and the result would stay Form. The other kinds are never promoted.
    If AnyBasesFormOrControl <> enumFormOrControl.NoneOfThem Then
      If ClassDirectlyImplements Then
        If AnyBasesFormOrControl = enumFormOrControl.Form Then
          AnyBasesFormOrControl = enumFormOrControl.DerivedForm
        ElseIf AnyBasesFormOrControl = enumFormOrControl.Control Then
          AnyBasesFormOrControl = enumFormOrControl.DerivedControl
        End If
      End If
    End If
  End Function

  ''' <summary>
  ''' Only class elements that cast to CodeClass are examined through AnyBasesFormOrControl. Any
  ''' other element kind returns NoneOfThem and clears BaseClassName.
  ''' </summary>
  Friend Function CodeElementFormOrControl(ByVal ce As CodeElement, _
                                         ByRef BaseClassName As String) As enumFormOrControl
    If ce.Kind = vsCMElement.vsCMElementClass Then
      Dim cc As CodeClass = TryCast(ce, CodeClass)
      If cc Is Nothing Then
        CodeElementFormOrControl = enumFormOrControl.NoneOfThem
      Else
        CodeElementFormOrControl = AnyBasesFormOrControl(cc, BaseClassName)
      End If
    Else
      CodeElementFormOrControl = enumFormOrControl.NoneOfThem
      BaseClassName = ""
    End If
  End Function

  ''' <summary>
  ''' Returns True when Pattern is found after the element's start point and the match ends before
  ''' the element's end point. The search itself runs forward with no bound, so a first match that
  ''' lies beyond the element is found but then rejected by the LessThan test. Callers use this to
  ''' ask whether a statement already exists inside one method.
  ''' </summary>
  Friend Function FindPattern(ByVal cel As CodeElement, _
                            ByVal Pattern As String, _
                            ByVal FindOptions As vsFindOptions _
                            ) As Boolean
    FindPattern = False
    Dim ep1 As EditPoint = cel.StartPoint.CreateEditPoint
    Dim ep2 As EditPoint = Nothing
    Dim b As Boolean = ep1.FindPattern(Pattern, FindOptions, ep2)
    If b AndAlso ep2.LessThan(cel.EndPoint) Then
      FindPattern = True
    End If
  End Function


  ''' <summary>
  ''' Regenerates the ml_UpdateControls method in the designer class of a form or control. An
  ''' existing method is deleted and rewritten in the same place with the same indentation;
  ''' otherwise a new method is appended just before the class's closing line. The body has at most
  ''' one statement per enabled node of the control's tree, and its form depends on the language and
  ''' on the effective update mode computed below. Nothing is written unless both DesignerClass and
  ''' the user code project item are present, and the text is saved at the end.
  ''' </summary>
  Friend Sub AddMlUpdateControlsProjectItemEx(ByVal ViewWrapper As TextViewWrapper, _
                                              ByVal foc As clsFormOrControl, _
                                              ByVal DesignerClass As CodeElement)
    Dim ep1 As EditPoint
    ' Captures a line's leading whitespace, which becomes the base indent of every generated line.
    ' Example: a closing line "    End Class" gives "    ", which is widened to six spaces when
    ' the method is appended.
    Dim blankregex As New Regex("^\s*")
    Dim blank As String
    Dim funcel As CodeElement
    Dim code As String
    Dim UpdateControlsMode As clsAddInSettings.enumUpdateControlsMode
    Dim Pit As ProjectItem = foc.UserCodePit
    Dim InternalPath As String = foc.InternalName
    Dim m As Match
    Dim Pro As clsProject = foc.MLProject
    UpdateControlsMode = AddInSettings.UpdateControlsMode

    ' The mode setting is overridden per project. Web and alternative-support projects always use
    ' ExplicitGlobal. WPF projects use ExplicitGlobal when WpfSupportMode is GlobalResources.
    ' Other WPF support modes keep the setting, except that ImplicitLocal is turned into
    ' ExplicitLocal.
    If Pro.WebProject Then
      UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitGlobal
    ElseIf Pro.WPFProject Then
      Select Case AddInSettings.WpfSupportMode
        Case clsAddInSettings.enumWpfSupportMode.GlobalResources
          UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitGlobal
        Case Else
          If UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ImplicitLocal Then
            UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitLocal
          End If
      End Select
    ElseIf Pro.AlternativeSupport Then
      UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitGlobal
    End If

    ' The dirty flag is cleared before any check, so it ends up False even when nothing is
    ' generated because DesignerClass or Pit is missing.
    foc.MlUpdateControlsDirty = False

    If (DesignerClass IsNot Nothing) AndAlso (Pit IsNot Nothing) Then

      ' In the dev environment, the information location on the design code class is set correctly. It
      ' should be. That's where VisualStudio put the code. We get the FullName though from the
      ' compiler info stored in VCP.dll has the information location of the designer code being project
      ' even though it is inside this project's output assembly.

      Dim ClassName As String = Nothing
      If TypeOf DesignerClass Is CodeClass Then
        Dim ccc As CodeClass = DirectCast(DesignerClass, CodeClass)
        ClassName = ccc.Name
      ElseIf TypeOf DesignerClass Is VCCodeClass Then
        Dim vccc As VCCodeClass = DirectCast(DesignerClass, VCCodeClass)
        ClassName = vccc.Name
      End If

      ' FindMemberFunction only looks at direct, non-shared members and compares names
      ' case-insensitively, so a method spelled "ML_UpdateControls" would also be replaced.
      funcel = FindMemberFunction(DesignerClass, "ml_UpdateControls")
      If funcel IsNot Nothing Then

        '  We need now to remove the entire function from and including the current ml_UpdateControls()  

        ep1 = funcel.StartPoint.CreateEditPoint
        ep1.StartOfLine()
        code = ep1.GetText(ep1.LineLength)
        m = blankregex.Match(code)
        blank = m.Value
        Dim ep2 As EditPoint = funcel.EndPoint.CreateEditPoint
        ep2.StartOfLine()
        ep2.LineDown(1)
        ViewWrapper.Delete(ep1, ep2)

      Else

        ' Set ep1 to the start of the last line of the class.

        ep1 = DesignerClass.EndPoint.CreateEditPoint
        ' Nothing is deleted in this branch. Lines inserted at the start of the closing line push
        ' that line down, so the new method ends up inside the class, just above its end.
        ep1.StartOfLine()
        code = ep1.GetText(ep1.LineLength)
        m = blankregex.Match(code)
        blank = m.Value & "  "

        If Pit.FileCodeModel.Language = "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" Then

          ' C++ doesn't accept "private:" where "public:" etc. haven't already been seen inside the class.
          ViewWrapper.InsertLine(ep1, blank & "private:")

        End If

      End If

      ' Write the function header.
      Select Case Pit.FileCodeModel.Language

        Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
          ' For Windows Store apps, a plain private method is written whatever the class derives
          ' from. Otherwise a derived class gets an override whose first statement calls the base
          ' version, so the base class's assignments run before this class's own. A non-derived
          ' class gets a new overridable method.
          If Pro.WindowsStoreApp Then
            '  Windows stores apps uses XAML and XAML uses .NET with no
            '  object model, and the funky ml_UpdateControls used in 
            '  C# and VB-WinForms applications does not even compile. 
            ViewWrapper.InsertLine(ep1, blank & "Private Sub ml_UpdateControls()")
          ElseIf foc.DerivedClass Then
            '  Generate the override for UserControls and Forms where a designer is present.
            ViewWrapper.InsertLine(ep1, blank & "Protected Overrides Sub ml_UpdateControls()")
            ViewWrapper.InsertLine(ep1, blank & "  MyBase.ml_UpdateControls()")
          Else
            '  Generate a new virtual function.
            ViewWrapper.InsertLine(ep1, blank & "Protected Overridable Sub ml_UpdateControls()")
          End If

        Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}" 'C#

          ' The using directive is checked through a separate TextViewWrapper on the same item,
          ' before any of this method's text is written.
          If Pro.UseMlString Then CheckForUsingMultiLang(Pit)

          If Pro.WindowsStoreApp Then
            '  Windows stores apps uses XAML and XAML uses .NET with no object 
            '  model, and the funky ml_UpdateControls used in  C# and VB-WinForms
            '  applications does not even compile. 
            ViewWrapper.InsertLine(ep1, blank & "private void ml_UpdateControls()")
            ViewWrapper.InsertLine(ep1, blank & "{")
          ElseIf foc.DerivedClass Then
            '  Generate the override for UserControls and Forms where a designer is present.
            ViewWrapper.InsertLine(ep1, blank & "protected override void ml_UpdateControls()")
            ViewWrapper.InsertLine(ep1, blank & "{")
            ViewWrapper.InsertLine(ep1, blank & "  base.ml_UpdateControls() ;")
          Else
            '  Generate a new virtual function.
            ViewWrapper.InsertLine(ep1, blank & "protected virtual void ml_UpdateControls()")
            ViewWrapper.InsertLine(ep1, blank & "{")
          End If

        Case "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C++

          ' C++ derived classes cannot (well, shouldn't in practice!) define the same function names as
          ' declared in base classes. Therefore the change from VB: Protected Overridable Sub and C#:  protected 
          ' virtual void to C++: void. C++ member functions are of course public by default.

          ViewWrapper.InsertLine(ep1, blank & "void ml_UpdateControls()")
          ViewWrapper.InsertLine(ep1, blank & "{")

      End Select

      ' Only the two local modes need the ComponentResourceManager named resources, because the
      ' statements generated for them refer to it by that name. The type argument is the item's
      ' internal name without its extension, e.g. "Form1.cs" gives typeof(Form1), so the generated
      ' code expects a class of that name.
      Select Case UpdateControlsMode

        Case clsAddInSettings.enumUpdateControlsMode.ExplicitLocal, _
             clsAddInSettings.enumUpdateControlsMode.ImplicitLocal

          ' Create the local variable for the controls's resources.
          Dim ClassBaseName As String = IO.Path.GetFileNameWithoutExtension(foc.InternalName)
          Select Case Pit.FileCodeModel.Language
            Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
              ViewWrapper.InsertLine(ep1, blank & "  Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(" & ClassBaseName & "))")
            Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}" 'C#
              ViewWrapper.InsertLine(ep1, blank & "  System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager ( typeof ( " & ClassBaseName & " ) );")
            Case "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C++
              ViewWrapper.InsertLine(ep1, blank & "  System::ComponentModel::ComponentResourceManager^  resources = (gcnew System::ComponentModel::ComponentResourceManager(" & ClassBaseName & "::typeid));")
          End Select
      End Select

      ' The project's controls tree is searched by the item's internal path. When no node is
      ' found, the method still gets its header, any resource declaration and its closing line,
      ' but no statements.
      Dim ControlNode As clsLanguageGridRow = FindComponentNodeInControlsTree(Pro, InternalPath)
      If ControlNode IsNot Nothing Then

        Dim alreadyresourcenames As New [Set](Of String)
        ' In ImplicitLocal mode several nodes that share a control prefix produce a single
        ' ApplyResources call between them; alreadyresourcenames tracks the prefixes already
        ' written.
        Dim nodes As List(Of clsLanguageGridRow) = GetEnabledNodes(ControlNode)

        For Each NL As clsLanguageGridRow In nodes
          Dim nt As enumNodeType = NL.NodeType
          ' Only the first line of the node's original text is used, so the string literal written
          ' below stays on one generated line. CRLF is cut first, then a lone CR, then a lone LF,
          ' so "OK\r\nCancel", "OK\rCancel" and "OK\nCancel" all become "OK".
          Dim LineText As String = NL.OriginalText
          Dim L As Integer = LineText.IndexOf(vbCrLf)
          If L <> -1 Then
            LineText = LineText.Substring(0, L)
          End If
          L = LineText.IndexOf(Chr(13))
          If L <> -1 Then
            LineText = LineText.Substring(0, L)
          End If
          L = LineText.IndexOf(Chr(10))
          If L <> -1 Then
            LineText = LineText.Substring(0, L)
          End If

          ' Web items set the InnerHtml of the element named by the node's tag id attribute to an
          ' ml_string lookup, passing the string id and the escaped text.
          If Pro.WebProject Then

            Dim codeobj As HtmlStringInfo = DirectCast(NL.AssociatedObject, HtmlStringInfo)
            Select Case Pit.FileCodeModel.Language
              Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
                ' VB string literals escape a quote by doubling it, so Say "Hi" becomes Say
                ' ""Hi"". Backslashes need no escaping in VB.
                Dim tmp As String = Replace(LineText, """", """""")
                ViewWrapper.InsertLine(ep1, blank & "  " & codeobj.TagIdAttribute & ".InnerHtml = ml_string ( " & NL.StringId & ", """ & tmp & """ )")
              Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}" 'C#
                ' Backslashes are doubled before quotes are escaped; in the opposite order, the
                ' backslash just added before each quote would be doubled too. Example: a"b\c
                ' becomes a\"b\\c.
                Dim tmp As String = Replace(LineText, "\", "\\")
                tmp = Replace(tmp, """", "\""")
                ViewWrapper.InsertLine(ep1, blank & "  " & codeobj.TagIdAttribute & ".InnerHtml = ml.ml_string ( " & NL.StringId & ", """ & tmp & """ ) ;")
              Case "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C++

                ' C++ uses the same escaping as C#, and writes -> for member access on the tag
                ' object.
                Dim tmp As String = Replace(LineText, "\", "\\")
                tmp = Replace(tmp, """", "\""")
                ViewWrapper.InsertLine(ep1, blank & "  " & codeobj.TagIdAttribute & "->InnerHtml = ML_STRING ( " & NL.StringId & ", """ & tmp & """ ) ;")
            End Select

          Else

            If Pro.WindowsStoreApp Then

              ' For Windows Store Apps, XAML controls come from the framework and do not accept
              ' factory properties. The code generated is "ControlName.Text = ml.GetString("path/to/string")",
              ' where the path includes the ControlName.

              Dim codeobj As ControlsNodeInfo = DirectCast(NL.AssociatedObject, ControlsNodeInfo)
              Dim ControlNodeInfo As String = codeobj.CompilerName
              Dim IdentifierPath As String = codeobj.ResourceName
              ' The compiler name is the assignment target, and the resource name's dots become
              ' slashes, so "button1.Content" is looked up as "button1/Content". C++ items get no
              ' statement in this branch, so their method body has no lines for these nodes.
              Select Case Pit.FileCodeModel.Language
                Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
                  IdentifierPath = IdentifierPath.Replace("."c, "/"c)
                  Dim tmp As String = "ml.GetString(""" & IdentifierPath & """)"
                  ViewWrapper.InsertLine(ep1, blank & "  " & ControlNodeInfo & " = " & tmp)
                Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}" 'C#
                  IdentifierPath = IdentifierPath.Replace("."c, "/"c)
                  Dim tmp As String = "ml.GetString(""" & IdentifierPath & """)"
                  ViewWrapper.InsertLine(ep1, blank & "  " & ControlNodeInfo & " = " & tmp & " ;")
                Case "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C++
              End Select

            Else

              ' CompilerName is either the assignment target or, for extended properties, a whole
              ' statement with a "?" placeholder. ResourceName is the key used by the local
              ' resource modes.
              Dim codeobj As ControlsNodeInfo = DirectCast(NL.AssociatedObject, ControlsNodeInfo)
              Dim Compiler As String = codeobj.CompilerName
              Select Case Pit.FileCodeModel.Language
                Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
                  ' "$this" stands for the root component and is rewritten as Me in VB, and as
                  ' this in C# and C++.
                  Compiler = Replace(Compiler, "$this", "Me")
                  Dim tmp As String = Replace(LineText, """", """""")
                  Dim Compile As String
                  ' ExplicitGlobal reads strings by id. With named resources it uses a member of
                  ' the generated class, e.g. ml_resources.MultiLang._42 for id 42; otherwise it
                  ' calls ml_string with the id and the escaped text. Both local modes read the
                  ' resource key from the local manager instead.
                  If UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitGlobal Then
                    If Pro.UseNamedResources Then
                      Compile = String.Format("ml_resources.MultiLang._{0}", NL.StringId)
                    Else
                      Compile = "ml_string ( " & NL.StringId & ", """ & tmp & """ )"
                    End If
                  Else
                    Compile = "resources.GetString(""" & codeobj.ResourceName & """)"
                  End If
                  ' An extended-property statement already names its setter, so the value
                  ' expression replaces "?" and the statement is written as it is. Example: with
                  ' Compile equal to ml_string ( 7, "Hi" ), the text "X(?)" becomes "X(ml_string (
                  ' 7, "Hi" ))".
                  If nt = enumNodeType.ntExtendedProperty Then
                    Compiler = Compiler.Replace("?", Compile)
                    ViewWrapper.InsertLine(ep1, blank & "  " & Compiler)
                  ElseIf UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ImplicitLocal Then
                    ' ImplicitLocal writes one ApplyResources call per control instead of one
                    ' assignment per property. For "button1.Text" and "button1.Size", only the
                    ' first node writes resources.ApplyResources(Me.button1, "button1"), and
                    ' "$this.Text" writes ApplyResources(Me, "$this"). Web, alternative-support
                    ' and WPF projects never reach this branch, because the mode was changed
                    ' above.
                    Dim pre As String = codeobj.ResourceName.Split(DelimiterDot)(0)
                    If Not alreadyresourcenames.Contains(pre) Then
                      alreadyresourcenames.Add(pre)
                      If pre = "$this" Then
                        ViewWrapper.InsertLine(ep1, blank & "  resources.ApplyResources(Me, ""$this"")")
                      Else
                        ViewWrapper.InsertLine(ep1, blank & "  resources.ApplyResources(Me." & pre & ", """ & pre & """)")
                      End If
                    End If
                  Else
                    ' Plain assignment of the value expression to the target, e.g. Me.button1.Text
                    ' = resources.GetString("button1.Text").
                    ViewWrapper.InsertLine(ep1, blank & "  " & Compiler & " = " & Compile)
                  End If
                Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}" 'C#
                  Compiler = Replace(Compiler, "$this", "this")
                  ' Same C# escaping as in the web branch: backslashes are doubled first, then
                  ' quotes are prefixed with a backslash.
                  Dim tmp As String = Replace(LineText, "\", "\\")
                  tmp = Replace(tmp, """", "\""")
                  Dim Compile As String
                  If UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitGlobal Then
                    If Pro.UseNamedResources Then
                      Compile = String.Format("ml_resources.MultiLang._{0}", NL.StringId)
                    Else
                      Compile = "ml.ml_string ( " & NL.StringId & ", """ & tmp & """ )"
                    End If
                  Else
                    Compile = "resources.GetString(""" & codeobj.ResourceName & """)"
                  End If
                  If nt = enumNodeType.ntExtendedProperty Then
                    Compiler = Compiler.Replace("?", Compile)
                    ViewWrapper.InsertLine(ep1, blank & "  " & Compiler & " ;")
                  ElseIf UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ImplicitLocal Then
                    Dim pre As String = codeobj.ResourceName.Split(DelimiterDot)(0)
                    If Not alreadyresourcenames.Contains(pre) Then
                      alreadyresourcenames.Add(pre)
                      If pre = "$this" Then
                        ViewWrapper.InsertLine(ep1, blank & "  resources.ApplyResources(this, ""$this"") ;")
                      Else
                        ViewWrapper.InsertLine(ep1, blank & "  resources.ApplyResources(this." & pre & ", """ & pre & """) ;")
                      End If
                    End If
                  Else
                    ViewWrapper.InsertLine(ep1, blank & "  " & Compiler & " = " & Compile & " ;")
                  End If
                Case "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C++
                  Compiler = Replace(Compiler, "$this", "this")
                  ' Every dot becomes ->, so "this.button1.Text" becomes "this->button1->Text".
                  ' This applies to any dots in an extended-property statement as well.
                  Compiler = Replace(Compiler, ".", "->")
                  Dim tmp As String = Replace(LineText, "\", "\\")
                  tmp = Replace(tmp, """", "\""")
                  Dim Compile As String
                  ' C++ ExplicitGlobal always uses ML_STRING; the named-resources setting is not
                  ' consulted for C++ items.
                  If UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ExplicitGlobal Then
                    Compile = "ML_STRING ( " & NL.StringId & ", """ & tmp & """ )"
                  Else
                    ' In C++ the resource key is written as a wide string literal with the L
                    ' prefix.
                    Compile = "resources->GetString(L""" & codeobj.ResourceName & """)"
                  End If
                  If nt = enumNodeType.ntExtendedProperty Then
                    Compiler = Compiler.Replace("?", Compile)
                    ViewWrapper.InsertLine(ep1, blank & "  " & Compiler & " ;")
                  ElseIf UpdateControlsMode = clsAddInSettings.enumUpdateControlsMode.ImplicitLocal Then
                    ' C++ follows the same one-call-per-prefix rule as VB and C#, reaching the
                    ' control through this->.
                    Dim pre As String = codeobj.ResourceName.Split(DelimiterDot)(0)
                    If Not alreadyresourcenames.Contains(pre) Then
                      alreadyresourcenames.Add(pre)
                      If pre = "$this" Then
                        ViewWrapper.InsertLine(ep1, blank & "  resources->ApplyResources(this, ""$this"") ;")
                      Else
                        ViewWrapper.InsertLine(ep1, blank & "  resources->ApplyResources(this->" & pre & ", L""" & pre & """) ;")
                      End If
                    End If
                  Else
                    ViewWrapper.InsertLine(ep1, blank & "  " & Compiler & " = " & Compile & " ;")
                  End If
              End Select
            End If
          End If
        Next

      End If

      ' Closes the method in the same language as the header written above.
      Select Case Pit.FileCodeModel.Language
        Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
          ViewWrapper.InsertLine(ep1, blank & "End Sub")
        Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}" 'C#
          ViewWrapper.InsertLine(ep1, blank & "}")
        Case "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C++
          ViewWrapper.InsertLine(ep1, blank & "}")
      End Select

      ' The whole regenerated method is saved through the wrapper in a single save.
      ViewWrapper.Save()

    End If
  End Sub

  ''' <summary>
  ''' Ensures that the class's entry method calls ml_UpdateControls. That method is Page_Load for
  ''' web items, New in VB, and the constructor in C# and C++. If the method is missing, a new one
  ''' containing the call is appended before the class's closing line. If it already has a line
  ''' starting with ml_UpdateControls, nothing changes; otherwise the call is inserted after
  ''' InitializeComponent or, without that, at the top of the body. StatusText receives a localized
  ''' message, and StatusBool is True whenever the call ends up present.
  ''' </summary>
  Public Sub AddCallToUpdateControlsProjectItem(ByVal ViewWrapper As TextViewWrapper, _
                                                ByVal Pit As ProjectItem, _
                                                ByVal ClassEl As CodeElement, _
                                                ByRef StatusText As String, _
                                                ByRef StatusBool As Boolean)

    ' Make used of the following temporary class members for the class.
    ' Initialise to Nothing to keep VB9 happy:

    Dim FuncEl As CodeElement = Nothing
    Dim ep1 As EditPoint = Nothing
    Dim blank As String = Nothing
    Dim Unsupported As Boolean = False
    Dim BlankRegex As New Regex("^\s*")

    ' Outputs are reset first, so a Nothing ClassEl returns an empty message with False.
    StatusText = ""
    StatusBool = False

    If ClassEl IsNot Nothing Then
      ' Web items are detected before the language is checked, so a web item in any language looks
      ' for Page_Load.
      If InWebProject(Pit) Then
        ' Check if we already have a Page_Load().
        FuncEl = FindMemberFunction(ClassEl, "Page_Load")
      Else
        ' Detect the language of the file's code model.
        Dim ProjCodeModelLanguage As String = Pit.FileCodeModel.Language
        Select Case ProjCodeModelLanguage

          Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
            ' Check if we already have a New() method.
            FuncEl = FindMemberFunction(ClassEl, "New")

          Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}", _
               "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C#/C++
            ' Check if we already have a Type_Name() Constructor.
            FuncEl = FindMemberFunction(ClassEl, ClassEl.Name)

          Case Else
            ' Any other language is reported as not supported, and nothing is written to the file.
            Unsupported = True
        End Select
      End If

      If Unsupported Then
        StatusText = MLString.ml_string(841, "Not supported for this project type")
        StatusBool = False
      ElseIf FuncEl Is Nothing Then
        ' We don't have a New() method which should be editted.
        ' First find the last line in the Class Code Element
        ep1 = ClassEl.EndPoint.CreateEditPoint
        ep1.StartOfLine()
        Dim Code As String = ep1.GetText(ep1.LineLength)
        Dim Match As Match = BlankRegex.Match(Code)
        blank = Match.Value & "  "
        If InWebProject(Pit) Then
          ' Add the Page_Load method

          Select Case Pit.FileCodeModel.Language
            Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
              Dim sb As New System.Text.StringBuilder
              sb.AppendLine()
              sb.AppendLine(blank & "Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load")
              sb.AppendLine(blank & "  ml_UpdateControls()")
              sb.AppendLine(blank & "End Sub")
              ViewWrapper.Insert(ep1, sb.ToString)
              StatusText = MLString.ml_string(842, "Page_Load() Added")
            Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}", _
                 "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C#/C++
              Dim sb As New System.Text.StringBuilder
              sb.AppendLine()
              sb.AppendLine(blank & "protected void Page_Load(object sender, EventArgs e)")
              sb.AppendLine(blank & "{")
              sb.AppendLine(blank & "  ml_UpdateControls() ;")
              sb.AppendLine(blank & "}")
              ViewWrapper.Insert(ep1, sb.ToString)
              StatusText = MLString.ml_string(842, "Page_Load() Added")
          End Select
        Else
          Select Case Pit.FileCodeModel.Language

            Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
              Dim sb As New System.Text.StringBuilder
              sb.AppendLine()
              sb.AppendLine(blank & "Public Sub New")
              sb.AppendLine(blank & "  InitializeComponent()")
              sb.AppendLine(blank & "  ml_UpdateControls()")
              sb.AppendLine(blank & "End Sub")
              ViewWrapper.Insert(ep1, sb.ToString)
              StatusText = MLString.ml_string(843, "New() Added")

            Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}", _
                 "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C#/C++

              Dim sb As New System.Text.StringBuilder
              sb.AppendLine()
              sb.AppendLine(blank & "public " & ClassEl.Name & "()")
              sb.AppendLine(blank & "{")
              sb.AppendLine(blank & "  InitializeComponent() ;")
              sb.AppendLine(blank & "  ml_UpdateControls() ;")
              sb.AppendLine(blank & "}")
              ViewWrapper.Insert(ep1, sb.ToString)
              StatusText = MLString.ml_string(844, "Constructor added")
          End Select
        End If
        ' Reached after either kind of generated method, so success is reported as soon as the
        ' method has been written and saved.
        StatusBool = True
        ViewWrapper.Save()
      Else
        ' Check if there is a call to ml_UpdateControls() in the FuncEl.
        If FindPattern(FuncEl, "^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression) Then
          StatusText = MLString.ml_string(845, "Already present")
          StatusBool = True
        Else
          Dim ep2 As EditPoint = Nothing
          Dim b As Boolean = False
          ep1 = FuncEl.StartPoint.CreateEditPoint
          ' The pattern accepts an InitializeComponent call with or without a leading Call. On
          ' success ep1 is at the start of that line, its indentation is reused, and LineDown puts
          ' the new call on the following line. The LessThan test rejects a match found past this
          ' method, e.g. in a later method.
          b = ep1.FindPattern("^(([ \t]*)|([ \t]*Call[ \t]+))InitializeComponent", vsFindOptions.vsFindOptionsRegularExpression, ep2)
          If b AndAlso ep2.LessThan(FuncEl.EndPoint) Then
            Dim code As String = ep1.GetText(ep1.LineLength)
            Dim m As Match = BlankRegex.Match(code)
            blank = m.Value
            ep1.LineDown(1)
          Else
            ' Without InitializeComponent, the call becomes the first statement of the body,
            ' indented two spaces deeper than the declaration.
            GetEditPointAtStartOfFunction(ViewWrapper, FuncEl, Pit.FileCodeModel.Language, ep1, blank)
          End If

          ' ep1 is at the location we can put our call to ml_UpdateControls().
          Select Case Pit.FileCodeModel.Language
            Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
              ViewWrapper.InsertLine(ep1, blank & "ml_UpdateControls()")
            Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}", _
                 "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C#/C++
              ViewWrapper.InsertLine(ep1, blank & "ml_UpdateControls() ;")
          End Select

          ViewWrapper.Save()
          StatusText = MLString.ml_string(846, "Added")
          StatusBool = True
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Removes the first line starting with ml_UpdateControls from the class's entry method. Web
  ''' items use Page_Load as in AddCallToUpdateControlsProjectItem. Other items choose the method by
  ''' the project kind GUID rather than by the file's language, and a project kind not listed finds
  ''' no method and reports "Not found".
  ''' </summary>
  Public Sub RemoveCallToUpdateControlsProjectItem(ByVal ViewWrapper As TextViewWrapper, _
                                                   ByVal ClassEl As CodeElement, _
                                                   ByRef StatusText As String, _
                                                   ByRef StatusBool As Boolean)


    ' NOTE: If Option Strict=Off, FuncEl is silently implicitly initialised to Nothing.
    ' In which case this Dim statement is for documentation purposes only.
    ' In VB9, now with Option Strict=On, FuncEl could be not initialised. By explictly initilaising
    ' it to nothing here, we supress this VB9 compiler warning.
    Dim FuncEl As CodeElement = Nothing

    StatusText = ""
    StatusBool = False


    If ClassEl IsNot Nothing Then
      If InWebProject(ViewWrapper.ProjectItem) Then
        ' Check if we already have a Page_Load().
        FuncEl = FindMemberFunction(ClassEl, "Page_Load")
      Else
        ' Detect the type of the project we are in.
        Dim ProjTypeUUID As String = ProjectKind(ViewWrapper.ProjectItem)
        ' Apart from the website kind, two project kind GUIDs look for New and two look for the
        ' constructor named after the class.
        Select Case ProjTypeUUID

          Case "{E24C65DC-7377-472B-9ABA-BC803B73C61A}" 'Website
            FuncEl = FindMemberFunction(ClassEl, "Page_Load")


          Case "{F184B08F-C81C-45F6-A57F-5ABD9991F28F}", _
               "{CB4CE8C6-1BDB-4DC7-A4D3-65A1999772F8}"
            FuncEl = FindMemberFunction(ClassEl, "New")

          Case "{FAE04EC0-301F-11D3-BF4B-00C04F79EFBC}", _
               "{20D4826A-C6FA-45DB-90F4-C717570B9F32}"
            FuncEl = FindMemberFunction(ClassEl, ClassEl.Name)
        End Select
      End If

      Dim FuncElLinesFound As Boolean = False
      Dim ep1 As EditPoint = Nothing
      Dim b As Boolean = False
      If FuncEl IsNot Nothing Then
        Dim ep2 As EditPoint = FuncEl.StartPoint.CreateEditPoint
        ' Here ep2 is the search start and ep1 receives the match end. ep1 is moved back to its
        ' line start, and the delete runs to the start of the next line, removing the whole call
        ' line with its line break. Only the first such line in the method is removed.
        b = ep2.FindPattern("^[ \t]*ml_UpdateControls", vsFindOptions.vsFindOptionsRegularExpression, ep1)
        If b AndAlso ep1.LessThan(FuncEl.EndPoint) Then
          FuncElLinesFound = True
        End If
      End If
      If FuncElLinesFound Then
        ep1.StartOfLine()
        Dim ep2 As EditPoint = ep1.CreateEditPoint
        ep2.LineDown(1)
        ViewWrapper.Delete(ep1, ep2)
        StatusText = MLString.ml_string(798, "Removed")
        StatusBool = True
      Else
        StatusText = MLString.ml_string(847, "Not found")
        StatusBool = False
      End If
    End If
  End Sub

  ''' <summary>
  ''' Lists the extensions whose items are treated as having a file code model.
  ''' CreateFunctionNameMap and GetAttributesMap return empty results for any other extension.
  ''' </summary>
  Friend Function SupportsFileCodeModel(ByVal Pit As ProjectItem) As Boolean
    Dim Extension As String = DotExtension(Pit)
    Select Case Extension
      Case ".vb", ".cs", ".h", ".c", ".hpp", ".cpp"
        SupportsFileCodeModel = True
      Case Else
        SupportsFileCodeModel = False
    End Select
  End Function

  ''' <summary>
  ''' Saves through the open document when there is one, and through the project item otherwise.
  ''' </summary>
  Friend Sub SaveProjectItem(ByVal Pit As ProjectItem)
    If Pit.Document IsNot Nothing Then
      Pit.Document.Save("")
    Else
      Pit.Save("")
    End If
  End Sub

  ''' <summary>
  ''' True when the designer's root is a WinForms form or user control, an ASP.NET page or user
  ''' control, or one of two further listed types. TypeOf on a Nothing root is False, so a Nothing
  ''' root reaches the explicit check before its type name is read. The final comparisons use the
  ''' runtime type's full name string, so they match by name rather than by the referenced type.
  ''' </summary>
  Friend Function RootIsFormControlWebPage(ByVal Host As IDesignerHost) As Boolean
    If TypeOf Host.RootComponent Is System.Windows.Forms.Form Then
      RootIsFormControlWebPage = True
    ElseIf TypeOf Host.RootComponent Is System.Windows.Forms.UserControl Then
      RootIsFormControlWebPage = True
    ElseIf TypeOf Host.RootComponent Is System.Web.UI.Page Then
      RootIsFormControlWebPage = True
    ElseIf TypeOf Host.RootComponent Is System.Web.UI.UserControl Then
      RootIsFormControlWebPage = True
    ElseIf TypeOf Host.RootComponent Is Prodige.Drawing.Picture Then
      RootIsFormControlWebPage = True
    Else
      If Host.RootComponent Is Nothing Then
        RootIsFormControlWebPage = False
      Else
        Dim s As String = Host.RootComponent.GetType.ToString
        If s = "Prodige.Drawing.Picture" Then
          RootIsFormControlWebPage = True
        ElseIf s = "DevExpress.XtraReports.UI.XtraReport" Then
          RootIsFormControlWebPage = True
        Else
          RootIsFormControlWebPage = False
        End If
      End If
    End If
  End Function

  Friend Sub GetEditPointAtStartOfFunction(ByVal ViewWrapper As TextViewWrapper, _
                                           ByVal FuncEl As CodeElement, _
                                           ByVal LanguageUUID As String, _
                                           ByRef epInsert As EditPoint, _
                                           ByRef IndentString As String)
    'This Function assumes you want to insert code at the beginning of a function, and makes sure that it
    'creates an editpoint that's just below the end of the function declaration. Notice that this is more
    'complicated than just getting element.startpoint, because with Partial methods (VB) and in C++, method
    'declaration and definition might be separated, and any attributes attached to the method will be
    'found before the start of the method.
    '
    'Arguments...
    '  ViewWrapper....Provides access to the FuncEl
    '  FuncEl.........The funccodeel who we want to get an EditPoint at the start of the function code for
    '  LanguageUUID...This is used in case the element doesn't support EndPoint (happens in C++). We need
    '                 to search for an opening brace to find the start of the function if EndPoint isn't
    '                 available.
    '  epInsert.......ByRef. Create an editpoint in the desired location and set epInsert to it.
    '  IndentString...Format: CodeIndentation & "  ". Returns a string containing the characters at the
    '                 start of the current line up to and including the first nonwhitespace character,
    '                 with extra spaces appended to then end. Good to use as IndentString in a call to
    '                 ViewWrapper.InsertLine()

    Dim blankregex As New Regex("^\s*")
    ' IndentString is fixed from the element's first line before the edit point moves, so inserted
    ' code is indented two spaces deeper than that line.
    epInsert = FuncEl.StartPoint.CreateEditPoint
    epInsert.StartOfLine()
    Dim cstrStartLine As String = epInsert.GetText(epInsert.LineLength)
    Dim m As Match = blankregex.Match(cstrStartLine)
    IndentString = m.Value & "  "
    Select Case LanguageUUID
      Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}" 'VB
        ' We need to move ep down to after the sub declaration.
        ' If we're in a partial sub, it could cover more than one line with "_" characters.
        Do While cstrStartLine.EndsWith("_")
          epInsert.LineDown(1)
          cstrStartLine = epInsert.GetText(epInsert.LineLength)
        Loop
        epInsert.LineDown(1)
      Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}", _
           "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}" 'C#, C++
        'We need to move ep down to after the opening curly brace which indicates the start of the sub.
        epInsert.FindPattern("{", vsFindOptions.vsFindOptionsNone)
        ' vsFindOptionsNone means plain text, so this moves to the first "{" after the function's
        ' start point. CharRight then steps past it.
        epInsert.CharRight(1)
        ' LineCharOffset is 1-based, so LineLength - LineCharOffset + 1 is the number of
        ' characters from the edit point to the end of the line. Example: in "void f() { x = 1;"
        ' (length 17), stepping past the brace at column 10 gives offset 11, and the 7 characters
        ' " x = 1;" are read.
        cstrStartLine = epInsert.GetText(epInsert.LineLength - epInsert.LineCharOffset + 1)
        cstrStartLine = cstrStartLine.Trim
        If cstrStartLine.Length > 0 Then
          ' If after the opening curly brace we have text, we can't trust the existing format of
          ' the function, and we need to force our insert onto a new line
          ViewWrapper.InsertLine(epInsert)
        Else
          ' Nothing follows the brace, so the first body line is the next line. StartOfLine then
          ' puts the insertion point at column 1 in both branches.
          epInsert.LineDown(1)
        End If
        epInsert.StartOfLine()
    End Select
  End Sub

  ''' <summary>
  ''' Finds a non-shared function among the direct members of a class element, comparing names
  ''' case-insensitively. OneLevelOnly keeps the search out of nested classes. The element must be a
  ''' namespace or be defined in the project, otherwise nothing is searched.
  ''' </summary>
  Friend Function FindMemberFunction(ByVal ce As CodeElement, _
                                     ByVal Name As String _
                                     ) As CodeElement
    Return RecursiveFindCodeElementInChildren(Name, _
                                              vsCMElement.vsCMElementFunction, _
                                              ce, _
                                              enumShared.IsNotShared, _
                                              enumScanClasses.OneLevelOnly, _
                                              False, _
                                              0 _
                                              )
  End Function

  ''' <summary>
  ''' Resolves a dot-qualified class name one level at a time. A namespace whose name plus "."
  ''' prefixes ClassName is entered with that prefix removed. A class whose name matches the
  ''' remainder has its members searched, nested classes included, for ElementName of ElementKind.
  ''' Example: "A.B.Form1" enters namespace A with "B.Form1", then B with "Form1", then searches
  ''' Form1's members. The first non-Nothing result stops the loop at each level.
  ''' </summary>
  Friend Function RecursiveFindCodeElementInClass(ByVal ClassName As String, _
                                                  ByVal ElementName As String, _
                                                  ByVal ElementKind As vsCMElement, _
                                                  ByVal Elements As CodeElements, _
                                                  Optional ByVal Depth As Integer = 0 _
                                                  ) As CodeElement
    Dim ce As CodeElement
    ' MatchFullName stays False, so namespaces and classes are compared by their short Name.
    Dim MatchFullName As Boolean = False
    Dim RetVal As CodeElement = Nothing
    If CodeElementsCount(Elements) > 0 Then
      Dim b As Boolean = False
      ' An enumerator is requested first. A collection whose enumeration throws is skipped, and
      ' the function returns Nothing instead of failing inside the For Each.
      Try
        Dim ItemsEnumerable As System.Collections.IEnumerable = Elements
        Dim ItemsEnumerator As System.Collections.IEnumerator = ItemsEnumerable.GetEnumerator
        b = True
      Catch ex As Exception
      End Try
      If b Then
        For Each ce In Elements
          If ce.Kind = vsCMElement.vsCMElementNamespace Then
            Dim EffectiveName As String = IIf(MatchFullName, ce.FullName, ce.Name)
            ' The "Global." prefix (7 characters) is stripped case-insensitively, so
            ' "Global.MyApp" compares as "MyApp".
            If EffectiveName.StartsWith("Global.", StringComparison.InvariantCultureIgnoreCase) Then
              EffectiveName = EffectiveName.Substring(7)
            End If
            EffectiveName &= "."
            ' This prefix test uses a case-sensitive StartsWith, so a namespace name must match
            ' ClassName's case exactly.
            If ClassName.StartsWith(EffectiveName) Then
              Dim SearchClassName As String = ClassName.Substring(EffectiveName.Length)
              Dim NamespaceMembers As CodeElements = Nothing
              If TypeOf (ce) Is CodeNamespace Then
                Dim cn As CodeNamespace = DirectCast(ce, CodeNamespace)
                NamespaceMembers = cn.Members
              ElseIf TypeOf (ce) Is VCCodeNamespace Then
                Dim vccn As VCCodeNamespace = DirectCast(ce, VCCodeNamespace)
                NamespaceMembers = vccn.Members
              End If
              If NamespaceMembers IsNot Nothing Then
                RetVal = RecursiveFindCodeElementInClass(SearchClassName, _
                                                          ElementName, _
                                                          ElementKind, _
                                                          NamespaceMembers, _
                                                          Depth + 1 _
                                                          )
              End If
            End If
          ElseIf ce.Kind = vsCMElement.vsCMElementClass Then
            Dim EffectiveName As String = IIf(MatchFullName, ce.FullName, ce.Name)
            If MatchesNoCase(EffectiveName, ClassName) Then
              Dim ClassMembers As CodeElements = Nothing
              If TypeOf (ce) Is CodeClass Then
                Dim cc As CodeClass = DirectCast(ce, CodeClass)
                ClassMembers = cc.Members
              ElseIf TypeOf (ce) Is VCCodeClass Then
                Dim vccc As VCCodeClass = DirectCast(ce, VCCodeClass)
                ClassMembers = vccc.Members
              End If
              If ClassMembers IsNot Nothing Then
                RetVal = RecursiveFindCodeElement(ElementName, _
                                                  ElementKind, _
                                                  ClassMembers, _
                                                  enumShared.IsNotShared, _
                                                  enumScanClasses.Yes, _
                                                  False, _
                                                  0)
              End If
            End If
          End If
          If RetVal IsNot Nothing Then
            Exit For
          End If
        Next
      End If
    End If
    Return RetVal
  End Function

  ''' <summary>
  ''' Searches by fully qualified name without descending into class members.
  ''' </summary>
  Friend Function RecursiveFindCodeElementEx(ByVal ElementName As String, _
                                             ByVal ElementKind As vsCMElement, _
                                             ByVal Elements As CodeElements _
                                             ) As CodeElement
    Return RecursiveFindCodeElement(ElementName, _
                                    ElementKind, _
                                    Elements, _
                                    enumShared.IsNotShared, _
                                    enumScanClasses.No, _
                                    True, _
                                    0)
  End Function

  ''' <summary>
  ''' Searches one collection in two passes. The first pass checks each element of ElementKind whose
  ''' name matches case-insensitively. Only if none qualifies does the second pass descend into
  ''' other elements through RecursiveFindCodeElementInChildren, which calls back here one level
  ''' deeper. Direct matches therefore win over nested ones, and the first match in collection order
  ''' wins.
  ''' </summary>
  Friend Function RecursiveFindCodeElement(ByVal ElementName As String, _
                                           ByVal ElementKind As vsCMElement, _
                                           ByVal Elements As CodeElements, _
                                           Optional ByVal SharedOption As enumShared = enumShared.IsNotShared, _
                                           Optional ByVal ScanClasses As enumScanClasses = enumScanClasses.Yes, _
                                           Optional ByVal MatchFullName As Boolean = False, _
                                           Optional ByVal Depth As Integer = 0 _
                                           ) As CodeElement
    Dim ce As CodeElement
    Dim RetVal As CodeElement = Nothing
    Dim FunctionElement As CodeFunction
    If CodeElementsCount(Elements) > 0 Then
      Dim b As Boolean = False
      Try
        ' Same enumerator probe as in RecursiveFindCodeElementInClass: a collection that cannot be
        ' enumerated yields Nothing.
        Dim ItemsEnumerable As System.Collections.IEnumerable = Elements
        Dim ItemsEnumerator As System.Collections.IEnumerator = ItemsEnumerable.GetEnumerator
        b = True
      Catch ex As Exception
      End Try
      If b Then
        For Each ce In Elements
          If ce.Kind = ElementKind Then
            Dim TheObjectsName As String = IIf(MatchFullName, ce.FullName, ce.Name)
            If TheObjectsName.StartsWith("Global.", StringComparison.InvariantCultureIgnoreCase) Then
              TheObjectsName = TheObjectsName.Substring(7)
            End If
            If (String.Compare(TheObjectsName, ElementName, True) = 0) Then
              ' We have a match - but we have to verify it if are searching for a function
              If ElementKind = vsCMElement.vsCMElementFunction Then
                'Yes, we are searching for a function
                FunctionElement = DirectCast(ce, CodeFunction)
                ' Only functions are filtered by sharedness. DontCare and ShouldBeShared accept
                ' any match, while IsNotShared and ShouldNotBeShared accept only instance
                ' functions. A rejected shared function does not end the loop, so a later instance
                ' function with the same name can still match.
                Select Case SharedOption
                  Case enumShared.DontCare, enumShared.ShouldBeShared
                    RetVal = ce
                  Case enumShared.IsNotShared
                    If Not FunctionElement.IsShared Then
                      RetVal = ce
                    End If
                  Case enumShared.ShouldNotBeShared
                    If Not FunctionElement.IsShared Then
                      RetVal = ce
                    End If
                End Select
              Else
                'No, we are searching for a variable, so we just have to have a match.
                RetVal = ce
              End If
              If RetVal IsNot Nothing Then
                Exit For
              End If
            End If
          End If
        Next
        ' Depth below 20 is required before descending, which bounds the mutual recursion with
        ' RecursiveFindCodeElementInChildren.
        If (RetVal Is Nothing) AndAlso (Depth < 20) Then
          For Each ce In Elements
            Select Case ce.Kind
              ' Leaf-like kinds are not descended into; namespaces, classes, properties and any
              ' other kind not listed are.
              Case _
                  vsCMElement.vsCMElementVariable, _
                  vsCMElement.vsCMElementParameter, _
                  vsCMElement.vsCMElementAttribute, _
                  vsCMElement.vsCMElementInheritsStmt, _
                  vsCMElement.vsCMElementIncludeStmt, _
                  vsCMElement.vsCMElementMacro, _
                  vsCMElement.vsCMElementMap, _
                  vsCMElement.vsCMElementImportStmt, _
                  vsCMElement.vsCMElementMapEntry, _
                  vsCMElement.vsCMElementVCBase

              Case Else
                ' We are searching in all kinds of code elements except those in the list above:
                If Not (MatchFullName AndAlso Not (ElementName.StartsWith(ce.FullName, StringComparison.InvariantCultureIgnoreCase))) Then
                  RetVal = RecursiveFindCodeElementInChildren(ElementName, ElementKind, ce, SharedOption, ScanClasses, MatchFullName, Depth)
                  If RetVal IsNot Nothing Then
                    Exit For
                  End If
                End If
            End Select
          Next
        End If
      End If
    End If
    RecursiveFindCodeElement = RetVal
  End Function

  ''' <summary>
  ''' Chooses which children of one element to search and passes them to RecursiveFindCodeElement
  ''' with Depth + 1. Only namespaces and elements defined in the project are entered, so types from
  ''' referenced assemblies are not walked.
  ''' </summary>
  Friend Function RecursiveFindCodeElementInChildren(ByVal ElementName As String, _
                                                     ByVal ElementKind As vsCMElement, _
                                                     ByVal CodeEl As CodeElement, _
                                                     Optional ByVal SharedOption As enumShared = enumShared.IsNotShared, _
                                                     Optional ByVal ScanClasses As enumScanClasses = enumScanClasses.Yes, _
                                                     Optional ByVal MatchFullName As Boolean = False, _
                                                     Optional ByVal Depth As Integer = 0 _
                                                     ) As CodeElement
    RecursiveFindCodeElementInChildren = Nothing
    If (CodeEl.Kind = vsCMElement.vsCMElementNamespace) OrElse (CodeEl.InfoLocation = vsCMInfoLocation.vsCMInfoLocationProject) Then
      ' We want to search in all namespaces, and in all elements defined in the project directly.
      Dim CodeEls As CodeElements = Nothing
      Select Case CodeEl.Kind
        Case vsCMElement.vsCMElementClass
          ' A class's members are searched unless ScanClasses is No. OneLevelOnly turns into No
          ' once the first class is entered, so FindMemberFunction searches that class's members
          ' but no class nested inside them.
          If ScanClasses <> enumScanClasses.No Then
            If Not (MatchFullName AndAlso Not (ElementName.StartsWith(CodeEl.FullName))) Then
              If TypeOf (CodeEl) Is CodeClass Then
                Dim cc As CodeClass = DirectCast(CodeEl, CodeClass)
                CodeEls = cc.Members
              ElseIf TypeOf (CodeEl) Is VCCodeClass Then
                Dim vccc As VCCodeClass = DirectCast(CodeEl, VCCodeClass)
                CodeEls = vccc.Members
              End If
              If ScanClasses = enumScanClasses.OneLevelOnly Then
                ScanClasses = enumScanClasses.No
              End If
            End If
          End If
        Case vsCMElement.vsCMElementUsingStmt
          If TypeOf (CodeEl) Is CodeClass Then
            Dim cc As CodeClass = DirectCast(CodeEl, CodeClass)
            CodeEls = cc.Members
          End If
        Case vsCMElement.vsCMElementNamespace
          If Not (MatchFullName AndAlso Not (ElementName.StartsWith(CodeEl.FullName))) Then
            If TypeOf (CodeEl) Is CodeNamespace Then
              Dim cn As CodeNamespace = DirectCast(CodeEl, CodeNamespace)
              CodeEls = cn.Members
            ElseIf TypeOf (CodeEl) Is VCCodeNamespace Then
              Dim vccn As VCCodeNamespace = DirectCast(CodeEl, VCCodeNamespace)
              CodeEls = vccn.Members
            End If
          End If
        Case _
            vsCMElement.vsCMElementVariable, _
            vsCMElement.vsCMElementParameter, _
            vsCMElement.vsCMElementAttribute, _
            vsCMElement.vsCMElementInheritsStmt, _
            vsCMElement.vsCMElementIncludeStmt, _
            vsCMElement.vsCMElementMacro, _
            vsCMElement.vsCMElementMap, _
            vsCMElement.vsCMElementImportStmt, _
            vsCMElement.vsCMElementMapEntry, _
            vsCMElement.vsCMElementVCBase
          ' Do not iterate for these.
        Case Else
          ' When searching for functions, a function element is not entered. For other kinds its
          ' Children are read, and a Children getter that throws is treated as empty.
          If (Not ((ElementKind = vsCMElement.vsCMElementFunction) AndAlso (CodeEl.Kind = vsCMElement.vsCMElementFunction))) Then
            ' Do not iterate in a function we are searching for, searching for vars in the function
            ' where it is defined is pointless together with some other obscure side cases.
            Try
              CodeEls = CodeEl.Children
            Catch ex As Exception
              CodeEls = Nothing
            End Try
          End If
      End Select
      If CodeElementsCount(CodeEls) > 0 Then
        RecursiveFindCodeElementInChildren = RecursiveFindCodeElement(ElementName, _
                                                                      ElementKind, _
                                                                      CodeEls, _
                                                                      SharedOption, _
                                                                      ScanClasses, _
                                                                      MatchFullName, _
                                                                      Depth + 1)
      End If
    End If
  End Function

  ''' <summary>
  ''' True when the item has a code model with at least one top-level element that reports a start
  ''' point. An element whose point lookup throws is skipped, so a file whose elements all throw
  ''' gives False. A failure to read the collection is logged with the exception details.
  ''' </summary>
  Friend Function ContainsCodeElements(ByVal Pit As ProjectItem) As Boolean
    Dim RetVal As Boolean = False
    If Pit.FileCodeModel IsNot Nothing Then
      Dim CodeEls As CodeElements = Nothing
      Try
        CodeEls = Pit.FileCodeModel.CodeElements
      Catch ex As Exception
        CodeEls = Nothing
        Log("Exception fetching CodeElements from {0}", Pit.Name)
        Log(ex.GetType.ToString)
        Log(ex.Message)
        Log(ex.StackTrace)
      End Try
      If CodeElementsCount(CodeEls) > 0 Then
        Dim b As Boolean = False
        Try
          Dim ItemsEnumerable As System.Collections.IEnumerable = CodeEls
          Dim ItemsEnumerator As System.Collections.IEnumerator = ItemsEnumerable.GetEnumerator
          b = True
        Catch ex As Exception
        End Try
        If b Then
          For Each ce As CodeElement In CodeEls
            Try
              ' The start including attributes is tried first, then the plain StartPoint; either
              ' one being non-Nothing is enough.
              If ce.GetStartPoint(vsCMPart.vsCMPartWholeWithAttributes) IsNot Nothing Then
                RetVal = True
                Exit For
              End If
              If ce.StartPoint IsNot Nothing Then
                RetVal = True
                Exit For
              End If
            Catch ex As Exception
              ' do nothing and hide this exception
            End Try
          Next
        End If
      End If
    End If
    Return RetVal
  End Function

  ''' <summary>
  ''' Guard used before the walks in this module: Nothing gives 0, and a Count that throws is logged
  ''' and also gives 0, so callers treat unreadable collections as empty.
  ''' </summary>
  Friend Function CodeElementsCount(ByVal CodeEls As CodeElements) As Integer
    Dim RetVal As Integer = 0
    Try
      If CodeEls IsNot Nothing Then
        RetVal = CodeEls.Count
      End If
    Catch ex As Exception
      Log("Error reading Count property in modCodeModel.RecursiveFindCodeElementInChildren()")
      RetVal = 0
    End Try
    Return RetVal
  End Function

  ''' <summary>
  ''' Builds a line map for one item. Each class, function, variable, property, interface, struct,
  ''' union, typedef or module defined in the project is recorded under its start line with a dotted
  ''' name. InitializeComponent and ml_UpdateControls also get a blocked line range. An unsupported
  ''' extension, an unreadable code model or an empty collection gives an empty
  ''' FunctionsInProjectItem rather than Nothing.
  ''' </summary>
  Friend Function CreateFunctionNameMap(ByVal Pit As ProjectItem) As FunctionsInProjectItem
    ' Returns an FunctionsInProjectItem object where the functions.Name property is the
    ' function (or sub) full name, and the associated functions.Value property is
    ' the start line of the definition.
    CreateFunctionNameMap = New FunctionsInProjectItem
    If SupportsFileCodeModel(Pit) Then
      Dim fcm As FileCodeModel = Nothing
      Try
        fcm = Pit.FileCodeModel
      Catch ex As Exception
        fcm = Nothing
      End Try
      If fcm IsNot Nothing Then
        Dim CodeEls As CodeElements = Nothing
        Try
          CodeEls = fcm.CodeElements
        Catch ex As Exception
          CodeEls = Nothing
          Log("Exception fetching CodeElements from {0}", Pit.Name)
          Log(ex.GetType.ToString)
          Log(ex.Message)
          Log(ex.StackTrace)
        End Try
        If CodeElementsCount(CodeEls) > 0 Then
          CreateFunctionNameMapRecursive(CodeEls, CreateFunctionNameMap, "", 0)
        End If
      End If
    End If
  End Function

  Private Sub CreateFunctionNameMapRecursive(ByVal CodeEls As CodeElements, _
                                             ByVal fipi As FunctionsInProjectItem, _
                                             Optional ByVal Prefix As String = "", _
                                             Optional ByVal Depth As Integer = 0)
    ' Recursively populates FunctionsInProjectItem
    '
    ' CodeEls      - the collection to iterate.
    ' fipi         - the collection to fill.
    ' Prefix       - a string indicating our current place in the hierarchy. Starts 
    '                with "" and grows one element per level down.
    If CodeElementsCount(CodeEls) > 0 Then
      Dim b As Boolean = False
      Try
        Dim ItemsEnumerable As System.Collections.IEnumerable = CodeEls
        Dim ItemsEnumerator As System.Collections.IEnumerator = ItemsEnumerable.GetEnumerator
        b = True
      Catch ex As Exception
      End Try
      If b Then
        For Each ce As CodeElement In CodeEls
          ' Only namespaces and project-defined elements are processed; external elements and
          ' everything below them are ignored.
          If (ce.Kind = vsCMElement.vsCMElementNamespace) OrElse (ce.InfoLocation = vsCMInfoLocation.vsCMInfoLocationProject) Then
            Dim RecursivePrefix As String = Prefix
            Select Case ce.Kind
              Case _
               vsCMElement.vsCMElementClass, _
               vsCMElement.vsCMElementFunction, _
               vsCMElement.vsCMElementVariable, _
               vsCMElement.vsCMElementProperty, _
               vsCMElement.vsCMElementInterface, _
               vsCMElement.vsCMElementStruct, _
               vsCMElement.vsCMElementUnion, _
               vsCMElement.vsCMElementTypeDef, _
               vsCMElement.vsCMElementModule
                Dim CodeElementStartPoint As TextPoint = Nothing
                Try
                  CodeElementStartPoint = ce.StartPoint
                Catch ex As Exception
                  CodeElementStartPoint = Nothing
                End Try
                If CodeElementStartPoint IsNot Nothing Then
                  Dim Line As Integer = CodeElementStartPoint.Line
                  ' The first element starting on a line keeps that line. A second element on the
                  ' same line is not recorded, and since RecursivePrefix is not extended, its
                  ' children are named under the parent's prefix. A Name or Add that throws is
                  ' swallowed.
                  If Not fipi.Functions.ContainsKey(Line) Then
                    Try
                      RecursivePrefix &= ce.Name
                      fipi.Functions.Add(Line, RecursivePrefix)
                      RecursivePrefix &= "."
                    Catch ex As Exception
                    End Try
                  End If
                  ' Blocked entries record the first and last line of a function whose name
                  ' matches either of the two names, case-insensitively.
                  If ce.Kind = vsCMElement.vsCMElementFunction Then
                    If (String.Compare(ce.Name, "InitializeComponent", True) = 0) OrElse _
                       (String.Compare(ce.Name, "ml_UpdateControls", True) = 0) Then
                      ' All types of projects include "InitializeComponent" into their code commented
                      ' correctly, except C++/CLI where it is completely absent. Therefore the next
                      ' statement should read only:
                      ' "If String.Compare(ce.Name, "ml_UpdateControls", True) = 0 Then"
                      ' For the following test to prove effective.
                      If ce.StartPoint IsNot Nothing AndAlso ce.EndPoint IsNot Nothing Then
                        fipi.Blocked.Add(New BlockedFunction(ce.Name, ce.StartPoint.Line, ce.EndPoint.Line))
                      End If
                    End If
                  End If
                End If
            End Select
            ' Only classes, namespaces and using statements are descended into, so nothing inside
            ' functions or properties is listed; recursion stops at depth 20.
            If Depth < 20 Then
              ' We only check for children very close to the top level to
              ' avoid certain circular references, stack overflows, and other evils.
              Dim CodeEls2 As CodeElements = Nothing
              Select Case ce.Kind
                Case vsCMElement.vsCMElementClass
                  If TypeOf (ce) Is CodeClass Then
                    ' VB and C#
                    Dim cc As CodeClass = DirectCast(ce, CodeClass)
                    CodeEls2 = cc.Members
                  ElseIf TypeOf (ce) Is VCCodeClass Then
                    Dim vccc As VCCodeClass = DirectCast(ce, VCCodeClass)
                    CodeEls2 = vccc.Members
                  End If
                Case vsCMElement.vsCMElementUsingStmt
                  If TypeOf (ce) Is CodeClass Then
                    Dim cc As CodeClass = DirectCast(ce, CodeClass)
                    CodeEls2 = cc.Members
                  End If
                Case vsCMElement.vsCMElementNamespace
                  If TypeOf (ce) Is CodeNamespace Then
                    Dim cn As CodeNamespace = DirectCast(ce, CodeNamespace)
                    CodeEls2 = cn.Members
                  ElseIf TypeOf (ce) Is VCCodeNamespace Then
                    ' C++
                    Dim vccn As VCCodeNamespace = DirectCast(ce, VCCodeNamespace)
                    CodeEls2 = vccn.Members
                  End If
              End Select
              If CodeElementsCount(CodeEls2) > 0 Then
                CreateFunctionNameMapRecursive(CodeEls2, fipi, RecursivePrefix, Depth + 1)
              End If
            End If
          End If
        Next
      End If
    End If
  End Sub


  ''' <summary>
  ''' Orders attributes that share a line by their character offset in the document, which puts them
  ''' in column order.
  ''' </summary>
  Private Function CompareCodeAttributes(ByVal lhs As CodeAttribute, _
                                         ByVal rhs As CodeAttribute) As Integer
    Return lhs.StartPoint.AbsoluteCharOffset - rhs.StartPoint.AbsoluteCharOffset
  End Function

  ''' <summary>
  ''' Ascending order of line numbers.
  ''' </summary>
  Private Function CompareIntegers(ByVal lhs As Integer, _
                                   ByVal rhs As Integer) As Integer
    Return lhs - rhs
  End Function

  ''' <summary>
  ''' The first argument True lets the same key and value pair appear more than once. Keys are
  ''' sorted by line number and each line's attributes by character offset, so iterating yields
  ''' attributes in source order.
  ''' </summary>
  Friend Function GetAttributesMap(ByVal Pit As ProjectItem) As OrderedMultiDictionary(Of Integer, CodeAttribute)
    ' Returns an OrderedMultiDictionary(Of Integer, CodeAttribute) object where keys.Value is the 
    ' CodeAttribute.StartPoint.Line and codeattributes.Value are the CodeAttributes sorted
    ' by CodeAttribute.StartPoint.AbsoluteCharOffset.

    GetAttributesMap = New OrderedMultiDictionary(Of Integer, CodeAttribute) _
                             (True, _
                              New System.Comparison(Of Integer)(AddressOf CompareIntegers), _
                              New System.Comparison(Of CodeAttribute)(AddressOf CompareCodeAttributes) _
                             )


    If SupportsFileCodeModel(Pit) Then
      Dim fcm As FileCodeModel = Nothing
      Try
        fcm = Pit.FileCodeModel
      Catch ex As Exception
        fcm = Nothing
      End Try
      If fcm IsNot Nothing Then
        Dim CodeEls As CodeElements = Nothing
        Try
          CodeEls = fcm.CodeElements
        Catch ex As Exception
          CodeEls = Nothing
          Log("Exception fetching CodeElements from {0}", Pit.Name)
          Log(ex.GetType.ToString)
          Log(ex.Message)
          Log(ex.StackTrace)
        End Try
        If CodeElementsCount(CodeEls) > 0 Then
          GetAttributesMapRecursive(CodeEls, GetAttributesMap)
        End If
      End If
      ' After the walk, two full collections with finalizer waits run, and any exception from them
      ' is ignored. This happens for every supported item, even one whose code model could not be
      ' read.
      Try
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
      Catch ex As Exception
      End Try
    End If
  End Function

  ''' <summary>
  ''' Collects every attribute element under the given collection, keyed by its start line. There is
  ''' no InfoLocation filter, and variables and all other kinds not listed are descended into, so
  ''' attributes on fields and nested members are found too. Attribute elements themselves are not
  ''' descended into.
  ''' </summary>
  Private Sub GetAttributesMapRecursive(ByVal CodeEls As CodeElements, _
                                        ByVal AttributeMap As OrderedMultiDictionary(Of Integer, CodeAttribute))
    For Each ce As CodeElement In CodeEls
      Select Case ce.Kind
        Case vsCMElement.vsCMElementAttribute

          Dim ca As CodeAttribute = DirectCast(ce, CodeAttribute)
          Dim CodeElementStartPoint As TextPoint = Nothing
          Try
            CodeElementStartPoint = ce.StartPoint
          Catch ex As Exception
            CodeElementStartPoint = Nothing
          End Try
          If CodeElementStartPoint IsNot Nothing Then
            AttributeMap.Add(CodeElementStartPoint.Line, ca)
          End If
        Case vsCMElement.vsCMElementParameter, _
             vsCMElement.vsCMElementInheritsStmt, _
             vsCMElement.vsCMElementIncludeStmt, _
             vsCMElement.vsCMElementMacro, _
             vsCMElement.vsCMElementMap, _
             vsCMElement.vsCMElementImportStmt, _
             vsCMElement.vsCMElementMapEntry, _
             vsCMElement.vsCMElementVCBase
          ' Do not iterate for these element types.
        Case Else
          Dim CodeEls2 As CodeElements = Nothing
          Try
            ' A Children getter that throws is logged with the element's name and treated as
            ' empty.
            CodeEls2 = ce.Children
          Catch ex As Exception
            CodeEls2 = Nothing
            Log("Exception fetching CodeElements from {0}", ce.Name)
            Log(ex.GetType.ToString)
            Log(ex.Message)
            Log(ex.StackTrace)
          End Try

          If CodeElementsCount(CodeEls2) > 0 Then
            GetAttributesMapRecursive(CodeEls2, AttributeMap)
          End If
      End Select
    Next
  End Sub

  ''' <summary>
  ''' Performs the same walk as CreateFunctionNameMapRecursive, but each entry goes into the
  ''' FunctionsInProjectItem of the file its element comes from. The key is that element's project
  ''' item's first file name in lower case, so "Form1.VB" and "form1.vb" share the key "form1.vb". A
  ''' new entry is created the first time a file is seen, so one walk over a project-level
  ''' collection can fill maps for many files.
  ''' </summary>
  Friend Sub RecursiveFindFunctions(ByVal Dic As System.Collections.Generic.Dictionary(Of String, FunctionsInProjectItem), _
                                    ByVal Elements As CodeElements, _
                                    Optional ByVal Prefix As String = "", _
                                    Optional ByVal Depth As Integer = 0)
    If CodeElementsCount(Elements) > 0 Then
      Dim b As Boolean = False
      Try
        Dim ItemsEnumerable As System.Collections.IEnumerable = Elements
        Dim ItemsEnumerator As System.Collections.IEnumerator = ItemsEnumerable.GetEnumerator
        b = True
      Catch ex As Exception
      End Try
      If b Then
        For Each ce As CodeElement In Elements
          If (ce.Kind = vsCMElement.vsCMElementNamespace) OrElse (ce.InfoLocation = vsCMInfoLocation.vsCMInfoLocationProject) Then
            Dim RecursivePrefix As String = Prefix
            Select Case ce.Kind
              Case _
               vsCMElement.vsCMElementClass, _
               vsCMElement.vsCMElementFunction, _
               vsCMElement.vsCMElementVariable, _
               vsCMElement.vsCMElementProperty, _
               vsCMElement.vsCMElementInterface, _
               vsCMElement.vsCMElementStruct, _
               vsCMElement.vsCMElementUnion, _
               vsCMElement.vsCMElementTypeDef, _
               vsCMElement.vsCMElementModule
                Dim CodeElementStartPoint As TextPoint = Nothing
                Try
                  CodeElementStartPoint = ce.StartPoint
                Catch ex As Exception
                  CodeElementStartPoint = Nothing
                End Try
                If CodeElementStartPoint IsNot Nothing Then
                  Dim ProjectItem As ProjectItem = Nothing
                  Try
                    ProjectItem = ce.ProjectItem
                  Catch ex As Exception
                    ProjectItem = Nothing
                  End Try
                  If ProjectItem IsNot Nothing Then
                    Dim FileName As String = ProjectItem.FileNames(0).ToLower
                    Dim FipiObj As FunctionsInProjectItem = Nothing
                    If Dic.ContainsKey(FileName) Then
                      FipiObj = Dic.Item(FileName)
                    Else
                      FipiObj = New FunctionsInProjectItem
                      Dic.Add(FileName, FipiObj)
                    End If
                    Dim Line As Integer = CodeElementStartPoint.Line
                    ' Line numbers are unique only within a file, so both the map and the
                    ' duplicate check are per file. As in CreateFunctionNameMapRecursive, the
                    ' first element on a line wins, and a skipped element adds nothing to the
                    ' prefix.
                    If Not FipiObj.Functions.ContainsKey(Line) Then
                      Try
                        RecursivePrefix &= ce.Name
                        FipiObj.Functions.Add(Line, RecursivePrefix)
                        RecursivePrefix &= "."
                      Catch ex As Exception
                      End Try
                    End If
                    If ce.Kind = vsCMElement.vsCMElementFunction Then
                      If (String.Compare(ce.Name, "InitializeComponent", True) = 0) OrElse _
                         (String.Compare(ce.Name, "ml_UpdateControls", True) = 0) Then
                        ' All types of projects include "InitializeComponent" into their code commented
                        ' correctly, except C++/CLI where it is completely absent. Therefore the next
                        ' statement should read only:
                        ' "If String.Compare(ce.Name, "ml_UpdateControls", True) = 0 Then"
                        ' For the following test to prove effective.
                        If ce.StartPoint IsNot Nothing AndAlso ce.EndPoint IsNot Nothing Then
                          FipiObj.Blocked.Add(New BlockedFunction(ce.Name, ce.StartPoint.Line, ce.EndPoint.Line))
                        End If
                      End If
                    End If
                  End If
                End If
            End Select
            ' Descends only into classes, namespaces and using statements, and stops below depth
            ' 20.
            If Depth < 20 Then
              ' We only check for children very close to the top level to
              ' avoid certain circular references, stack overflows, and other evils.
              Dim CodeEls2 As CodeElements = Nothing
              Select Case ce.Kind
                Case vsCMElement.vsCMElementClass
                  If TypeOf (ce) Is CodeClass Then
                    ' VB and C#
                    Dim cc As CodeClass = DirectCast(ce, CodeClass)
                    CodeEls2 = cc.Members
                  ElseIf TypeOf (ce) Is VCCodeClass Then
                    Dim vccc As VCCodeClass = DirectCast(ce, VCCodeClass)
                    CodeEls2 = vccc.Members
                  End If
                Case vsCMElement.vsCMElementUsingStmt
                  If TypeOf (ce) Is CodeClass Then
                    Dim cc As CodeClass = DirectCast(ce, CodeClass)
                    CodeEls2 = cc.Members
                  End If
                Case vsCMElement.vsCMElementNamespace
                  If TypeOf (ce) Is CodeNamespace Then
                    Dim cn As CodeNamespace = DirectCast(ce, CodeNamespace)
                    CodeEls2 = cn.Members
                  ElseIf TypeOf (ce) Is VCCodeNamespace Then
                    ' C++
                    Dim vccn As VCCodeNamespace = DirectCast(ce, VCCodeNamespace)
                    CodeEls2 = vccn.Members
                  End If
              End Select
              If CodeElementsCount(CodeEls2) > 0 Then
                RecursiveFindFunctions(Dic, CodeEls2, RecursivePrefix, Depth + 1)
              End If
            End If
          End If
        Next
      End If
    End If
  End Sub

End Module
