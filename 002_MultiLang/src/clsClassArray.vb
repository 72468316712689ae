Imports EnvDTE
Imports System.IO
Imports System.Web
''' <summary>
''' Holds the class and using-statement CodeElements found in one code file. It may keep that file's
''' code window or web item loaded, so dispose it to close them.
''' </summary>
Friend Class clsClassArray
    Inherits ArrayList
    Implements IDisposable

    ' This class represents an array of CodeClass or CodeClass2 (VB) state and entries.

    Private mWasOpen As Boolean = False  ' True if the .vb/.cs file was open before we opened it
    Private mWnd As Window = Nothing
    Private mWebItem As VsWebSite.VSWebProjectItem = Nothing

    Public Sub New(ByVal Pit As ProjectItem)
        ' Fill the collection with all the classes recursively enumerated from the ProjectItem
        If Not Pit Is Nothing Then
            Dim sExt As String
            ' If the extension cannot be read, it is treated as empty, so the item matches no case
            ' below and the list stays empty.
            Try
                sExt = DotExtension(Pit)
            Catch ex As Exception
                sExt = ""
            End Try
            Select Case sExt
                Case ".vb", ".cs", ".h"
                    Try  ' Open the "code behind the form" window
                        ' Recorded before opening, so only windows or web items this class opened
                        ' are closed later.
                        mWasOpen = Pit.IsOpen(Constants.vsViewKindCode)
                        If InWebProject(Pit) Then
                            ' VSWebProjectItem is undocumented so about the only way I know to get it is by cast from ProjectItem.Object
                            mWebItem = TryCast(Pit.Object, VsWebSite.VSWebProjectItem)
                            If Not mWebItem Is Nothing Then
                                mWebItem.Load()
                            End If
                        Else
                            ' Failures to open or load are swallowed, and the code model is still
                            ' read below.
                            mWnd = Pit.Open(Constants.vsViewKindCode)
                        End If
                    Catch
                    End Try

                    If Not Pit.FileCodeModel Is Nothing Then
                        If TypeOf Pit.FileCodeModel Is FileCodeModel Then
                            ' An error while walking the elements is logged, and the classes
                            ' collected before it are kept.
                            Try
                                For Each ce As CodeElement In Pit.FileCodeModel.CodeElements
                                    AddClassesRecursive(ce)
                                Next
                            Catch ex As Exception
                                Log("Exception fetching CodeElements from {0}", Pit.Name)
                                Log(ex.GetType().ToString())
                                Log(ex.Message)
                                Log(ex.StackTrace)
                            End Try
                        End If
                    End If
                    ' With no classes found, nothing will use the window, so it is closed now
                    ' without saving. Dispose then finds nothing left to close.
                    If Count = 0 Then
                        ' Before leaving, if we opened a window to look at the code-behind and we should close it
                        If Not mWasOpen Then
                            If Not mWnd Is Nothing Then
                                mWnd.Close(vsSaveChanges.vsSaveChangesNo)
                                mWnd = Nothing
                            End If
                            If Not mWebItem Is Nothing Then
                                mWebItem.Unload()
                                mWebItem = Nothing
                            End If
                        End If
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Changes made in the code window are discarded here, never saved.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Before leaving, if we opened a window to look at the code-behind and it should be closed
        If Not mWasOpen Then
            If Not mWnd Is Nothing Then
                mWnd.Close(vsSaveChanges.vsSaveChangesNo)
                mWnd = Nothing
            End If
            If Not mWebItem Is Nothing Then
                mWebItem.Unload()
                mWebItem = Nothing
            End If
        End If
    End Sub

    Public Function FormControlPageClass() As CodeElement
        ' Try to deduce the class that is the control or form class, by iterating through
        ' the classes in the .vb file and finding the very first one with a Dim and "InitializeComponent"
        ' which bases on System.Windows.Forms.Form. Returns Nothing if not found.
        Dim ce As CodeElement = Nothing
        For Each CeCandidate As CodeElement In Me
            Dim sFoundSomethingRelatedTo As String = Nothing
            ' The first element in list order that is a form or control wins. That order follows
            ' the file's code model, outer classes first.
            Dim FormOrControl As enumFormOrControl = CodeElementFormOrControl(CeCandidate, sFoundSomethingRelatedTo)
            If FormOrControl <> enumFormOrControl.NoneOfThem Then
                ce = CeCandidate
                Exit For
            End If
        Next

        Return ce
    End Function

    Private Sub AddClassesRecursive(ByVal ce As EnvDTE.CodeElement)
        ' Add the CodeElement to our array if class and recurse for children
        Try
            Select Case ce.Kind
                ' A class is added before its members, so nested classes come after their
                ' container.
                Case vsCMElement.vsCMElementClass
                    MyBase.Add(ce)
                    If TypeOf ce Is EnvDTE.CodeClass Then
                        Dim cc As EnvDTE.CodeClass = CType(ce, EnvDTE.CodeClass)
                        If Not cc.Members Is Nothing Then
                            For Each cce As EnvDTE.CodeElement In cc.Members
                                AddClassesRecursive(cce)
                            Next
                        End If
                    ElseIf TypeOf ce Is Microsoft.VisualStudio.VCCodeModel.VCCodeClass Then
                        Dim cc As Microsoft.VisualStudio.VCCodeModel.VCCodeClass = CType(ce, Microsoft.VisualStudio.VCCodeModel.VCCodeClass)
                        If Not cc.Members Is Nothing Then
                            For Each cce As EnvDTE.CodeElement In cc.Members
                                AddClassesRecursive(cce)
                            Next
                        End If
                    End If
                ' Using statements are added as well, so callers iterating this list cannot assume
                ' every entry is a class.
                Case vsCMElement.vsCMElementUsingStmt
                    MyBase.Add(ce)
                    If TypeOf ce Is EnvDTE.CodeClass Then
                        Dim cc As EnvDTE.CodeClass = CType(ce, EnvDTE.CodeClass)
                        If Not cc.Members Is Nothing Then
                            For Each cce As EnvDTE.CodeElement In cc.Members
                                AddClassesRecursive(cce)
                            Next
                        End If
                    End If
                ' Namespaces are not added themselves; they are only searched for the classes
                ' inside them.
                Case vsCMElement.vsCMElementNamespace
                    If TypeOf ce Is EnvDTE.CodeNamespace Then
                        Dim cn As EnvDTE.CodeNamespace = CType(ce, EnvDTE.CodeNamespace)
                        If Not cn.Members Is Nothing Then
                            For Each cce As EnvDTE.CodeElement In cn.Members
                                AddClassesRecursive(cce)
                            Next
                        End If
                    ElseIf TypeOf ce Is Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace Then
                        Dim cn As Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace = CType(ce, Microsoft.VisualStudio.VCCodeModel.VCCodeNamespace)
                        If Not cn.Members Is Nothing Then
                            For Each cce As EnvDTE.CodeElement In cn.Members
                                AddClassesRecursive(cce)
                            Next
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' An error stops only this element's subtree; the caller's loop still visits the
            ' siblings.
            oOutputPane.OutputString(ex.Message + " in clsClassArray.AddClassesRecursive. CodeElement = " + ce.Name + ControlChars.NewLine)
        End Try
    End Sub


End Class
