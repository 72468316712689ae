' Opens the design view of a Visual Studio project item and tries to reach its IDesignerHost by
' one of three routes. Web pages (.aspx, .ascx, .master) go through the HTML editor's design tab
' and a COM service query. Items whose project kind is the one logged as C++ go through the window
' object. Any other item is tried only when its SubType is Form, Component, UserControl or
' Designer. GetDesignerWindow reports results through ByRef outputs, including whether the
' designer or its resx was already open, and GetDesignerWindowInfo packs them into a
' clsDesignerWindowInfo. IsDesignerOpenInLanguage separately checks an already open designer's
' Language property against an IETF tag.
Option Strict On
Option Explicit On

Imports EnvDTE
Imports Microsoft.VisualStudio.OLE.Interop
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices

Module modComponentModel

    ''' <summary>
    ''' Stores the ProjectItem before the call; because GetDesignerWindow takes Pit ByVal, wi.Pit
    ''' keeps the item passed in even when that routine moves on to a dependent file's parent.
    ''' </summary>
    Friend Function GetDesignerWindowInfo(ByVal Pit As ProjectItem, _
            ByVal CloseAndReopen As Boolean) As clsDesignerWindowInfo
        Dim wi As New clsDesignerWindowInfo()
        wi.Pit = Pit
        GetDesignerWindow(Pit, CloseAndReopen, wi.IDH, wi.Doc, wi.Wnd, _
                    wi.HasDesigner, wi.WasOpen, wi.ResxWasOpen)
        Return wi
    End Function

    Friend Sub GetDesignerWindow(ByVal Pit As ProjectItem, _
            ByVal CloseAndReopen As Boolean, ByRef IDH As IDesignerHost, _
            ByRef Doc As Document, ByRef Wnd As Window, _
            ByRef HasDesigner As Boolean, ByRef WasOpen As Boolean, _
            ByRef ResxWasOpen As Boolean)

        ' Every output is reset first, so any branch that finds nothing leaves the caller with no
        ' designer, no window and nothing reported as already open.
        HasDesigner = False
        WasOpen = False
        ResxWasOpen = False
        IDH = Nothing
        Wnd = Nothing
        Doc = Nothing

        ' A .resx item is never opened here; for it all outputs keep their reset values.
        If Not Pit.Name.EndsWith(".resx", True, Nothing) Then
            If InWebProject(Pit) Then

                Dim ext As String = DotExtension(Pit)
                If ext = ".aspx" OrElse ext = ".ascx" _
                        OrElse ext = ".master" Then
                    ' The resx path is built for the web page, and ResxWasOpen records whether
                    ' that file is already in the running document table.
                    Dim resxPath As String = FullPathOfResXFileForProjectItem(Pit, True)
                    ResxWasOpen = IsRunningDocument(resxPath)
                    ' strange code - not clear that the designer
                    ' window is open just because the resx is
                    Log("Open designer in web project for {0}", Pit.Name)
                    ' WasOpen must be read before Open, because opening the designer view would
                    ' make the later IsOpen check true.
                    WasOpen = Pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner)
                    Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)

                    If TypeOf Wnd.Object Is HTMLWindow Then
                        Dim hw As HTMLWindow

                        ' Web project page designer has window type
                        ' HTMLWindow

                        Dim IUW As Microsoft.VisualStudio.OLE.Interop.IServiceProvider
                        ' The same GUID is passed to QueryService as both the service id and the
                        ' interface id; the interop signature takes both arguments by reference,
                        ' hence the copy in g2.
                        Dim svcGuid As Guid = New Guid("7494682a-37a0-11d2-a273-00c04f8ef4ff")
                        Dim g2 As Guid = svcGuid

                        Doc = Wnd.Document
                        hw = DirectCast(Wnd.Object, HTMLWindow)
                        ' Switching to the design tab first is what makes CurrentTabObject return
                        ' the design surface instead of the source view.
                        hw.CurrentTab = vsHTMLTabs.vsHTMLTabsDesign

                        ' Get the IUnknown pointer in variant form.
                        IUW = DirectCast(hw.CurrentTabObject,  _
                                        Microsoft.VisualStudio.OLE.Interop.IServiceProvider)
                        Dim hr As Integer
                        Dim punk As IntPtr
                        hr = IUW.QueryService(svcGuid, g2, punk)

                        If hr = Microsoft.VisualStudio.VSConstants.S_OK Then
                            If Not punk.Equals(IntPtr.Zero) Then
                                Try
                                    ' The code below gets IDesignerHost using QueryInterface
                                    ' It seemed imperative to avoid COM calls as much as possible
                                    ' under VS2003. Under VS2005, COM calls are much more
                                    ' stable.
                                    Dim ComponentContainerObj As Object = System.Runtime.InteropServices.Marshal.GetObjectForIUnknown(punk)
                                    ' The queried object may itself be the designer host;
                                    ' otherwise its public ComponentContainer property is read by
                                    ' late-bound reflection and used only if it is an
                                    ' IDesignerHost.
                                    If TypeOf ComponentContainerObj Is IDesignerHost Then
                                        IDH = DirectCast(ComponentContainerObj, IDesignerHost)
                                    Else
                                        Dim ComponentContainer As Object
                                        ComponentContainer = ComponentContainerObj.GetType().InvokeMember( _
                                                        "ComponentContainer", _
                                                        System.Reflection.BindingFlags.Instance Or _
                                                        System.Reflection.BindingFlags.Public Or _
                                                        System.Reflection.BindingFlags.GetProperty, _
                                                        Nothing, _
                                                        ComponentContainerObj, _
                                                        Nothing)
                                        If TypeOf ComponentContainer Is IDesignerHost Then
                                            IDH = DirectCast(ComponentContainer, IDesignerHost)
                                        End If
                                    End If
                                Finally
                                    ' The pointer from QueryService carries a COM reference, so it
                                    ' is released whether or not a host was found; the managed
                                    ' object from GetObjectForIUnknown holds its own reference.
                                    Marshal.Release(punk)
                                End Try

                                If Not IDH Is Nothing Then
                                    HasDesigner = True
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf ProjectKind(Pit) = "{8BC9CEB8-8B4A-11D0-8D11-00A0C91BC942}" Then
                ' Only items with a file code model are tried here; an exception from Open is
                ' treated exactly like getting no window.
                If SupportsFileCodeModel(Pit) Then
                    WasOpen = Pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner)
                    Log("Open designer in C++ project for {0}", Pit.Name)
                    Wnd = Nothing
                    Try
                        Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                    Catch
                        Wnd = Nothing
                    End Try

                    If Not Wnd Is Nothing Then
                        Log("Designer window opened")
                        Doc = Wnd.Document
                        IDH = TryCast(Wnd.Object, IDesignerHost)
                        If Not IDH Is Nothing Then
                            Log("IDesignerHost interface OK")
                            HasDesigner = True
                        Else
                            Log("Failed to get IDesignerHost interface")
                        End If
                    Else
                        Log("Failed to open designer window")
                    End If
                End If
            Else
                ' only investigate Pit for designer if it or another
                ' ProjectItem refers to Pit as the corresponding resx
                Dim subtype As String
                Dim props As Properties
                Dim ex As Exception
                Try
                    ' Reading Properties can throw; that case is logged and the item is skipped
                    ' with all outputs still reset.
                    props = Pit.Properties
                Catch ex
                    props = Nothing
                    Log("Exception {0} fetching properties collection for ProjectItem {1}", ex.GetType().ToString(), Pit.Name)
                End Try

                If Not props Is Nothing Then
                    ' A dependent file is redirected to its parent item for the resx path and the
                    ' open checks. props is not fetched again, so SubType below is still read from
                    ' the item originally passed.
                    If CBool(props.Item("IsDependentFile").Value) Then
                        Pit = ParentOfProjectItem(Pit)
                    End If
                    Dim resxPath As String = FullPathOfResXFileForProjectItem(Pit, False)
                    ResxWasOpen = IsRunningDocument(resxPath)
                    WasOpen = Pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner)

                    subtype = CStr(props.Item("SubType").Value)

                    ' a multi-tab designer may be opening with
                    ' the code tab selected
                    WasOpen = WasOpen OrElse Pit.IsOpen(EnvDTE.Constants.vsViewKindCode)

                    ' Only these four SubType values lead to opening a designer; any other value
                    ' leaves Wnd, Doc and IDH as Nothing.
                    If subtype = "Form" OrElse subtype = "Component" _
                                OrElse subtype = "UserControl" _
                                OrElse subtype = "Designer" Then
                        ' class libraries do not have designer Pit
                        If WasOpen And CloseAndReopen Then
                            ' Attempts to get the desired document window
                            ' unreliable if wnd or doc is already active
                            Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                            ' With CloseAndReopen set and the designer already open, the window is
                            ' closed with changes saved, so the Open below yields a freshly loaded
                            ' designer.
                            Wnd.Close(vsSaveChanges.vsSaveChangesYes)
                        End If
                        Log("Open designer for {0}", Pit.Name)
                        Wnd = Nothing
                        Try
                            Wnd = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                        Catch
                            Wnd = Nothing
                        End Try

                        If Not Wnd Is Nothing Then
                            Log("Designer window opened")
                            Doc = Wnd.Document
                            IDH = TryCast(Wnd.Object, IDesignerHost)

                            If Not IDH Is Nothing Then
                                Log("IDesignerHost interface OK")
                                HasDesigner = True
                            Else
                                Log("Failed to get IDesignerHost interface")
                            End If
                        Else
                            Log("Failed to open designer window")
                        End If
                    End If
                End If
            End If

            ' This step applies to all three routes. A host whose root RootIsFormControlWebPage
            ' accepts is returned with its window left open for the caller. For any other root, a
            ' window this call opened is closed without saving, and the outputs are cleared so the
            ' caller sees no designer. WasOpen and ResxWasOpen are kept.
            If HasDesigner Then
                If RootIsFormControlWebPage(IDH) Then
                    ' window will be closed afterwards
                Else
                    If Not WasOpen Then
                        If Not Doc Is Nothing Then
                            ' Closing the document is preferred; the window is closed directly
                            ' only when no Document was obtained from it.
                            Doc.Close(vsSaveChanges.vsSaveChangesNo)
                        Else
                            Wnd.Close(vsSaveChanges.vsSaveChangesNo)
                        End If
                    End If
                    IDH = Nothing
                    Doc = Nothing
                    Wnd = Nothing
                    HasDesigner = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the designer view is already open and its root's Language matches; a
    ''' closed designer is never opened. Any exception yields False, for example a missing Language
    ''' property or a Language value that is not a CultureInfo.
    ''' </summary>
    Friend Function IsDesignerOpenInLanguage(ByVal Pit As ProjectItem, _
                                ByVal IetfTag As String) As Boolean
        ' If IetfTag is Nothing, only requires that the designer
        ' be open in an invariant culture
        ' If IetfTag is an empty string, the designer is considered
        ' open if it is in an invariant culture
        Dim open As Boolean = False

        Try
            If Pit.IsOpen(EnvDTE.Constants.vsViewKindDesigner) Then
                ' Open is reached only after IsOpen has confirmed the view, so it serves here to
                ' get the existing designer window.
                Dim w As Window = Pit.Open(EnvDTE.Constants.vsViewKindDesigner)
                Dim IDH As IDesignerHost = TryCast(w.Object, IDesignerHost)
                If Not IDH Is Nothing Then
                    Dim Root As Object = IDH.RootComponent
                    Dim props As PropertyDescriptorCollection
                    Dim propLanguage As PropertyDescriptor
                    props = TypeDescriptor.GetProperties(Root)
                    propLanguage = props.Item("Language")
                    ' Note, the language property could have
                    ' the CultureInfo type or System.String type.
                    ' using the TypeConverter for CultureInfo, the property
                    ' can be read as CultureInfo and set as CultureInfo 
                    ' or String.
                    ' Reading the Language property as a String gives
                    ' a result only if the property setter was used 
                    ' to set the value.
                    Dim langObj As Object = propLanguage.GetValue(Root)
                    Dim LanguageProp As System.Globalization.CultureInfo = DirectCast(langObj, System.Globalization.CultureInfo)

                    ' A tag of Nothing or empty means the invariant culture, so a Language of
                    ' Nothing or InvariantCulture counts as open. Any other tag must equal
                    ' CultureInfo.Name exactly: "fr-FR" matches a culture named "fr-FR" but not
                    ' one named "fr".
                    If IetfTag Is Nothing OrElse IetfTag.Length = 0 Then
                        If LanguageProp Is Nothing _
                                OrElse LanguageProp.Equals( _
                                        System.Globalization.CultureInfo.InvariantCulture) Then
                            open = True
                        End If
                    Else
                        If LanguageProp.Name = IetfTag Then
                            open = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

        Return open
    End Function

End Module
