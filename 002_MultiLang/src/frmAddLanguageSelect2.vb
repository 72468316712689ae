' Builds and runs a checklist dialog that wires a language-selection form or page into the open
' project. ShowAddLanguageSelect picks one Init function by project kind: Windows Store, WPF,
' unmanaged MFC, or managed VB, C# or C++. That function fills Hits with ordered action items,
' each marked done or required after inspecting project items and the code model. The grid is
' bound to Hits and the dialog is shown; btDoIt_Click then walks Hits in order, creates or edits
' code for each step still required, and records a final state. Fields filled during Init
' (template paths, found functions, the shared text wrapper) are read later by btDoIt_Click, so an
' Init function must run first.
Imports EnvDTE

Friend Class frmAddLanguageSelect2

  ''' <summary>
  ''' Project being modified. It is set at the start of each ShowAddLanguageSelect call and read by
  ''' every Init function and by btDoIt_Click.
  ''' </summary>
  Private mMLProject As clsProject
  ''' <summary>
  ''' Value ShowAddLanguageSelect returns, reset to Cancel before the dialog opens. AddFromTemplate
  ''' declares a local of the same name, so its Yes/No/Cancel answer never lands in this field.
  ''' </summary>
  Private Response As DialogResult
  ''' <summary>
  ''' Ordered steps bound to the grid. btDoIt_Click processes them in list order, so a step that
  ''' creates something (a file, a Sub Main, a handler) has to be added before the steps that edit
  ''' what it creates.
  ''' </summary>
  Private Hits As New List(Of clsActionListItem)
  ''' <summary>
  ''' Full path of the main template chosen by the Init function. It is passed to AddFromTemplate
  ''' and to TemplateFileMissing.
  ''' </summary>
  Private LSTemplate As String
  ''' <summary>
  ''' File-name part of LSTemplate, used to ask the project whether the form is already present.
  ''' </summary>
  Private LSCompName As String
  ''' <summary>
  ''' Header template and its file name, used only on the C++ and MFC paths. LSCompName_h is also
  ''' searched for in the entry function's file to decide whether an #include must be written.
  ''' </summary>
  Private LSTemplate_h As String
  Private LSCompName_h As String
  ''' <summary>
  ''' Resource template and its file name for the managed C++ form. The .resx is added as a child of
  ''' the header item, not at the project root.
  ''' </summary>
  Private LSTemplate_resx As String
  Private LSCompName_resx As String
  ''' <summary>
  ''' XAML template and its file name for WPF and Windows Store. On those paths the form counts as
  ''' present only when both the code file and this file are found.
  ''' </summary>
  Private LSTemplate_xaml As String
  Private LSCompName_xaml As String
  ''' <summary>
  ''' Resource script merged into the project's first .rc file when the MFC form is added. It has no
  ''' file-name partner because it is never added as a project item.
  ''' </summary>
  Private LSTemplate_ini As String    'MFC
  ''' <summary>
  ''' Project's StartupObject property as read during Init. btDoIt_Click splits it at the first dot
  ''' to get the class for Application.Run, and InitForVB treats an empty value as Sub Main.
  ''' </summary>
  Private StartupObject As String
  ''' <summary>
  ''' Main function found in a VB or C# project, or Nothing when none exists. Its start and end
  ''' points bound the searches for already inserted code.
  ''' </summary>
  Private SubMain As CodeFunction
  ''' <summary>
  ''' Holds the managed C++ main or the MFC InitInstance function. Declared as Object, so its
  ''' StartPoint, EndPoint and ProjectItem members are resolved late, at run time.
  ''' </summary>
  Private WinMain As Object
  ''' <summary>
  ''' Startup function found for the project kind: MyApplication_Startup, the WPF handler named in
  ''' the application XAML, or OnLaunched. btDoIt_Click looks it up again before editing, because an
  ''' earlier step may have just created it.
  ''' </summary>
  Private StartupHandler As CodeFunction
  ''' <summary>
  ''' Text wrapper over the file being edited. It is created in Init when the entry function exists
  ''' and replaced by some btDoIt_Click steps. All insertions go through it, btDoIt_Click saves it
  ''' at the end, and ShowAddLanguageSelect disposes it after the dialog closes.
  ''' </summary>
  Private SubMainCodeElWrap As TextViewWrapper = Nothing
  ''' <summary>
  ''' XAML helper passed in by the caller. It finds and adds the Startup handler in the application
  ''' definition, and it is cleared when the dialog returns.
  ''' </summary>
  Private mXamlParser As clsXamlParser
  ''' <summary>
  ''' Handler and class names read from the application definition XAML. Each Init function resets
  ''' both to Nothing before the lookup, so with no XAML item they stay empty and the handler steps
  ''' stay Required.
  ''' </summary>
  Private WpfStartupName As String = Nothing
  Private WpfClassName As String = Nothing
  ''' <summary>
  ''' Application definition XAML item and its code-behind, found by appending .cs or .vb to the
  ''' XAML item name. For example, App.xaml leads to a lookup of App.xaml.cs or App.xaml.vb. The WPF
  ''' and Windows Store edit steps report failure when either item is Nothing.
  ''' </summary>
  Private AppDefnPit As ProjectItem = Nothing
  Private AppCodePit As ProjectItem = Nothing

  ''' <summary>
  ''' Entry point. It stores the project and parser, fills Hits through the matching Init function,
  ''' binds the grid and shows the dialog modally. If no branch matches, for example a Windows Store
  ''' project in C++ or a managed project in another language, Ret stays False, Hits stays empty and
  ''' no dialog appears. The cleanup after ShowDialog runs whether or not the dialog was shown.
  ''' </summary>
  Public Function ShowAddLanguageSelect(ByVal MLProject As clsProject, ByVal XamlParser As clsXamlParser) As DialogResult

    Dim Ret As Boolean

    Response = System.Windows.Forms.DialogResult.Cancel
    mMLProject = MLProject
    mXamlParser = XamlParser
    Ret = False

    ' Order of the tests matters: Windows Store is checked before WPF, and WPF before the
    ' unmanaged flag. The first true flag wins even if a project sets more than one of them.
    If mMLProject.WindowsStoreApp Then
      Select Case mMLProject.ProgrammingLanguage
        Case enumProgrammingLanguage.clVisualBasic
          Ret = InitWindowsStoreForVB()
        Case enumProgrammingLanguage.clCSharp
          Ret = InitWindowsStoreForCS()
      End Select

    ElseIf mMLProject.WPFProject Then
      Select Case mMLProject.ProgrammingLanguage
        Case enumProgrammingLanguage.clVisualBasic
          Ret = InitWPFForVB()
        Case enumProgrammingLanguage.clCSharp
          Ret = InitWPFForCS()
      End Select

    ElseIf Not mMLProject.ManagedCode Then
      ' Unmanaged projects take the MFC path whatever their ProgrammingLanguage value is.
      Ret = InitMFC()

    Else
      Select Case mMLProject.ProgrammingLanguage
        Case enumProgrammingLanguage.clVisualBasic
          Ret = InitForVB()
        Case enumProgrammingLanguage.clCSharp
          Ret = InitForCS()
        Case enumProgrammingLanguage.clCpp
          Ret = InitForCPP()
      End Select
    End If

    ' The data source is detached and cleared before Hits is attached, so the grid rebinds to Hits
    ' as it is now filled. Refresh then repaints the rows.
    bsActions.DataSource = Nothing
    bsActions.Clear()
    bsActions.DataSource = Hits
    dgActionList.Refresh()

    If (Ret) Then
      ShowDialog()
    End If
    ' The wrapper may have been created by an Init function or by btDoIt_Click. Disposing it here
    ' releases it once the dialog has closed, and setting it to Nothing keeps a later call from
    ' reusing it.
    mXamlParser = Nothing
    If SubMainCodeElWrap IsNot Nothing Then
      SubMainCodeElWrap.Dispose()
      SubMainCodeElWrap = Nothing
    End If
    Return (Response)

  End Function

  ''' <summary>
  ''' Builds the VB checklist. A startup object ending in .MyApplication means the application
  ''' framework is in use, so the form is shown from MyApplication_Startup in ApplicationEvents.vb.
  ''' Other projects need a Sub Main that shows the form and then runs the former startup form, and
  ''' Sub Main must itself become the startup object. Each step is marked done when what it would
  ''' add is already found. Both branches return True.
  ''' </summary>
  Private Function InitForVB() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim AcItem4 As clsActionListItem
    Dim AcItem5 As clsActionListItem
    Dim Pit As ProjectItem
    Dim AppEventsFile As clsFile
    Dim Point As EditPoint
    Dim Res As Boolean
    Dim Ret As Boolean

    Ret = False

    ' Read before the branch below. btDoIt_Click reuses it later to build the Application.Run
    ' line.
    StartupObject = CStr(mMLProject.Project.Properties.Item("StartupObject").Value)
    If mMLProject.SmartDeviceProject Then
      LSTemplate = AddInSettings.SD_VBLangSelectTemplate
    Else
      LSTemplate = AddInSettings.VBLangSelectTemplate
    End If

    ' The comparison ignores case. For example, WindowsApp1.My.MyApplication takes this branch,
    ' while WindowsApp1.Form1 or Sub Main takes the Else branch.
    If StartupObject.EndsWith(".MyApplication", StringComparison.OrdinalIgnoreCase) Then

      ' An ac_NoAction row names the project kind in the grid. btDoIt_Click has no case for that
      ' code, so the row changes nothing when the steps run.
      Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, ML_string(998, "VB.NET project using application framework")))

      AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
      LSCompName = System.IO.Path.GetFileName(LSTemplate)
      Pit = mMLProject.GetPit(LSCompName)
      If (Pit Is Nothing) Then
        AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
      Hits.Add(AcItem)

      ' The events file is looked up by internal name in the tracked files list. That is why the
      ' step that creates the file in btDoIt_Click also registers it there.
      AppEventsFile = mMLProject.FormsAndControls.Files.FindByInternalName("ApplicationEvents.vb")
      AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppEventsVB, ML_string(1001, "Add file ApplicationEvents.vb to the project"))
      If (AppEventsFile Is Nothing) Then
        AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
      Hits.Add(AcItem2)

      ' Searches the whole code model for a non-shared MyApplication_Startup. The result drives
      ' both the handler step and the show step below.
      StartupHandler = RecursiveFindCodeElement("MyApplication_Startup", vsCMElement.vsCMElementFunction, mMLProject.Project.CodeModel.CodeElements, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
      AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddStartupHandler, ML_string(1002, "Add event handler MyApplication_Startup to the project"))
      If (StartupHandler Is Nothing) Then
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
      Hits.Add(AcItem3)

      AcItem4 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromStartupHandler, ML_string(1003, "Show the Language-Selection Form from MyApplication_Startup"))
      If (StartupHandler Is Nothing) Then
        AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        ' The wrapper is opened on the handler's file now, so btDoIt_Click can insert into that
        ' file without reopening it.
        SubMainCodeElWrap = New TextViewWrapper(StartupHandler.ProjectItem, False)
        Point = StartupHandler.StartPoint.CreateEditPoint()
        Res = Point.FindPattern("frmLang.LoadSettingsAndShow")
        If Not Res OrElse Point.Line > StartupHandler.EndPoint.Line Then       'NOTE: startup handler is old-school, end of function
          AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
        Else
          AcItem4.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
        End If
      End If
      Hits.Add(AcItem4)

      Ret = True

    Else
      Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, ML_string(1004, "VB.NET project without application framework")))

      AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
      LSCompName = System.IO.Path.GetFileName(LSTemplate)
      Pit = mMLProject.GetPit(LSCompName)
      If (Pit Is Nothing) Then
        AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
      Hits.Add(AcItem)

      ' Main is searched whether shared or not, scanning classes one level deep. The same SubMain
      ' then anchors both the show check and the Application.Run check.
      SubMain = RecursiveFindCodeElement("Main", vsCMElement.vsCMElementFunction, mMLProject.Project.CodeModel.CodeElements, enumShared.DontCare, enumScanClasses.OneLevelOnly, False, 0)
      AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddSubMain, ML_string(1005, "Add a Sub Main to the project"))
      If (SubMain Is Nothing) Then
        AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
      Hits.Add(AcItem2)

      ' Both steps depend on Sub Main, so without one they start as Required. When btDoIt_Click
      ' generates modMain, it marks them done itself.
      AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromSubMain, ML_string(57, "Show the Language-Selection Form from Sub Main."))
      AcItem4 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_StartApplication, ML_string(59, "Show the previous Startup Object from Sub Main."))
      If (SubMain Is Nothing) Then
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
        AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        SubMainCodeElWrap = New TextViewWrapper(SubMain.ProjectItem, False)
        Point = SubMain.StartPoint.CreateEditPoint()
        Res = Point.FindPattern("frmLang.LoadSettingsAndShow")
        If Not Res OrElse Point.Line > SubMain.EndPoint.Line Then   'NOTE: SubMain is a Sub, so the end of the function is the last line
          AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
        Else
          AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
        End If

        ' A fresh edit point is taken because the previous FindPattern moved Point to its match.
        ' Searching on from there could miss an Application.Run placed above the show code.
        Point = SubMain.StartPoint.CreateEditPoint()
        Res = Point.FindPattern("Application.Run")
        If Not Res OrElse Point.Line > SubMain.EndPoint.Line Then         'NOTE: SubMain is a Sub, so the end of the function is the last line
          AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
        Else
          AcItem4.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
        End If
      End If
      Hits.Add(AcItem3)
      Hits.Add(AcItem4)

      ' For example, an empty StartupObject or Sub Main in any casing counts as done, while
      ' WindowsApp1.Form1 is Required. btDoIt_Click then sets the property to an empty string, the
      ' value this check accepts.
      AcItem5 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_SubMainStartup, ML_string(58, "Make Sub Main the Startup Object."))
      If StartupObject.Length = 0 Then
        AcItem5.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(1009, "Already done"))
      Else
        If String.Compare(StartupObject, "Sub Main", True) = 0 Then
          AcItem5.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(1009, "Already done"))
        Else
          AcItem5.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
        End If
      End If
      Hits.Add(AcItem5)

      Ret = True
    End If

    Return (Ret)

  End Function

  ''' <summary>
  ''' Builds the C# checklist: the form, a main function, and the call that shows the form from
  ''' main. When StartupObject names a class, main is searched only inside that class, so another
  ''' class's main is not taken for the entry point; otherwise the whole code model is searched. It
  ''' always returns True.
  ''' </summary>
  Private Function InitForCS() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim Pit As ProjectItem
    Dim CodeClass As CodeClass
    Dim Point As EditPoint
    Dim Res As Boolean
    Dim Ret As Boolean

    Ret = False

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, ML_string(1011, "C# project")))

    If mMLProject.SmartDeviceProject Then
      LSTemplate = AddInSettings.SD_CSLangSelectTemplate
    Else
      LSTemplate = AddInSettings.CSLangSelectTemplate
    End If

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    Pit = mMLProject.GetPit(LSCompName)
    If Pit Is Nothing Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    StartupObject = CStr(mMLProject.Project.Properties.Item("StartupObject").Value)
    CodeClass = Nothing
    ' An empty or missing StartupObject skips the class lookup and falls through to the
    ' project-wide search.
    If ((StartupObject IsNot Nothing) AndAlso (StartupObject.Length > 0)) Then
      CodeClass = RecursiveFindCodeElementEx(StartupObject,
                                             vsCMElement.vsCMElementClass,
                                             mMLProject.Project.CodeModel.CodeElements)
    End If
    If (CodeClass IsNot Nothing) Then
      SubMain = RecursiveFindCodeElementInChildren("main",
                                                   vsCMElement.vsCMElementFunction,
                                                   CodeClass,
                                                   enumShared.DontCare,
                                                   enumScanClasses.Yes,
                                                   False,
                                                   0)
    Else
      SubMain = RecursiveFindCodeElement("main",
                                         vsCMElement.vsCMElementFunction,
                                         mMLProject.Project.CodeModel.CodeElements,
                                         enumShared.DontCare,
                                         enumScanClasses.Yes,
                                         False,
                                         0)
    End If
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddSubMain, ML_string(1012, "Add a main() function to the project"))
    If (SubMain Is Nothing) Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)

    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromSubMain, ML_string(1013, "Show the Language-Selection Form from the main() function"))
    If (SubMain Is Nothing) Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      ' Opened on main's file so the later insert in btDoIt_Click edits the same document.
      SubMainCodeElWrap = New TextViewWrapper(SubMain.ProjectItem, False)
      Point = SubMain.StartPoint.CreateEditPoint()
      Res = Point.FindPattern("frmLang.LoadSettingsAndShow")
      If Not Res OrElse Point.Line > SubMain.EndPoint.Line Then       'NOTE: Main is a function, so the end of the function is the last line.
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
    End If
    Hits.Add(AcItem3)

    Ret = True

    Return (Ret)

  End Function

  ''' <summary>
  ''' Builds the managed C++ checklist. The form has three parts (source, header and resx) and
  ''' counts as present only when all three file names are found. main is kept in WinMain, and the
  ''' show check looks for the C++ member-call spelling with -&gt;. It always returns True.
  ''' </summary>
  Private Function InitForCPP() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim Pit As ProjectItem
    Dim Point As EditPoint
    Dim Res As Boolean
    Dim Ret As Boolean

    Ret = False

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, ML_string(1014, "C++ project")))

    LSTemplate = AddInSettings.CPPLangSelectTemplate_cpp
    LSTemplate_h = AddInSettings.CPPLangSelectTemplate_h
    LSTemplate_resx = AddInSettings.CPPLangSelectTemplate_resx
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    LSCompName_h = System.IO.Path.GetFileName(LSTemplate_h)
    LSCompName_resx = System.IO.Path.GetFileName(LSTemplate_resx)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
    ' One missing part is enough to make the step Required. btDoIt_Click then adds the parts from
    ' templates, and AddFromTemplate hands back the existing item for any part already in the
    ' project.
    If (mMLProject.GetPit(LSCompName) Is Nothing OrElse
        mMLProject.GetPit(LSCompName_h) Is Nothing OrElse
        mMLProject.GetPit(LSCompName_resx) Is Nothing) Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    WinMain = RecursiveFindCodeElement("main", vsCMElement.vsCMElementFunction, mMLProject.Project.CodeModel.CodeElements, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddSubMain, ML_string(1012, "Add a main() function to the project"))
    If (WinMain Is Nothing) Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)

    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromSubMain, ML_string(1013, "Show the Language-Selection Form from the main() function"))
    If (WinMain Is Nothing) Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      Pit = WinMain.ProjectItem
      SubMainCodeElWrap = New TextViewWrapper(Pit, False)
      Point = WinMain.StartPoint.CreateEditPoint()
      Res = Point.FindPattern("frmLang->LoadSettingsAndShow")
      If Not Res OrElse Point.Line > WinMain.EndPoint.Line Then      'NOTE: WinMain is a function, so the end of the function is the last line
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
    End If
    Hits.Add(AcItem3)

    Ret = True

    Return (Ret)

  End Function

  ''' <summary>
  ''' Builds the WPF C# checklist from the application definition XAML. The steps are the form (code
  ''' plus XAML), the XAML file, its .cs code-behind, the Startup handler named in the XAML, and the
  ''' call that shows the form from that handler. The handler is found through the class name and
  ''' handler name that the parser reads from the XAML. It always returns True.
  ''' </summary>
  Private Function InitWPFForCS() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim AcItem4 As clsActionListItem
    Dim PitNameRoot As String
    Dim PitNameCode As String
    Dim AppCodeClass As CodeClass

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, ML_string(1303, "WPF C# project")))

    LSTemplate = AddInSettings.WpfCsLangSelectTemplate
    LSTemplate_xaml = AddInSettings.WpfXamlLangSelectTemplate
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    LSCompName_xaml = System.IO.Path.GetFileName(LSTemplate_xaml)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
    If mMLProject.GetPit(LSCompName) Is Nothing OrElse
       mMLProject.GetPit(LSCompName_xaml) Is Nothing Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    AppDefnPit = mMLProject.GetApplicationDefinitionPit
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnXaml, ML_string(1304, "Add an application definition file"))
    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnCodeCS, ML_string(1308, "Add an application definition code file"))
    If AppDefnPit Is Nothing Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      ' For example, an AppDefnPit named App.xaml gives App.xaml.cs. AppCodePit is assigned only
      ' here, so when there is no XAML item it keeps its earlier value, which is Nothing on a new
      ' form.
      PitNameRoot = AppDefnPit.Name
      PitNameCode = PitNameRoot + ".cs"
      AppCodePit = mMLProject.GetPit(PitNameCode)
    End If
    If AppCodePit Is Nothing Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)
    Hits.Add(AcItem3)

    AcItem4 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnStartupHandlerCS, ML_string(1305, "Add an Application.Startup event handler"))
    WpfClassName = Nothing
    WpfStartupName = Nothing
    StartupHandler = Nothing
    If AppDefnPit IsNot Nothing Then
      ' After this call the code reads WpfClassName and WpfStartupName. HasContent on the startup
      ' name then decides whether a handler can be looked up at all.
      mXamlParser.FindStartupHandler(AppDefnPit, mMLProject, WpfClassName, WpfStartupName)
    End If
    If HasContent(WpfStartupName) Then
      ' The handler is searched among the members of the class named in the XAML, not across the
      ' project, so a same-named method in another class is not counted.
      AppCodeClass = DirectCast(RecursiveFindCodeElementEx(WpfClassName, vsCMElement.vsCMElementClass,
                                                           mMLProject.Project.CodeModel.CodeElements),
                                CodeClass)
      If AppCodeClass IsNot Nothing Then StartupHandler = RecursiveFindCodeElement(WpfStartupName, vsCMElement.vsCMElementFunction,
                                                AppCodeClass.Members, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
    End If
    If (StartupHandler Is Nothing) Then
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem4)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromWpfStartupHandlerCS, ML_string(1306, "Show the Language-Selection Form from the Application.Startup event handler"))
    AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    ' The show check needs both the code-behind item and a handler name. Without them the step
    ' keeps the Required state set just above.
    If AppCodePit IsNot Nothing AndAlso HasContent(WpfStartupName) Then
      Dim Point As EditPoint
      Dim Res As Boolean
      Dim CodeEl As CodeElement
      CodeEl = Nothing
      ' A missing FileCodeModel is reported to the user and leaves the step Required, instead of
      ' failing the whole dialog.
      If AppCodePit.FileCodeModel Is Nothing Then
        clsMessage.ShowMessage(String.Format(ML_string(1044, "Can't access code model for {0}. Sometimes this means that the Build Action for the project item is not set to Compile."), AppCodePit.Name),
                               MessageBoxButtons.OK,
                               MessageBoxIcon.None,
                               MessageBoxDefaultButton.Button1)
      Else
        CodeEl = RecursiveFindCodeElement(WpfStartupName,
                                          vsCMElement.vsCMElementFunction,
                                          AppCodePit.FileCodeModel.CodeElements,
                                          enumShared.IsNotShared,
                                          enumScanClasses.Yes,
                                          False,
                                          0)
        If CodeEl IsNot Nothing Then
          Point = CodeEl.StartPoint.CreateEditPoint
          ' Any call ending in .LoadSettingsAndShow counts, whatever the variable is called. The
          ' strict less-than means a match on the handler's last line, or past it, is not treated
          ' as inside the handler.
          Res = Point.FindPattern(".LoadSettingsAndShow")
          If Res AndAlso Point.Line < CodeEl.EndPoint.Line Then
            AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
          End If
        End If
      End If
    End If
    Hits.Add(AcItem)

    Return True

  End Function

  ''' <summary>
  ''' Same checklist as InitWPFForCS, but with VB action codes and a .vb code-behind, so App.xaml
  ''' leads to App.xaml.vb. When the lookup or check logic of one changes, the other needs the same
  ''' change.
  ''' </summary>
  Private Function InitWPFForVB() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim AcItem4 As clsActionListItem
    Dim PitNameRoot As String
    Dim PitNameCode As String
    Dim AppCodeClass As CodeClass

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, ML_string(1307, "WPF VB project")))

    LSTemplate = AddInSettings.WpfVbLangSelectTemplate
    LSTemplate_xaml = AddInSettings.WpfXamlLangSelectTemplate
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    LSCompName_xaml = System.IO.Path.GetFileName(LSTemplate_xaml)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
    If mMLProject.GetPit(LSCompName) Is Nothing OrElse
       mMLProject.GetPit(LSCompName_xaml) Is Nothing Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    AppDefnPit = mMLProject.GetApplicationDefinitionPit
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnXaml, ML_string(1304, "Add an application definition file"))
    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnCodeVB, ML_string(1308, "Add an application definition code file"))
    If AppDefnPit Is Nothing Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      PitNameRoot = AppDefnPit.Name
      PitNameCode = PitNameRoot + ".vb"
      AppCodePit = mMLProject.GetPit(PitNameCode)
    End If
    If AppCodePit Is Nothing Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)
    Hits.Add(AcItem3)

    AcItem4 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnStartupHandlerVB, ML_string(1305, "Add an Application.Startup event handler"))
    WpfClassName = Nothing
    WpfStartupName = Nothing
    StartupHandler = Nothing
    If AppDefnPit IsNot Nothing Then
      mXamlParser.FindStartupHandler(AppDefnPit, mMLProject, WpfClassName, WpfStartupName)
    End If
    If HasContent(WpfStartupName) Then
      AppCodeClass = DirectCast(RecursiveFindCodeElementEx(WpfClassName, vsCMElement.vsCMElementClass,
                                                           mMLProject.Project.CodeModel.CodeElements),
                                CodeClass)
      If AppCodeClass IsNot Nothing Then StartupHandler = RecursiveFindCodeElement(WpfStartupName, vsCMElement.vsCMElementFunction,
                                                AppCodeClass.Members, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
    End If
    If (StartupHandler Is Nothing) Then
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem4)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromWpfStartupHandlerVB, ML_string(1306, "Show the Language-Selection Form from the Application.Startup event handler"))
    AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    If AppCodePit IsNot Nothing AndAlso HasContent(WpfStartupName) Then
      Dim Point As EditPoint
      Dim Res As Boolean
      Dim CodeEl As CodeElement
      CodeEl = Nothing
      If AppCodePit.FileCodeModel Is Nothing Then
        clsMessage.ShowMessage(String.Format(ML_string(1044, "Can't access code model for {0}. Sometimes this means that the Build Action for the project item is not set to Compile."), AppCodePit.Name),
                               MessageBoxButtons.OK,
                               MessageBoxIcon.None,
                               MessageBoxDefaultButton.Button1)
      Else
        CodeEl = RecursiveFindCodeElement(WpfStartupName,
                                          vsCMElement.vsCMElementFunction,
                                          AppCodePit.FileCodeModel.CodeElements,
                                          enumShared.IsNotShared,
                                          enumScanClasses.Yes,
                                          False,
                                          0)
        If CodeEl IsNot Nothing Then
          Point = CodeEl.StartPoint.CreateEditPoint
          Res = Point.FindPattern(".LoadSettingsAndShow")
          If Res AndAlso Point.Line < CodeEl.EndPoint.Line Then
            AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
          End If
        End If
      End If
    End If
    Hits.Add(AcItem)

    Return True

  End Function

  ''' <summary>
  ''' Builds the Windows Store C# checklist. The steps are the page (code plus XAML), the
  ''' application definition XAML and its .cs code-behind, an OnLaunched function in the application
  ''' class, and the language-selection call inside OnLaunched. Unlike WPF, the handler name is
  ''' always OnLaunched and the XAML only supplies the class, so HasContent is tested on
  ''' WpfClassName. It always returns True.
  ''' </summary>
  Private Function InitWindowsStoreForCS() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim AcItem4 As clsActionListItem

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, "Windows Store C# project"))

    LSTemplate = AddInSettings.WinStore_CsLangSelectTemplate
    LSTemplate_xaml = AddInSettings.WinStore_XamlLangSelectTemplate
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    LSCompName_xaml = System.IO.Path.GetFileName(LSTemplate_xaml)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, "Add the Language-Selection page to the project.")
    If mMLProject.GetPit(LSCompName) Is Nothing OrElse
       mMLProject.GetPit(LSCompName_xaml) Is Nothing Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    AppDefnPit = mMLProject.GetApplicationDefinitionPit
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnXaml, ML_string(1304, "Add an application definition file"))
    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnCodeCS, ML_string(1308, "Add an application definition code file"))
    If AppDefnPit Is Nothing Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      Dim PitNameRoot As String
      Dim PitNameCode As String
      PitNameRoot = AppDefnPit.Name
      PitNameCode = PitNameRoot + ".cs"
      AppCodePit = mMLProject.GetPit(PitNameCode)
    End If
    If AppCodePit Is Nothing Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)
    Hits.Add(AcItem3)

    AcItem4 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddOnLaunchedCS, "OnLaunched function")
    WpfClassName = Nothing
    WpfStartupName = Nothing
    StartupHandler = Nothing
    If AppDefnPit IsNot Nothing Then
      mXamlParser.FindStartupHandler(AppDefnPit, mMLProject, WpfClassName, WpfStartupName)
    End If
    If HasContent(WpfClassName) Then
      Dim AppCodeClass As CodeClass
      AppCodeClass = DirectCast(RecursiveFindCodeElementEx(WpfClassName, vsCMElement.vsCMElementClass,
                                                           mMLProject.Project.CodeModel.CodeElements),
                                CodeClass)
      If AppCodeClass IsNot Nothing Then StartupHandler = RecursiveFindCodeElement("OnLaunched", vsCMElement.vsCMElementFunction,
                                                AppCodeClass.Members, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
    End If
    If (StartupHandler Is Nothing) Then
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem4)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedCS, "Show the Language-Selection page from the OnLaunched function")
    AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    If (StartupHandler IsNot Nothing) Then
      Dim Point As EditPoint = StartupHandler.StartPoint.CreateEditPoint()
      ' Done only when MultiLang.SelectLanguage appears before OnLaunched's last line. The
      ' SelectLanguageParameters line that btDoIt_Click inserts contains this text, so a later run
      ' sees the step as present.
      Dim Res As Boolean = Point.FindPattern("MultiLang.SelectLanguage")
      If Res AndAlso Point.Line < StartupHandler.EndPoint.Line Then               'NOTE: OnLaunched is a function
        AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
    End If
    Hits.Add(AcItem)

    Return True

  End Function

  ''' <summary>
  ''' VB counterpart of InitWindowsStoreForCS, with a .vb code-behind. OnLaunched is found by
  ''' RecursiveFindCodeElementInClass from the XAML class name, instead of resolving the class
  ''' first. It always returns True.
  ''' </summary>
  Private Function InitWindowsStoreForVB() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim AcItem4 As clsActionListItem

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, "Windows VB project"))

    LSTemplate = AddInSettings.WinStore_VbLangSelectTemplate
    LSTemplate_xaml = AddInSettings.WinStore_XamlLangSelectTemplate
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    LSCompName_xaml = System.IO.Path.GetFileName(LSTemplate_xaml)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, "Add the Language-Selection page to the project.")
    If mMLProject.GetPit(LSCompName) Is Nothing OrElse
       mMLProject.GetPit(LSCompName_xaml) Is Nothing Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    AppDefnPit = mMLProject.GetApplicationDefinitionPit
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnXaml, ML_string(1304, "Add an application definition file"))
    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnCodeVB, ML_string(1308, "Add an application definition code file"))
    If AppDefnPit Is Nothing Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      Dim PitNameRoot As String
      Dim PitNameCode As String
      PitNameRoot = AppDefnPit.Name
      PitNameCode = PitNameRoot + ".vb"
      AppCodePit = mMLProject.GetPit(PitNameCode)
    End If
    If AppCodePit Is Nothing Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)
    Hits.Add(AcItem3)

    AcItem4 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddOnLaunchedCS, "OnLaunched function")
    WpfClassName = Nothing
    WpfStartupName = Nothing
    StartupHandler = Nothing
    If AppDefnPit IsNot Nothing Then
      mXamlParser.FindStartupHandler(AppDefnPit, mMLProject, WpfClassName, WpfStartupName)
    End If
    If HasContent(WpfClassName) Then
      StartupHandler = RecursiveFindCodeElementInClass(WpfClassName,
                                                       "OnLaunched",
                                                       vsCMElement.vsCMElementFunction,
                                                       mMLProject.Project.CodeModel.CodeElements,
                                                       0)
    End If
    If (StartupHandler Is Nothing) Then
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem4.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem4)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedVB, "Show the Language-Selection page from the OnLaunched function")
    AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    If (StartupHandler IsNot Nothing) Then
      Dim Point As EditPoint = StartupHandler.StartPoint.CreateEditPoint()
      Dim Res As Boolean = Point.FindPattern("MultiLang.SelectLanguage")
      If Res AndAlso Point.Line < StartupHandler.EndPoint.Line Then               'NOTE: OnLaunched is a function
        AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
    End If
    Hits.Add(AcItem)

    Return True

  End Function

  ''' <summary>
  ''' Builds the unmanaged C++/MFC checklist: the form (source plus header), an InitInstance
  ''' function, and the code inside InitInstance that builds the dialog object and calls
  ''' LoadSettingsAndShow. It always returns True.
  ''' </summary>
  Private Function InitMFC() As Boolean

    Dim AcItem As clsActionListItem
    Dim AcItem2 As clsActionListItem
    Dim AcItem3 As clsActionListItem
    Dim Pit As ProjectItem
    Dim Point As EditPoint
    Dim Res As Boolean

    ' Every tracked file whose first file name ends in .rc is passed to CloseRc before the
    ' checklist is built. The name is lowercased first, so .RC matches too.
    For Each FileInfo As clsFile In mMLProject.FormsAndControls.Files
      Dim FileName As String
      FileName = FileInfo.Pit.FileNames(0)
      If FileName.ToLower.EndsWith(".rc") Then   'MFC is never Unicode, no point in closing UNI .rc
        CloseRc(FileName)
      End If
    Next

    Hits.Add(New clsActionListItem(clsActionListItem.enumActionCode.ac_NoAction, "Unmanaged C++/MFC project"))

    LSTemplate = AddInSettings.Unmanaged_SelectTemplate_cpp
    LSTemplate_h = AddInSettings.Unmanaged_SelectTemplate_h
    ' The .ini template is not looked up in the project, because it is merged into an .rc file
    ' rather than added as an item. Only the .cpp and .h names decide the form step.
    LSTemplate_ini = AddInSettings.Unmanaged_SelectTemplate_ini
    LSCompName = System.IO.Path.GetFileName(LSTemplate)
    LSCompName_h = System.IO.Path.GetFileName(LSTemplate_h)

    AcItem = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddForm, ML_string(55, "Add the Language-Selection Form to the project."))
    If mMLProject.GetPit(LSCompName) Is Nothing OrElse
       mMLProject.GetPit(LSCompName_h) Is Nothing Then
      AcItem.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem)

    ' InitInstance is kept in WinMain, the same field managed C++ uses for main, because the
    ' unmanaged branch of the show step in btDoIt_Click reads WinMain.
    WinMain = RecursiveFindCodeElement("InitInstance", vsCMElement.vsCMElementFunction, mMLProject.Project.CodeModel.CodeElements, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
    AcItem2 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_AddSubMain, ML_string(1550, "Add InitInstance() function to the project"))
    If (WinMain Is Nothing) Then
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      AcItem2.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
    End If
    Hits.Add(AcItem2)

    AcItem3 = New clsActionListItem(clsActionListItem.enumActionCode.ac_LangSelect_ShowFromSubMain, ML_string(1551, "Show the Language-Selection Form from the InitInstance() function"))
    If (WinMain Is Nothing) Then
      AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
    Else
      Pit = WinMain.ProjectItem
      SubMainCodeElWrap = New TextViewWrapper(Pit, False)
      Point = WinMain.StartPoint.CreateEditPoint()
      ' Matches the variable name sl used in the code that btDoIt_Click inserts, so a form shown
      ' under another variable name is not detected.
      Res = Point.FindPattern("sl.LoadSettingsAndShow")
      If Not Res OrElse Point.Line > WinMain.EndPoint.Line Then      'NOTE: WinMain is a function, so the end of the function is the last line
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asNotDone, ML_string(1000, "Required"))
      Else
        AcItem3.SetInitialState(clsActionListItem.enumActionState.asDone, ML_string(845, "Already present"))
      End If
    End If
    Hits.Add(AcItem3)

    Return True

  End Function

  ''' <summary>
  ''' Keeps Response at Cancel and closes the dialog. Steps already applied by btDoIt_Click stay in
  ''' the project.
  ''' </summary>
  Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click

    Response = System.Windows.Forms.DialogResult.Cancel
    Me.Close()

  End Sub

  ''' <summary>
  ''' Applies each step still required, in Hits order. A step runs only when its initial state was
  ''' not done and its final state is not yet done, so a step that reached done on an earlier click
  ''' is skipped on the next one. Any exception stops the remaining steps and is shown in the error
  ''' form; edits made before it stay in the documents.
  ''' </summary>
  Private Sub btDoIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDoIt.Click

    Try

      Dim Ret As Boolean
      Dim Startup() As String = Nothing
      ' Splits into at most two parts at the first dot. For example, WindowsApp1.Form1 gives
      ' WindowsApp1 and Form1, and WindowsApp1.UI.MainForm gives WindowsApp1 and UI.MainForm. Sub
      ' Main gives a single part, so no Application.Run line is written, and an empty
      ' StartupObject leaves Startup as Nothing.
      If StartupObject IsNot Nothing AndAlso StartupObject.Length > 0 Then
        Startup = StartupObject.Split(New Char() {"."c}, 2)
      End If
      Dim BodyPoint As EditPoint
      Dim DocPoint As TextPoint
      For Each Hit As clsActionListItem In Hits
        If Hit.InitialState = clsActionListItem.enumActionState.asNotDone AndAlso
           Hit.FinalState <> clsActionListItem.enumActionState.asDone Then
          Select Case Hit.ActionCode

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddForm

              ' MFC path. It needs at least one .rc file in the project, and the three templates
              ' are checked in turn. A missing template ends the whole loop through Exit For, so
              ' no later step is tried either.
              If Not mMLProject.ManagedCode Then
                Dim Rcs As List(Of clsRcFile) = mMLProject.RcUtil.RcFiles
                If Rcs.Count = 0 Then
                  clsMessage.ShowMessage("Project does not contain a .rc file",
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.None,
                                         MessageBoxDefaultButton.Button1)

                ElseIf TemplateFileMissing(LSTemplate) Then
                  Exit For

                ElseIf TemplateFileMissing(LSTemplate_h) Then
                  Exit For

                ElseIf TemplateFileMissing(LSTemplate_ini) Then
                  Exit For

                Else
                  Dim Pit As ProjectItem
                  Dim PitH As ProjectItem
                  ' Source and header go to the project root. Only the first file in
                  ' RcUtil.RcFiles receives the merged resources.
                  Pit = AddFromTemplate(mMLProject.Project.ProjectItems, LSTemplate)
                  PitH = AddFromTemplate(mMLProject.Project.ProjectItems, LSTemplate_h)
                  'Language resource file (.ini) adds resources to .rc files:
                  Rcs(0).MergeSelectLanguageResource(LSTemplate_ini)
                  mMLProject.Dirty = True
                End If
              Else
                ' Managed C++. All three templates are checked before anything is added, so a
                ' missing resx does not leave part of the form added.
                If mMLProject.ProgrammingLanguage = enumProgrammingLanguage.clCpp Then
                  If TemplateFileMissing(LSTemplate) Then
                    Exit For

                  ElseIf TemplateFileMissing(LSTemplate_h) Then
                    Exit For

                  ElseIf TemplateFileMissing(LSTemplate_resx) Then
                    Exit For

                  Else
                    Dim Pit As ProjectItem
                    Dim PitH As ProjectItem
                    Dim PitResx As ProjectItem
                    Dim Files As Object
                    Dim HeaderFile As Object
                    Dim VcProject As Object
                    Dim ns As String
                    Pit = AddFromTemplate(mMLProject.Project.ProjectItems, LSTemplate)
                    PitH = AddFromTemplate(mMLProject.Project.ProjectItems, LSTemplate_h)
                    ' The resx is added under the header item rather than at the project root,
                    ' which nests it as the header's dependent file.
                    PitResx = AddFromTemplate(PitH.ProjectItems, LSTemplate_resx)

                    ' The VC project model is used late-bound through Object, and the header is
                    ' looked up by file name in the project's Files collection.
                    VcProject = mMLProject.Project.Object
                    Files = VcProject.Files
                    HeaderFile = Files.Item(LSCompName_h)
                    HeaderFile.FileType = 3 'file type 3 is a C++ form (eFileTypeCppForm), the type of a form's header
                    ns = VcProject.RootNamespace

                    ' Each match of the placeholder pattern in the added source, and then in the
                    ' header, is replaced with the project's RootNamespace. Each document is saved
                    ' through its own wrapper before the Using block disposes that wrapper.
                    Using Wrap As New TextViewWrapper(Pit, False)
                      With Wrap.TextDoc
                        .ReplacePattern("MultiLang~{\:\:ml}", ns, 8, Nothing)
                      End With
                      Wrap.SaveConditional()
                    End Using

                    Using WrapH As New TextViewWrapper(PitH, False)
                      With WrapH.TextDoc
                        .ReplacePattern("MultiLang~{\:\:ml}", ns, 8, Nothing)
                      End With
                      WrapH.SaveConditional()
                    End Using
                  End If

                Else
                  ' WPF. The XAML is added first so the code template can be nested under it, and
                  ' both templates are checked before either is added.
                  If mMLProject.WPFProject Then
                    If TemplateFileMissing(LSTemplate_xaml) Then
                      Exit For

                    ElseIf TemplateFileMissing(LSTemplate) Then
                      Exit For

                    Else
                      Dim XamlPit As ProjectItem
                      Dim CodePit As ProjectItem
                      XamlPit = AddFromTemplate(mMLProject.Project.ProjectItems, LSTemplate_xaml)  'xaml at root level, code is a child
                      CodePit = AddFromTemplate(XamlPit.ProjectItems, LSTemplate)
                    End If
                  Else
                    ' Other managed projects. The form file is added, then a designer file beside
                    ' the template if one exists. For example, a template SelectLanguage.vb leads
                    ' to SelectLanguage.designer.vb in the same folder.
                    If TemplateFileMissing(LSTemplate) Then
                      Exit For

                    Else
                      Dim DesFile As String
                      Dim Ext As String
                      Dim Pit As ProjectItem
                      Pit = AddFromTemplate(mMLProject.Project.ProjectItems, LSTemplate)
                      Ext = System.IO.Path.GetExtension(LSTemplate)
                      DesFile = System.IO.Path.ChangeExtension(LSTemplate, ".designer" + Ext)
                      If System.IO.File.Exists(DesFile) Then
                        Pit = AddFromTemplate(mMLProject.Project.ProjectItems, DesFile)
                      End If
                    End If
                  End If
                End If
              End If

              ' These three calls run for every project kind once the form branch above has
              ' finished without an Exit For.
              UpdateConditionInSelectLanguageForm(mMLProject)

              mMLProject.AddMlStringModule(Nothing)
              mMLProject.GenerateSupportedCulturesList()
              Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))              'NOTE: VALID new 31

            ' Only VB gets a generated Sub Main. For unmanaged, C# and C++ projects this step does
            ' nothing and leaves its final state unset.
            Case clsActionListItem.enumActionCode.ac_LangSelect_AddSubMain

              If Not mMLProject.ManagedCode Then
                'Do nothing
              Else
                Select Case mMLProject.ProgrammingLanguage

                  Case enumProgrammingLanguage.clVisualBasic
                    ' modMain.vb is written into the project folder and then added as an existing
                    ' file. File.CreateText overwrites any file of that name already on disk.
                    Dim WinMainFullPath As String = System.IO.Path.GetDirectoryName(mMLProject.Project.FullName) + "\modMain.vb"
                    Dim WinMain As System.IO.StreamWriter
                    WinMain = System.IO.File.CreateText(WinMainFullPath)
                    WinMain.WriteLine("Module modMain")
                    ' The STAThread attribute line is left out for smart-device projects.
                    If Not mMLProject.SmartDeviceProject Then
                      WinMain.WriteLine("  <STAThread()> _")
                    End If
                    WinMain.WriteLine("  Sub main()")
                    WinMain.WriteLine("  ")
                    WinMain.WriteLine("    '" & ML_string(307, "Show the language select dialog"))   'NOTE: VALID new 0 + 4 added
                    WinMain.WriteLine("    Dim frmLang As New SelectLanguage")
                    WinMain.WriteLine("    frmLang.LoadSettingsAndShow")
                    WinMain.WriteLine("    frmLang.Dispose")
                    WinMain.WriteLine("    frmLang = Nothing")
                    WinMain.WriteLine("  ")
                    WinMain.WriteLine("  " & ML_string(308, "  'Now start the application"))         'NOTE: VALID new 0 + 4 added
                    ' Application.Run is written only when StartupObject had at least two parts.
                    ' The second part, everything after the first dot, names the form class to
                    ' start.
                    Dim RunsStartupClass As Boolean = Startup IsNot Nothing AndAlso Startup.Length >= 2
                    If RunsStartupClass Then WinMain.WriteLine("    Application.Run(New " & Startup(1) & "())")
                    WinMain.WriteLine("  ")
                    WinMain.WriteLine("  End Sub")
                    WinMain.WriteLine("End Module")
                    WinMain.Close()
                    mMLProject.Project.ProjectItems.AddFromFile(WinMainFullPath)
                    Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))  'NOTE: VALID new 4
                    ' The generated modMain already shows the form and, when the startup object
                    ' names a class, calls Application.Run, so those later steps are marked done
                    ' here. They come after this step in Hits, so the loop then skips them; without
                    ' a class the Application.Run step reports that it can't tell which form to show.
                    For Each Item As clsActionListItem In Hits
                      Select Case Item.ActionCode
                        Case clsActionListItem.enumActionCode.ac_LangSelect_ShowFromSubMain
                          Item.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))
                        Case clsActionListItem.enumActionCode.ac_LangSelect_StartApplication
                          If RunsStartupClass Then Item.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))
                      End Select
                    Next

                  Case enumProgrammingLanguage.clCSharp
                    'Do nothing

                  Case enumProgrammingLanguage.clCpp
                    'Do nothing

                End Select
              End If

            ' Inserts code that creates the selection form, shows it and releases it near the top
            ' of the entry function's body. The insert goes through SubMainCodeElWrap, which must
            ' already be open on that function's file.
            Case clsActionListItem.enumActionCode.ac_LangSelect_ShowFromSubMain

              If Not mMLProject.ManagedCode Then
                ' MFC. Passing BodyPoint as its own end point to FindPattern moves it just past
                ' the first opening brace after InitInstance's start.
                BodyPoint = WinMain.StartPoint.CreateEditPoint()               'NOTE: VALID
                BodyPoint.FindPattern("{", 0, BodyPoint)
                Ret = True
                Dim StartNewCode As EditPoint
                StartNewCode = BodyPoint.CreateEditPoint
                If Ret Then
                  ' A negative count of one less than the column reads the text before the point
                  ' on this line. When that text is not blank, a line break and indentation of
                  ' column minus one spaces are inserted so the new code begins on a fresh line.
                  ' StartOfLine then puts the insert at column one.
                  If StartNewCode.GetText(0 - StartNewCode.LineCharOffset + 1).Trim.Length > 0 Then
                    Dim Indent As String = New String(" "c, BodyPoint.LineCharOffset - 1)
                    SubMainCodeElWrap.Insert(StartNewCode, vbCrLf)
                    SubMainCodeElWrap.Insert(StartNewCode, Indent)
                  End If
                  StartNewCode.StartOfLine()
                Else
                  StartNewCode.StartOfLine()
                  StartNewCode.LineDown()
                  SubMainCodeElWrap.Insert(StartNewCode, vbCrLf)
                End If
                SubMainCodeElWrap.Insert(StartNewCode, "    //" & ML_string(307, "Show the language select dialog") & vbCrLf &
                                                       "    CSelectLanguage sl ;" & vbCrLf &
                                                       "    sl.LoadSettingsAndShow() ;" & vbCrLf)
                ' If the line after the inserted block holds code, a blank line is added to
                ' separate them.
                If StartNewCode.GetLines(StartNewCode.Line, StartNewCode.Line + 1).Trim.Length > 0 Then
                  SubMainCodeElWrap.Insert(StartNewCode, vbCrLf)
                End If
                ' The header is included only when its name is not found. The #include goes on the
                ' line after stdafx.h when that is found, otherwise at the very top of the
                ' document. For example, stdafx.h included on the first line puts the new include
                ' on the second.
                If Not BodyPoint.FindPattern(LSCompName_h, CInt(vsFindOptions.vsFindOptionsMatchInHiddenText)) Then
                  If BodyPoint.FindPattern("stdafx.h", CInt(vsFindOptions.vsFindOptionsMatchInHiddenText)) Then
                    BodyPoint.StartOfLine()
                    BodyPoint.LineDown()
                  Else
                    BodyPoint.StartOfDocument()
                  End If
                  SubMainCodeElWrap.Insert(BodyPoint, "#include """ + LSCompName_h + """" & vbCrLf)
                End If
                BodyPoint.StartOfDocument()
              Else
                Select Case mMLProject.ProgrammingLanguage
                  Case enumProgrammingLanguage.clVisualBasic
                    ' VB. The insert goes at the start of the body, but after
                    ' Application.EnableVisualStyles and SetCompatibleTextRenderingDefault when
                    ' they are present. Those calls have to run before any form is created.
                    DocPoint = SubMain.GetStartPoint(vsCMPart.vsCMPartBody) 'header includes "Sub..." on VB and "void main()" on C#
                    Dim StartNewCode As EditPoint
                    StartNewCode = DocPoint.CreateEditPoint()
                    StartNewCode.StartOfLine()
                    BodyPoint = StartNewCode.CreateEditPoint()
                    If StartNewCode.FindPattern("Application.EnableVisualStyles") Then
                      BodyPoint = StartNewCode.CreateEditPoint()
                      BodyPoint.StartOfLine()
                      BodyPoint.LineDown()
                    End If
                    ' StartNewCode was moved to the first match, so this second search continues
                    ' from there. For example, if EnableVisualStyles is the first body line and
                    ' SetCompatibleTextRenderingDefault the second, the insert lands at the start
                    ' of the third.
                    If StartNewCode.FindPattern("Application.SetCompatibleTextRenderingDefault") Then
                      BodyPoint = StartNewCode.CreateEditPoint()
                      BodyPoint.StartOfLine()
                      BodyPoint.LineDown()
                    End If
                    SubMainCodeElWrap.Insert(BodyPoint, vbCrLf & "    '" & ML_string(307, "Show the language select dialog") &
                                             vbCrLf & "    Dim frmLang As New SelectLanguage" &
                                             vbCrLf & "    frmLang.LoadSettingsAndShow" &
                                             vbCrLf & "    frmLang.Dispose" &
                                             vbCrLf & "    frmLang = Nothing" & vbCrLf)
                    If BodyPoint.GetLines(BodyPoint.Line, BodyPoint.Line + 1).Trim.Length > 0 Then
                      SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                    End If

                  ' C#. Ret records that neither Application call was found. In that case the code
                  ' goes on its own line at the body start; otherwise it goes on a new line after
                  ' the last call found.
                  Case enumProgrammingLanguage.clCSharp
                    DocPoint = SubMain.GetStartPoint(vsCMPart.vsCMPartBody) 'header includes "Sub..." on VB and "void main()" on C#
                    Dim StartNewCode As EditPoint
                    StartNewCode = DocPoint.CreateEditPoint()
                    Ret = True
                    BodyPoint = StartNewCode.CreateEditPoint()
                    If StartNewCode.FindPattern("Application.EnableVisualStyles") Then
                      BodyPoint = StartNewCode.CreateEditPoint
                      Ret = False
                    End If
                    If StartNewCode.FindPattern("Application.SetCompatibleTextRenderingDefault") Then
                      BodyPoint = StartNewCode.CreateEditPoint
                      Ret = False
                    End If
                    If Ret Then
                      If BodyPoint.GetText(0 - BodyPoint.LineCharOffset + 1).Trim.Length > 0 Then
                        Dim Indent As String = New String(" "c, StartNewCode.LineCharOffset - 1)
                        SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                        SubMainCodeElWrap.Insert(BodyPoint, Indent)
                      End If
                      BodyPoint.StartOfLine()
                    Else
                      BodyPoint.StartOfLine()
                      BodyPoint.LineDown()
                      SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                    End If
                    SubMainCodeElWrap.Insert(BodyPoint, "      //" & ML_string(307, "Show the language select dialog") &
                                                        vbCrLf & "      MultiLang.SelectLanguage frmLang = new MultiLang.SelectLanguage() ;" &
                                                        vbCrLf & "      frmLang.LoadSettingsAndShow() ;" &
                                                        vbCrLf & "      frmLang.Dispose() ;" &
                                                        vbCrLf & "      frmLang = null ;" & vbCrLf)
                    If BodyPoint.GetLines(BodyPoint.Line, BodyPoint.Line + 1).Trim.Length > 0 Then
                      SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                    End If

                  ' Managed C++. It follows the same placement rules as C#, also stepping past the
                  ' ApartmentState line. Afterwards it adds the form header's #include in the same
                  ' way as the MFC branch.
                  Case enumProgrammingLanguage.clCpp
                    BodyPoint = WinMain.StartPoint.CreateEditPoint()                        'NOTE: VALID
                    BodyPoint.FindPattern("{", 0, BodyPoint)
                    Ret = True
                    Dim StartNewCode As EditPoint
                    StartNewCode = BodyPoint.CreateEditPoint()
                    If StartNewCode.FindPattern("CurrentThread->ApartmentState") Then
                      BodyPoint = StartNewCode.CreateEditPoint
                      Ret = False
                    End If
                    If StartNewCode.FindPattern("Application::EnableVisualStyles") Then
                      BodyPoint = StartNewCode.CreateEditPoint
                      Ret = False
                    End If
                    If StartNewCode.FindPattern("Application::SetCompatibleTextRenderingDefault") Then
                      BodyPoint = StartNewCode.CreateEditPoint
                      Ret = False
                    End If
                    If Ret Then
                      If BodyPoint.GetText(0 - BodyPoint.LineCharOffset + 1).Trim.Length > 0 Then
                        Dim Indent As String = New String(" "c, StartNewCode.LineCharOffset - 1)
                        SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                        SubMainCodeElWrap.Insert(BodyPoint, Indent)
                      End If
                      BodyPoint.StartOfLine()
                    Else
                      BodyPoint.StartOfLine()
                      BodyPoint.LineDown()
                      SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                    End If
                    SubMainCodeElWrap.Insert(BodyPoint, "    //" & ML_string(307, "Show the language select dialog") &
                                                        vbCrLf & "    SelectLanguage^ frmLang = gcnew SelectLanguage() ;" &
                                                        vbCrLf & "    frmLang->LoadSettingsAndShow() ;" &
                                                        vbCrLf & "    frmLang = nullptr ;" & vbCrLf)
                    If BodyPoint.GetLines(BodyPoint.Line, BodyPoint.Line + 1).Trim.Length > 0 Then
                      SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                    End If
                    If Not StartNewCode.FindPattern(LSCompName_h, CInt(vsFindOptions.vsFindOptionsMatchInHiddenText)) Then
                      If StartNewCode.FindPattern("stdafx.h", CInt(vsFindOptions.vsFindOptionsMatchInHiddenText)) Then
                        StartNewCode.StartOfLine()
                        StartNewCode.LineDown()
                      Else
                        StartNewCode.StartOfDocument()
                      End If
                      SubMainCodeElWrap.Insert(StartNewCode, "#include """ + LSCompName_h + """" & vbCrLf)
                    End If
                    StartNewCode.StartOfDocument()
                End Select
              End If
              Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))  'NOTE: VALID new 6

            ' An empty StartupObject is what InitForVB treats as Sub Main being the startup
            ' object.
            Case clsActionListItem.enumActionCode.ac_LangSelect_SubMainStartup

              mMLProject.Project.Properties.Item("StartupObject").Value = ""
              Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))

            Case clsActionListItem.enumActionCode.ac_LangSelect_StartApplication

              ' Appends Application.Run at the end of Sub Main's body, adding a blank line first
              ' when the line above is not empty. Without a class part in StartupObject, the step
              ' is left not done with a message.
              If Startup IsNot Nothing AndAlso Startup.Length >= 2 Then
                DocPoint = SubMain.GetEndPoint(vsCMPart.vsCMPartBody) 'header includes "Sub..." on VB and "void main()" on C#
                BodyPoint = DocPoint.CreateEditPoint
                BodyPoint.StartOfLine()
                If BodyPoint.GetLines(BodyPoint.Line - 1, BodyPoint.Line).Trim.Length > 0 Then
                  SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                End If
                SubMainCodeElWrap.Insert(BodyPoint, "  " & ML_string(308, "  'Now start the application") &
                                         vbCrLf & "    Application.Run(New " & Startup(1) & "())" & vbCrLf & vbCrLf)
                Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))  'NOTE: VALID new 6
              Else
                Hit.SetFinalState(clsActionListItem.enumActionState.asNotDone, ML_string(1015, "Can't determine which form to show"))
              End If

            ' Writes a minimal My.MyApplication partial class into ApplicationEvents.vb in the
            ' project folder, adds it to the project and registers it in FormsAndControls. The
            ' next step, AddStartupHandler, finds it there by internal name, so this step has to
            ' come first in Hits.
            Case clsActionListItem.enumActionCode.ac_LangSelect_AddAppEventsVB

              Dim ApplicationEventsFullPath As String = System.IO.Path.GetDirectoryName(mMLProject.Project.FullName) + "\ApplicationEvents.vb"
              Dim ApplicationEvents As System.IO.StreamWriter
              ApplicationEvents = System.IO.File.CreateText(ApplicationEventsFullPath)
              ApplicationEvents.WriteLine("Namespace My")
              ApplicationEvents.WriteLine("  ")
              ApplicationEvents.WriteLine("  Partial Friend Class MyApplication")
              ApplicationEvents.WriteLine("  End Class")
              ApplicationEvents.WriteLine("  ")
              ApplicationEvents.WriteLine("End Namespace")
              ApplicationEvents.Close()
              Dim Pit As EnvDTE.ProjectItem
              Pit = mMLProject.Project.ProjectItems.AddFromFile(ApplicationEventsFullPath)
              Dim File As clsFile
              File = mMLProject.FormsAndControls.Files.AddProjectItem(mMLProject, Pit)
              Dim FormControl As clsFormOrControl
              FormControl = New clsFormOrControl(File, File, enumFormOrControl.NoneOfThem, mMLProject, False, False, "")
              mMLProject.FormsAndControls.Add(FormControl)
              Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))    'NOTE: VALID new 7

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddStartupHandler

              ' Adds an empty MyApplication_Startup handler just before the end of the
              ' MyApplication class body and makes the events file the wrapper's target. If the
              ' events file is not found, nothing is inserted and the final state stays unset.
              Dim AppEventsFile As clsFile
              AppEventsFile = mMLProject.FormsAndControls.Files.FindByInternalName("ApplicationEvents.vb")
              If AppEventsFile IsNot Nothing Then
                SubMainCodeElWrap = New TextViewWrapper(AppEventsFile.Pit, False)
                Dim MyAppClass As CodeClass
                MyAppClass = DirectCast(RecursiveFindCodeElement("MyApplication", vsCMElement.vsCMElementClass,
                                                                 AppEventsFile.Pit.FileCodeModel.CodeElements, enumShared.IsNotShared,
                                                                 enumScanClasses.Yes, False, 0), CodeClass)
                DocPoint = MyAppClass.GetEndPoint(vsCMPart.vsCMPartBody)
                BodyPoint = DocPoint.CreateEditPoint()
                BodyPoint.StartOfLine()
                If BodyPoint.GetLines(BodyPoint.Line - 1, BodyPoint.Line).Trim.Length > 0 Then
                  SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                End If
                SubMainCodeElWrap.Insert(BodyPoint, "    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup" & vbCrLf &
                                         "    End Sub" & vbCrLf & vbCrLf)
                Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))   'NOTE: VALID new 6
              End If

            Case clsActionListItem.enumActionCode.ac_LangSelect_ShowFromStartupHandler

              ' The handler is looked up again because the previous step may have just inserted
              ' it. The code goes at the first line of its body, through the wrapper that the
              ' previous step or InitForVB opened.
              StartupHandler = RecursiveFindCodeElement("MyApplication_Startup",
                                                        vsCMElement.vsCMElementFunction,
                                                        mMLProject.Project.CodeModel.CodeElements,
                                                        enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
              DocPoint = StartupHandler.GetStartPoint(vsCMPart.vsCMPartBody)
              BodyPoint = DocPoint.CreateEditPoint()
              BodyPoint.StartOfLine()
              SubMainCodeElWrap.Insert(BodyPoint, "      '" & ML_string(307, "Show the language select dialog") &
                                       vbCrLf & "      Dim frmLang As New SelectLanguage" &
                                       vbCrLf & "      frmLang.LoadSettingsAndShow" &
                                       vbCrLf & "      frmLang.Dispose" &
                                       vbCrLf & "      frmLang = Nothing" & vbCrLf)
              Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))   'NOTE: VALID new 5

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnXaml

              'NOTE: backwards compatible, was not previously implemented
              Hit.SetFinalState(clsActionListItem.enumActionState.asNotDone, ML_string(1309, "Not implemented"))

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnCodeCS

              'NOTE: backwards compatible, was not previously implemented
              Hit.SetFinalState(clsActionListItem.enumActionState.asNotDone, ML_string(1309, "Not implemented"))

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnCodeVB

              'NOTE: backwards compatible, was not previously implemented
              Hit.SetFinalState(clsActionListItem.enumActionState.asNotDone, ML_string(1309, "Not implemented"))

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnStartupHandlerCS,
                 clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnStartupHandlerVB

              ' WPF startup handler. The parser is asked to add the handler to the XAML first. An
              ' empty method with that name is then appended to the application class only if it
              ' is not already there, in C# syntax for the CS code and VB syntax otherwise.
              If AppDefnPit IsNot Nothing AndAlso
                 AppCodePit IsNot Nothing Then
                Dim AppCodeClass As CodeClass

                mXamlParser.AddStartupHandler(AppDefnPit, mMLProject, WpfClassName, WpfStartupName)

                SubMainCodeElWrap = New TextViewWrapper(AppCodePit, False)
                AppCodeClass = DirectCast(RecursiveFindCodeElementEx(WpfClassName, vsCMElement.vsCMElementClass,
                                                                     AppCodePit.FileCodeModel.CodeElements),
                                          CodeClass)
                StartupHandler = RecursiveFindCodeElement(WpfStartupName, vsCMElement.vsCMElementFunction,
                                                          AppCodeClass.Members, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
                If StartupHandler Is Nothing Then
                  ' The new method goes just before the end of the class body, after a blank line
                  ' when the line above is not empty.
                  DocPoint = AppCodeClass.GetEndPoint(vsCMPart.vsCMPartBody)
                  BodyPoint = DocPoint.CreateEditPoint()
                  BodyPoint.StartOfLine()
                  If BodyPoint.GetLines(BodyPoint.Line - 1, BodyPoint.Line).Trim.Length > 0 Then
                    SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                  End If
                  If Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_AddAppDefnStartupHandlerCS Then
                    SubMainCodeElWrap.Insert(BodyPoint, "    private void " & WpfStartupName & " ( object sender, StartupEventArgs e )" & vbCrLf &
                                             "    {" & vbCrLf &
                                             "    }" & vbCrLf & vbCrLf)
                  Else
                    SubMainCodeElWrap.Insert(BodyPoint, "    Private Sub " & WpfStartupName & " ( ByVal sender As System.Object, ByVal e As System.Windows.StartupEventArgs )" & vbCrLf &
                                             "    End Sub" & vbCrLf & vbCrLf)
                  End If
                End If
                Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))   'NOTE: changes result
              Else
                Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))   'NOTE: changes result
              End If

            Case clsActionListItem.enumActionCode.ac_LangSelect_ShowFromWpfStartupHandlerCS,
                 clsActionListItem.enumActionCode.ac_LangSelect_ShowFromWpfStartupHandlerVB

              ' Inserts the selection code at the start of the WPF Startup handler. ShutdownMode
              ' is switched to OnExplicitShutdown while the dialog runs and restored afterwards.
              ' Under the default OnLastWindowClose mode, closing the selection window, the only
              ' window at that point, would end the application.
              If AppDefnPit IsNot Nothing AndAlso
                 AppCodePit IsNot Nothing Then
                Dim AppCodeClass As CodeClass
                AppCodeClass = DirectCast(RecursiveFindCodeElementEx(WpfClassName, vsCMElement.vsCMElementClass,
                                                                     AppCodePit.FileCodeModel.CodeElements),
                                          CodeClass)
                StartupHandler = RecursiveFindCodeElement(WpfStartupName, vsCMElement.vsCMElementFunction,
                                                          AppCodeClass.Members, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
                If StartupHandler Is Nothing Then 'NOTE: changes result
                  Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))
                Else
                  DocPoint = StartupHandler.GetStartPoint(vsCMPart.vsCMPartBody)  'Application.Startup event handler is a subroutine
                  BodyPoint = DocPoint.CreateEditPoint()
                  BodyPoint.StartOfLine()
                  If Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromWpfStartupHandlerCS Then
                    SubMainCodeElWrap.Insert(BodyPoint, "      //" & ML_string(307, "Show the language select dialog") & vbCrLf &
                                             "      System.Windows.ShutdownMode sm = this.ShutdownMode ;" & vbCrLf &
                                             "      this.ShutdownMode = System.Windows.ShutdownMode.OnExplicitShutdown ;" & vbCrLf &
                                             "      MultiLang.SelectLanguage sl = new MultiLang.SelectLanguage() ;" & vbCrLf &
                                             "      sl.LoadSettingsAndShow() ;" & vbCrLf &
                                             "      this.ShutdownMode = sm ;" & vbCrLf)
                  Else
                    SubMainCodeElWrap.Insert(BodyPoint, "      '" & ML_string(307, "Show the language select dialog") & vbCrLf &
                                             "      Dim sm As System.Windows.ShutdownMode = Me.ShutdownMode" & vbCrLf &
                                             "      Me.ShutdownMode = System.Windows.ShutdownMode.OnExplicitShutdown" & vbCrLf &
                                             "      Dim sl As New MultiLang.SelectLanguage" & vbCrLf &
                                             "      sl.LoadSettingsAndShow" & vbCrLf &
                                             "      Me.ShutdownMode = sm" & vbCrLf)
                  End If
                  Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))   'NOTE: changes result
                End If
              Else
                Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))   'NOTE: changes result
              End If

            Case clsActionListItem.enumActionCode.ac_LangSelect_AddOnLaunchedCS,
                 clsActionListItem.enumActionCode.ac_LangSelect_AddOnLaunchedVB

              'NOTE: backwards compatible, was not previously implemented
              Hit.SetFinalState(clsActionListItem.enumActionState.asNotDone, ML_string(1309, "Not implemented"))

            Case clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedCS,
                 clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedVB

              ' Windows Store. It finds the Navigate call in OnLaunched and inserts a
              ' SelectLanguageParameters object holding the original page type and arguments just
              ' above it. It then rewrites the call so it navigates to the selection page with
              ' that object. An OnLaunched without parameters fails the step.
              If AppDefnPit IsNot Nothing AndAlso
                 AppCodePit IsNot Nothing Then
                SubMainCodeElWrap = New TextViewWrapper(AppCodePit, False)
                Dim AppCodeClass As CodeClass
                AppCodeClass = DirectCast(RecursiveFindCodeElementEx(WpfClassName, vsCMElement.vsCMElementClass,
                                                                     AppCodePit.FileCodeModel.CodeElements),
                                          CodeClass)
                ' The class is resolved from the code-behind's own code model. A missing class or
                ' OnLaunched is logged and the step is marked failed.
                If AppCodeClass Is Nothing Then
                  Log("Failed to find class {0}", WpfClassName)
                  Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))
                Else
                  StartupHandler = RecursiveFindCodeElement("OnLaunched", vsCMElement.vsCMElementFunction,
                                                            AppCodeClass.Members, enumShared.IsNotShared, enumScanClasses.Yes, False, 0)
                  If StartupHandler Is Nothing Then
                    Log("Failed to find OnLaunched function in class {0}", WpfClassName)
                    Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))
                  Else
                    Dim Params As CodeElements
                    Params = StartupHandler.Parameters
                    If Params.Count = 0 Then
                      Log("OnLaunched function has no parameters")
                      Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))
                    Else
                      Dim MatchEnd As EditPoint = Nothing
                      Dim Tags As TextRanges = Nothing
                      Dim Found As Boolean
                      BodyPoint = StartupHandler.StartPoint.CreateEditPoint()
                      ' The regular expression captures the leading whitespace as indent and the
                      ' first argument as par1, where balanced groups allow nested parentheses. An
                      ' optional simple second argument is captured as par2. For example,
                      ' rootFrame.Navigate(typeof(MainPage), e.Arguments) gives par1
                      ' typeof(MainPage) and par2 e.Arguments.
                      Found = BodyPoint.FindPattern("(?ix)                                        (?# options)" &
                                                    "^                                            (?# start of line)" &
                                                    "(?<indent>\s*)                               (?# indentation)" &
                                                    ".*                                           (?# anything)" &
                                                    "\.Navigate                                   (?# method name Navigate)" &
                                                    "\s*                                          (?# white space)" &
                                                    "\(                                           (?# opening bracket before parameters)" &
                                                    "\s*                                          (?# white space)" &
                                                    "(?<par1>                                     (?# named capture for parameter 1)" &
                                                    "  [^,\(\)]*                                  (?# any text)" &
                                                    "  (?:                                        (?# non capturing group)" &
                                                    "    (?<open1>\([^\(\)]*)+                    (?# opening bracket followed by non-brackets)" &
                                                    "    (?<-open1>\)[^\(\),]*)+                  (?# balanced group definition matching closing bracket followed by text except brackets and comma)" &
                                                    "  )*                                         (?# end non capturing group)" &
                                                    ")                                            (?# end named capture for parameter 1)" &
                                                    "(?:, \s* (?<par2> [^,\(\)]* ) )?             (?# optional non matching group with named capture for second parameter)" &
                                                    "\)                                           (?# closing bracket)",
                                                    8, MatchEnd, Tags)
                      If Found AndAlso Tags IsNot Nothing Then
                        Dim IndentRange As TextRange = Nothing
                        Dim IndentText As String = Nothing
                        Dim Par1Range As TextRange = Nothing
                        Dim Par1Text As String = Nothing
                        Dim Par2Range As TextRange = Nothing
                        Dim Par2Text As String = Nothing
                        ' After the match, BodyPoint sits at the match start and MatchEnd at its
                        ' end. These offsets let the loop below tell the capture ranges apart.
                        Dim MatchStart As Integer = BodyPoint.AbsoluteCharOffset
                        Dim MatchEndOffset As Integer = MatchEnd.AbsoluteCharOffset
                        Dim MatchLength As Integer = MatchEndOffset - MatchStart
                        ' The loop skips ranges that start before the match, empty ranges and the
                        ' range spanning the whole match. The first remaining range at the match
                        ' start is the indent, the next is par1 and any further one is par2. An
                        ' empty indent is skipped, leaving IndentText as Nothing, which
                        ' String.Format writes as nothing.
                        For Each Range As TextRange In Tags
                          Dim RangeStart As Integer = Range.StartPoint.AbsoluteCharOffset
                          Dim RangeEnd As Integer = Range.EndPoint.AbsoluteCharOffset
                          Dim RangeLength As Integer = RangeEnd - RangeStart
                          If RangeStart >= MatchStart Then
                            If RangeLength = 0 Then Continue For
                            If RangeLength = MatchLength Then Continue For
                            If RangeStart = MatchStart Then
                              IndentRange = Range
                              IndentText = IndentRange.StartPoint.GetText(IndentRange.EndPoint)
                            ElseIf Par1Range Is Nothing Then
                              Par1Range = Range
                              Par1Text = Par1Range.StartPoint.GetText(Par1Range.EndPoint)
                            Else
                              Par2Range = Range
                              Par2Text = Par2Range.StartPoint.GetText(Par2Range.EndPoint)
                            End If
                          End If
                        Next
                        ' The doubled braces become literal braces in the initializer. For
                        ' example, in C# with par2 missing, Arguments becomes null, the new line
                        ' reads MainPageType = typeof(MainPage), Arguments = null, and the call
                        ' becomes Navigate(typeof(MultiLang.SelectLanguage), sl).
                        Dim NewCode As String = Nothing
                        If Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedCS Then
                          If IsNullOrEmpty(Par2Text) Then Par2Text = "null"
                          NewCode = String.Format("{0}MultiLang.SelectLanguageParameters  sl = new MultiLang.SelectLanguageParameters {{ MainPageType = {1}, Arguments = {2} }} ;", IndentText, Par1Text, Par2Text)
                        ElseIf Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedVB Then
                          If IsNullOrEmpty(Par2Text) Then Par2Text = "Nothing"
                          NewCode = String.Format("{0}Dim sl As New MultiLang.SelectLanguageParameters With {{ .MainPageType = {1}, .Arguments = {2} }}", IndentText, Par1Text, Par2Text)
                        End If
                        SubMainCodeElWrap.Insert(BodyPoint, NewCode)
                        SubMainCodeElWrap.Insert(BodyPoint, vbCrLf)
                        ' With two arguments, each is replaced separately. With one, the first
                        ' argument is replaced by the new page type and sl together, so the call
                        ' gains a second argument.
                        If Par2Range IsNot Nothing Then
                          If Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedCS Then
                            SubMainCodeElWrap.ReplaceText(Par1Range.StartPoint, Par1Range.EndPoint, "typeof(MultiLang.SelectLanguage)", 0)
                          ElseIf Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedVB Then
                            SubMainCodeElWrap.ReplaceText(Par1Range.StartPoint, Par1Range.EndPoint, "GetType(MultiLang.SelectLanguage)", 0)
                          End If
                          SubMainCodeElWrap.ReplaceText(Par2Range.StartPoint, Par2Range.EndPoint, "sl", 0)
                        Else
                          If Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedCS Then
                            SubMainCodeElWrap.ReplaceText(Par1Range.StartPoint, Par1Range.EndPoint, "typeof(MultiLang.SelectLanguage), sl", 0)
                          ElseIf Hit.ActionCode = clsActionListItem.enumActionCode.ac_LangSelect_ShowFromOnLaunchedVB Then
                            SubMainCodeElWrap.ReplaceText(Par1Range.StartPoint, Par1Range.EndPoint, "GetType(MultiLang.SelectLanguage), sl", 0)
                          End If
                        End If
                      End If
                      Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(846, "Added"))
                    End If
                  End If
                End If
              Else
                Hit.SetFinalState(clsActionListItem.enumActionState.asDone, ML_string(1310, "Failed"))
              End If

          End Select
        End If
      Next

      ' Repaints the grid so the final states set above appear, then saves through
      ' SubMainCodeElWrap, the wrapper last assigned.
      dgActionList.Refresh()

      If SubMainCodeElWrap IsNot Nothing Then
        SubMainCodeElWrap.SaveConditional()
      End If

    Catch ex As Exception
      Using Frm As New frmError
        Frm.ShowError(ex, "Error adding language select dialog")
      End Using
    End Try

  End Sub

  ''' <summary>
  ''' Opens the help file at the keyword set on this form. A failure is shown in the error form
  ''' instead of being thrown.
  ''' </summary>
  Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click

    Try
      Help.ShowHelp(Me, AddInSettings.HelpFileName, HelpProvider1.GetHelpKeyword(Me))
    Catch ex As Exception
      With New frmError
        .ShowError(ex, "Unhandled error")
      End With
    End Try

  End Sub

  ''' <summary>
  ''' Returns the project item for a template's file name; Pits decides whether a new item goes at
  ''' the root or under another item. If the project already has the item, it is returned. If a file
  ''' of that name sits in the project folder, Yes adds it as is, No deletes it and creates a fresh
  ''' copy from the template, and Cancel returns Nothing. For example, a template SelectLanguage.cs
  ''' for C:\Proj\App.csproj targets C:\Proj\SelectLanguage.cs.
  ''' </summary>
  Private Function AddFromTemplate(ByVal Pits As ProjectItems, ByVal TemplName As String) As ProjectItem

    Dim LSCompName As String = System.IO.Path.GetFileName(TemplName)
    Dim FullPath As String = System.IO.Path.GetDirectoryName(mMLProject.Project.FullName) + "\" + LSCompName
    Dim Pit As ProjectItem
    Pit = mMLProject.GetPit(LSCompName)
    If Pit Is Nothing Then
      Dim Response As DialogResult
      If System.IO.File.Exists(FullPath) Then
        Response = clsMessage.ShowMessage(LSCompName & ML_string(233, " already exists in your project directory.") & vbCrLf &
                                          ML_string(234, "Do you want to use this file?"),
                                          MessageBoxButtons.YesNoCancel,
                                          MessageBoxIcon.Question,
                                          MessageBoxDefaultButton.Button1)
        If Response = System.Windows.Forms.DialogResult.Yes Then
          Pit = Pits.AddFromFile(FullPath)
        ElseIf Response = System.Windows.Forms.DialogResult.No Then
          System.IO.File.Delete(FullPath)
          Pit = Pits.AddFromTemplate(TemplName, LSCompName)
        End If
      Else
        Pit = Pits.AddFromTemplate(TemplName, LSCompName)
      End If
    End If

    Return (Pit)

  End Function

  ''' <summary>
  ''' Returns True when the template file does not exist, after telling the user the path and that
  ''' it can be set in the setup dialog. Its callers then stop all remaining steps with Exit For.
  ''' </summary>
  Private Function TemplateFileMissing(ByVal FullPath As String) As Boolean

    Dim Ret As Boolean
    Ret = False

    If Not System.IO.File.Exists(FullPath) Then
      clsMessage.ShowMessage(ML_string(306, "Language Select Dialog Template") &
                             vbCrLf & FullPath &
                             vbCrLf & ML_string(231, "does not exist.") &
                             vbCrLf & ML_string(232, "The path to this file can be configured in the setup dialog."),
                             MessageBoxButtons.OK,
                             MessageBoxIcon.Information,
                             MessageBoxDefaultButton.Button1)
      Ret = True
    End If
    Return (Ret)

  End Function

  ''' <summary>
  ''' Invalidates the grid so the rows redraw after a column is resized.
  ''' </summary>
  Private Sub dgActionList_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgActionList.ColumnWidthChanged

    dgActionList.Invalidate()

  End Sub

  ''' <summary>
  ''' Sets every visible text through ML_string. It is called from New and again on each
  ''' LanguageChanged event, so an open dialog follows a language change.
  ''' </summary>
  Protected Overridable Sub ml_UpdateControls()

    Me.Text = ML_string(52, "Add Language-Selection Dialog") 'NOTE: VALID estimated version 0 Add Language-Selection Dialog was Add Language-Selection Dialog
    Me.ActionNameDataGridViewTextBoxColumn.HeaderText = ML_string(100, "Description") 'NOTE: VALID estimated version 0 Description was Description
    Me.btClose.Text = ML_string(63, "Close") 'NOTE: VALID estimated version 0 Close was Close
    Me.btDoIt.Text = ML_string(62, "Add Now") 'NOTE: VALID estimated version 0 Add Now was Add Now
    Me.btHelp.Text = ML_string(44, "Help") 'NOTE: VALID estimated version 0 Help was Help
    Me.Final.HeaderText = ML_string(996, "Final State") 'NOTE: VALID estimated version 2 Final State was Final State
    Me.Initial.HeaderText = ML_string(995, "Initial State") 'NOTE: VALID estimated version 2 Initial State was Initial State
    Me.lblTitle.Text = ML_string(52, "Add Language-Selection Dialog") 'NOTE: VALID estimated version 0 Add Language-Selection Dialog was Add Language-Selection Dialog

  End Sub


  Public Sub New()

    InitializeComponent()
    ' Runs after InitializeComponent because it sets properties on the controls that call creates.
    ml_UpdateControls()


    Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

    ' The event is reached through the type rather than an instance, so the subscription outlives
    ' this form unless it is removed. The Disposed handler removes it.
    AddHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls
  End Sub

#Region " ** Cleanup code "

  ''' <summary>
  ''' Clears the grid's selection each time the form is activated or shown, so no row appears
  ''' selected.
  ''' </summary>
  Private Sub frmAddLanguageSelect2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated, Me.Shown

    dgActionList.ClearSelection()

  End Sub

  Private Sub frmAddLanguageSelect2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Sets the help file again on load, to the same value New assigns.
    Me.HelpProvider1.HelpNamespace = AddInSettings.HelpFileName

  End Sub

  Private Sub frmAddLanguageSelect2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    ' Pairs with the AddHandler in New, so a disposed form gets no further language-change calls.
    RemoveHandler MlRuntime.MlRuntime.LanguageChanged, AddressOf ml_UpdateControls

  End Sub

#End Region

End Class
