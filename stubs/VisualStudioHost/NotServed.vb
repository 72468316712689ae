Imports EnvDTE, EnvDTE80, VSLangProj, Microsoft.VisualStudio.CommandBars, Extensibility
' Stand-in for Visual Studio: the members of the implemented interfaces that the add-in does not use (listed from
' the interop assemblies). An interface must be implemented whole, so they are declared here: methods and indexed
' properties throw NotImplementedException, plain properties only keep a value, these events are never raised.

Partial Class DteRoot
    Private Function DTE2_GetObject(Name As String) As Object Implements DTE2.GetObject, DTE.GetObject
        Throw New NotImplementedException()
    End Function
    Private Function DTE2_OpenFile(ViewKind As String, FileName As String) As EnvDTE.Window Implements DTE2.OpenFile, DTE.OpenFile
        Throw New NotImplementedException()
    End Function
    Private Function DTE2_LaunchWizard(VSZFile As String, ByRef ContextParams As Object()) As wizardResult Implements DTE2.LaunchWizard, DTE.LaunchWizard
        Throw New NotImplementedException()
    End Function
    Private Function DTE2_SatelliteDllPath(Path As String, Name As String) As String Implements DTE2.SatelliteDllPath, DTE.SatelliteDllPath
        Throw New NotImplementedException()
    End Function
    Private Function DTE2_GetThemeColor(Element As vsThemeColors) As UInteger Implements DTE2.GetThemeColor
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property DTE2_FileName As String Implements DTE2.FileName, DTE.FileName
    Private ReadOnly Property DTE2_AddIns As AddIns Implements DTE2.AddIns, DTE.AddIns
    Private Property DTE2_DisplayMode As vsDisplay Implements DTE2.DisplayMode, DTE.DisplayMode
    Private ReadOnly Property DTE2_Properties(Category As String, Page As String) As Properties Implements DTE2.Properties, DTE.Properties
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property DTE2_SelectedItems As SelectedItems Implements DTE2.SelectedItems, DTE.SelectedItems
    Private ReadOnly Property DTE2_CommandLineArguments As String Implements DTE2.CommandLineArguments, DTE.CommandLineArguments
    Private ReadOnly Property DTE2_IsOpenFile(ViewKind As String, FileName As String) As Boolean Implements DTE2.IsOpenFile, DTE.IsOpenFile
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property DTE2_LocaleID As Integer Implements DTE2.LocaleID, DTE.LocaleID
    Private ReadOnly Property DTE2_WindowConfigurations As WindowConfigurations Implements DTE2.WindowConfigurations, DTE.WindowConfigurations
    Private ReadOnly Property DTE2_Globals As Globals Implements DTE2.Globals, DTE.Globals
    Private ReadOnly Property DTE2_StatusBar As StatusBar Implements DTE2.StatusBar, DTE.StatusBar
    Private Property DTE2_UserControl As Boolean Implements DTE2.UserControl, DTE.UserControl
    Private ReadOnly Property DTE2_ObjectExtenders As ObjectExtenders Implements DTE2.ObjectExtenders, DTE.ObjectExtenders
    Private ReadOnly Property DTE2_Find As EnvDTE.Find Implements DTE2.Find, DTE.Find
    Private ReadOnly Property DTE2_Mode As vsIDEMode Implements DTE2.Mode, DTE.Mode
    Private ReadOnly Property DTE2_ItemOperations As ItemOperations Implements DTE2.ItemOperations, DTE.ItemOperations
    Private ReadOnly Property DTE2_UndoContext As UndoContext Implements DTE2.UndoContext, DTE.UndoContext
    Private ReadOnly Property DTE2_Macros As Macros Implements DTE2.Macros, DTE.Macros
    Private ReadOnly Property DTE2_ActiveSolutionProjects As Object Implements DTE2.ActiveSolutionProjects, DTE.ActiveSolutionProjects
    Private ReadOnly Property DTE2_MacrosIDE As DTE Implements DTE2.MacrosIDE, DTE.MacrosIDE
    Private ReadOnly Property DTE2_RegistryRoot As String Implements DTE2.RegistryRoot, DTE.RegistryRoot
    Private ReadOnly Property DTE2_ContextAttributes As ContextAttributes Implements DTE2.ContextAttributes, DTE.ContextAttributes
    Private ReadOnly Property DTE2_SourceControl As SourceControl Implements DTE2.SourceControl, DTE.SourceControl
    Private Property DTE2_SuppressUI As Boolean Implements DTE2.SuppressUI, DTE.SuppressUI
    Private ReadOnly Property DTE2_Debugger As EnvDTE.Debugger Implements DTE2.Debugger, DTE.Debugger
    Private ReadOnly Property DTE2_Edition As String Implements DTE2.Edition, DTE.Edition
End Class

Partial Class Sln
    Private ReadOnly Property Projects_Properties As Properties Implements Projects.Properties, _Solution.Properties
    Private ReadOnly Property Projects_Kind As String Implements Projects.Kind
    Private Sub Solution_SaveAs(FileName As String) Implements _Solution.SaveAs
        Throw New NotImplementedException()
    End Sub
    Private Function Solution_AddFromTemplate(FileName As String, Destination As String, ProjectName As String, Optional Exclusive As Boolean = False) As EnvDTE.Project Implements _Solution.AddFromTemplate
        Throw New NotImplementedException()
    End Function
    Private Function Solution_AddFromFile(FileName As String, Optional Exclusive As Boolean = False) As EnvDTE.Project Implements _Solution.AddFromFile
        Throw New NotImplementedException()
    End Function
    Private Sub Solution_Open(FileName As String) Implements _Solution.Open
        Throw New NotImplementedException()
    End Sub
    Private Sub Solution_Close(Optional SaveFirst As Boolean = False) Implements _Solution.Close
        Throw New NotImplementedException()
    End Sub
    Private Sub Solution_Remove(proj As EnvDTE.Project) Implements _Solution.Remove
        Throw New NotImplementedException()
    End Sub
    Private Sub Solution_Create(Destination As String, Name As String) Implements _Solution.Create
        Throw New NotImplementedException()
    End Sub
    Private Function Solution_ProjectItemsTemplatePath(ProjectKind As String) As String Implements _Solution.ProjectItemsTemplatePath
        Throw New NotImplementedException()
    End Function
    Private Property Solution_IsDirty As Boolean Implements _Solution.IsDirty
    Private ReadOnly Property Solution_TemplatePath(ProjectType As String) As String Implements _Solution.TemplatePath
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private Property Solution_Saved As Boolean Implements _Solution.Saved
    Private ReadOnly Property Solution_Globals As Globals Implements _Solution.Globals
    Private ReadOnly Property Solution_AddIns As AddIns Implements _Solution.AddIns
    Private ReadOnly Property Solution_Extender(ExtenderName As String) As Object Implements _Solution.Extender
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Solution_ExtenderNames As Object Implements _Solution.ExtenderNames
    Private ReadOnly Property Solution_ExtenderCATID As String Implements _Solution.ExtenderCATID
    Private ReadOnly Property Solution_SolutionBuild As SolutionBuild Implements _Solution.SolutionBuild
End Class

Partial Class Proj
    Private Sub Project_SaveAs(NewFileName As String) Implements EnvDTE.Project.SaveAs
        Throw New NotImplementedException()
    End Sub
    Private Sub Project_Save(Optional FileName As String = "") Implements EnvDTE.Project.Save
        Throw New NotImplementedException()
    End Sub
    Private Sub Project_Delete() Implements EnvDTE.Project.Delete
        Throw New NotImplementedException()
    End Sub
    Private Property Project_IsDirty As Boolean Implements EnvDTE.Project.IsDirty
    Private ReadOnly Property Project_Extender(ExtenderName As String) As Object Implements EnvDTE.Project.Extender
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Project_ExtenderNames As Object Implements EnvDTE.Project.ExtenderNames
    Private ReadOnly Property Project_ExtenderCATID As String Implements EnvDTE.Project.ExtenderCATID
    Private ReadOnly Property Project_ConfigurationManager As ConfigurationManager Implements EnvDTE.Project.ConfigurationManager
    Private ReadOnly Property Project_Globals As Globals Implements EnvDTE.Project.Globals
    Private ReadOnly Property Project_ParentProjectItem As ProjectItem Implements EnvDTE.Project.ParentProjectItem
    Private Function VSProject_CreateWebReferencesFolder() As ProjectItem Implements VSProject.CreateWebReferencesFolder
        Throw New NotImplementedException()
    End Function
    Private Function VSProject_AddWebReference(bstrUrl As String) As ProjectItem Implements VSProject.AddWebReference
        Throw New NotImplementedException()
    End Function
    Private Sub VSProject_Refresh() Implements VSProject.Refresh
        Throw New NotImplementedException()
    End Sub
    Private Sub VSProject_CopyProject(bstrDestFolder As String, bstrDestUNCPath As String, copyProjectOption As prjCopyProjectOption, bstrUsername As String, bstrPassword As String) Implements VSProject.CopyProject
        Throw New NotImplementedException()
    End Sub
    Private Sub VSProject_Exec(command As prjExecCommand, bSuppressUI As Integer, varIn As Object, ByRef pVarOut As Object) Implements VSProject.Exec
        Throw New NotImplementedException()
    End Sub
    Private Sub VSProject_GenerateKeyPairFiles(strPublicPrivateFile As String, Optional strPublicOnlyFile As String = "0") Implements VSProject.GenerateKeyPairFiles
        Throw New NotImplementedException()
    End Sub
    Private Function VSProject_GetUniqueFilename(pDispatch As Object, bstrRoot As String, bstrDesiredExt As String) As String Implements VSProject.GetUniqueFilename
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property VSProject_BuildManager As BuildManager Implements VSProject.BuildManager
    Private ReadOnly Property VSProject_WebReferencesFolder As ProjectItem Implements VSProject.WebReferencesFolder
    Private ReadOnly Property VSProject_TemplatePath As String Implements VSProject.TemplatePath
    Private Property VSProject_WorkOffline As Boolean Implements VSProject.WorkOffline
    Private ReadOnly Property VSProject_Events As VSProjectEvents Implements VSProject.Events
End Class

Partial Class Item
    Private Function ProjectItem_SaveAs(NewFileName As String) As Boolean Implements ProjectItem.SaveAs
        Throw New NotImplementedException()
    End Function
    Private Sub ProjectItem_ExpandView() Implements ProjectItem.ExpandView
        Throw New NotImplementedException()
    End Sub
    Private Property ProjectItem_IsDirty As Boolean Implements ProjectItem.IsDirty
    Private ReadOnly Property ProjectItem_Extender(ExtenderName As String) As Object Implements ProjectItem.Extender
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property ProjectItem_ExtenderNames As Object Implements ProjectItem.ExtenderNames
    Private ReadOnly Property ProjectItem_ExtenderCATID As String Implements ProjectItem.ExtenderCATID
    Private ReadOnly Property ProjectItem_ConfigurationManager As ConfigurationManager Implements ProjectItem.ConfigurationManager
End Class

Partial Class Items
    Private Function ProjectItems_AddFromDirectory(Directory As String) As ProjectItem Implements ProjectItems.AddFromDirectory
        Throw New NotImplementedException()
    End Function
    Private Function ProjectItems_AddFolder(Name As String, Optional Kind As String = "{6BB5F8EF-4483-11D3-8BCF-00C04F8EC28C}") As ProjectItem Implements ProjectItems.AddFolder
        Throw New NotImplementedException()
    End Function
    Private Function ProjectItems_AddFromFileCopy(FilePath As String) As ProjectItem Implements ProjectItems.AddFromFileCopy
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property ProjectItems_Kind As String Implements ProjectItems.Kind
End Class

Partial Class Props
    Private ReadOnly Property Properties_Application As Object Implements Properties.Application
End Class

Partial Class Prop
    Private Property Property_IndexedValue(Index1 As Object, Optional Index2 As Object = Nothing, Optional Index3 As Object = Nothing, Optional Index4 As Object = Nothing) As Object Implements EnvDTE.Property.IndexedValue
        Get
            Throw New NotImplementedException()
        End Get
        Set(value As Object)
            Throw New NotImplementedException()
        End Set
    End Property
    Private ReadOnly Property Property_NumIndices As Short Implements EnvDTE.Property.NumIndices
    Private ReadOnly Property Property_Application As Object Implements EnvDTE.Property.Application
    Private Property Property_Object As Object Implements EnvDTE.Property.[Object]
End Class

Partial Class Doc
    Private Function Document_NewWindow() As EnvDTE.Window Implements Document.NewWindow
        Throw New NotImplementedException()
    End Function
    Private Function Document_Redo() As Boolean Implements Document.Redo
        Throw New NotImplementedException()
    End Function
    Private Function Document_Undo() As Boolean Implements Document.Undo
        Throw New NotImplementedException()
    End Function
    Private Sub Document_PrintOut() Implements Document.PrintOut, TextDocument.PrintOut
        Throw New NotImplementedException()
    End Sub
    Private Sub Document_ClearBookmarks() Implements Document.ClearBookmarks, TextDocument.ClearBookmarks
        Throw New NotImplementedException()
    End Sub
    Private Function Document_MarkText(Pattern As String, Optional Flags As Integer = 0) As Boolean Implements Document.MarkText
        Throw New NotImplementedException()
    End Function
    Private Function Document_ReplaceText(FindText As String, ReplaceText As String, Optional Flags As Integer = 0) As Boolean Implements Document.ReplaceText
        Throw New NotImplementedException()
    End Function
    Private Property Document_ReadOnly As Boolean Implements Document.[ReadOnly]
    Private ReadOnly Property Document_Extender(ExtenderName As String) As Object Implements Document.Extender
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Document_ExtenderNames As Object Implements Document.ExtenderNames
    Private ReadOnly Property Document_ExtenderCATID As String Implements Document.ExtenderCATID
    Private ReadOnly Property Document_IndentSize As Integer Implements Document.IndentSize, TextDocument.IndentSize
    Private ReadOnly Property Document_TabSize As Integer Implements Document.TabSize, TextDocument.TabSize
    Private ReadOnly Property Document_Type As String Implements Document.Type, TextDocument.Type
    Private Function TextDocument_MarkText(Pattern As String, Optional vsFindOptionsValue As Integer = 0) As Boolean Implements TextDocument.MarkText
        Throw New NotImplementedException()
    End Function
End Class

Partial Class Docs
    Private Function Documents_Add(Kind As String) As Document Implements Documents.Add
        Throw New NotImplementedException()
    End Function
    Private Sub Documents_CloseAll(Optional Save As vsSaveChanges = vsSaveChanges.vsSaveChangesPrompt) Implements Documents.CloseAll
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property Documents_DTE As DTE Implements Documents.DTE
    Private ReadOnly Property Documents_Parent As DTE Implements Documents.Parent
End Class

Partial Class EditPt
    Private Function EditPoint_TryToShow(Optional How As vsPaneShowHow = vsPaneShowHow.vsPaneShowCentered, Optional PointOrCount As Object = Nothing) As Boolean Implements EditPoint.TryToShow, TextPoint.TryToShow
        Throw New NotImplementedException()
    End Function
    Private Sub EditPoint_WordLeft(Optional Count As Integer = 1) Implements EditPoint.WordLeft
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_WordRight(Optional Count As Integer = 1) Implements EditPoint.WordRight
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_SetBookmark() Implements EditPoint.SetBookmark
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_ClearBookmark() Implements EditPoint.ClearBookmark
        Throw New NotImplementedException()
    End Sub
    Private Function EditPoint_NextBookmark() As Boolean Implements EditPoint.NextBookmark
        Throw New NotImplementedException()
    End Function
    Private Function EditPoint_PreviousBookmark() As Boolean Implements EditPoint.PreviousBookmark
        Throw New NotImplementedException()
    End Function
    Private Sub EditPoint_PadToColumn(Column As Integer) Implements EditPoint.PadToColumn
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_InsertFromFile(File As String) Implements EditPoint.InsertFromFile
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_Copy(PointOrCount As Object, Optional Append As Boolean = False) Implements EditPoint.Copy
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_Cut(PointOrCount As Object, Optional Append As Boolean = False) Implements EditPoint.Cut
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_Paste() Implements EditPoint.Paste
        Throw New NotImplementedException()
    End Sub
    Private Function EditPoint_ReadOnly(PointOrCount As Object) As Boolean Implements EditPoint.[ReadOnly]
        Throw New NotImplementedException()
    End Function
    Private Sub EditPoint_Unindent(Optional Point As TextPoint = Nothing, Optional Count As Integer = 1) Implements EditPoint.Unindent
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_SmartFormat(Point As TextPoint) Implements EditPoint.SmartFormat
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_OutlineSection(PointOrCount As Object) Implements EditPoint.OutlineSection
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_ChangeCase(PointOrCount As Object, How As vsCaseOptions) Implements EditPoint.ChangeCase
        Throw New NotImplementedException()
    End Sub
    Private Sub EditPoint_DeleteWhitespace(Optional Direction As vsWhitespaceOptions = vsWhitespaceOptions.vsWhitespaceOptionsHorizontal) Implements EditPoint.DeleteWhitespace
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property EditPoint_CodeElement(Scope As vsCMElement) As CodeElement Implements EditPoint.CodeElement, TextPoint.CodeElement
        Get
            Throw New NotImplementedException()
        End Get
    End Property
End Class

Partial Class Win
    Private Sub Window_SetFocus() Implements EnvDTE.Window.SetFocus
        Throw New NotImplementedException()
    End Sub
    Private Sub Window_SetKind(eKind As vsWindowType) Implements EnvDTE.Window.SetKind
        Throw New NotImplementedException()
    End Sub
    Private Sub Window_Detach() Implements EnvDTE.Window.Detach
        Throw New NotImplementedException()
    End Sub
    Private Sub Window_Attach(lWindowHandle As System.IntPtr) Implements EnvDTE.Window.Attach
        Throw New NotImplementedException()
    End Sub
    Private Sub Window_SetSelectionContainer(ByRef Objects As Object()) Implements EnvDTE.Window.SetSelectionContainer
        Throw New NotImplementedException()
    End Sub
    Private Property Window_Left As Integer Implements EnvDTE.Window.Left
    Private Property Window_Top As Integer Implements EnvDTE.Window.Top
    Private Property Window_Width As Integer Implements EnvDTE.Window.Width
    Private Property Window_Height As Integer Implements EnvDTE.Window.Height
    Private Property Window_WindowState As vsWindowState Implements EnvDTE.Window.WindowState
    Private ReadOnly Property Window_LinkedWindows As LinkedWindows Implements EnvDTE.Window.LinkedWindows
    Private ReadOnly Property Window_LinkedWindowFrame As EnvDTE.Window Implements EnvDTE.Window.LinkedWindowFrame
    Private ReadOnly Property Window_HWnd As System.IntPtr Implements EnvDTE.Window.HWnd
    Private ReadOnly Property Window_DocumentData(Optional bstrWhichData As String = "") As Object Implements EnvDTE.Window.DocumentData
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Window_Selection As Object Implements EnvDTE.Window.Selection
    Private Property Window_Linkable As Boolean Implements EnvDTE.Window.Linkable
    Private Property Window_IsFloating As Boolean Implements EnvDTE.Window.IsFloating
    Private Property Window_AutoHides As Boolean Implements EnvDTE.Window.AutoHides
    Private ReadOnly Property Window_ContextAttributes As ContextAttributes Implements EnvDTE.Window.ContextAttributes
    Private ReadOnly Property TextWindow_Selection As TextSelection Implements TextWindow.Selection
    Private ReadOnly Property TextWindow_ActivePane As TextPane Implements TextWindow.ActivePane
    Private ReadOnly Property TextWindow_Panes As TextPanes Implements TextWindow.Panes
End Class

Partial Class Wins
    Private Function Windows2_CreateToolWindow(AddInInst As AddIn, ProgID As String, Caption As String, GuidPosition As String, ByRef DocObj As Object) As EnvDTE.Window Implements Windows2.CreateToolWindow, Windows.CreateToolWindow
        Throw New NotImplementedException()
    End Function
    Private Function Windows2_CreateLinkedWindowFrame(Window1 As EnvDTE.Window, Window2 As EnvDTE.Window, Link As vsLinkedWindowType) As EnvDTE.Window Implements Windows2.CreateLinkedWindowFrame, Windows.CreateLinkedWindowFrame
        Throw New NotImplementedException()
    End Function
End Class

Partial Class CodeMdl
    Private Function CodeModel_CodeTypeFromFullName(Name As String) As CodeType Implements CodeModel.CodeTypeFromFullName
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddNamespace(Name As String, Location As Object, Optional Position As Object = Nothing) As CodeNamespace Implements CodeModel.AddNamespace
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddClass(Name As String, Location As Object, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional ImplementedInterfaces As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeClass Implements CodeModel.AddClass
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddInterface(Name As String, Location As Object, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeInterface Implements CodeModel.AddInterface
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddFunction(Name As String, Location As Object, Kind As vsCMFunction, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeFunction Implements CodeModel.AddFunction
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddVariable(Name As String, Location As Object, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeVariable Implements CodeModel.AddVariable
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddStruct(Name As String, Location As Object, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional ImplementedInterfaces As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeStruct Implements CodeModel.AddStruct
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddEnum(Name As String, Location As Object, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeEnum Implements CodeModel.AddEnum
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddDelegate(Name As String, Location As Object, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeDelegate Implements CodeModel.AddDelegate
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_AddAttribute(Name As String, Location As Object, Value As String, Optional Position As Object = Nothing) As CodeAttribute Implements CodeModel.AddAttribute
        Throw New NotImplementedException()
    End Function
    Private Sub CodeModel_Remove(Element As Object) Implements CodeModel.Remove, FileCodeModel.Remove
        Throw New NotImplementedException()
    End Sub
    Private Function CodeModel_IsValidID(Name As String) As Boolean Implements CodeModel.IsValidID
        Throw New NotImplementedException()
    End Function
    Private Function CodeModel_CreateCodeTypeRef(Type As Object) As CodeTypeRef Implements CodeModel.CreateCodeTypeRef
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property CodeModel_IsCaseSensitive As Boolean Implements CodeModel.IsCaseSensitive
    Private Function FileCodeModel_CodeElementFromPoint(Point As TextPoint, Scope As vsCMElement) As CodeElement Implements FileCodeModel.CodeElementFromPoint
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddNamespace(Name As String, Optional Position As Object = Nothing) As CodeNamespace Implements FileCodeModel.AddNamespace
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddClass(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional ImplementedInterfaces As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeClass Implements FileCodeModel.AddClass
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddInterface(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeInterface Implements FileCodeModel.AddInterface
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddFunction(Name As String, Kind As vsCMFunction, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeFunction Implements FileCodeModel.AddFunction
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddVariable(Name As String, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeVariable Implements FileCodeModel.AddVariable
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddAttribute(Name As String, Value As String, Optional Position As Object = Nothing) As CodeAttribute Implements FileCodeModel.AddAttribute
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddStruct(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional ImplementedInterfaces As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeStruct Implements FileCodeModel.AddStruct
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddEnum(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeEnum Implements FileCodeModel.AddEnum
        Throw New NotImplementedException()
    End Function
    Private Function FileCodeModel_AddDelegate(Name As String, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeDelegate Implements FileCodeModel.AddDelegate
        Throw New NotImplementedException()
    End Function
End Class

Partial Class CodeEls
    Private Sub CodeElements_Reserved1(Element As Object) Implements CodeElements.Reserved1
        Throw New NotImplementedException()
    End Sub
    Private Function CodeElements_CreateUniqueID(Prefix As String, ByRef NewName As String) As Boolean Implements CodeElements.CreateUniqueID
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property CodeElements_DTE As DTE Implements CodeElements.DTE
End Class

Partial Class CodeEl
    Private ReadOnly Property CodeElement_Collection As CodeElements Implements CodeElement.Collection, CodeNamespace.Collection, CodeClass2.Collection, CodeFunction.Collection, CodeAttribute.Collection, CodeClass.Collection
    Private ReadOnly Property CodeElement_ExtenderNames As Object Implements CodeElement.ExtenderNames, CodeNamespace.ExtenderNames, CodeClass2.ExtenderNames, CodeFunction.ExtenderNames, CodeAttribute.ExtenderNames, CodeClass.ExtenderNames
    Private ReadOnly Property CodeElement_Extender(ExtenderName As String) As Object Implements CodeElement.Extender, CodeNamespace.Extender, CodeClass2.Extender, CodeFunction.Extender, CodeAttribute.Extender, CodeClass.Extender
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property CodeElement_ExtenderCATID As String Implements CodeElement.ExtenderCATID, CodeNamespace.ExtenderCATID, CodeClass2.ExtenderCATID, CodeFunction.ExtenderCATID, CodeAttribute.ExtenderCATID, CodeClass.ExtenderCATID
    Private Function CodeNamespace_AddNamespace(Name As String, Optional Position As Object = Nothing) As CodeNamespace Implements CodeNamespace.AddNamespace
        Throw New NotImplementedException()
    End Function
    Private Function CodeNamespace_AddClass(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional ImplementedInterfaces As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeClass Implements CodeNamespace.AddClass, CodeClass2.AddClass, CodeClass.AddClass
        Throw New NotImplementedException()
    End Function
    Private Function CodeNamespace_AddInterface(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeInterface Implements CodeNamespace.AddInterface
        Throw New NotImplementedException()
    End Function
    Private Function CodeNamespace_AddStruct(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional ImplementedInterfaces As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeStruct Implements CodeNamespace.AddStruct, CodeClass2.AddStruct, CodeClass.AddStruct
        Throw New NotImplementedException()
    End Function
    Private Function CodeNamespace_AddEnum(Name As String, Optional Position As Object = Nothing, Optional Bases As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeEnum Implements CodeNamespace.AddEnum, CodeClass2.AddEnum, CodeClass.AddEnum
        Throw New NotImplementedException()
    End Function
    Private Function CodeNamespace_AddDelegate(Name As String, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeDelegate Implements CodeNamespace.AddDelegate, CodeClass2.AddDelegate, CodeClass.AddDelegate
        Throw New NotImplementedException()
    End Function
    Private Sub CodeNamespace_Remove(Element As Object) Implements CodeNamespace.Remove
        Throw New NotImplementedException()
    End Sub
    Private Property CodeNamespace_DocComment As String Implements CodeNamespace.DocComment, CodeClass2.DocComment, CodeFunction.DocComment, CodeClass.DocComment
    Private Property CodeNamespace_Comment As String Implements CodeNamespace.Comment, CodeClass2.Comment, CodeFunction.Comment, CodeClass.Comment
    Private Function CodeClass2_AddBase(Base As Object, Optional Position As Object = Nothing) As CodeElement Implements CodeClass2.AddBase, CodeClass.AddBase
        Throw New NotImplementedException()
    End Function
    Private Function CodeClass2_AddAttribute(Name As String, Value As String, Optional Position As Object = Nothing) As CodeAttribute Implements CodeClass2.AddAttribute, CodeFunction.AddAttribute, CodeClass.AddAttribute
        Throw New NotImplementedException()
    End Function
    Private Sub CodeClass2_RemoveBase(Element As Object) Implements CodeClass2.RemoveBase, CodeClass.RemoveBase
        Throw New NotImplementedException()
    End Sub
    Private Sub CodeClass2_RemoveMember(Element As Object) Implements CodeClass2.RemoveMember, CodeClass.RemoveMember
        Throw New NotImplementedException()
    End Sub
    Private Function CodeClass2_AddImplementedInterface(Base As Object, Optional Position As Object = Nothing) As CodeInterface Implements CodeClass2.AddImplementedInterface, CodeClass.AddImplementedInterface
        Throw New NotImplementedException()
    End Function
    Private Function CodeClass2_AddFunction(Name As String, Kind As vsCMFunction, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault, Optional Location As Object = Nothing) As CodeFunction Implements CodeClass2.AddFunction, CodeClass.AddFunction
        Throw New NotImplementedException()
    End Function
    Private Function CodeClass2_AddVariable(Name As String, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault, Optional Location As Object = Nothing) As CodeVariable Implements CodeClass2.AddVariable, CodeClass.AddVariable
        Throw New NotImplementedException()
    End Function
    Private Function CodeClass2_AddProperty(GetterName As String, PutterName As String, Type As Object, Optional Position As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault, Optional Location As Object = Nothing) As CodeProperty Implements CodeClass2.AddProperty, CodeClass.AddProperty
        Throw New NotImplementedException()
    End Function
    Private Sub CodeClass2_RemoveInterface(Element As Object) Implements CodeClass2.RemoveInterface, CodeClass.RemoveInterface
        Throw New NotImplementedException()
    End Sub
    Private Function CodeClass2_AddEvent(Name As String, FullDelegateName As String, Optional CreatePropertyStyleEvent As Boolean = False, Optional Location As Object = Nothing, Optional Access As vsCMAccess = vsCMAccess.vsCMAccessDefault) As CodeEvent Implements CodeClass2.AddEvent
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property CodeClass2_Namespace As CodeNamespace Implements CodeClass2.[Namespace], CodeClass.[Namespace]
    Private ReadOnly Property CodeClass2_IsDerivedFrom(FullName As String) As Boolean Implements CodeClass2.IsDerivedFrom, CodeClass.IsDerivedFrom
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property CodeClass2_DerivedTypes As CodeElements Implements CodeClass2.DerivedTypes, CodeClass.DerivedTypes
    Private ReadOnly Property CodeClass2_ImplementedInterfaces As CodeElements Implements CodeClass2.ImplementedInterfaces, CodeClass.ImplementedInterfaces
    Private Property CodeClass2_IsAbstract As Boolean Implements CodeClass2.IsAbstract, CodeClass.IsAbstract
    Private Property CodeClass2_ClassKind As vsCMClassKind Implements CodeClass2.ClassKind
    Private ReadOnly Property CodeClass2_PartialClasses As CodeElements Implements CodeClass2.PartialClasses
    Private Property CodeClass2_DataTypeKind As vsCMDataTypeKind Implements CodeClass2.DataTypeKind
    Private Property CodeClass2_InheritanceKind As vsCMInheritanceKind Implements CodeClass2.InheritanceKind
    Private ReadOnly Property CodeClass2_IsGeneric As Boolean Implements CodeClass2.IsGeneric
    Private Function CodeFunction_AddParameter(Name As String, Type As Object, Optional Position As Object = Nothing) As CodeParameter Implements CodeFunction.AddParameter
        Throw New NotImplementedException()
    End Function
    Private Sub CodeFunction_RemoveParameter(Element As Object) Implements CodeFunction.RemoveParameter
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property CodeFunction_FunctionKind As vsCMFunction Implements CodeFunction.FunctionKind
    Private ReadOnly Property CodeFunction_Prototype(Optional Flags As Integer = 0) As String Implements CodeFunction.Prototype
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private Property CodeFunction_Type As CodeTypeRef Implements CodeFunction.Type
    Private ReadOnly Property CodeFunction_Parameters As CodeElements Implements CodeFunction.Parameters
    Private ReadOnly Property CodeFunction_IsOverloaded As Boolean Implements CodeFunction.IsOverloaded
    Private Property CodeFunction_MustImplement As Boolean Implements CodeFunction.MustImplement
    Private ReadOnly Property CodeFunction_Overloads As CodeElements Implements CodeFunction.[Overloads]
    Private Property CodeFunction_CanOverride As Boolean Implements CodeFunction.CanOverride
    Private Sub CodeAttribute_Delete() Implements CodeAttribute.Delete
        Throw New NotImplementedException()
    End Sub
End Class

Partial Class Cmds
    Private Sub Commands_Add(Guid As String, ID As Integer, ByRef Control As Object) Implements Commands.Add
        Throw New NotImplementedException()
    End Sub
    Private Sub Commands_Raise(Guid As String, ID As Integer, ByRef CustomIn As Object, ByRef CustomOut As Object) Implements Commands.Raise
        Throw New NotImplementedException()
    End Sub
    Private Sub Commands_CommandInfo(CommandBarControl As Object, ByRef Guid As String, ByRef ID As Integer) Implements Commands.CommandInfo
        Throw New NotImplementedException()
    End Sub
    Private Function Commands_AddCommandBar(Name As String, Type As vsCommandBarType, Optional CommandBarParent As Object = Nothing, Optional Position As Integer = 1) As Object Implements Commands.AddCommandBar
        Throw New NotImplementedException()
    End Function
    Private Sub Commands_RemoveCommandBar(CommandBar As Object) Implements Commands.RemoveCommandBar
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property Commands_DTE As DTE Implements Commands.DTE
    Private ReadOnly Property Commands_Parent As DTE Implements Commands.Parent
End Class

Partial Class Cmd
    Private ReadOnly Property Command_Collection As Commands Implements Command.Collection
    Private ReadOnly Property Command_Guid As String Implements Command.Guid
    Private Property Command_Bindings As Object Implements Command.Bindings
End Class

Partial Class Evts
    Private Function Events2_GetObject(Name As String) As Object Implements Events2.GetObject, Events.GetObject
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property Events2_SelectionEvents As SelectionEvents Implements Events2.SelectionEvents, Events.SelectionEvents
    Private ReadOnly Property Events2_OutputWindowEvents(Optional Pane As String = "") As OutputWindowEvents Implements Events2.OutputWindowEvents, Events.OutputWindowEvents
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Events2_FindEvents As FindEvents Implements Events2.FindEvents, Events.FindEvents
    Private ReadOnly Property Events2_TaskListEvents(Optional Filter As String = "") As TaskListEvents Implements Events2.TaskListEvents, Events.TaskListEvents
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Events2_DTEEvents As DTEEvents Implements Events2.DTEEvents, Events.DTEEvents
    Private ReadOnly Property Events2_DebuggerEvents As DebuggerEvents Implements Events2.DebuggerEvents, Events.DebuggerEvents
    Private ReadOnly Property Events2_TextEditorEvents(Optional TextDocumentFilter As TextDocument = Nothing) As TextEditorEvents Implements Events2.TextEditorEvents, Events.TextEditorEvents
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Events2_ProjectsEvents As ProjectsEvents Implements Events2.ProjectsEvents
    Private ReadOnly Property Events2_TextDocumentKeyPressEvents(Optional TextDocument As TextDocument = Nothing) As TextDocumentKeyPressEvents Implements Events2.TextDocumentKeyPressEvents
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Events2_WindowVisibilityEvents(Optional WindowFilter As EnvDTE.Window = Nothing) As WindowVisibilityEvents Implements Events2.WindowVisibilityEvents
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Events2_DebuggerProcessEvents As DebuggerProcessEvents Implements Events2.DebuggerProcessEvents
    Private ReadOnly Property Events2_DebuggerExpressionEvaluationEvents As DebuggerExpressionEvaluationEvents Implements Events2.DebuggerExpressionEvaluationEvents
    Private ReadOnly Property Events2_PublishEvents As PublishEvents Implements Events2.PublishEvents
End Class

Partial Class EvSrc
    Public Event QueryCloseSolution As _dispSolutionEvents_QueryCloseSolutionEventHandler Implements _dispSolutionEvents_Event.QueryCloseSolution
    Public Event Renamed As _dispSolutionEvents_RenamedEventHandler Implements _dispSolutionEvents_Event.Renamed
    Public Event ProjectAdded As _dispSolutionEvents_ProjectAddedEventHandler Implements _dispSolutionEvents_Event.ProjectAdded
    Public Event ProjectRemoved As _dispSolutionEvents_ProjectRemovedEventHandler Implements _dispSolutionEvents_Event.ProjectRemoved
    Public Event ProjectRenamed As _dispSolutionEvents_ProjectRenamedEventHandler Implements _dispSolutionEvents_Event.ProjectRenamed
    Public Event WindowMoved As _dispWindowEvents_WindowMovedEventHandler Implements _dispWindowEvents_Event.WindowMoved
    Public Event OnBuildBegin As _dispBuildEvents_OnBuildBeginEventHandler Implements _dispBuildEvents_Event.OnBuildBegin
    Public Event OnBuildDone As _dispBuildEvents_OnBuildDoneEventHandler Implements _dispBuildEvents_Event.OnBuildDone
    Public Event OnBuildProjConfigBegin As _dispBuildEvents_OnBuildProjConfigBeginEventHandler Implements _dispBuildEvents_Event.OnBuildProjConfigBegin
    Public Event OnBuildProjConfigDone As _dispBuildEvents_OnBuildProjConfigDoneEventHandler Implements _dispBuildEvents_Event.OnBuildProjConfigDone
    Public Event ItemRenamed As _dispProjectItemsEvents_ItemRenamedEventHandler Implements _dispProjectItemsEvents_Event.ItemRenamed
    Public Event ElementAdded As _dispCodeModelEvents_ElementAddedEventHandler Implements _dispCodeModelEvents_Event.ElementAdded
    Public Event ElementChanged As _dispCodeModelEvents_ElementChangedEventHandler Implements _dispCodeModelEvents_Event.ElementChanged
    Public Event ElementDeleted As _dispCodeModelEvents_ElementDeletedEventHandler Implements _dispCodeModelEvents_Event.ElementDeleted
    Public Event BeforeExecute As _dispCommandEvents_BeforeExecuteEventHandler Implements _dispCommandEvents_Event.BeforeExecute
    Public Event AfterExecute As _dispCommandEvents_AfterExecuteEventHandler Implements _dispCommandEvents_Event.AfterExecute
End Class

Partial Class Output
    Private Function ToolWindows_GetToolWindow(Name As String) As Object Implements ToolWindows.GetToolWindow
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property ToolWindows_DTE As DTE Implements ToolWindows.DTE, OutputWindow.DTE, OutputWindowPanes.DTE
    Private ReadOnly Property ToolWindows_ToolBox As ToolBox Implements ToolWindows.ToolBox
    Private ReadOnly Property ToolWindows_CommandWindow As CommandWindow Implements ToolWindows.CommandWindow
    Private ReadOnly Property ToolWindows_SolutionExplorer As UIHierarchy Implements ToolWindows.SolutionExplorer
    Private ReadOnly Property ToolWindows_TaskList As TaskList Implements ToolWindows.TaskList
    Private ReadOnly Property ToolWindows_ErrorList As ErrorList Implements ToolWindows.ErrorList
    Private ReadOnly Property OutputWindow_Parent As EnvDTE.Window Implements OutputWindow.Parent
    Private ReadOnly Property OutputWindowPanes_Parent As OutputWindow Implements OutputWindowPanes.Parent
End Class

Partial Class AddInObj
    Private Sub AddIn_Remove() Implements AddIn.Remove
        Throw New NotImplementedException()
    End Sub
    Private Property AddIn_Description As String Implements AddIn.Description
    Private ReadOnly Property AddIn_Collection As AddIns Implements AddIn.Collection
    Private ReadOnly Property AddIn_Guid As String Implements AddIn.Guid
    Private ReadOnly Property AddIn_SatelliteDllPath As String Implements AddIn.SatelliteDllPath
End Class

Partial Class Refs
    Private Function References_Find(bstrIdentity As String) As VSLangProj.Reference Implements References.Find
        Throw New NotImplementedException()
    End Function
    Private Function References_Add(bstrPath As String) As VSLangProj.Reference Implements References.Add
        Throw New NotImplementedException()
    End Function
    Private Function References_AddActiveX(bstrTypeLibGuid As String, Optional lMajorVer As Integer = 0, Optional lMinorVer As Integer = 0, Optional lLocaleId As Integer = 0, Optional bstrWrapperTool As String = "") As VSLangProj.Reference Implements References.AddActiveX
        Throw New NotImplementedException()
    End Function
    Private Function References_AddProject(pProject As EnvDTE.Project) As VSLangProj.Reference Implements References.AddProject
        Throw New NotImplementedException()
    End Function
    Private ReadOnly Property References_DTE As DTE Implements References.DTE
    Private ReadOnly Property References_Parent As Object Implements References.Parent
End Class

Partial Class Ref
    Private Sub Reference_Remove() Implements VSLangProj.Reference.Remove
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property Reference_DTE As DTE Implements VSLangProj.Reference.DTE
    Private ReadOnly Property Reference_Collection As References Implements VSLangProj.Reference.Collection
    Private ReadOnly Property Reference_Type As prjReferenceType Implements VSLangProj.Reference.Type
    Private ReadOnly Property Reference_Description As String Implements VSLangProj.Reference.Description
    Private ReadOnly Property Reference_Culture As String Implements VSLangProj.Reference.Culture
    Private ReadOnly Property Reference_MajorVersion As Integer Implements VSLangProj.Reference.MajorVersion
    Private ReadOnly Property Reference_MinorVersion As Integer Implements VSLangProj.Reference.MinorVersion
    Private ReadOnly Property Reference_RevisionNumber As Integer Implements VSLangProj.Reference.RevisionNumber
    Private ReadOnly Property Reference_BuildNumber As Integer Implements VSLangProj.Reference.BuildNumber
    Private ReadOnly Property Reference_StrongName As Boolean Implements VSLangProj.Reference.StrongName
    Private ReadOnly Property Reference_SourceProject As EnvDTE.Project Implements VSLangProj.Reference.SourceProject
    Private Property Reference_CopyLocal As Boolean Implements VSLangProj.Reference.CopyLocal
    Private ReadOnly Property Reference_Extender(ExtenderName As String) As Object Implements VSLangProj.Reference.Extender
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private ReadOnly Property Reference_ExtenderNames As Object Implements VSLangProj.Reference.ExtenderNames
    Private ReadOnly Property Reference_ExtenderCATID As String Implements VSLangProj.Reference.ExtenderCATID
    Private ReadOnly Property Reference_PublicKeyToken As String Implements VSLangProj.Reference.PublicKeyToken
    Private ReadOnly Property Reference_Version As String Implements VSLangProj.Reference.Version
End Class

Partial Class Imps
    Private Sub Imports_Remove(index As Object) Implements VSLangProj.Imports.Remove
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property Imports_DTE As DTE Implements VSLangProj.Imports.DTE
    Private ReadOnly Property Imports_Parent As Object Implements VSLangProj.Imports.Parent
End Class

Partial Class OutPane
    Private Sub OutputWindowPane_ForceItemsToTaskList() Implements OutputWindowPane.ForceItemsToTaskList
        Throw New NotImplementedException()
    End Sub
    Private Sub OutputWindowPane_OutputTaskItemString(Text As String, Priority As vsTaskPriority, SubCategory As String, Icon As vsTaskIcon, FileName As String, Line As Integer, Description As String, Optional Force As Boolean = True) Implements OutputWindowPane.OutputTaskItemString
        Throw New NotImplementedException()
    End Sub
    Private ReadOnly Property OutputWindowPane_DTE As DTE Implements OutputWindowPane.DTE
    Private ReadOnly Property OutputWindowPane_Guid As String Implements OutputWindowPane.Guid
    Private ReadOnly Property OutputWindowPane_TextDocument As TextDocument Implements OutputWindowPane.TextDocument
End Class
