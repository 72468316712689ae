' Holds the handles for one designer window opened on a project item and tears them down in
' Dispose. Callers fill the public fields. Dispose closes the document and window only when they
' were not open beforehand, saving or discarding changes according to SaveOnClose. It then clears
' the references, forces garbage collection and logs memory use before and after. SaveConditional
' saves without closing, under the same not-open-beforehand rule.
Imports EnvDTE
Imports System.ComponentModel.Design
Friend Class clsDesignerWindowInfo
    Implements IDisposable

    '' Class provides a Dispose method which makes sure all designer windows etc get closed
    Public Pit As ProjectItem = Nothing
    Public IDH As IDesignerHost = Nothing
    Public Doc As Document = Nothing
    Public Wnd As Window = Nothing
    Public HasDesigner As Boolean = False
    Public WasOpen As Boolean = False
    Public SaveOnClose As Boolean = True
    Public ResxWasOpen As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not WasOpen AndAlso Not Wnd Is Nothing Then
            ' Errors while closing are swallowed so the references below are still cleared and the
            ' collection still runs.
            Try
                Log("Closing designer window {0}", Doc.Name)
                ' SaveOnClose decides whether changes are saved on close; when saving, the window is
                ' activated first.
                If SaveOnClose Then
                    Wnd.Activate()
                    Doc.Close(vsSaveChanges.vsSaveChangesYes)
                    Wnd.Close(vsSaveChanges.vsSaveChangesYes)
                Else
                    Doc.Close(vsSaveChanges.vsSaveChangesNo)
                    Wnd.Close(vsSaveChanges.vsSaveChangesNo)
                End If
            Catch ex As Exception
            End Try
        End If
        Pit = Nothing
        IDH = Nothing
        Doc = Nothing
        Wnd = Nothing


        Dim CurrProc As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        ' Byte counts become rounded kilobytes; a working set of 1,536,000 bytes logs as 1500K.
        Log("Mem Usage (Phys): {0}K, (Paged): {1}K, (GC): {2}K", _
         System.Math.Round(CurrProc.WorkingSet64 / 1024), System.Math.Round(CurrProc.PagedMemorySize64 / 1024), _
         System.Math.Round(GC.GetTotalMemory(False) / 1024))
        Try
            Log("Garbage collection")
            ' A second collect-and-wait round reclaims objects released by finalizers that ran
            ' after the first round.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
        End Try
        Log("Mem Usage (Phys): {0}K, (Paged): {1}K, (GC): {2}K", _
         System.Math.Round(CurrProc.WorkingSet64 / 1024), System.Math.Round(CurrProc.PagedMemorySize64 / 1024), _
         System.Math.Round(GC.GetTotalMemory(False) / 1024))
        DumpRunningDocuments()
    End Sub

    Public Sub SaveConditional()
        ' Don't save file unless we had to open it
        If Not WasOpen AndAlso Not Wnd Is Nothing Then
            Wnd.Activate()
            Doc.Save()
        End If


    End Sub
End Class
