' Builds and holds the list of forms, controls, pages, windows, resource files and plain code
' files for one project, and filters it. Reinitialise rebuilds everything from two sources. For
' managed projects that are not web projects, FindFormsAndControls walks the code model and
' classifies classes. AddChildren then walks the project item tree by file extension. Both passes
' register files in the shared clsFiles held in mFiles. Internal names are then assigned, local
' resource entries are dropped and the list is sorted. mFiles stays Nothing until Reinitialise
' first runs, so Files and GetPitByInternalName depend on that call.
Imports System.Text.RegularExpressions

''' <summary>
''' The entries are the list itself, so the filter properties below return newly built lists. Adding
''' to or removing from a returned list leaves this collection unchanged.
''' </summary>
Friend Class clsFormsAndControls
    Inherits System.Collections.Generic.List(Of MultiLang.clsFormOrControl)


    ''' <summary>
    ''' Only stores the project; the list stays empty and mFiles stays Nothing until Reinitialise
    ''' runs.
    ''' </summary>
    Friend Sub New(ByVal Proj As MultiLang.clsProject)
        mProject = Proj
    End Sub

    ' Exposed Properties

    Friend ReadOnly Property Files() As clsFiles
        Get
            ' Returns the clsFiles created by the most recent Reinitialise. Each rebuild replaces
            ' it with a new instance, so a reference kept by a caller stops reflecting later
            ' rebuilds.
            Return mFiles
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each call, keeping the collection's order, which Reinitialise sets with
    ''' Sort.
    ''' </summary>
    Friend ReadOnly Property WithDesigner() As List(Of clsFormOrControl)
        Get
            Dim FoC As clsFormOrControl
            Dim Results As New List(Of clsFormOrControl)
            For Each FoC In Me
                If FoC.HasDesigner Then
                    Results.Add(FoC)
                End If
            Next
            Return Results
        End Get
    End Property

    Friend ReadOnly Property Selected() As List(Of clsFormOrControl)
        Get
            ' Selection lives on each entry, so this list reflects flags set through SelectAll or
            ' directly on entries.
            Dim FoC As clsFormOrControl
            Dim Results As New List(Of clsFormOrControl)
            For Each FoC In Me
                If FoC.Selected Then
                    Results.Add(FoC)
                End If
            Next
            Return Results
        End Get
    End Property

    Friend ReadOnly Property WithDesignerSelected() As List(Of clsFormOrControl)
        Get
            ' Both conditions must hold; this is the intersection of WithDesigner and Selected.
            Dim FoC As clsFormOrControl
            Dim Results As New List(Of clsFormOrControl)
            For Each FoC In Me
                If FoC.HasDesigner AndAlso FoC.Selected Then
                    Results.Add(FoC)
                End If
            Next
            Return Results
        End Get
    End Property

    Friend ReadOnly Property Asp() As List(Of clsFormOrControl)
        Get
            ' IsAsp is decided by clsFormOrControl; this property only filters on it.
            Dim FoC As clsFormOrControl
            Dim Results As New List(Of clsFormOrControl)
            For Each FoC In Me
                If FoC.IsAsp Then
                    Results.Add(FoC)
                End If
            Next
            Return Results
        End Get
    End Property

    Friend ReadOnly Property Wpf() As List(Of clsFormOrControl)
        Get
            ' Window is the type AddChildren assigns to .xaml items; the code model pass may also
            ' yield it through CodeElementFormOrControl.
            Dim FoC As clsFormOrControl
            Dim Results As New List(Of clsFormOrControl)
            For Each FoC In Me
                If FoC.UiType = enumFormOrControl.Window Then
                    Results.Add(FoC)
                End If
            Next
            Return Results
        End Get
    End Property

    Friend ReadOnly Property GlobalResources() As List(Of clsFormOrControl)
        Get
            Dim FoC As clsFormOrControl
            Dim Results As New List(Of clsFormOrControl)
            For Each FoC In Me
                ' Such entries come only from .resx files judged global and from .resw files in
                ' the project's original culture folder, both in AddChildren.
                If FoC.UiType = enumFormOrControl.GlobalResourceFile Then
                    Results.Add(FoC)
                End If
            Next
            Return Results
        End Get
    End Property

    Friend ReadOnly Property SelectedCount() As Integer
        Get
            ' Counts without building a list; its test must stay the same as in Selected, or the
            ' count and the list will disagree.
            Dim FoC As clsFormOrControl
            Dim Count As Integer = 0
            For Each FoC In Me
                If FoC.Selected Then
                    Count += 1
                End If
            Next
            Return Count
        End Get
    End Property

    Friend ReadOnly Property WithDesignerCount() As Integer
        Get
            ' Same test as WithDesigner, counted without allocating a list.
            Dim FoC As clsFormOrControl
            Dim Count As Integer = 0
            For Each FoC In Me
                If FoC.HasDesigner Then
                    Count += 1
                End If
            Next
            Return Count
        End Get
    End Property

    Friend ReadOnly Property WithDesignerSelectedCount() As Integer
        Get
            ' Same test as WithDesignerSelected; both flags must be set for an entry to count.
            Dim FoC As clsFormOrControl
            Dim Count As Integer = 0
            For Each FoC In Me
                If FoC.HasDesigner AndAlso FoC.Selected Then
                    Count += 1
                End If
            Next
            Return Count
        End Get
    End Property

    Friend ReadOnly Property AspCount() As Integer
        Get
            ' Same test as Asp, counted without allocating a list.
            Dim FoC As clsFormOrControl
            Dim Count As Integer = 0
            For Each FoC In Me
                If FoC.IsAsp Then
                    Count += 1
                End If
            Next
            Return Count
        End Get
    End Property

    Friend ReadOnly Property WpfCount() As Integer
        Get
            ' Same test as Wpf, counted by UiType Window.
            Dim FoC As clsFormOrControl
            Dim Count As Integer = 0
            For Each FoC In Me
                If FoC.UiType = enumFormOrControl.Window Then
                    Count += 1
                End If
            Next
            Return Count
        End Get
    End Property

    Friend ReadOnly Property AnySelected() As Boolean
        Get
            ' Stops at the first selected entry; an empty collection gives False.
            Dim FoC As clsFormOrControl
            For Each FoC In Me
                If FoC.Selected Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    ' Functions provided by this class

    Friend Function FindByProjectItem(ByVal Pit As EnvDTE.ProjectItem, _
                Optional ByVal AllowReinit As Boolean = True) As clsFormOrControl
        ' Looks the item up in the current entries first. If it is missing and AllowReinit is
        ' True, the whole collection is rebuilt and searched once more. A rebuild replaces every
        ' entry object, so references held elsewhere no longer belong to the list. Pass False to
        ' avoid that cost and side effect; Nothing is returned when no entry matches.
        Dim FoC As clsFormOrControl
        For Each FoC In Me
            If FoC.IsThisPit(Pit) Then
                Return FoC
            End If
        Next
        ' A missing item usually means the project changed after the last rebuild, so a fresh scan
        ' may find it.
        If AllowReinit Then
            Reinitialise()
            For Each FoC In Me
                If FoC.IsThisPit(Pit) Then
                    Return FoC
                End If
            Next
        End If
        Return Nothing
    End Function

    Friend Function FindByInternalName(ByVal InternalName As String) As clsFormOrControl
        Dim FoC As clsFormOrControl
        For Each FoC In Me
            ' CompareMethod.Text makes the match case-insensitive; the first match wins, so
            ' entries differing only by case cannot both be found.
            If StrComp(InternalName, FoC.InternalName, CompareMethod.Text) = 0 Then
                Return FoC
            End If
        Next
        ' FindFormsAndControls also calls this as an existence check, so this line is logged in
        ' normal operation, not only on errors.
        Log("FindByInternalName ( {0} ) failed", InternalName)
        Return Nothing
    End Function

    Friend Function GetPitByInternalName(ByVal InternalName As String) As EnvDTE.ProjectItem
        ' Forwards to the files collection, so it fails if Reinitialise has not yet created
        ' mFiles.
        Return mFiles.GetPitByInternalName(InternalName)
    End Function

    ''' <summary>
    ''' Calling it with False clears every selection.
    ''' </summary>
    Friend Sub SelectAll(Optional ByVal NewValue As Boolean = True)
        Dim FoC As clsFormOrControl
        For Each FoC In Me
            FoC.Selected = NewValue
        Next
    End Sub

    ''' <summary>
    ''' The order matters. Files and entries are reset first, then the code model pass runs, then
    ''' the item walk. Internal names are assigned only once both passes have registered their
    ''' files. Local resource exclusion needs those names, and sorting comes last.
    ''' </summary>
    Friend Sub Reinitialise()
        Dim P As EnvDTE.Project = mProject.Project
        ' A fresh clsFiles means files from a previous scan are forgotten, as are the entries
        ' cleared on the next line.
        mFiles = New clsFiles
        Clear()
        ' Web projects skip the code model pass and rely only on the project item walk; unmanaged
        ' projects also skip it.
        If mProject.ManagedCode AndAlso Not mProject.WebProject Then
            ' Recreated per rebuild so the partial class check in FindFormsAndControls only
            ' remembers classes from this scan; it is assigned only here.
            mClassNames = New List(Of String)
            Log("Detecting Forms and controls via CodeModel")
            ' Any exception from the code model is logged and swallowed, so the project item walk
            ' below still runs and gives at least file-based entries.
            Try
                FindFormsAndControls(P.CodeModel.CodeElements)
            Catch ex As Exception
                Log("{0} accessing Project.CodeModel for project {1}", _
                    ex.GetType.ToString, P.Name)
            End Try
        End If
        Log("Detecting Forms and controls via ProjectItem structure")
        ' Starts with no culture; only physical folders whose names parse as cultures supply one
        ' to their descendants.
        AddChildren(P.ProjectItems, Nothing)
        ' Runs after both passes because internal names are computed over the complete set of
        ' registered files.
        mFiles.SortAndAssignInternalNames()
        ' Must follow SortAndAssignInternalNames because the exclusion builds paths from each
        ' entry's InternalName.
        ExcludeLocalResourceFiles()
        ' Uses the default comparer of clsFormOrControl, which fixes the order every filter
        ' property returns.
        Me.Sort()

        LogHorizontalLine()
        Log("Files collection")
        LogHorizontalLine()
        Dim F As clsFile
        ' Diagnostic dump only; each line maps an internal name to the file's full path.
        For Each F In mFiles
            Log("{0,-30} = {1}", F.InternalName, F.FullPath)
        Next
        LogHorizontalLine()

        Dim FoC As clsFormOrControl
        Log("Forms and controls collection")
        LogHorizontalLine()
        ' Designer entries are logged by their main file's internal name, others by their own
        ' InternalName.
        For Each FoC In Me
            If FoC.HasDesigner Then
                Log("-- {0} (with designer)", FoC.MainFile.InternalName)
            Else
                Log("-- {0}", FoC.InternalName)
            End If
            ' Entries built with the same file as main and secondary would otherwise log that file
            ' twice.
            If FoC.SecondaryFile IsNot Nothing AndAlso FoC.SecondaryFile IsNot FoC.MainFile Then
                Log("   {0}", FoC.SecondaryFile.InternalName)
            End If
        Next
        LogHorizontalLine()

    End Sub

    ' Internals

    Private mFiles As clsFiles
    ''' <summary>
    ''' Full class names seen in the current code model pass, used to skip repeated sightings of
    ''' partial classes.
    ''' </summary>
    Private mClassNames As List(Of String)
    ''' <summary>
    ''' Supplies the DTE project, its flags such as ManagedCode, WebProject and OriginalIetfTag, and
    ''' is passed into every file and entry created.
    ''' </summary>
    Private mProject As MultiLang.clsProject

    ''' <summary>
    ''' Recursively walks project items, registering files in mFiles and adding entries by
    ''' extension. CultureForResources carries the culture of the nearest enclosing folder whose
    ''' name parses as a culture, and it is used only to select .resw files.
    ''' </summary>
    Private Sub AddChildren(ByVal Pits As EnvDTE.ProjectItems, _
                    ByVal CultureForResources As System.Globalization.CultureInfo)

        Static SatelliteResourceRegex As New Regex(".*\.[a-z\-]*\.resx", RegexOptions.IgnoreCase)
        ' Static, so it is built once and shared across recursive calls. The lazy prefix with the
        ' end anchor captures the last dot segment before .resx. "Strings.fr-FR.resx" gives ietf
        ' "fr-FR", "Default.aspx.resx" gives "aspx", and "Strings.resx" gives an empty ietf.
        Static GlobalResourceRegex As New Regex("^.*?\.(?:(?<ietf>[^\.]+)\.)?resx$", RegexOptions.IgnoreCase)

        Dim Pit As EnvDTE.ProjectItem
        Dim SubPit As EnvDTE.ProjectItem
        Dim OtherSubPit As EnvDTE.ProjectItem
        Dim File As clsFile
        Dim OtherFile As clsFile
        Dim Dot As String
        Dim FoC As clsFormOrControl
        Dim T As enumFormOrControl

        ' Locate Forms and controls
        For Each Pit In Pits
            ' Physical files are classified by extension, physical folders may supply a culture,
            ' and any other kind of item is just recursed into.
            Select Case Pit.Kind
                Case EnvDTE.Constants.vsProjectItemKindPhysicalFile
                    Dot = DotExtension(Pit)
                    Select Case Dot
                        Case ".vb", ".cs"
                            ' Code-behind, designer, XAML code and resx-generated files are
                            ' skipped here; page and XAML code-behind files are paired with their
                            ' parent items below.
                            If Not (ProjectItemNameContains(Pit, ".aspx.") OrElse _
                                    ProjectItemNameContains(Pit, ".ascx.") OrElse _
                                    ProjectItemNameContains(Pit, ".master.") OrElse _
                                    ProjectItemNameContains(Pit, ".designer.") OrElse _
                                    ProjectItemNameContains(Pit, ".xaml.") OrElse _
                                    ProjectItemNameContains(Pit, ".resx.")) Then
                                ' Code files (.designer.vb excluded) (.xaml.vb excluded)
                                ' (Because code model is not available for web projects) Add code file even if not a Form or control.
                                If Not mProject.WebProject Then
                                    ' In a non-web project the code model pass may already have
                                    ' registered this file as part of a form or control; this
                                    ' check stops it gaining a second, plain entry.
                                    File = mFiles.FindByProjectItem(Pit)
                                    If File Is Nothing Then
                                        File = mFiles.AddProjectItem(mProject, Pit)
                                        ' Code file with no designer.
                                        ' ASSUMPTION: Designer and primary file have same name, differing only in extension plus ".designer".
                                        FoC = New clsFormOrControl(File, File, enumFormOrControl.NoneOfThem, mProject, False, False, "")
                                        Me.Add(FoC)
                                    End If
                                Else
                                    ' Web projects have no code model pass, so the file cannot
                                    ' already be registered and is added without a lookup.
                                    File = mFiles.AddProjectItem(mProject, Pit)
                                    ' Code file with no designer.
                                    ' ASSUMPTION: Designer and primary file have same name, differing only in extension plus ".designer".
                                    FoC = New clsFormOrControl(File, File, enumFormOrControl.NoneOfThem, mProject, False, False, "")
                                    Me.Add(FoC)

                                End If
                            End If
                        Case ".h"
                            ' Header files get the same lookup as managed code files, so one
                            ' already registered adds no second entry.
                            File = mFiles.FindByProjectItem(Pit)
                            If File Is Nothing Then
                                File = mFiles.AddProjectItem(mProject, Pit)
                                ' File with no designer.
                                ' ASSUMPTION: Designer and primary file have same name, differing only in extension plus ".designer".
                                FoC = New clsFormOrControl(File, File, enumFormOrControl.NoneOfThem, mProject, False, False, "")
                                Me.Add(FoC)
                            End If
                        Case ".cpp"
                            ' .cpp files are registered and given a plain entry without a prior
                            ' lookup.
                            File = mFiles.AddProjectItem(mProject, Pit)
                            ' File with no designer.
                            ' ASSUMPTION: Designer and primary file have same name, differing only in extension plus ".designer".
                            FoC = New clsFormOrControl(File, File, enumFormOrControl.NoneOfThem, mProject, False, False, "")
                            Me.Add(FoC)
                        Case ".rc"
                            ' Resource scripts are registered as files but get no entry in this
                            ' list.
                            File = mFiles.AddProjectItem(mProject, Pit)
                        Case ".aspx", ".ascx", ".master"
                            File = mFiles.AddProjectItem(mProject, Pit)
                            SubPit = Nothing
                            OtherFile = Nothing
                            ' Comparing lower-cased names makes the pairing case-insensitive, e.g.
                            ' "Default.aspx" pairs with "default.aspx.vb" or "Default.aspx.cs".
                            Dim SubPitName As String = Pit.Name.ToLower
                            Dim NameWithVb As String = SubPitName & ".vb"
                            Dim NameWithCs As String = SubPitName & ".cs"
                            ' Siblings are searched first and the first match ends the search;
                            ' nested child items are tried only when no sibling matched.
                            For Each OtherSubPit In Pits
                                Select Case OtherSubPit.Name.ToLower
                                    Case NameWithCs, NameWithVb
                                        SubPit = OtherSubPit
                                        OtherFile = mFiles.AddProjectItem(mProject, SubPit)
                                        Exit For
                                End Select
                            Next
                            If OtherFile Is Nothing Then
                                If Pit.ProjectItems IsNot Nothing Then
                                    For Each OtherSubPit In Pit.ProjectItems
                                        Select Case OtherSubPit.Name.ToLower
                                            Case NameWithCs, NameWithVb
                                                SubPit = OtherSubPit
                                                OtherFile = mFiles.AddProjectItem(mProject, SubPit)
                                                Exit For
                                        End Select
                                    Next
                                End If
                            End If
                            ' Dot can only be one of these three values here, so T is always set
                            ' before use.
                            Select Case Dot
                                Case ".aspx"
                                    T = enumFormOrControl.WebPage
                                Case ".ascx"
                                    T = enumFormOrControl.WebControl
                                Case ".master"
                                    T = enumFormOrControl.MasterPage
                            End Select
                            ' We are assuming WebProject (and therefore a designer)
                            FoC = New clsFormOrControl(File, OtherFile, T, mProject, True, True, "")
                            Me.Add(FoC)
                        Case ".xaml"
                            ' Any XAML item marks the whole project as WPF, as a side effect of
                            ' the scan.
                            mProject.WPFProject = True
                            File = mFiles.AddProjectItem(mProject, Pit)
                            SubPit = Nothing
                            OtherFile = Nothing
                            Dim SubPitName As String = Pit.Name.ToLower
                            Dim NameWithVb As String = SubPitName & ".vb"
                            Dim NameWithCs As String = SubPitName & ".cs"
                            ' Find XAML Code file
                            For Each OtherSubPit In Pits
                                Select Case OtherSubPit.Name.ToLower
                                    Case NameWithCs, NameWithVb
                                        SubPit = OtherSubPit
                                        OtherFile = mFiles.AddProjectItem(mProject, SubPit)
                                        Exit For
                                End Select
                            Next
                            ' Otherwise look among the child items
                            If OtherFile Is Nothing Then
                                If Pit.ProjectItems IsNot Nothing Then
                                    For Each OtherSubPit In Pit.ProjectItems
                                        Select Case OtherSubPit.Name.ToLower
                                            Case NameWithCs, NameWithVb
                                                SubPit = OtherSubPit
                                                OtherFile = mFiles.AddProjectItem(mProject, SubPit)
                                                Exit For
                                        End Select
                                    Next
                                End If
                            End If
                            ' Add form
                            FoC = New clsFormOrControl(File, OtherFile, enumFormOrControl.Window, mProject, True, True, "")
                            Me.Add(FoC)
                        Case ".resx"
                            ' The prefix test ignores case, so any resource file whose name starts
                            ' with that prefix in any casing is skipped.
                            If Not Pit.Name.StartsWith("MultiLang.", StringComparison.OrdinalIgnoreCase) Then ' avoid MultiLang's own resource files
                                Dim Match As Match = GlobalResourceRegex.Match(Pit.Name)
                                ' Defaults to global, so a name the regex does not match still
                                ' counts as a global resource.
                                Dim IsGlobalResource As Boolean = True
                                If Match.Success Then
                                    Dim IETF As String = Match.Groups.Item("ietf").Value
                                    If String.IsNullOrEmpty(IETF) Then
                                        IsGlobalResource = True
                                    Else
                                        ' A page extension segment marks a local resource. Any
                                        ' other segment counts as a culture-specific satellite
                                        ' when CultureInfo accepts it, e.g. "Strings.fr-FR.resx".
                                        ' A segment that CultureInfo rejects with
                                        ' ArgumentException is treated as part of the base name.
                                        Select Case IETF
                                            Case "aspx", "ascx", "master"
                                                ' This is a local resource file (not supported)
                                                IsGlobalResource = False
                                            Case Else
                                                Try
                                                    Dim CultureInfo As New System.Globalization.CultureInfo(IETF)
                                                    If CultureInfo IsNot Nothing Then
                                                        IsGlobalResource = False
                                                    Else
                                                        IsGlobalResource = True
                                                    End If
                                                Catch ex As ArgumentException
                                                    IsGlobalResource = True
                                                End Try
                                        End Select
                                    End If
                                End If
                                ' Only global resource files are registered here; satellite and
                                ' local resource files are neither added to mFiles nor given
                                ' entries.
                                If IsGlobalResource Then
                                    File = mFiles.AddProjectItem(mProject, Pit) ' Add complete file here and in FoC below
                                    FoC = New clsFormOrControl(File, File, enumFormOrControl.GlobalResourceFile, mProject, False, False, "")
                                    Me.Add(FoC)
                                End If
                            End If
                        Case ".resw"
                            ' A .resw file is taken only inside a culture folder whose name equals
                            ' the project's original tag. For example, with tag "en-US",
                            ' "en-US\Resources.resw" is listed and "fr-FR\Resources.resw" is not.
                            If CultureForResources IsNot Nothing Then
                                ' Culture is only passed into subprojectitems (files within folders) of the projectitems representing resource folders for the desired language.
                                If mProject.OriginalIetfTag = CultureForResources.Name Then
                                    File = mFiles.AddProjectItem(mProject, Pit)
                                    FoC = New clsFormOrControl(File, File, enumFormOrControl.GlobalResourceFile, mProject, False, False, "")
                                    Me.Add(FoC)
                                End If
                            End If
                        Case Else
                            ' Files with other extensions may still have nested items, so they are
                            ' recursed into with the inherited culture.
                            If Pit.ProjectItems IsNot Nothing Then
                                AddChildren(Pit.ProjectItems, CultureForResources)
                            End If
                    End Select
                Case EnvDTE.Constants.vsProjectItemKindPhysicalFolder
                    ' Starts from the inherited culture, so a non-culture subfolder inside "fr-FR"
                    ' still passes fr-FR down.
                    Dim Culture As System.Globalization.CultureInfo = CultureForResources
                    Try
                        ' Ignore any error, because there might really be a folder with a name other than a culture code.
                        Culture = New System.Globalization.CultureInfo(Pit.Name)
                    Catch ex As Exception
                    End Try
                    ' A folder whose name parses as a culture replaces the inherited culture for
                    ' everything beneath it.
                    If Pit.ProjectItems IsNot Nothing Then
                        AddChildren(Pit.ProjectItems, Culture)
                    End If
                Case Else
                    ' Recurse
                    If Pit.ProjectItems IsNot Nothing Then
                        ' Other item kinds are recursed into unchanged, so their contents are
                        ' still scanned.
                        AddChildren(Pit.ProjectItems, CultureForResources)
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Recursively walks code elements located in the project. It classifies each one with
    ''' CodeElementFormOrControl and builds entries from the partial class parts of non-Window
    ''' matches. It then descends into classes and namespaces whatever the classification.
    ''' </summary>
    Private Sub FindFormsAndControls(ByVal ces As EnvDTE.CodeElements)
        Dim BaseClass As String = Nothing
        Dim BaseClassOK As Boolean = False
        ' Obtaining an enumerator is tried first; if that throws, the whole element collection is
        ' skipped rather than aborting the walk.
        If CodeElementsCount(ces) > 0 Then
            Try
                Dim Enumerable As IEnumerable = ces
                Dim Enumerator As IEnumerator = Enumerable.GetEnumerator()
                BaseClassOK = True
            Catch ex As Exception
            End Try
            If BaseClassOK Then
                For Each CE As EnvDTE.CodeElement In ces
                    ' Restricts classification to elements defined in the project's own source,
                    ' leaving out referenced assemblies.
                    If CE.InfoLocation = EnvDTE.vsCMInfoLocation.vsCMInfoLocationProject Then
                        Dim T As enumFormOrControl = CodeElementFormOrControl(CE, BaseClass)
                        ' C++ base class names use "::" separators; they are normalised to "." for
                        ' logging and for the entry.
                        BaseClass = Replace(BaseClass, "::", ".")
                        If T <> enumFormOrControl.NoneOfThem Then
                            Log("Detected class {0} with base class {1}", CE.FullName, BaseClass)
                            ' A partial class is met once per part, but the first sighting already
                            ' handles every part through CC2.Parts.
                            If mClassNames.Contains(CE.FullName) Then
                                ' Found more than once - typically because of a partial class
                                ' which contains more than one "part"
                                Log("Already detected (probably partial class)")
                            Else
                                mClassNames.Add(CE.FullName)
                                ' Window classes are left to the .xaml case in AddChildren, which
                                ' pairs the XAML file with its code file.
                                If T <> enumFormOrControl.Window Then
                                    Dim CC2 As EnvDTE80.CodeClass2
                                    CC2 = TryCast(CE, EnvDTE80.CodeClass2)
                                    If CC2 IsNot Nothing Then
                                        Try
                                            Dim SourceCode As EnvDTE.CodeElement = Nothing
                                            Dim Designer As EnvDTE.CodeElement = Nothing
                                            ' For class Form1 with parts Form1.vb and
                                            ' Form1.Designer.vb, "Form1" equals the class name and
                                            ' becomes the source, while "Form1.Designer" becomes
                                            ' the designer. A part matching no rule becomes the
                                            ' source only if none has been chosen yet, and a later
                                            ' exact name match overrides it.
                                            For Each Part As EnvDTE.CodeElement In CC2.Parts
                                                Dim AspxFile As String = Part.ProjectItem.Name
                                                Dim FileName As String = IO.Path.GetFileNameWithoutExtension(AspxFile)
                                                Log("Part: {0}", AspxFile)
                                                If String.Compare(FileName, CE.Name, True) = 0 Then
                                                    SourceCode = Part
                                                ElseIf FileName.ToLower.EndsWith(".designer") Then
                                                    Designer = Part
                                                ElseIf FileName.ToLower.EndsWith(".xaml") Then
                                                    ' Prefer real XAML to XAML Code
                                                    Designer = Part
                                                ElseIf SourceCode Is Nothing Then
                                                    SourceCode = Part
                                                End If
                                            Next
                                            ' If there is no designer, use XAML Code as designer and leave source code blank,
                                            ' because SourceCode is a CodedText instance which shares the designer.
                                            If SourceCode Is Nothing Then
                                                SourceCode = Designer
                                                Designer = Nothing
                                            End If
                                            If SourceCode IsNot Nothing Then
                                                ' Add what needs to be added
                                                Dim SourceCodeFile As clsFile = mFiles.AddProjectItem(mProject, SourceCode.ProjectItem)
                                                Dim DesignerFile As clsFile
                                                ' Without a designer the entry gets the same file as
                                                ' main and secondary, as plain code entries do.
                                                If Designer Is Nothing Then
                                                    Designer = SourceCode
                                                    DesignerFile = SourceCodeFile
                                                Else
                                                    DesignerFile = mFiles.AddProjectItem(mProject, Designer.ProjectItem)
                                                End If
                                                ' An entry already keyed by this file's internal
                                                ' name, for example from an earlier class, is not
                                                ' duplicated.
                                                If FindByInternalName(SourceCodeFile.InternalName) Is Nothing Then
                                                    Dim FoC As clsFormOrControl = _
                                                        New clsFormOrControl(SourceCodeFile, DesignerFile, T, mProject, False, False, BaseClass)
                                                    Me.Add(FoC)
                                                End If
                                            End If
                                            ' Now to the rest of the parts (possibilities for
                                            ' erroneously identifying it as a global resource code file, duplicate error)
                                            For Each Part As EnvDTE.CodeElement In CC2.Parts
                                                ' The source and designer parts are already covered
                                                ' by the entry above, so only the remaining parts
                                                ' get plain NoneOfThem entries.
                                                If Part IsNot SourceCode AndAlso Part IsNot Designer Then
                                                    Dim File As clsFile = mFiles.AddProjectItem(mProject, Part.ProjectItem)
                                                    If FindByInternalName(File.InternalName) Is Nothing Then
                                                        Dim FoC As clsFormOrControl = _
                                                            New clsFormOrControl(File, File, enumFormOrControl.NoneOfThem, mProject, False, False, "")
                                                        Me.Add(FoC)
                                                    End If
                                                End If
                                            Next
                                        Catch ex As Exception
                                            ' Don't want to error on partial classes
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Recursion follows the element kind: class members may hold nested classes,
                    ' and namespace members hold the classes themselves. Both the EnvDTE and the
                    ' Visual C++ code model types are handled.
                    Select Case CE.Kind
                        Case EnvDTE.vsCMElement.vsCMElementClass
                            If CE.InfoLocation = EnvDTE.vsCMInfoLocation.vsCMInfoLocationProject Then
                                If TypeOf CE Is EnvDTE.CodeClass Then
                                    Dim CC As EnvDTE.CodeClass = CE
                                    FindFormsAndControls(CC.Members)
                                ElseIf TypeOf CE Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then
                                    Dim CC As Microsoft.VisualStudio.VCCodeModel.VCCodeClass = CE
                                    FindFormsAndControls(CC.Members)
                                End If
                            End If
                        Case EnvDTE.vsCMElement.vsCMElementUsingStmt
                            ' A using element is descended into only when it is also a CodeClass;
                            ' otherwise it adds nothing.
                            If CE.InfoLocation = EnvDTE.vsCMInfoLocation.vsCMInfoLocationProject Then
                                If TypeOf CE Is EnvDTE.CodeClass Then
                                    Dim CC As EnvDTE.CodeClass = CE
                                    FindFormsAndControls(CC.Members)
                                End If
                            End If
                        Case EnvDTE.vsCMElement.vsCMElementNamespace
                            If TypeOf CE Is EnvDTE.CodeNamespace Then
                                Dim CC As EnvDTE.CodeNamespace = CE
                                FindFormsAndControls(CC.Members)
                            ElseIf TypeOf CE Is Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace Then
                                Dim CC As Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace = CE
                                FindFormsAndControls(CC.Members)
                            End If
                    End Select
                Next
            End If
        End If
    End Sub


    Private Sub ExcludeLocalResourceFiles()
        ' Only excludes them from Me (clsFormsAndControls).
        ' Also ensures that IF(as they inevitably will) the local resource files have already been added to the files collection
        ' they are not treated as global resources (The Files collection will treat it as already assigned.)
        Dim GlobalResources As List(Of clsFormOrControl) = Me.GlobalResources
        ' WithDesigner returns a separate list, so removing entries from Me inside this loop does
        ' not disturb the enumeration.
        For Each F In WithDesigner ' Form or control
            Dim SpecificDirectory As String
            Dim Name As String
            Dim FullPath As String
            ' For a web page whose InternalName ends in "Default.aspx", the expected path is
            ' "<page folder>\App_LocalResources\Default.aspx.resx". For a form whose InternalName
            ' ends in "Form1.vb", it is "<form folder>\Form1.resx".
            If mProject.WebProject Then ' App_LocalResources
                SpecificDirectory = IO.Path.GetDirectoryName(F.MainPit.FileNames(0)) & "\App_LocalResources"
                Name = IO.Path.GetFileName(F.InternalName)
                FullPath = SpecificDirectory & "\" & Name & ".resx"
            Else
                SpecificDirectory = IO.Path.GetDirectoryName(F.MainPit.FileNames(0))
                Name = IO.Path.GetFileNameWithoutExtension(F.InternalName)
                FullPath = SpecificDirectory & "\" & Name & ".resx"
            End If
            ' Matches are collected first because GlobalResources is being enumerated and cannot
            ' be changed inside that loop.
            Dim ToBeRemoved As New List(Of clsFormOrControl)
            For Each E As clsFormOrControl In GlobalResources
                ' Paths are compared case-insensitively, so differences in casing still match.
                If String.Compare(FullPath, E.MainPit.FileNames(0), True) = 0 Then
                    ToBeRemoved.Add(E)
                End If
            Next
            For Each E As clsFormOrControl In ToBeRemoved
                Me.Remove(E)
                ' Also removed from the snapshot, so later forms do not match an entry that is
                ' already gone.
                GlobalResources.Remove(E)
            Next
        Next
    End Sub

End Class
