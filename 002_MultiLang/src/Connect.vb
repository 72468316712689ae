' Implements the Visual Studio add-in entry points. OnConnection registers a named command and
' places it on the Tools menu, then, outside UI setup, checks the license, opens a log file, runs
' language selection and creates the tool window. Exec shows that tool window when the command is
' invoked and creates it again if it is missing, while QueryStatus reports the command as enabled.
' OnDisconnection logs off, tears down the window and closes the log. The methods share state
' through fields such as AddInToolWindow, controlToolWindow and LogFile, and OnConnection must set
' oDte and oAddIn before InitAddInWindow can run.
Option Strict On
Option Explicit On

Imports EnvDTE
Imports EnvDTE80
Imports Extensibility
Imports Microsoft.VisualStudio.CommandBars
Imports System.IO

Public Class Connect

    Implements IDTExtensibility2
    Implements IDTCommandTarget

    ''' <summary>
    ''' The add-in instance handed in by OnConnection; it is used to register the command and as the
    ''' owner of the tool window.
    ''' </summary>
    Dim oAddIn As AddIn

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements IDTExtensibility2.OnBeginShutdown
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements IDTExtensibility2.OnStartupComplete
    End Sub

    ''' <summary>
    ''' Teardown runs in a fixed order: log off, then the tool window, then the log file; any error
    ''' is shown in frmError rather than passed back to Visual Studio.
    ''' </summary>
    Public Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As System.Array) Implements IDTExtensibility2.OnDisconnection
        Try
            TerminateAndLogOff()

            If Not AddInToolWindow Is Nothing Then
                ' A failure to close the window is ignored so that the control is still terminated
                ' and disposed.
                Try
                    AddInToolWindow.Close()
                Catch ex As Exception
                End Try
                ' TermAddInWindow runs before Dispose; clearing both fields afterwards makes a
                ' later Exec rebuild the window through InitAddInWindow.
                controlToolWindow.TermAddInWindow()
                controlToolWindow.Dispose()
                AddInToolWindow = Nothing
                controlToolWindow = Nothing
            End If

            ' Closed last, and set to Nothing so that later code can test whether a log is open.
            If Not LogFile Is Nothing Then
                LogFile.Close()
                LogFile = Nothing
            End If
        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        Try
            ' Both DTE interfaces come from the same application object; TryCast leaves
            ' oServiceProv as Nothing when the object does not support IServiceProvider.
            oDte = CType(application, EnvDTE.DTE)
            oDte2 = CType(application, EnvDTE80.DTE2)
            oServiceProv = TryCast(application, Microsoft.VisualStudio.OLE.Interop.IServiceProvider)
            oAddIn = CType(addInInst, AddIn)

            ' Failures in command or menu setup are swallowed here, so licensing, logging and the
            ' tool window are still initialized.
            Try
                Dim lclsCommandBars As CommandBars
                Dim lreqCommand As Command
                Dim lstrCommandName As String
                Dim lblnCommandAlreadyExists As Boolean
                Dim lclsCommandBar As CommandBar
                Dim lclsToolsMenuBarControl As CommandBarPopup
                Dim lclsCommandBarControl As CommandBarControl
                Dim lclsCommandBarControlsPopup As CommandBarPopup
                Dim lblnWasFound As Boolean
                Dim lclsChildCommandBarControl As CommandBarControl

                lreqCommand = Nothing
                ' For example, a ProgID of MultiLang.Connect gives MultiLang.Connect.MultiLang,
                ' the name that Exec and QueryStatus compare against.
                lstrCommandName = oAddIn.ProgID + ".MultiLang"

                lblnCommandAlreadyExists = False
                ' Scans every command. On a match, lreqCommand keeps that existing command so
                ' AddControl below can reuse it.
                For Each lreqCommand In oDte.Commands
                    If lreqCommand.Name = lstrCommandName Then
                        lblnCommandAlreadyExists = True
                        Exit For
                    End If
                Next

                If Not lblnCommandAlreadyExists Then
                    ' The command is registered only on the first load; later loads reuse the one
                    ' found above. It is created supported and enabled.
                    lreqCommand = oDte.Commands.AddNamedCommand(oAddIn, "MultiLang", "Multi-Language Add-In", MLString.ml_string(219, "Activates the Multi-Language Add-In"), False, 1, Nothing, vsCommandStatus.vsCommandStatusSupported + vsCommandStatus.vsCommandStatusEnabled)
                End If

                lclsCommandBars = CType(oDte2.CommandBars, CommandBars)
                lclsCommandBar = lclsCommandBars.Item("MenuBar")

                lclsToolsMenuBarControl = Nothing
                ' The Tools menu is found by the name of the popup's CommandBar, checking only
                ' popup controls on the main menu bar.
                For Each lclsCommandBarControl In lclsCommandBar.Controls
                    If lclsCommandBarControl.Type = MsoControlType.msoControlPopup Then
                        lclsCommandBarControlsPopup = CType(lclsCommandBarControl, CommandBarPopup)
                        If lclsCommandBarControlsPopup.CommandBar.Name = "Tools" Then
                            lclsToolsMenuBarControl = lclsCommandBarControlsPopup
                            Exit For
                        End If
                    End If
                Next

                ' Without a Tools menu the user is told, but connection carries on with no menu
                ' entry.
                If lclsToolsMenuBarControl Is Nothing Then
                    clsMessage.ShowMessage("Failed to find the 'Tools' menu. The 'Multi-Language Add-In' command will not be available in the 'Tools' menu. Please report this error so that I can fix the problem.", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    lblnWasFound = False
                    ' A menu item can already exist only if the command did. It is matched by
                    ' caption and made visible again instead of being added twice.
                    If lblnCommandAlreadyExists Then
                        For Each lclsChildCommandBarControl In lclsToolsMenuBarControl.Controls
                            If lclsChildCommandBarControl.Caption = "Multi-Language Add-In" Then
                                lblnWasFound = True
                                lclsChildCommandBarControl.Visible = True
                                Exit For
                            End If
                        Next
                    End If

                    ' Puts the command into the Tools popup when no matching item was found.
                    If Not lblnWasFound Then
                        lreqCommand.AddControl(lclsToolsMenuBarControl.CommandBar)
                    End If
                End If
            Catch ex As Exception
            End Try

            ' During ext_cm_UISetup only the command and menu are registered; licensing, logging
            ' and the window are skipped.
            If connectMode <> ext_ConnectMode.ext_cm_UISetup Then
                Dim lFileVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
                VersionString = String.Format("{0}.{1:00}.{2:0000}", _
                                              lFileVersionInfo.FileMajorPart, _
                                              lFileVersionInfo.FileMinorPart, _
                                              lFileVersionInfo.FilePrivatePart)

                Dim lstrVsExeLocation As String
                ' FullName is the path of the running Visual Studio executable; its product major
                ' version selects which settings clsAddInSettings uses.
                lstrVsExeLocation = oDte.FullName
                Dim lvsVersionInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(lstrVsExeLocation)
                AddInSettings = New clsAddInSettings(lvsVersionInfo.ProductMajorPart)

                mLicensedOwner = AddInSettings.LicenseOwner
                CalcLicenseCount(mLicensedOwner, AddInSettings.LicenseKey)
                ' A licensed non-company install logs on; an unlicensed one gets the license
                ' editor. Startup continues in both cases.
                If IsLicensed Then
                    If Not IsCompanyLicense Then
                        InitializeAndLogOn(1261)
                    End If
                Else
                    Dim lfrmLicenseEditor As frmLicenseEditor = Nothing
                    ' The editor is created inside Try so that Finally disposes it once the dialog
                    ' returns.
                    Try
                        lfrmLicenseEditor = New frmLicenseEditor
                        lfrmLicenseEditor.ShowLicenseEditor()
                    Finally
                        lfrmLicenseEditor.Dispose()
                        lfrmLicenseEditor = Nothing
                    End Try
                End If

                Dim lstrCommonDocumentsDir As String
                Dim lstrLogDir As String
                ' Logs go under the common documents folder in MultiLang\Log; CreateDirectory does
                ' nothing when the folder already exists.
                lstrCommonDocumentsDir = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
                lstrLogDir = lstrCommonDocumentsDir + "\MultiLang\Log"
                System.IO.Directory.CreateDirectory(lstrLogDir)
                LogName = lstrLogDir + "\MultiLang.log"
                LogFile = Nothing
                ' First tries MultiLang.log. If that file cannot be created, for example because
                ' it is held open elsewhere, the loop below falls back to numbered names.
                Try
                    LogFile = System.IO.File.CreateText(LogName)
                Catch ex As Exception
                End Try
                Dim lintLogFileNumber As Integer = 0
                ' Tries MultiLang0.log through MultiLang19.log in turn and stops at the first
                ' success. After the first failure the name is MultiLang0.log and the counter
                ' becomes 1, so at most 21 names are tried in all.
                Do Until LogFile IsNot Nothing OrElse lintLogFileNumber >= 20
                    LogName = String.Format("{0}\MultiLang{1}.log", lstrLogDir, lintLogFileNumber)
                    lintLogFileNumber += 1
                    Try
                        LogFile = System.IO.File.CreateText(LogName)
                    Catch ex As Exception
                    End Try
                Loop

                ' If every name fails, the user is warned and the add-in runs with LogFile left as
                ' Nothing.
                If LogFile Is Nothing Then
                    Dim lstrMessage As String
                    lstrMessage = String.Format(MLString.ml_string(502, "Failed to open log file in directory {0}"), lstrLogDir)
                    clsMessage.ShowMessage(lstrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Else
                    ' AutoFlush writes each line out at once, so the log is complete even if
                    ' Visual Studio ends abruptly.
                    LogFile.AutoFlush = True
                    LogFile.WriteLine("MultiLang.NET (2010) Version " + VersionString)
                    LogFile.WriteLine(System.Environment.OSVersion.VersionString)
                    LogFile.WriteLine(Now.ToString)
                    If IsLicensed Then
                        LogFile.WriteLine("Licensed to: " + mLicensedOwner)
                    Else
                        LogFile.WriteLine("Unlicensed")
                    End If
                End If

                ' Using disposes the language selection object as soon as LoadSettingsAndShow
                ' returns.
                Using lSelectLanguage As New SelectLanguage()
                    lSelectLanguage.LoadSettingsAndShow(False)
                End Using

                InitAddInWindow()
            End If
        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub

    Public Sub Exec(ByVal cmdName As String, ByVal executeOption As EnvDTE.vsCommandExecOption, ByRef varIn As Object, ByRef varOut As Object, ByRef handled As Boolean) Implements EnvDTE.IDTCommandTarget.Exec
        Try
            ' Defaults to unhandled so that any command not matched below passes through
            ' untouched.
            handled = False

            ' Only the default execute option triggers an action; other options leave handled
            ' False.
            If executeOption = vsCommandExecOption.vsCommandExecOptionDoDefault Then
                Select Case cmdName
                    Case "MultiLang.Connect.MultiLang"
                        ' The window is missing after OnDisconnection or after an earlier failed
                        ' creation, so it is created on demand.
                        If AddInToolWindow Is Nothing Then
                            InitAddInWindow()
                        End If
                        ' Checked again because InitAddInWindow can leave AddInToolWindow as
                        ' Nothing.
                        If Not AddInToolWindow Is Nothing Then
                            AddInToolWindow.Visible = True
                            controlToolWindow.SelectedViaAddInMenu()
                        End If
                        handled = True
                        Exit Sub
                End Select

            End If
        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub

    Public Sub QueryStatus(ByVal cmdName As String, ByVal neededText As EnvDTE.vsCommandStatusTextWanted, ByRef statusOption As EnvDTE.vsCommandStatus, ByRef commandText As Object) Implements EnvDTE.IDTCommandTarget.QueryStatus
        Try
            ' Answers only when no status text is requested; otherwise statusOption keeps the
            ' value it came in with.
            If neededText = EnvDTE.vsCommandStatusTextWanted.vsCommandStatusTextWantedNone Then
                Select Case cmdName
                    Case "MultiLang.Connect.MultiLang"
                        statusOption = CType(vsCommandStatus.vsCommandStatusEnabled + vsCommandStatus.vsCommandStatusSupported, vsCommandStatus)

                    Case Else
                        ' Any other command name is reported as unsupported.
                        statusOption = vsCommandStatus.vsCommandStatusUnsupported
                End Select
            End If
        Catch ex As Exception
            With New frmError()
                .ShowError(ex, "Unhandled error")
            End With
        End Try
    End Sub

    Private Sub InitAddInWindow()
        Dim lDte2Windows2 As EnvDTE80.Windows2
        ' A fixed GUID string passed to CreateToolWindow2 as the window's identity.
        Dim lGuidString As String = "{A0C3379A-5BF1-47e2-9C6D-001E00394609}"
        Dim lCodeBase As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim lobjToolWindow As Object
        Const cMultiLangControlProgId As String = "MultiLang.ctlToolWindow"
        Const cMultiLangWindowCaption As String = "Multi-Language Support"
        lDte2Windows2 = CType(oDte.Windows, EnvDTE80.Windows2)
        lobjToolWindow = Nothing
        ' Hosts the control with the given ProgID from this assembly's file; the control instance
        ' comes back through lobjToolWindow, which is passed by reference.
        AddInToolWindow = lDte2Windows2.CreateToolWindow2(oAddIn, lCodeBase, cMultiLangControlProgId, cMultiLangWindowCaption, lGuidString, lobjToolWindow)
        controlToolWindow = CType(lobjToolWindow, ctlToolWindow)
        If AddInToolWindow Is Nothing Then
            clsMessage.ShowMessage("Failed to create tool window for Multi-Language Add-In", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            Dim ipdIconBitmap As stdole.IPictureDisp = Nothing
            If ipdIconBitmap Is Nothing Then
                ipdIconBitmap = TransparentPicture.GetTransparentIPictureDispFromEmbeddedResource("MultiLang.SwitchTabBitmap.bmp")
            End If
            ' The tab icon comes from an embedded bitmap resource with transparency applied.
            AddInToolWindow.SetTabPicture(ipdIconBitmap)
            AddInToolWindow.Visible = True
            ' The control is initialized only after the window exists and is visible.
            controlToolWindow.InitAddInWindow()
        End If
    End Sub

End Class
