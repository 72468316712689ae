' Stand-in for Visual Studio: windows (Window, TextWindow, Windows2) and the output window, whose panes write
' to the console. A tool window is the add-in's UserControl shown in a top-level Form; a document window has
' no frame of its own (its text is the Doc) until a text view is shown, which is then a read-only text box.
Imports EnvDTE
Imports EnvDTE80

Partial Public Class Win
    Implements Window, TextWindow

    Private ReadOnly mHost As DteRoot
    Private mCaption As String
    Private ReadOnly mType As vsWindowType
    Private mVisible As Boolean
    Friend ReadOnly ObjKind As String
    Friend Doc As Doc
    Friend Obj As Object
    Friend Frame As Form
    Friend Editor As TextBox

    Friend Sub New(ByVal Host As DteRoot, ByVal Caption As String, ByVal Type As vsWindowType, ByVal ObjectKind As String)
        mHost = Host
        mCaption = Caption
        mType = Type
        ObjKind = ObjectKind
    End Sub

    ''' <summary>Hosts a tool window's control; closing the form by hand only hides it, as in Visual Studio.</summary>
    Friend Sub SetFrame(ByVal F As Form)
        Frame = F
        AddHandler F.FormClosing, Sub(s As Object, e As FormClosingEventArgs)
                                      If e.CloseReason = CloseReason.UserClosing Then
                                          e.Cancel = True
                                          Visible = False
                                      End If
                                  End Sub
        AddHandler F.Activated, Sub() mHost.Activate(Me)
    End Sub

    Public Property Caption As String Implements Window.Caption
        Get
            Return mCaption
        End Get
        Set(ByVal value As String)
            mCaption = value
            If Frame IsNot Nothing Then Frame.Text = value
        End Set
    End Property

    Public Property Visible As Boolean Implements Window.Visible
        Get
            If mType = vsWindowType.vsWindowTypeMainWindow Then Return mHost.MainForm IsNot Nothing AndAlso mHost.MainForm.Visible
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            mVisible = value
            If value AndAlso Frame Is Nothing AndAlso Doc IsNot Nothing AndAlso ObjKind = Constants.vsViewKindTextView Then ShowEditor()
            If Frame IsNot Nothing Then Frame.Visible = value
        End Set
    End Property

    ''' <summary>A text view the user opens is shown in a form of its own: the document's text, read-only (the add-in
    ''' edits it; the view reads it again when activated after a change), with the caret the view's Selection
    ''' reports and the buttons of the "Code Window" command bar as its context menu.</summary>
    Private Sub ShowEditor()
        Editor = New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False, .HideSelection = False, .ScrollBars = ScrollBars.Both,
                                   .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9), .Text = Doc.Text, .Tag = Doc.Version}
        Dim Menu As New ContextMenuStrip()
        Menu.Items.Add("(none)")
        AddHandler Menu.Opening,
            Sub()
                Menu.Items.Clear()
                Dim Bar As BarNode = mHost.Bars.Children.First(Function(N) N.Values("Name") = "Code Window")
                For Each Button As BarNode In Bar.Children.Where(Function(N) N.Values("Visible"))
                    Dim Ctl As Object = Button.GetTransparentProxy()
                    Menu.Items.Add(CStr(Button.Values("Caption")), Nothing, Sub() mHost.Evs.RaiseClick(Ctl))
                Next
            End Sub
        Editor.ContextMenu = Nothing ' Mono's text box has a menu of its own
        Editor.ContextMenuStrip = Menu
        Frame = New Form With {.Text = mCaption, .Size = New Size(800, 600), .ShowInTaskbar = False, .Owner = mHost.MainForm}
        Frame.Controls.Add(Editor)
        AddHandler Frame.Activated,
            Sub()
                If CInt(Editor.Tag) <> Doc.Version Then
                    Doc.CaretPoint() ' takes the caret's place from the old text first
                    Editor.Text = Doc.Text
                    Editor.Tag = Doc.Version
                    Doc.ShowCaret()
                End If
                mHost.Activate(Me)
            End Sub
        AddHandler Frame.FormClosed,
            Sub()
                Frame = Nothing
                Editor = Nothing
                Close(vsSaveChanges.vsSaveChangesPrompt)
            End Sub
    End Sub

    Public Sub Activate() Implements Window.Activate
        If Frame IsNot Nothing AndAlso mVisible Then Frame.Activate()
        mHost.Activate(Me)
    End Sub

    Public Sub Close(Optional ByVal SaveChanges As vsSaveChanges = vsSaveChanges.vsSaveChangesNo) Implements Window.Close
        mHost.Evs.RaiseWindowClosing(Me)
        mHost.WindowList.Remove(Me)
        If mHost.ActiveWin Is Me Then mHost.ActiveWin = mHost.MainWin
        If Doc IsNot Nothing Then Doc.WindowClosed(Me, SaveChanges)
        If Frame IsNot Nothing Then
            ' The add-in disposes its control itself.
            Frame.Controls.Clear()
            Frame.Dispose()
            Frame = Nothing
        End If
    End Sub

    Public ReadOnly Property [Object] As Object Implements Window.Object
        Get
            Return Obj
        End Get
    End Property

    Public ReadOnly Property ObjectKind As String Implements Window.ObjectKind
        Get
            Return ObjKind
        End Get
    End Property

    Public ReadOnly Property Kind As String Implements Window.Kind
        Get
            Return If(mType = vsWindowType.vsWindowTypeDocument, "Document", "Tool")
        End Get
    End Property

    Public ReadOnly Property Type As vsWindowType Implements Window.Type
        Get
            Return mType
        End Get
    End Property

    Public ReadOnly Property Document As Document Implements Window.Document
        Get
            Return Doc
        End Get
    End Property

    Public ReadOnly Property ProjectItem As ProjectItem Implements Window.ProjectItem
        Get
            Return If(Doc Is Nothing, Nothing, Doc.Pit)
        End Get
    End Property

    Public ReadOnly Property Project As Project Implements Window.Project
        Get
            Return If(Doc Is Nothing OrElse Doc.Pit Is Nothing, Nothing, Doc.Pit.ContainingProject)
        End Get
    End Property

    ''' <summary>
    ''' This does nothing here. In Visual Studio, SetTabPicture sets the picture shown on a tool
    ''' window's tab.
    ''' </summary>
    Public Sub SetTabPicture(ByVal Picture As Object) Implements Window.SetTabPicture
    End Sub

    Public ReadOnly Property DTE As DTE Implements Window.DTE, TextWindow.DTE
        Get
            Return mHost
        End Get
    End Property

    Public ReadOnly Property Collection As Windows Implements Window.Collection
        Get
            Return mHost.Windows
        End Get
    End Property

    Public ReadOnly Property Parent As Window Implements TextWindow.Parent
        Get
            Return Me
        End Get
    End Property
End Class

''' <summary>A list of windows: all of them (DTE.Windows) or a document's.</summary>
Partial Public Class Wins
    Implements Windows2

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mList As List(Of Win)

    Public Sub New(ByVal Host As DteRoot, ByVal List As List(Of Win))
        mHost = Host
        mList = List
    End Sub

    Public ReadOnly Property Count As Integer Implements Windows2.Count, Windows.Count
        Get
            Return mList.Count
        End Get
    End Property

    ''' <summary>By 1-based number, caption or object kind (e.g. vsWindowKindOutput).</summary>
    Public Function Item(ByVal index As Object) As Window Implements Windows2.Item, Windows.Item
        If TypeOf index Is String Then
            Dim W As Win = mList.FirstOrDefault(Function(X) String.Equals(X.ObjKind, CStr(index), StringComparison.OrdinalIgnoreCase) OrElse X.Caption = CStr(index))
            If W IsNot Nothing Then Return W
        ElseIf CInt(index) >= 1 AndAlso CInt(index) <= mList.Count Then
            Return mList(CInt(index) - 1)
        End If
        Throw New ArgumentException("No window " & CStr(index))
    End Function

    Public Function GetEnumerator() As IEnumerator Implements Windows2.GetEnumerator, Windows.GetEnumerator, IEnumerable.GetEnumerator
        Return mList.ToList().GetEnumerator()
    End Function

    ''' <summary>Creates the UserControl that Class names (its full name or ProgId) from the assembly file and puts it
    ''' in a top-level form, hidden until the window is made visible.</summary>
    Public Function CreateToolWindow2(ByVal Addin As AddIn, ByVal Assembly As String, ByVal [Class] As String, ByVal Caption As String, ByVal GuidPosition As String, ByRef ControlObject As Object) As Window Implements Windows2.CreateToolWindow2
        Dim T As Type = Reflection.Assembly.LoadFrom(Assembly).GetTypes().FirstOrDefault(
            Function(X) String.Equals(X.FullName, [Class], StringComparison.OrdinalIgnoreCase) OrElse
                        X.GetCustomAttributes(GetType(Runtime.InteropServices.ProgIdAttribute), False).Cast(Of Runtime.InteropServices.ProgIdAttribute)().Any(Function(P) P.Value = [Class]))
        If T Is Nothing Then Throw New ArgumentException("No class " & [Class] & " in " & Assembly)
        Dim Ctl As Control = DirectCast(Activator.CreateInstance(T), Control)
        Ctl.Dock = DockStyle.Fill
        Dim F As New Form With {.Text = Caption, .Size = New Size(1000, 700), .ShowInTaskbar = False, .Owner = mHost.MainForm}
        F.Controls.Add(Ctl)
        Dim W As New Win(mHost, Caption, vsWindowType.vsWindowTypeToolWindow, GuidPosition)
        W.SetFrame(F)
        W.Obj = Ctl
        mHost.WindowList.Add(W)
        mHost.Evs.RaiseWindowCreated(W)
        ControlObject = Ctl
        Return W
    End Function

    Public ReadOnly Property DTE As DTE Implements Windows2.DTE, Windows.DTE, Windows2.Parent, Windows.Parent
        Get
            Return mHost
        End Get
    End Property
End Class

''' <summary>The output window (DTE2.ToolWindows.OutputWindow, or Windows.Item(vsWindowKindOutput).Object) and its panes.</summary>
Partial Public Class Output
    Implements ToolWindows, OutputWindow, OutputWindowPanes

    Private ReadOnly mPanes As New List(Of OutPane)

    Public ReadOnly Property OutputWindow As OutputWindow Implements ToolWindows.OutputWindow
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property OutputWindowPanes As OutputWindowPanes Implements OutputWindow.OutputWindowPanes
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' This always gives the first pane added, or Nothing if there is none, and activating a pane
    ''' never changes it. Visual Studio's ActivePane gives the most recently active pane of the
    ''' Output window.
    ''' </summary>
    Public ReadOnly Property ActivePane As OutputWindowPane Implements OutputWindow.ActivePane
        Get
            Return mPanes.FirstOrDefault()
        End Get
    End Property

    Public Function Add(ByVal Name As String) As OutputWindowPane Implements OutputWindowPanes.Add
        Dim P As New OutPane(Name, Me)
        mPanes.Add(P)
        Return P
    End Function

    Public Function Item(ByVal index As Object) As OutputWindowPane Implements OutputWindowPanes.Item
        Dim P As OutPane = If(TypeOf index Is String, mPanes.FirstOrDefault(Function(X) X.Name = CStr(index)), mPanes.ElementAtOrDefault(CInt(index) - 1))
        If P Is Nothing Then Throw New ArgumentException("No output pane " & CStr(index))
        Return P
    End Function

    Public ReadOnly Property Count As Integer Implements OutputWindowPanes.Count
        Get
            Return mPanes.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements OutputWindowPanes.GetEnumerator, IEnumerable.GetEnumerator
        Return mPanes.GetEnumerator()
    End Function
End Class

''' <summary>An output pane: what the add-in writes goes to the console.</summary>
Partial Public Class OutPane
    Implements OutputWindowPane

    Private ReadOnly mName As String
    Private ReadOnly mOutput As Output

    Friend Sub New(ByVal Name As String, ByVal Output As Output)
        mName = Name
        mOutput = Output
    End Sub

    Public ReadOnly Property Name As String Implements OutputWindowPane.Name
        Get
            Return mName
        End Get
    End Property

    Public Sub OutputString(ByVal Text As String) Implements OutputWindowPane.OutputString
        Console.Write(Text)
    End Sub

    ''' <summary>
    ''' This does nothing here, so text already written to the console stays. In Visual Studio,
    ''' Clear removes all text from the pane.
    ''' </summary>
    Public Sub Clear() Implements OutputWindowPane.Clear
    End Sub

    ''' <summary>
    ''' This does nothing here and leaves ActivePane unchanged. In Visual Studio, Activate moves the
    ''' focus to this pane in the Output window.
    ''' </summary>
    Public Sub Activate() Implements OutputWindowPane.Activate
    End Sub

    Public ReadOnly Property Collection As OutputWindowPanes Implements OutputWindowPane.Collection
        Get
            Return mOutput
        End Get
    End Property
End Class
