' Stand-in for Visual Studio: a plain host program. It opens a solution, loads the add-in and drives it the way
' Visual Studio does (OnConnection, OnStartupComplete, SolutionEvents.Opened, the Tools menu command, the message
' loop, OnBeginShutdown and OnDisconnection).
'
' Usage: VisualStudioHost.exe SOLUTION [/addin:ADDIN.dll]
'   SOLUTION  a .sln file, or a folder holding .vbproj/.csproj files
'   /addin:   the add-in assembly (default MultiLang.dll beside this program); its class AssemblyName.Connect is
'             created by reflection and its command AssemblyName.Connect.MultiLang is run
Imports EnvDTE
Imports Extensibility
Imports System.IO
Imports System.Reflection

Public Module Program

    <STAThread>
    Public Function Main(ByVal Args As String()) As Integer
        Dim SolutionPath As String = Args.FirstOrDefault(Function(A) Not A.StartsWith("/addin:", StringComparison.OrdinalIgnoreCase))
        Dim AddInPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiLang.dll")
        For Each A As String In Args.Where(Function(X) X.StartsWith("/addin:", StringComparison.OrdinalIgnoreCase))
            AddInPath = Path.GetFullPath(A.Substring(7))
        Next
        If SolutionPath Is Nothing OrElse Not File.Exists(AddInPath) Then
            Console.Error.WriteLine("Usage: VisualStudioHost.exe SOLUTION(.sln or folder) [/addin:ADDIN.dll]  (add-in: " & AddInPath & ")")
            Return 2
        End If
        ' Like Visual Studio, find the add-in's own dependencies (e.g. System.Resources.Extensions) in its folder.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, Function(S, E) LoadBeside(AddInPath, E.Name)
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim Dte As New DteRoot(Path.GetFullPath(SolutionPath))
        Dim MainWnd As Form = MainForm(Dte)
        Dte.MainForm = MainWnd

        Dim Asm As Assembly = Assembly.LoadFrom(AddInPath)
        Dim ProgID As String = Asm.GetName().Name & ".Connect"
        Dim Instance As Object = Activator.CreateInstance(Asm.GetType(ProgID, True))
        Dim Ext As IDTExtensibility2 = DirectCast(Instance, IDTExtensibility2)
        Dim AddIn As New AddInObj(Dte, ProgID, Instance)
        Dim Custom As Array = New Object() {}

        CallAddIn("OnConnection", Sub() Ext.OnConnection(Dte, ext_ConnectMode.ext_cm_AfterStartup, AddIn, Custom))
        AddIn.Connected = True
        CallAddIn("OnStartupComplete", Sub() Ext.OnStartupComplete(Custom))
        CallAddIn("SolutionEvents.Opened", AddressOf Dte.Evs.RaiseOpened)
        CallAddIn("Tools > Multi-Language Add-In", Sub() Dte.CommandList.Run(ProgID & ".MultiLang", Nothing))

        Application.Run(MainWnd)

        CallAddIn("SolutionEvents.BeforeClosing/AfterClosing", AddressOf Dte.Evs.RaiseClosing)
        CallAddIn("OnBeginShutdown", Sub() Ext.OnBeginShutdown(Custom))
        CallAddIn("OnDisconnection", Sub() Ext.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, Custom))
        AddIn.Connected = False
        Return 0
    End Function

    Private Function LoadBeside(ByVal AddInPath As String, ByVal Name As String) As Assembly
        Dim P As String = Path.Combine(Path.GetDirectoryName(AddInPath), New AssemblyName(Name).Name & ".dll")
        Return If(File.Exists(P), Assembly.LoadFrom(P), Nothing)
    End Function

    ''' <summary>Runs one call into the add-in; like Visual Studio, the host goes on when it fails.</summary>
    Private Sub CallAddIn(ByVal What As String, ByVal A As Action)
        Try
            A()
        Catch ex As Exception
            Console.Error.WriteLine(What & " failed: " & ex.ToString())
        End Try
    End Sub

    ''' <summary>The main window: the solution's name, a File menu to open a file in a text view and a Tools menu with
    ''' the buttons the add-in put on the "Tools" command bar. Closing it ends the host.</summary>
    Private Function MainForm(ByVal Dte As DteRoot) As Form
        Dim F As New Form With {.Text = Path.GetFileNameWithoutExtension(Dte.SlnObj.FullName) & " - " & Dte.Name, .Size = New Size(500, 120)}
        Dim Menu As New MenuStrip()
        Dim FileMenu As New ToolStripMenuItem("&File")
        FileMenu.DropDownItems.Add("&Open File...", Nothing,
            Sub()
                Using D As New OpenFileDialog With {.InitialDirectory = Path.GetDirectoryName(Dte.SlnObj.FullName)}
                    If D.ShowDialog(F) = DialogResult.OK Then Dte.ExecuteCommand("File.OpenFile", """" & D.FileName & """")
                End Using
            End Sub)
        Menu.Items.Add(FileMenu)
        Dim Tools As New ToolStripMenuItem("&Tools")
        Tools.DropDownItems.Add("(none)")
        Menu.Items.Add(Tools)
        F.Controls.Add(Menu)
        F.MainMenuStrip = Menu
        AddHandler Tools.DropDownOpening,
            Sub()
                Tools.DropDownItems.Clear()
                Dim ToolsBar As BarNode = Dte.Bars.Children(0).Children.First(Function(N) N.Values("Name") = "Tools")
                For Each Button As BarNode In ToolsBar.Children.Where(Function(N) N.Command IsNot Nothing AndAlso N.Values("Visible"))
                    Dim Name As String = Button.Command.Name
                    Tools.DropDownItems.Add(CStr(Button.Values("Caption")), Nothing, Sub() Dte.ExecuteCommand(Name))
                Next
            End Sub
        AddHandler F.Activated, Sub() Dte.Activate(Dte.MainWin)
        ' The tool windows stay (hidden) until OnDisconnection closes them, so their controls are not disposed first.
        AddHandler F.FormClosing,
            Sub()
                For Each W As Win In Dte.WindowList.Where(Function(X) X.Frame IsNot Nothing)
                    W.Frame.Owner = Nothing
                    W.Frame.Hide()
                Next
            End Sub
        Return F
    End Function

End Module
