' Stand-in for Visual Studio: named commands (Commands, Command), the command bars with the "Tools" menu, and
' the loaded add-in (AddIn).
Imports EnvDTE
Imports Microsoft.VisualStudio.CommandBars
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Partial Public Class Cmds
    Implements Commands

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mList As New List(Of Cmd)

    Friend Sub New(ByVal Host As DteRoot)
        mHost = Host
    End Sub

    ''' <summary>Adds the command "ProgID.Name" of the add-in.</summary>
    Public Function AddNamedCommand(ByVal AddInInstance As AddIn, ByVal Name As String, ByVal ButtonText As String, ByVal Tooltip As String, ByVal MSOButton As Boolean, ByVal Bitmap As Integer, ByRef ContextUIGUIDs As Object(), Optional ByVal vsCommandDisabledFlagsValue As Integer = 16) As Command Implements Commands.AddNamedCommand
        ' The tooltip, bitmap, MSOButton flag, context GUIDs and disabled flags are all ignored. A
        ' name that is already registered is added a second time, unlike Visual Studio, which
        ' rejects a duplicate command name with an exception.
        Dim C As New Cmd(mHost, DirectCast(AddInInstance, AddInObj), AddInInstance.ProgID & "." & Name, ButtonText, mList.Count + 1)
        mList.Add(C)
        Return C
    End Function

    Public Function Item(ByVal index As Object, Optional ByVal ID As Integer = -1) As Command Implements Commands.Item
        Dim C As Cmd = If(TypeOf index Is String, mList.FirstOrDefault(Function(X) X.Name = CStr(index)), mList.ElementAtOrDefault(CInt(index) - 1))
        If C Is Nothing Then Throw New ArgumentException("No command " & CStr(index))
        Return C
    End Function

    Public ReadOnly Property Count As Integer Implements Commands.Count
        Get
            Return mList.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements Commands.GetEnumerator, IEnumerable.GetEnumerator
        Return mList.ToList().GetEnumerator()
    End Function

    ''' <summary>Runs an add-in's command as Visual Studio does: QueryStatus, then Exec when it is enabled.</summary>
    Friend Function Run(ByVal Name As String, ByVal Arg As Object) As Boolean
        Dim C As Cmd = mList.FirstOrDefault(Function(X) X.Name = Name)
        If C Is Nothing Then Return False
        Dim Target As IDTCommandTarget = TryCast(C.AddInObj.Object, IDTCommandTarget)
        If Target Is Nothing Then Return False
        Dim Status As vsCommandStatus = vsCommandStatus.vsCommandStatusUnsupported
        Target.QueryStatus(Name, vsCommandStatusTextWanted.vsCommandStatusTextWantedNone, Status, Nothing)
        If (Status And vsCommandStatus.vsCommandStatusEnabled) = 0 Then Return True
        Dim Handled As Boolean = False
        Target.Exec(Name, vsCommandExecOption.vsCommandExecOptionDoDefault, Arg, Nothing, Handled)
        Return True
    End Function

    Friend Sub Remove(ByVal C As Cmd)
        mList.Remove(C)
    End Sub
End Class

Partial Public Class Cmd
    Implements Command

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mName As String
    Private ReadOnly mButtonText As String
    Private ReadOnly mID As Integer
    Friend ReadOnly AddInObj As AddInObj

    Friend Sub New(ByVal Host As DteRoot, ByVal AddIn As AddInObj, ByVal Name As String, ByVal ButtonText As String, ByVal ID As Integer)
        mHost = Host
        AddInObj = AddIn
        mName = Name
        mButtonText = ButtonText
        mID = ID
    End Sub

    Public ReadOnly Property Name As String Implements Command.Name, Command.LocalizedName
        Get
            Return mName
        End Get
    End Property

    Public ReadOnly Property ID As Integer Implements Command.ID
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property IsAvailable As Boolean Implements Command.IsAvailable
        Get
            ' Always True in this stub, unlike Visual Studio, where IsAvailable reflects whether
            ' the command is currently enabled.
            Return True
        End Get
    End Property

    ''' <summary>Puts a button for the command on a command bar (the host's Tools menu shows them).</summary>
    Public Function AddControl(ByVal Owner As Object, Optional ByVal Position As Integer = 1) As Object Implements Command.AddControl
        ' Position is ignored and the button is always appended after the bar's existing controls,
        ' unlike Visual Studio, which inserts it at that position.
        Dim Button As BarNode = DirectCast(RemotingServices.GetRealProxy(Owner), BarNode).AddChild(mButtonText, MsoControlType.msoControlButton)
        Button.Command = Me
        Return Button.GetTransparentProxy()
    End Function

    Public Sub Delete() Implements Command.Delete
        mHost.CommandList.Remove(Me)
    End Sub

    Public ReadOnly Property DTE As DTE Implements Command.DTE
        Get
            Return mHost
        End Get
    End Property
End Class

''' <summary>
''' A command bar, popup or control. Visual Basic cannot implement CommandBar, CommandBarControl or CommandBarPopup
''' (IAccessible.accHelpTopic is a property with a ByRef parameter), so this node answers them, and CommandBars and
''' CommandBarControls, through a transparent proxy: properties are kept by name, the collections are its children.
''' </summary>
Public Class BarNode
    Inherits RealProxy
    Implements IRemotingTypeInfo

    Friend ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Friend ReadOnly Children As New List(Of BarNode)
    Friend Parent As BarNode
    Friend Command As Cmd

    Friend Sub New(ByVal Name As String, ByVal Type As MsoControlType)
        MyBase.New(GetType(CommandBarPopup))
        Values("Name") = Name
        Values("Caption") = Name
        Values("Type") = Type
        Values("Visible") = True
        Values("Enabled") = True
    End Sub

    Friend Function AddChild(ByVal Name As String, ByVal Type As MsoControlType) As BarNode
        Dim N As New BarNode(Name, Type) With {.Parent = Me}
        Children.Add(N)
        Return N
    End Function

    ''' <summary>A child by 1-based number, name or caption (without the accelerator's ampersand).</summary>
    Private Function Find(ByVal Index As Object) As BarNode
        Dim N As BarNode
        If TypeOf Index Is String Then
            N = Children.FirstOrDefault(Function(C) String.Equals(C.Values("Name"), Index) OrElse String.Equals(CStr(C.Values("Caption")).Replace("&", ""), Index))
        Else
            N = Children.ElementAtOrDefault(CInt(Index) - 1)
        End If
        If N Is Nothing Then Throw New ArgumentException("No command bar or control " & CStr(Index))
        Return N
    End Function

    Public Overrides Function Invoke(ByVal Msg As IMessage) As IMessage
        Dim C As IMethodCallMessage = DirectCast(Msg, IMethodCallMessage)
        Dim A As Object() = C.InArgs
        Dim Result As Object = Nothing
        Try
            Select Case C.MethodName
                Case "get_Controls", "get_CommandBar"
                    Result = GetTransparentProxy()
                Case "get_Parent"
                    Result = If(Parent Is Nothing, Nothing, Parent.GetTransparentProxy())
                Case "get_Count"
                    Result = Children.Count
                Case "get_Item", "Item"
                    Result = Find(A(0)).GetTransparentProxy()
                Case "GetEnumerator"
                    Result = Children.Select(Function(N) N.GetTransparentProxy()).ToList().GetEnumerator()
                Case "Add"
                    Result = AddChild("", If(TypeOf A(0) Is Integer OrElse TypeOf A(0) Is MsoControlType, CType(A(0), MsoControlType), MsoControlType.msoControlButton)).GetTransparentProxy()
                Case "Delete"
                    If Parent IsNot Nothing Then Parent.Children.Remove(Me)
                Case "ToString"
                    Result = Values("Name")
                Case "GetHashCode"
                    Result = Runtime.CompilerServices.RuntimeHelpers.GetHashCode(Me)
                Case "Equals"
                    Result = A(0) Is GetTransparentProxy()
                Case Else
                    Dim M As Reflection.MethodInfo = DirectCast(C.MethodBase, Reflection.MethodInfo)
                    If C.MethodName.StartsWith("set_") Then
                        Values(C.MethodName.Substring(4)) = A(A.Length - 1)
                    ElseIf Not C.MethodName.StartsWith("get_") Then
                        Throw New NotImplementedException(M.DeclaringType.Name & "." & C.MethodName)
                    ElseIf Not Values.TryGetValue(C.MethodName.Substring(4), Result) AndAlso M.ReturnType.IsValueType Then
                        Result = Activator.CreateInstance(M.ReturnType)
                    End If
            End Select
        Catch ex As Exception
            Return New ReturnMessage(ex, C)
        End Try
        Return New ReturnMessage(Result, Nothing, 0, C.LogicalCallContext, C)
    End Function

    Public Property TypeName As String Implements IRemotingTypeInfo.TypeName

    Public Function CanCastTo(ByVal fromType As Type, ByVal o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
        Return fromType.Namespace = "Microsoft.VisualStudio.CommandBars" OrElse fromType Is GetType(IEnumerable)
    End Function
End Class

''' <summary>The loaded add-in; Object is its Connect instance.</summary>
Partial Public Class AddInObj
    Implements AddIn

    Private ReadOnly mHost As DteRoot
    Private ReadOnly mProgID As String

    Friend Sub New(ByVal Host As DteRoot, ByVal ProgID As String, ByVal Instance As Object)
        mHost = Host
        mProgID = ProgID
        [Object] = Instance
    End Sub

    Public ReadOnly Property ProgID As String Implements AddIn.ProgID
        Get
            Return mProgID
        End Get
    End Property

    Public ReadOnly Property Name As String Implements AddIn.Name
        Get
            Return mProgID
        End Get
    End Property

    Public Property [Object] As Object Implements AddIn.Object

    ''' <summary>
    ''' A plain stored flag in this stub, unlike Visual Studio, where setting Connected loads or
    ''' unloads the add-in.
    ''' </summary>
    Public Property Connected As Boolean Implements AddIn.Connected

    Public ReadOnly Property DTE As DTE Implements AddIn.DTE
        Get
            Return mHost
        End Get
    End Property
End Class
