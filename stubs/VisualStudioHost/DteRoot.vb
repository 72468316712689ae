' Stand-in for Visual Studio: the DTE root object (EnvDTE.DTE, EnvDTE80.DTE2) the add-in gets in OnConnection.
Imports EnvDTE
Imports EnvDTE80
Imports System.IO

Partial Public Class DteRoot
    Implements DTE2

    Friend ReadOnly SlnObj As Sln
    Friend ReadOnly WindowList As New List(Of Win)
    Friend ReadOnly Evs As New EvSrc()
    Friend ReadOnly CommandList As New Cmds(Me)
    Friend ReadOnly Bars As New BarNode("CommandBars", Microsoft.VisualStudio.CommandBars.MsoControlType.msoControlCustom)
    Friend ReadOnly OutputWin As New Output()
    Friend ReadOnly MainWin As Win
    Friend MainForm As Form
    Friend ActiveWin As Win
    Private ReadOnly mBuffers As New Dictionary(Of String, Doc)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal SolutionPath As String)
        Dim MenuBar As BarNode = Bars.AddChild("MenuBar", Microsoft.VisualStudio.CommandBars.MsoControlType.msoControlCustom)
        MenuBar.AddChild("Tools", Microsoft.VisualStudio.CommandBars.MsoControlType.msoControlPopup).Values("Caption") = "&Tools"
        Bars.AddChild("Code Window", Microsoft.VisualStudio.CommandBars.MsoControlType.msoControlPopup)
        MainWin = New Win(Me, "Microsoft Visual Studio", vsWindowType.vsWindowTypeMainWindow, "{00000000-0000-0000-0000-000000000000}")
        Dim OutWin As New Win(Me, "Output", vsWindowType.vsWindowTypeOutput, Constants.vsWindowKindOutput)
        OutWin.Obj = OutputWin
        WindowList.Add(MainWin)
        WindowList.Add(OutWin)
        ActiveWin = MainWin
        SlnObj = New Sln(Me, SolutionPath)
    End Sub

    ''' <summary>The text of a file: the open document's, else read from disk (kept so that code-model points follow
    ''' edits; read again when the file changed on disk and has no unsaved changes).</summary>
    Friend Function Buffer(ByVal FileName As String, ByVal Pit As Item) As Doc
        Dim Key As String = Path.GetFullPath(FileName.Replace("\"c, Path.DirectorySeparatorChar))
        Dim D As Doc = Nothing
        If Not mBuffers.TryGetValue(Key, D) Then
            D = New Doc(Me, Key, Pit)
            mBuffers(Key) = D
        Else
            If D.Pit Is Nothing Then D.Pit = Pit
            D.Refresh()
        End If
        Return D
    End Function

    Friend Function OpenDocs() As List(Of Doc)
        Return mBuffers.Values.Where(Function(D) D.WinList.Count > 0).ToList()
    End Function

    Friend Sub Activate(ByVal W As Win)
        If W Is ActiveWin Then Return
        Dim Old As Win = ActiveWin
        ActiveWin = W
        Evs.RaiseWindowActivated(W, Old)
    End Sub

    Public ReadOnly Property Name As String Implements DTE2.Name, DTE.Name
        Get
            Return "Microsoft Visual Studio"
        End Get
    End Property

    ''' <summary>The add-in reads the product version of this file (the host exe carries version 12, Visual Studio 2013).</summary>
    Public ReadOnly Property FullName As String Implements DTE2.FullName, DTE.FullName
        Get
            ' Gives the path of the host's own assembly, where Visual Studio gives the path of its
            ' devenv.exe.
            Return GetType(DteRoot).Assembly.Location
        End Get
    End Property

    Public ReadOnly Property Version As String Implements DTE2.Version, DTE.Version
        Get
            ' The version string comes from this assembly's product version, major and minor only.
            ' Visual Studio reports its own version instead.
            Dim V = FileVersionInfo.GetVersionInfo(FullName)
            Return V.ProductMajorPart & "." & V.ProductMinorPart
        End Get
    End Property

    Public ReadOnly Property Solution As Solution Implements DTE2.Solution, DTE.Solution
        Get
            Return SlnObj
        End Get
    End Property

    Public ReadOnly Property Documents As Documents Implements DTE2.Documents, DTE.Documents
        Get
            Return New Docs(Me)
        End Get
    End Property

    Public ReadOnly Property ActiveWindow As Window Implements DTE2.ActiveWindow, DTE.ActiveWindow
        Get
            Return ActiveWin
        End Get
    End Property

    Public ReadOnly Property MainWindow As Window Implements DTE2.MainWindow, DTE.MainWindow
        Get
            Return MainWin
        End Get
    End Property

    Public ReadOnly Property ActiveDocument As Document Implements DTE2.ActiveDocument, DTE.ActiveDocument
        Get
            If ActiveWin IsNot Nothing AndAlso ActiveWin.Doc IsNot Nothing Then Return ActiveWin.Doc
            Return OpenDocs().LastOrDefault()
        End Get
    End Property

    Public ReadOnly Property Windows As Windows Implements DTE2.Windows, DTE.Windows
        Get
            Return New Wins(Me, WindowList)
        End Get
    End Property

    Public ReadOnly Property Commands As Commands Implements DTE2.Commands, DTE.Commands
        Get
            Return CommandList
        End Get
    End Property

    Public ReadOnly Property CommandBars As Object Implements DTE2.CommandBars, DTE.CommandBars
        Get
            Return Bars.GetTransparentProxy()
        End Get
    End Property

    Public ReadOnly Property Events As Events Implements DTE2.Events, DTE.Events
        Get
            Return New Evts(Evs)
        End Get
    End Property

    Public ReadOnly Property ToolWindows As ToolWindows Implements DTE2.ToolWindows
        Get
            Return OutputWin
        End Get
    End Property

    Public ReadOnly Property DTE As DTE Implements DTE2.DTE, DTE.DTE, DTE2.Application, DTE.Application
        Get
            Return Me
        End Get
    End Property

    ''' <summary>Commands the add-in runs: "File.SaveAll" saves the open documents, "File.OpenFile" opens one
    ''' (its path quoted in the name or given as argument) and shows it, the view switches do nothing, others come from add-ins.</summary>
    Public Sub ExecuteCommand(ByVal CommandName As String, Optional ByVal CommandArgs As String = "") Implements DTE2.ExecuteCommand, DTE.ExecuteCommand
        Dim Cmd As String = CommandName.Trim()
        Dim Arg As String = If(CommandArgs, "").Trim()
        Dim Sp As Integer = Cmd.IndexOf(" "c)
        If Sp > 0 Then
            Arg = (Cmd.Substring(Sp + 1) & " " & Arg).Trim()
            Cmd = Cmd.Substring(0, Sp)
        End If
        Select Case Cmd
            Case "File.SaveAll"
                For Each D As Doc In OpenDocs()
                    If Not D.Saved Then D.Save()
                Next
            Case "File.OpenFile"
                Dim FileName As String = Arg.Trim(""""c)
                Dim Pit As Item = SlnObj.FindItem(FileName)
                Dim W As Win = Buffer(FileName, Pit).OpenWindow(Constants.vsViewKindTextView)
                W.Visible = True
                W.Activate()
            ' These view switches do nothing in this stub, where Visual Studio would change the
            ' window's view.
            Case "View.ViewDesigner", "View.ViewMarkup", "View.ViewCode"
            Case Else
                ' Unknown commands raise an ArgumentException here, while Visual Studio raises a
                ' COMException.
                If Not CommandList.Run(Cmd, Arg) Then Throw New ArgumentException("Command """ & Cmd & """ is not available.")
        End Select
    End Sub

    ''' <summary>Closes the main window, which ends the host's message loop.</summary>
    Public Sub Quit() Implements DTE2.Quit, DTE.Quit
        ' When MainForm is Nothing, nothing happens and the host keeps running.
        If MainForm IsNot Nothing Then MainForm.BeginInvoke(New MethodInvoker(AddressOf MainForm.Close))
    End Sub

End Class
