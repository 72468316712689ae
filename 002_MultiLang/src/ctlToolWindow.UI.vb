' Builds the language-grid tree entries for one form or control by reading the text of its
' InitializeComponent method and collecting every string assigned to a property. After saving all
' files, it opens the companion .resx into a ResourceSet. It then copies the method body into a
' StringBuilder and strips comments and literal concatenations from it. Next it adds a component
' node with a root child and one child per created control. Four regex scans (direct assignments,
' extender Set calls, AddRange object arrays, resources.ApplyResources) share that buffer, the
' ResourceSet and the component node, and each calls InsertPropertyFromInitCompScan. Finally it
' removes child nodes that received no properties.
Option Strict On
Option Explicit On
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Resources
Imports EnvDTE
Imports System.Collections.Generic
Imports System.Globalization
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System.Text.RegularExpressions.Regex
Imports TreeGridViewVirtual
Imports System.Runtime.InteropServices
Imports Microsoft.VisualStudio.Shell.Interop

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Scans foc.DesignerPit for its form or control class and records texts under the node named
    ''' foc.InternalName in foc.MLProject. The progress bar is advanced once per call, whatever kind
    ''' of class is found.
    ''' </summary>
    Private Sub ScanInitializeComponentsSingleComponent(ByVal foc As clsFormOrControl)

        ' Wraps the code model of the designer item; it is disposed at the end of the method,
        ' after all code elements taken from it have been used.
        Dim classArray As clsClassArray = Nothing
        Dim ceFormClass As CodeElement
        Dim cnd As ControlsNodeInfo
        Dim sCtrlName As String
        Dim lgrLastRow As clsLanguageGridRow = Nothing
        Dim iLine As Integer
        Dim foctyp As enumFormOrControl
        Dim funcInitComp As CodeElement
        Dim iEndLine As Integer
        ' The FileCodeModel language of this item decides which comment and concatenation
        ' stripping rules are applied, and how array indexes are written.
        Dim pit As ProjectItem = foc.DesignerPit

        sCtrlName = foc.InternalName
        Dim mlp As clsProject = foc.MLProject


        Log("ScanInitializeComponentsSingleComponent() for " & sCtrlName)

        ' Matches a direct assignment of a literal or resource string. For example, Me.Label1.Text
        ' = "Hello" gives prop "Label1.Text" and text "Hello", and Me.Text =
        ' resources.GetString("x") gives prop "Text" with res set. The Me./this. prefix is
        ' optional, so assignments to the root's own properties also match.
        Dim regexAssignTextProperty As New Regex( _
    "(?:(?:Me|this)\.)?                                         " & _
    "(?# Matches optional prefix of Me. or this. )" & _
    "(?<prop>[^\s=]*)                                           " & _
    "(?# Matches the property name)" & _
    "\s*=\s*                                                    " & _
    "(?# Matches whitespace=whitespace)" & _
    "(?:""(?<text>.*)""|resources.getstring\(""(?<res>.*)""\))  " & _
    "(?# Captures literal string or call to resource.getstring)", _
    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)

        ' Finds control creation lines. For example, Me.Button1 = New
        ' System.Windows.Forms.Button() gives name "Button1" and class
        ' "System.Windows.Forms.Button". The lazy .*? skips a cast such as CType(..., or a C#
        ' (Type) before New.
        Dim regexCreateControl As New Regex("(?:Me|this)\.                                              " & _
    "(?# Matches  prefix of Me. or this. )" & _
    "(?<name>[^ =.]*)                                           " & _
    "(?# Matches the control name)" & _
    "\s*=\s*                                                    " & _
    "(?# Matches whitespace=whitespace)" & _
    ".*?                                                        " & _
    "(?# Non greedy anything, e.g. type cast in VB or C#)" & _
    "New\s*                                                     " & _
    "(?# Matches New + whitespace)" & _
    "(?<class>[^\(\s]*)                                         " & _
    "(?# Matches the class name)", _
    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Matches extender provider calls. For example, Me.ToolTip1.SetToolTip(Me.Button1,
        ' "Click") gives extender "ToolTip1", prop "ToolTip", ctrl "Button1" and text "Click".
        ' When the first argument is only Me or this, ctrl stays empty, meaning the root object
        ' itself.
        Dim regexExtenderProp As New Regex( _
    "(?:(?:Me|this)\.)                                          " & _
    "(?# Matches prefix of Me. or this. )" & _
    "(?<extender>[^""\(\)=]*)\.Set(?<prop>[^ \(]*)              " & _
    "(?# Matches <extender>.Set<property> )" & _
    "\s*\(\s*                                                   " & _
    "(?# Matches opening bracket )" & _
    "(?:Me|this)(\.(?<ctrl>[^\s,]*))?                           " & _
    "(?# Matches first parameter )" & _
    "\s*,\s*                                                    " & _
    "(?# Matches comma )" & _
    "(?:""(?<text>.*)""|resources.getstring\(""(?<res>.*)""\))  " & _
    "(?# Captures literal string or call to resource.getstring )" & _
    "\)                                                         " & _
    "(?# Matches closing bracket )", _
    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Matches resources.ApplyResources(Me.Button1, "Button1"), capturing ctrl "Button1" and
        ' the resource name "Button1". For the root, resources.ApplyResources(Me, "$this") leaves
        ' ctrl empty.
        Dim regexApplyResurce As New Regex("resources\.ApplyResources          " & _
    "(?# Matches the function call )" & _
    "\s*\(\s*                           " & _
    "(?# Matches opening bracket )" & _
    "(?:Me|this)(\.(?<ctrl>[^ ,]*))?    " & _
    "(?# Matches the first parameter )" & _
    "\s*,\s*                            " & _
    "(?# Matches comma )" & _
    """(?<name>.*)""                    " & _
    "(?# Matches the resource name )" & _
    "\s*\)                              " & _
    "(?# Matches the closing bracket )", _
    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Matches an AddRange call with an inline object array in either language's syntax, such
        ' as Me.ComboBox1.Items.AddRange(New Object() {"A", "B"}) or
        ' this.comboBox1.Items.AddRange(new object[] {"A", "B"}). This gives prop
        ' "ComboBox1.Items" and the raw parameter list in params.
        Dim regexObjectArrayProperty As New Regex( _
    "(?:(?:Me|this)\.)                                          " & _
    "(?# Matches prefix of Me. or this. )" & _
    "(?<prop>[^\s=]*)                                           " & _
    "(?# Matches the property name)" & _
    "\.AddRange                                                 " & _
    "(?# Matches the function AddRange)" & _
    "\s*\(\s*                                                   " & _
    "(?# Matches opening bracket )" & _
    "(?:new\s+object(?:\[\]|\(\)))                              " & _
    "(?# Matches new object with square or curved brackets)" & _
    "\s*\{\s*                                                   " & _
    "(?# Matches opening bracket )" & _
    "(?<params>(?:"".*""|[^\}""])*)                             " & _
    "(?# Matches everything up to the closing bracket )" & _
    "\s*\}\s*                                                   " & _
    "(?# Matches closing bracket )", _
    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)

        ' Splits an AddRange parameter list into its elements. Each literal is captured with
        ' doubled quotes allowed inside it, and each resources.GetString call yields its key in
        ' res.
        Dim regexParamasText As New Regex( _
    "(?:""(?<text>(?:[^""]|"""")*)""|resources.getstring\(""(?<res>[^""]*)""\))  " & _
    "(?# Captures literal string or call to resource.getstring)", _
    RegexOptions.IgnoreCase Or RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        'Regex to find commented LINES of code (also remove quoted strings)
        Dim regexCommentCode As New Regex( _
        "(?:""(?:[^""]|"""")*"")           " & _
        "(?# A quoted string, containing non quotes or double quotes)|" & _
        "                                 (?# or )" & _
        "(?:'.*$)" & _
        "                          (?# a comment to the end a line )", _
    RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Quoted strings, verbatim @"..." strings included, are matched as alternatives so that a
        ' // inside a string is consumed as part of the string and never taken as a comment start.
        ' Only the comment matches are removed below.
        Dim regexCCommentCode As New Regex( _
        "(?:(?<=@)""(?:""""|[^""])*"")       " & _
        "(?# A verbatim string, containing non quotes or double quotes)|" & _
        "(?:""(?:\\.|[^""\\])*"")          " & _
        "(?# A quoted string, containing escaped characters or non quotes)|" & _
        "                                 (?# or )" & _
        "(?:\/\/.*$)" & _
        "                       (?# a comment to the end a line )", _
    RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Matches a trailing underscore plus one whitespace character at a line end; these matches
        ' are removed from the buffer below.
        Dim regexContinuedLines As New Regex _
        ("_\s$", _
            RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Matches the " & " that joins two adjacent string literals. The lookbehind requires an
        ' odd number of quotes from the line start, so the match must close an open string.
        ' Removing it turns "abc" & "def" into "abcdef", so the assignment regexes see one
        ' literal.
        Dim regexRemoveConcatenation As New Regex( _
"(?<concat>""\s*&\s*"")            " & _
"(?# End of string, concatenation character, start of next string )" & _
"(?<=                              " & _
"(?# Start of positive lookbehind )" & _
"^[^""$]*                          " & _
"(?# Start of line plus n non quote characters and no EOL )" & _
"(?:""(?:[^""]|"""")*""[^""$]*)*   " & _
"(?# Any number of quoted strings, containing non quotes or double quotes)" & _
"""                                " & _
"(?# Start of a string )" & _
"(?:[^""]|"""")*                   " & _
"(?# Any number of non quotes or double quotes ))" & _
"                                 (?# End of positive lookbehind. )", _
       RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)
        ' Same as the previous joiner regex but with the + operator, used for the C-style branch.
        Dim regexCRemoveConcatenation As New Regex( _
"(?<concat>""\s*\+\s*"")           " & _
"(?# End of string, concatenation character, start of next string )" & _
"(?<=                              " & _
"(?# Start of positive lookbehind )" & _
"^[^""$]*                          " & _
"(?# Start of line plus n non quote characters and no EOL)" & _
"(?:""(?:[^""]|"""")*""[^""$]*)*   " & _
"(?# Any number of quoted strings, containing non quotes or double quotes)" & _
"""                                " & _
"(?# Start of a string )" & _
"(?:[^""]|"""")*                   " & _
"(?# Any number of non quotes or double quotes ))" & _
"                                 (?# End of positive lookbehind. )", _
       RegexOptions.Multiline Or RegexOptions.IgnorePatternWhitespace)

        ' The .resx is read from disk below, so saving all documents first makes pending designer
        ' changes visible in that file.
        oDte.ExecuteCommand("File.SaveAll", "")


        classArray = New clsClassArray(foc.DesignerPit)

        ' The form, control or page class in the designer item; every later step uses it as
        ' ceFormClass or FormClass.
        ceFormClass = classArray.FormControlPageClass()

        Dim sRootName As String = Nothing
        ' Classifies the class; sRootName is logged here and used below as the root node's ProgID
        ' and for its toolbox image.
        foctyp = modCodeModel.CodeElementFormOrControl(ceFormClass, sRootName)
        Log("RootName " & sRootName)
        ' Only these kinds are scanned; for any other kind the method goes straight to disposal
        ' and the progress update.
        If foctyp = enumFormOrControl.Form OrElse foctyp = enumFormOrControl.DerivedForm _
        OrElse foctyp = enumFormOrControl.Control OrElse foctyp = enumFormOrControl.DerivedControl OrElse foctyp = enumFormOrControl.ProdigeDrawingPicture Then

            'Try to open the resources file of the form or control
            Dim FormClass As CodeClass = CType(ceFormClass, CodeClass)
            ' Stays Nothing when no .resx exists; each scan that needs a resource value then shows
            ' a warning and leaves its loop.
            Dim rs As ResourceSet = Nothing
            Dim resXPath As String
            Dim fn As String
            Dim resXFileName As String

            ' The .resx is looked for next to the main file, using the internal name without
            ' extension. For example, a main file Proj\Form1.vb with internal name "Form1.vb"
            ' gives Proj\Form1.resx.
            resXPath = Path.GetDirectoryName(foc.MainPit.FileNames(0))
            fn = Path.GetFileNameWithoutExtension(foc.InternalName)
            resXFileName = fn & ".resx"
            resXFileName = resXPath & "\" & resXFileName
            If File.Exists(resXFileName) Then
                Log("Opening resource file " & resXFileName)

                ' The project's type resolver is handed to the reader so that typed resource
                ' entries can be resolved.
                Dim ResxReader As System.Resources.ResXResourceReader = New System.Resources.ResXResourceReader(resXFileName, mlp.TypeResolver)

                Try
                    If ResxReader IsNot Nothing Then
                        ' BasePath makes relative file references inside the .resx resolve against
                        ' the folder of the main file.
                        ResxReader.BasePath = resXPath
                        ' The ResourceSet constructor reads all entries from the reader, so the
                        ' reader can be closed right after and rs stays usable.
                        rs = New ResourceSet(ResxReader)
                    End If
                Finally
                    ' The reader is closed even if building the ResourceSet throws.
                    If ResxReader IsNot Nothing Then
                        ResxReader.Close()
                    End If
                End Try
            End If

            ' Without an InitializeComponent member nothing is added to the tree, but disposal and
            ' the progress step still run.
            funcInitComp = modCodeModel.FindMemberFunction(ceFormClass, "InitializeComponent")
            If funcInitComp IsNot Nothing Then
                Dim ep As EnvDTE.EditPoint

                iLine = funcInitComp.StartPoint.Line
                iEndLine = funcInitComp.EndPoint.Line

                ep = funcInitComp.StartPoint.CreateEditPoint
                ' EditPoint.GetLines excludes its end line, so iEndLine + 1 makes the copied text
                ' include the method's last line.
                Dim sCode As String = ep.GetLines(iLine, iEndLine + 1)
                ' All stripping works in place on this buffer; every later regex scan reads its
                ' current text.
                Dim sb As StringBuilder = New StringBuilder(sCode)
                Dim mc As MatchCollection

                'Insert component node
                cnd = New ControlsNodeInfo
                ' Info for the component node itself, named by the internal name; an index or
                ' count of -1 is also used for every control node below.
                With cnd
                    .SimpleName = sCtrlName
                    .ArrayIndexOrCount = -1
                End With
                Dim lgrLP As clsLanguageGridRow = mlp.RootNodeControls
                Dim lgrParentCtrl As clsLanguageGridRow
                lgrParentCtrl = Nothing
                ' The component node is looked up or created by internal name; every control node
                ' of this scan is appended under it.
                lgrParentCtrl = FindOrCreateEmptyComponentNodeInControlsTree(mlp, sCtrlName)
                SetComponentNodeImageControls(lgrParentCtrl, sRootName)
                lgrParentCtrl.Collapse()
                lgrParentCtrl.AssociatedObject = cnd
                ' The component node sorts by the class name.
                lgrParentCtrl.SortKey = FormClass.Name

                'Insert control node
                cnd = New ControlsNodeInfo
                With cnd
                    .SimpleName = FormClass.Name
                    .ArrayIndexOrCount = -1
                    ' "$this" is the resource name the designer uses for the root object, matching
                    ' the "$this." keys handled later.
                    .ResourceName = "$this"
                    .ProgID = sRootName
                End With
                Dim lgrBase As clsLanguageGridRow = _
                New clsLanguageGridRow( _
                    enumNodeType.ntControl, _
                    mlp, _
                    FormClass.Name, _
                    sCtrlName, _
                    cnd _
                )
                ' The "A" prefix sorts the root node before the child controls, whose keys start
                ' with "B".
                lgrBase.SortKey = "A" & FormClass.Name

                'Append to parent
                lgrParentCtrl.Nodes.Add(lgrBase)
                ' The toolbox bitmap for the ProgID is used when found; otherwise a generic
                ' control image is used.
                Dim toolboxCtrlImage As Bitmap = tbc2.ToolboxPictureFromProgID(sRootName)
                If toolboxCtrlImage Is Nothing Then
                    lgrBase.Image = My.Resources.ImageResources.Control
                Else
                    lgrBase.Image = toolboxCtrlImage
                End If

                'Get rid of commented and or quoted code
                Select Case pit.FileCodeModel.Language
                    ' This case strips Visual Basic syntax: apostrophe comments, trailing
                    ' underscore continuations and & joins between literals.
                    Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}"
                        mc = regexCommentCode.Matches(sb.ToString)
                        ' Matches are removed from last to first, so each removal leaves the
                        ' indexes of the earlier matches valid.
                        For iMatch As Integer = mc.Count - 1 To 0 Step -1
                            Dim m As Match = mc(iMatch)
                            ' Quoted strings were matched only to skip over them; only matches not
                            ' starting with a quote, the comments, are removed.
                            If m.ToString.Chars(0) <> """" Then
                                sb.Remove(m.Index, m.Length)
                            End If
                        Next
                        ' Removes each continuation match, again working backwards through the
                        ' buffer.
                        mc = regexContinuedLines.Matches(sb.ToString)
                        For iMatch As Integer = mc.Count - 1 To 0 Step -1
                            Dim m As Match = mc(iMatch)
                            sb.Remove(m.Index, m.Length)
                        Next
                        ' Merges adjacent literals, for example "a" & "b" becomes "ab"; backwards
                        ' order keeps the remaining match indexes valid.
                        mc = regexRemoveConcatenation.Matches(sb.ToString)
                        For iMatch As Integer = mc.Count - 1 To 0 Step -1
                            Dim m As Match = mc(iMatch)
                            sb.Remove(m.Index, m.Length)
                        Next
                    ' These cases strip C-style syntax: // comments and + joins between literals.
                    Case "{B5E9BD34-6D3E-4B5D-925E-8A43B79820B4}", "{B5E9BD32-6D3E-4B5D-925E-8A43B79820B4}"
                        mc = regexCCommentCode.Matches(sb.ToString)
                        For iMatch As Integer = mc.Count - 1 To 0 Step -1
                            Dim m As Match = mc(iMatch)
                            ' As in the other branch, quoted and verbatim string matches are kept
                            ' and only comment matches are removed.
                            If m.ToString.Chars(0) <> """" Then
                                sb.Remove(m.Index, m.Length)
                            End If
                        Next
                        'No line continuation in C#
                        mc = regexCRemoveConcatenation.Matches(sb.ToString)
                        ' Backwards removal of each " + " joiner, merging the adjacent literals.
                        For iMatch As Integer = mc.Count - 1 To 0 Step -1
                            Dim m As Match = mc(iMatch)
                            sb.Remove(m.Index, m.Length)
                        Next
                End Select

                'Find child controls
                mc = regexCreateControl.Matches(sb.ToString)
                ' Adds one child node per control created in InitializeComponent, keyed by the
                ' member name and typed by the class after New.
                For Each m As Match In mc
                    Dim cgName As Group = m.Groups("name")
                    Dim cgClass As Group = m.Groups("class")
                    Dim sChildName As String = cgName.Value
                    Dim sCtrlType As String = cgClass.Value

                    'Insert control node
                    Dim kv As String() = sCtrlType.Split(DelimiterDot)
                    Dim iUB As Integer = kv.GetUpperBound(0)
                    cnd = New ControlsNodeInfo
                    With cnd
                        .ProgID = sCtrlType
                        .SimpleName = sChildName
                        .ArrayIndexOrCount = -1
                        ' A child control's resource name is its member name, the same name used
                        ' as the ApplyResources symbol prefix.
                        .ResourceName = sChildName
                    End With
                    Dim lgrChild As clsLanguageGridRow = _
                    New clsLanguageGridRow( _
                        enumNodeType.ntControl, _
                        mlp, _
                        sChildName, _
                        sCtrlName, _
                        cnd _
                    )
                    ' The "B" prefix sorts each child after the root node, in member name order.
                    lgrChild.SortKey = "B" & sChildName

                    'Append to parent
                    lgrParentCtrl.Nodes.Add(lgrChild)
                    ' The control's type is used as ProgID to look up its toolbox bitmap, with the
                    ' generic image as fallback.
                    toolboxCtrlImage = tbc2.ToolboxPictureFromProgID(sCtrlType)
                    If toolboxCtrlImage Is Nothing Then
                        lgrChild.Image = My.Resources.ImageResources.Control
                    Else
                        lgrChild.Image = toolboxCtrlImage
                    End If
                Next

                'Find all text assignments to own properties
                mc = regexAssignTextProperty.Matches(sb.ToString)
                ' Each direct assignment of a literal or GetString result yields one property row
                ' for the root object or a control.
                For Each m As Match In mc
                    'the intrinsic constant vbCrLf is found here as Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10)

                    Dim sProp As String = Nothing
                    Dim sText2 As String = Nothing
                    Dim sProp2 As String = Nothing
                    Dim sRes As String = Nothing
                    Dim sCtrlName2Insert As String = Nothing
                    Dim sFullCtlControl As String = Nothing
                    Dim sFullCtlNameConstant As String = Nothing
                    Dim sFullCtlNameConstant2Insert As String = Nothing

                    Dim cgProp As Group = m.Groups("prop")
                    Dim cgText As Group = m.Groups("text")
                    Dim cgRes As Group = m.Groups("res")
                    sProp = cgProp.Value
                    sText2 = cgText.Value
                    sRes = cgRes.Value
                    ' The split is limited to two parts, so "Label1.Text" gives control "Label1"
                    ' and property "Text". "Label1.Font.Name" gives property "Font.Name", not
                    ' "Name".
                    Dim aProps As String() = sProp.Split(DelimiterDot, 2)
                    Dim iPropUB As Integer
                    'Get last part of dot-joined substrings, the property name
                    iPropUB = aProps.GetUpperBound(0)
                    sProp2 = aProps(iPropUB)
                    ' Assignments to Name are skipped and never become property rows.
                    If StrComp(sProp2, "Name", CompareMethod.Text) = 0 Then
                        'Do not take data from the 'Name' property
                    Else
                        'Take all other properties
                        Dim bUseParent As Boolean = False

                        ' A single-part name such as "Text" belongs to the root: control = class
                        ' name, key "$this.Text", name constant "Form1.Text" for a class Form1.
                        If aProps.Length = 1 Then
                            sCtrlName2Insert = FormClass.Name
                            sFullCtlControl = "$this." & sProp2
                            sFullCtlNameConstant = FormClass.Name & "." & sProp2
                            sFullCtlNameConstant2Insert = sFullCtlControl
                            bUseParent = True
                        Else
                            'Check that the control is a member of the class
                            sCtrlName2Insert = aProps(0)
                            sFullCtlControl = sProp
                            sFullCtlNameConstant = sProp
                            sFullCtlNameConstant2Insert = sFullCtlControl
                            bUseParent = False
                            ' The first part counts only when it names a variable of the class,
                            ' which filters out assignments to other objects.
                            Try
                                For Each c1 As CodeElement In FormClass.Children
                                    If c1.Kind = vsCMElement.vsCMElementVariable _
                                    AndAlso c1.Name = sCtrlName2Insert Then
                                        bUseParent = True
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception
                                ' If the code model cannot be enumerated, the assignment is kept
                                ' rather than dropped.
                                bUseParent = True
                            End Try
                        End If
                        ' Rows are inserted only for the root or for members confirmed above.
                        If bUseParent Then
                            'the codeelement and controlnode are known; the property is not yet recorded
                            If sText2.Length = 0 AndAlso sRes.Length <> 0 Then
                                'Text is provided as resource string
                                'Resource string, now we must find the value of this resource in the .resx file
                                If rs Is Nothing Then
                                    ' A resource reference was found but no ResourceSet is open,
                                    ' so the value cannot be read.
                                    Dim sMsg As String = String.Format("Internal error: Resources.ApplyResources() detected in {0}, " & _
                                                    "but we failed to open a resource set", sCtrlName)
                                    Call clsMessage.ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                    ' Leaves the whole assignment scan, so later assignments of
                                    ' this kind are not recorded either.
                                    Exit For
                                End If
                                ' For resource-backed texts the resource key replaces the
                                ' control-property key passed on below.
                                sFullCtlControl = sRes
                                ' The stored value is read from the .resx; a missing entry becomes
                                ' an empty string.
                                sText2 = modGlobal.GetStringFromResourceSet(rs, sRes)
                                If sText2 Is Nothing Then
                                    sText2 = ""
                                End If
                            Else
                                'Text is provided as plain string
                                'Plain literal string
                                If mlp.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                                    'the doubling of "" must be replaced by a single double quote, 
                                    ' and the usage of vbCrLf must be undone

                                    Dim iOldLen As Integer
                                    ' Undoes Visual Basic quote escaping, so He said ""hi""
                                    ' becomes He said "hi".
                                    sText2 = sText2.Replace("""""", """")
                                    ' The greedy capture may span several literals joined by
                                    ' line-break constants. Example: Line1" &
                                    ' Global.Microsoft.VisualBasic.ChrW(13) &
                                    ' Global.Microsoft.VisualBasic.ChrW(10) & "Line2 becomes Line1
                                    ' CR LF" & "Line2, then the last pattern gives Line1 CR LF
                                    ' Line2. The loop repeats until a pass no longer shortens the
                                    ' text.
                                    Do
                                        iOldLen = sText2.Length
                                        sText2 = System.Text.RegularExpressions.Regex.Replace(
                                        sText2,
                                         """\s*&\s*Global\.Microsoft\.VisualBasic\.ChrW\(13\)", ControlChars.Cr + """")
                                        sText2 = System.Text.RegularExpressions.Regex.Replace(
                                           sText2,
                                            """\s*&\s*vbCr", ControlChars.Cr + """")
                                        sText2 = System.Text.RegularExpressions.Regex.Replace(
                                        sText2,
                                         """\s*&\s*Global\.Microsoft\.VisualBasic\.ChrW\(10\)", ControlChars.Lf + """")
                                        sText2 = System.Text.RegularExpressions.Regex.Replace(
                                           sText2,
                                            """\s*&\s*vbLf", ControlChars.Lf + """")
                                        ' Removes the joiners that remain between literals once
                                        ' the line-break constants have been replaced.
                                        sText2 = System.Text.RegularExpressions.Regex.Replace(
                                             sText2,
                                             """\s*&\s*""", "")
                                    Loop While iOldLen <> sText2.Length
                                Else
                                    'C# or C++: unescape the quotes
                                    sText2 = sText2.Replace("\""", """")
                                End If

                            End If
                            ' Records the text under the component node. This scan passes False
                            ' for the flag that only the extender scan sets to True.
                            InsertPropertyFromInitCompScan( _
                                            lgrLastRow, _
                                            lgrParentCtrl, _
                                            foc, _
                                            sCtrlName2Insert, _
                                            sProp2, _
                                            sFullCtlControl, _
                                            sFullCtlNameConstant, _
                                            sFullCtlNameConstant2Insert _
                                            , False, 2, sText2)
                        End If
                    End If
                Next
                'Find all extender property assignments, Extender.SetProperty(Me.Control,"text")
                mc = regexExtenderProp.Matches(sb.ToString)
                ' Each extender provider Set call yields one property row; these are recorded
                ' whether or not the target is a declared member.
                For Each m As Match In mc
                    'the intrinsic constant vbCrLf is found here as Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10)
                    Dim sFullCtlNameConstant As String = Nothing
                    Dim sText2 As String = Nothing
                    Dim sProp As String = Nothing
                    Dim sRes As String = Nothing
                    Dim sCtrl As String = Nothing
                    Dim sFullCtlControl As String = Nothing
                    Dim sFullCtlNameConstChanged As String = Nothing
                    Dim sFullCtlCodeExtender As String = Nothing

                    Dim cgProp As Group = m.Groups("prop")
                    Dim cgText As Group = m.Groups("text")
                    Dim cgRes As Group = m.Groups("res")
                    Dim cgExtender As Group = m.Groups("extender")
                    Dim cgCtrl As Group = m.Groups("ctrl")
                    sProp = cgProp.Value
                    sText2 = cgText.Value
                    sRes = cgRes.Value
                    Dim sExtender As String = cgExtender.Value
                    sCtrl = cgCtrl.Value
                    ' An empty ctrl means the root object is the target. For example,
                    ' ToolTip1.SetToolTip(Me, "x") gives "$this.ToolTip" and
                    ' "ToolTip1.SetToolTip($this,?)".
                    If sCtrl.Length = 0 Then
                        sFullCtlControl = "$this." & sProp
                        sCtrl = FormClass.Name
                        sFullCtlCodeExtender = sExtender & ".Set" & sProp & "($this,?)"
                    Else
                        ' For a child control, Me.ToolTip1.SetToolTip(Me.Button1, ...) gives
                        ' "Button1.ToolTip" and "ToolTip1.SetToolTip(Button1,?)", where ? stands
                        ' for the text argument.
                        sFullCtlControl = sCtrl & "." & sProp
                        sFullCtlCodeExtender = sExtender & ".Set" & sProp & _
                                               "(" & sCtrl & ",?)"
                    End If
                    ' The name constant always uses the control or class name with the property,
                    ' for example "Button1.ToolTip".
                    sFullCtlNameConstant = sCtrl & "." & sProp
                    sFullCtlNameConstChanged = sFullCtlNameConstant

                    'the codeelement and controlnode are known; the property is not yet recorded
                    If sText2.Length = 0 AndAlso sRes.Length <> 0 Then
                        'Text is provided as resource string
                        'Resource string, now we must find the value of this resource in the .resx file
                        If rs Is Nothing Then
                            Dim sMsg As String = String.Format("Internal error: Resources.ApplyResources() detected in {0}, " & _
                                            "but we failed to open a resource set", sCtrlName)
                            Call clsMessage.ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            ' Leaves the extender scan entirely when no ResourceSet is open.
                            Exit For
                        End If
                        ' As for direct assignments, the resource key replaces the control key,
                        ' and the value comes from the .resx.
                        sFullCtlControl = sRes
                        sText2 = modGlobal.GetStringFromResourceSet(rs, sRes)
                    Else
                        'Text is provided as plain string
                        'Plain literal string
                        If mlp.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                            'the doubling of "" must be replaced by a single double quote, 
                            ' and the usage of vbCrLf must be undone

                            Dim iOldLen As Integer
                            ' Same Visual Basic unescaping and line-break reconstruction as in the
                            ' direct assignment scan.
                            sText2 = sText2.Replace("""""", """")
                            Do
                                iOldLen = sText2.Length
                                sText2 = System.Text.RegularExpressions.Regex.Replace(
                                        sText2,
                                         """\s*&\s*Global\.Microsoft\.VisualBasic\.ChrW\(13\)", ControlChars.Cr + """")
                                sText2 = System.Text.RegularExpressions.Regex.Replace(
                                   sText2,
                                    """\s*&\s*vbCr", ControlChars.Cr + """")
                                sText2 = System.Text.RegularExpressions.Regex.Replace(
                                        sText2,
                                         """\s*&\s*Global\.Microsoft\.VisualBasic\.ChrW\(10\)", ControlChars.Lf + """")
                                sText2 = System.Text.RegularExpressions.Regex.Replace(
                                   sText2,
                                    """\s*&\s*vbLf", ControlChars.Lf + """")
                                sText2 = System.Text.RegularExpressions.Regex.Replace(
                                     sText2,
                                     """\s*&\s*""", "")
                            Loop While iOldLen <> sText2.Length
                        Else
                            'C# or C++: unescape the quotes
                            sText2 = sText2.Replace("\""", """")
                        End If

                    End If
                    ' The only call that passes True for this flag; the extender pattern string is
                    ' passed where the other scans pass a name constant.
                    InsertPropertyFromInitCompScan( _
                                    lgrLastRow, _
                                    lgrParentCtrl, _
                                    foc, _
                                    sCtrl, _
                                    sProp, _
                                    sFullCtlControl, _
                                    sFullCtlNameConstChanged, _
                                    sFullCtlCodeExtender _
                                    , True, 2, sText2)

                Next

                'Retrieving the text of an array property:
                'Visual Studio generates for the "Items" property of a combo box:
                'cmbText.Items.AddRange(New Object() {"First", "Second", "Third"})
                'We must find the "Objects":
                'one parameter could be a call to resources.GetString or
                'a plain literal string

                mc = regexObjectArrayProperty.Matches(sb.ToString)
                ' Each AddRange call expands into one property row per array element.
                For Each m As Match In mc

                    'the intrinsic constant vbCrLf is found here as Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10)
                    Dim sProp1 As String = Nothing
                    Dim sProp2 As String = Nothing
                    Dim sObjectParameters As String = Nothing
                    Dim cgProp As Group = m.Groups("prop")
                    Dim cgparams As Group = m.Groups("params")
                    Dim sCtrlName2Insert As String = Nothing
                    Dim sFullCtlControl As String = Nothing
                    Dim sCtrlNameConst2Insert As String = Nothing
                    Dim sFullCtlNameConstant As String = Nothing
                    Dim iObject As Integer = 0

                    sProp1 = cgProp.Value
                    sObjectParameters = cgparams.Value
                    Dim aProps As String() = sProp1.Split(DelimiterDot, 2)
                    Dim iPropUB As Integer
                    iPropUB = aProps.GetUpperBound(0)
                    sProp2 = aProps(iPropUB)
                    ' A bare property name means the root's own collection, keyed "$this.<prop>";
                    ' otherwise the first part names the control, for example "ComboBox1.Items".
                    If aProps.Length = 1 Then
                        sCtrlName2Insert = FormClass.Name
                        sFullCtlControl = "$this." & sProp2
                        sCtrlNameConst2Insert = FormClass.Name & "." & sProp2
                        sFullCtlNameConstant = sFullCtlControl
                    Else
                        sCtrlName2Insert = aProps(0)
                        sFullCtlControl = sProp1
                        sCtrlNameConst2Insert = sProp1
                        sFullCtlNameConstant = sFullCtlControl
                    End If
                    ' Splits the parameter list into its elements, literals and GetString calls
                    ' alike, in source order.
                    Dim mcParams As MatchCollection = regexParamasText.Matches(sObjectParameters)
                    For Each m1 As Match In mcParams
                        Dim sObject As String = Nothing
                        Dim sFullCtlNameRes As String = Nothing
                        Dim cgText As Group = m1.Groups("text")
                        Dim cgRes As Group = m1.Groups("res")
                        Dim sIndexedControl As String
                        Dim sIndexedNameConst As String
                        Dim sIndexedProp As String
                        Dim sFullCtlName2Insert As String

                        ' The element index uses the syntax of the file's language: parentheses in
                        ' the Visual Basic branch, brackets otherwise. For example, Items(1) or
                        ' Items[1].
                        Select Case pit.FileCodeModel.Language
                            Case "{B5E9BD33-6D3E-4B5D-925E-8A43B79820B4}"
                                sIndexedControl = String.Format("{0}({1})", sFullCtlNameConstant, iObject)
                                sIndexedNameConst = String.Format("{0}({1})", sCtrlNameConst2Insert, iObject)
                                sIndexedProp = String.Format("{0}({1})", sProp2, iObject)
                            Case Else
                                sIndexedControl = String.Format("{0}[{1}]", sFullCtlNameConstant, iObject)
                                sIndexedNameConst = String.Format("{0}[{1}]", sCtrlNameConst2Insert, iObject)
                                sIndexedProp = String.Format("{0}[{1}]", sProp2, iObject)
                        End Select

                        ' The first element keeps the plain key and later ones get the index
                        ' appended. For "ComboBox1.Items" this gives ComboBox1.Items,
                        ' ComboBox1.Items1, ComboBox1.Items2.
                        If iObject = 0 Then
                            sFullCtlName2Insert = sFullCtlControl
                        Else
                            sFullCtlName2Insert = String.Format("{0}{1}", sFullCtlControl, iObject)
                        End If
                        ' The index advances for every element, resource-backed ones included, so
                        ' positions match the array order.
                        iObject += 1

                        sObject = cgText.Value
                        sFullCtlNameRes = cgRes.Value

                        If sObject.Length = 0 AndAlso sFullCtlNameRes.Length <> 0 Then
                            'Text is provided as resource string
                            'Resource string, now we must find the value of this resource in the .resx file
                            If rs Is Nothing Then
                                Dim sMsg As String = String.Format("Internal error: Resources.ApplyResources() detected in {0}, " & _
                                                "but we failed to open a resource set", sCtrlName)
                                Call clsMessage.ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                ' This Exit For leaves only the element loop of the current
                                ' AddRange; the outer loop goes on to the next AddRange match.
                                Exit For
                            End If
                            ' A resource-backed element is keyed by its resource name instead of
                            ' the indexed key.
                            sFullCtlName2Insert = sFullCtlNameRes
                            sObject = modGlobal.GetStringFromResourceSet(rs, sFullCtlNameRes)
                            If sObject Is Nothing Then
                                sObject = ""
                            End If
                        Else
                            'Plain literal string
                            If mlp.ProgrammingLanguage = enumProgrammingLanguage.clVisualBasic Then
                                'the doubling of "" must be replaced by a single double quote, 
                                ' and the usage of vbCrLf must be undone

                                Dim iOldLen As Integer
                                ' Same Visual Basic unescaping and line-break reconstruction as
                                ' above, applied to one element.
                                sObject = sObject.Replace("""""", """")
                                Do
                                    iOldLen = sObject.Length
                                    sObject = System.Text.RegularExpressions.Regex.Replace(
                                        sObject,
                                         """\s*&\s*Global\.Microsoft\.VisualBasic\.ChrW\(13\)", ControlChars.Cr + """")
                                    sObject = System.Text.RegularExpressions.Regex.Replace(
                                       sObject,
                                        """\s*&\s*vbCr", ControlChars.Cr + """")
                                    sObject = System.Text.RegularExpressions.Regex.Replace(
                                        sObject,
                                         """\s*&\s*Global\.Microsoft\.VisualBasic\.ChrW\(10\)", ControlChars.Lf + """")
                                    sObject = System.Text.RegularExpressions.Regex.Replace(
                                       sObject,
                                        """\s*&\s*vbLf", ControlChars.Lf + """")
                                    sObject = System.Text.RegularExpressions.Regex.Replace(
                                         sObject,
                                         """\s*&\s*""", "")
                                Loop While iOldLen <> sObject.Length
                            Else
                                'C# or C++: unescape the quotes
                                sObject = sObject.Replace("\""", """")
                            End If

                        End If
                        ' Records one element, with the indexed property name and indexed name
                        ' constant.
                        InsertPropertyFromInitCompScan( _
                                        lgrLastRow, _
                                        lgrParentCtrl, _
                                        foc, _
                                        sCtrlName2Insert, _
                                        sIndexedProp, _
                                        sFullCtlName2Insert, _
                                        sIndexedNameConst, _
                                        sIndexedControl _
                                        , False, 2, sObject)
                    Next
                Next

                'Find all resources.ApplyResources()
                mc = regexApplyResurce.Matches(sb.ToString)
                ' ApplyResources calls hold no text in code, so their strings are taken from the
                ' .resx entries keyed by the symbol prefix.
                For Each m As Match In mc
                    'the intrinsic constant vbCrLf is found here as Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10)

                    Dim sText As String = Nothing
                    Dim sText2 As String = Nothing
                    Dim sProp2 As String = Nothing
                    Dim sControlOrEmpty As String = Nothing
                    Dim sFullCtlNameConst As String = Nothing
                    Dim bIsDefaultLanguage As Boolean
                    Dim sSymbolPrefix As String

                    Dim cgCtrl As Group = m.Groups("ctrl")
                    Dim cgResName As Group = m.Groups("name")
                    sControlOrEmpty = cgCtrl.Value
                    ' The trailing dot keeps a symbol like "Button1" from also matching keys of
                    ' "Button10".
                    sSymbolPrefix = cgResName.Value & "."
                    ' True when the call targets the root object (no control after Me or this).
                    ' Its properties are then attributed to the class name.
                    bIsDefaultLanguage = sControlOrEmpty.Length = 0

                    ' Without a ResourceSet these calls cannot be resolved, so the whole scan is
                    ' abandoned after one warning.
                    If rs Is Nothing Then
                        Dim sMsg As String = String.Format("Internal error: Resources.ApplyResources() detected in {0}, " & _
                                        "but we failed to open a resource set", sCtrlName)
                        Call clsMessage.ShowMessage(sMsg, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit For
                    End If
                    'Find all strings in resource set with such a symbol
                    For Each textEntry As Collections.DictionaryEntry In rs
                        ' Only string entries are recorded; sizes, locations and other typed
                        ' resources are skipped.
                        If Not TypeOf textEntry.Value Is String Then
                            Continue For
                        End If
                        sText = CStr(textEntry.Key)
                        If sText.StartsWith(sSymbolPrefix) Then
                            ' Keys such as "Button1.Text" split into symbol and property;
                            ' "$this.Text" gives property "Text".
                            Dim aProps As String() = sText.Split(DelimiterDot, 2)
                            Dim iPropUB As Integer

                            'Get last part of dot-joined substrings, the property name
                            iPropUB = aProps.GetUpperBound(0)
                            sProp2 = aProps(iPropUB)
                            sText2 = CStr(textEntry.Value)
                            If StrComp(sProp2, "Name", CompareMethod.Text) = 0 Then
                                'Do not take data from the 'Name' property
                            Else
                                'Take all other properties
                                'the codeelement and controlnode are known; the property is not yet recorded
                                If bIsDefaultLanguage Then
                                    ' For the root, the class name is the control, and the name
                                    ' constant becomes "Form1.Text" for a class Form1.
                                    sControlOrEmpty = FormClass.Name
                                    sFullCtlNameConst = FormClass.Name & "." & sProp2
                                Else
                                    ' For a child control, the full resource key itself, for
                                    ' example "Button1.Text", serves as the name constant.
                                    sFullCtlNameConst = sText
                                End If

                                ' The resource key is passed both as the control key and as the
                                ' last name argument, with the .resx value as the text.
                                InsertPropertyFromInitCompScan( _
                                                    lgrLastRow, _
                                                    lgrParentCtrl, _
                                                    foc, _
                                                    sControlOrEmpty, _
                                                    sProp2, _
                                                    sText, _
                                                    sFullCtlNameConst, _
                                                    sText _
                                                    , False, 2, sText2)
                            End If
                        End If
                    Next
                Next

                'Remove any Control/Component node that doesn't have any property
                For i As Integer = lgrParentCtrl.Nodes.Count - 1 To 0 Step -1
                    ' Children with no property rows are removed, working backwards so RemoveAt
                    ' does not shift indexes still to be visited.
                    If lgrParentCtrl.Nodes(i).Nodes.Count = 0 Then
                        lgrParentCtrl.Nodes.RemoveAt(i)
                    End If
                Next

            End If

        End If

        ' Releases the code model wrapper and advances the progress bar once per scanned
        ' component, whether or not it was a form or control.
        classArray.Dispose()
        IncrementProgressBar()


    End Sub
End Class
