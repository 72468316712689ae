Option Explicit On
Option Strict On

Imports Microsoft.VisualStudio
Imports Microsoft.VisualStudio.OLE.Interop
Imports Microsoft.VisualStudio.Shell.Interop
Imports Microsoft.VisualStudio.Shell.Design
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Module modVisualStudioSdkUtil
    ''' <summary>
    ''' Cached service provider. Each method below fills it from oDte when it is empty, except
    ''' CreateSolutionItemsFolder, which uses it as it stands.
    ''' </summary>
    Friend oServiceProv As IServiceProvider

    Friend Sub CloseRc(ByVal fullPathOfResourceFile As String)

        ' Passes the combined close-flags value straight through to CloseDocument.
        CloseDocument(fullPathOfResourceFile, CType(&H10200, Microsoft.VisualStudio.Shell.Interop.__FRAMECLOSE))
    End Sub
    ''' <summary>
    ''' Looks the path up in the running document table. A successful find takes a lock, which is
    ''' released at once so the check leaves nothing locked. Any exception, including a missing
    ''' service, yields False.
    ''' </summary>
    Friend Function IsRunningDocument(ByVal FullPathOfFile As String) As Boolean
        Dim bResult As Boolean = False
        Try

            If oServiceProv Is Nothing Then
                oServiceProv = TryCast(oDte, IServiceProvider)
            End If

            If Not oServiceProv Is Nothing Then
                Dim hier As IVsHierarchy = Nothing
                Dim itemId As UInteger = VSConstants.VSITEMID_NIL
                Dim ptr As IntPtr = IntPtr.Zero
                Dim cookie As UInteger = UInteger.MaxValue

                Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
                Dim rdt As IVsRunningDocumentTable = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Interop.SVsRunningDocumentTable)), IVsRunningDocumentTable)
                ' Hierarchy, item id, document-data pointer and cookie come back through the ByRef
                ' arguments; only S_OK counts as found.
                Dim hr As Integer = rdt.FindAndLockDocument(0, FullPathOfFile, hier, itemId, ptr, cookie)

                If hr = VSConstants.S_OK Then
                    ' Releases the lock taken by FindAndLockDocument, using the cookie it
                    ' returned; every successful find needs this call.
                    rdt.UnlockDocument(36UI, cookie)
                    bResult = True
                End If
            End If

        Catch ex As Exception

        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Does the same lookup, then saves that one document by its hierarchy, item id and cookie
    ''' before releasing the lock. It does nothing if the file is not in the table or any call
    ''' throws.
    ''' </summary>
    Friend Sub SaveDocument(ByVal FullPathOfFile As String)
        Try

            If oServiceProv Is Nothing Then
                oServiceProv = TryCast(oDte, IServiceProvider)
            End If

            If Not oServiceProv Is Nothing Then
                Dim hier As IVsHierarchy = Nothing
                Dim itemId As UInteger = VSConstants.VSITEMID_NIL
                Dim ptr As IntPtr = IntPtr.Zero
                Dim cookie As UInteger = UInteger.MaxValue

                Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
                Dim rdt As IVsRunningDocumentTable = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Interop.SVsRunningDocumentTable)), IVsRunningDocumentTable)
                Dim hr As Integer = rdt.FindAndLockDocument(0, FullPathOfFile, hier, itemId, ptr, cookie)

                If hr = VSConstants.S_OK Then
                    rdt.SaveDocuments(0, hier, itemId, cookie)
                    rdt.UnlockDocument(36UI, cookie)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes one Log line for each document in the running document table: moniker, flags as eight
    ''' hex digits, then edit and read lock counts.
    ''' </summary>
    Friend Sub DumpRunningDocuments()
        Try

            If oServiceProv Is Nothing Then
                oServiceProv = TryCast(oDte, IServiceProvider)
            End If

            If Not oServiceProv Is Nothing Then
                Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
                Dim rdt As IVsRunningDocumentTable = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Interop.SVsRunningDocumentTable)), IVsRunningDocumentTable)
                Dim rdt2 As IVsRunningDocumentTable2 = TryCast(rdt, IVsRunningDocumentTable2)
                Dim pEnumRDT As IEnumRunningDocuments = Nothing
                Dim hr As Integer = rdt.GetRunningDocumentsEnum(pEnumRDT)
                If hr = VSConstants.S_OK Then
                    Dim fetched As UInteger
                    While True
                        Dim pItems(1) As UInteger
                        ' Next is asked for one cookie per call. The loop ends on any result other
                        ' than S_OK with exactly one item fetched, which includes reaching the end
                        ' of the enumeration.
                        hr = pEnumRDT.Next(1, pItems, fetched)
                        If hr = VSConstants.S_OK AndAlso fetched = 1 Then
                            Dim rdi As Microsoft.VisualStudio.Shell.RunningDocumentInfo = GetDocumentInfo(rdt, pItems(0))
                            Log("Running document: {0},0x{1:X8},{2},{3}", rdi.Moniker, rdi.Flags, rdi.EditLocks, rdi.ReadLocks)
                        Else
                            Exit While
                        End If
                    End While
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills a RunningDocumentInfo from the cookie. The document-data pointer is wrapped as a
    ''' managed object, and its COM reference is released in Finally even if the wrapping throws. On
    ''' failure the fields keep their default values.
    ''' </summary>
    Private Function GetDocumentInfo(ByVal rdt As IVsRunningDocumentTable, ByVal docCookie As UInteger) As Microsoft.VisualStudio.Shell.RunningDocumentInfo
        Dim docInfo As New Microsoft.VisualStudio.Shell.RunningDocumentInfo()
        Dim ppUnkDocData As IntPtr
        Dim hr As Integer = rdt.GetDocumentInfo(docCookie, docInfo.Flags, docInfo.ReadLocks, docInfo.EditLocks, docInfo.Moniker, docInfo.Hierarchy, docInfo.ItemId, ppUnkDocData)
        If hr = VSConstants.S_OK Then
            Try
                If ppUnkDocData <> IntPtr.Zero Then
                    docInfo.DocData = GetObjectForIUnknown(ppUnkDocData)
                End If
            Finally
                If ppUnkDocData <> IntPtr.Zero Then
                    Release(ppUnkDocData)
                End If
            End Try
        End If
        Return docInfo
    End Function

    ''' <summary>
    ''' Starts with the project's Kind in upper case. It replaces that with the aggregate project
    ''' type GUID list when the hierarchy is found and supports aggregation. Any failure, including
    ''' the cast, keeps the Kind value.
    ''' </summary>
    Friend Function GetProjectTypeGuids(ByVal DTEProject As EnvDTE.Project) As String
        Dim ProjectTypeGuids As String = DTEProject.Kind.ToUpper

        Try

            If oServiceProv Is Nothing Then
                oServiceProv = TryCast(oDte, IServiceProvider)
            End If

            If Not oServiceProv Is Nothing Then
                Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
                Dim solution As IVsSolution = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Interop.SVsSolution)), IVsSolution)
                Dim hierarchy As IVsHierarchy = Nothing
                Dim aggregatableProject As IVsAggregatableProject = Nothing
                Dim hr As Integer = solution.GetProjectOfUniqueName(DTEProject.UniqueName, hierarchy)
                Dim aggregatePrjTypeGuids As String = Nothing
                If hr = VSConstants.S_OK Then
                    aggregatableProject = CType(hierarchy, IVsAggregatableProject)
                    ' The aggregate list comes back as one string holding every project type GUID,
                    ' so callers search it with Contains.
                    hr = aggregatableProject.GetAggregateProjectTypeGuids(aggregatePrjTypeGuids)
                End If
                If hr = VSConstants.S_OK Then
                    ' Both branches upper-case their result, so IsWebProject can match upper-case
                    ' GUID literals with plain Contains.
                    ProjectTypeGuids = aggregatePrjTypeGuids.ToUpper
                End If
            End If

        Catch ex As Exception

        End Try

        Return ProjectTypeGuids

    End Function
    ''' <summary>
    ''' Returns True when either of the two project type GUIDs appears anywhere in the list from
    ''' GetProjectTypeGuids.
    ''' </summary>
    Friend Function IsWebProject(ByVal DTEProject As EnvDTE.Project) As Boolean
        Dim ProjectTypeGuids As String = GetProjectTypeGuids(DTEProject)

        If _
            ProjectTypeGuids.Contains("{E24C65DC-7377-472B-9ABA-BC803B73C61A}") OrElse _
            ProjectTypeGuids.Contains("{349C5851-65DF-11DA-9384-00065B846F21}") Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Finds the project's hierarchy by its unique name and asks DynamicTypeService for a type
    ''' resolution service bound to it. It returns Nothing when the provider is missing or any call
    ''' throws.
    ''' </summary>
    Public Function GetTypeResolver(ByVal DTEProject As EnvDTE.Project) As ITypeResolutionService
        Dim trs As ITypeResolutionService = Nothing
        Try

            If oServiceProv Is Nothing Then
                oServiceProv = TryCast(oDte, IServiceProvider)
            End If

            If Not oServiceProv Is Nothing Then
                Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
                Dim soln As IVsSolution = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Interop.SVsSolution)), IVsSolution)
                Dim mtps As Microsoft.VisualStudio.Shell.Design.DynamicTypeService = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Design.DynamicTypeService)), Microsoft.VisualStudio.Shell.Design.DynamicTypeService)

                Dim ivsh As IVsHierarchy = Nothing

                Dim hr As Integer = soln.GetProjectOfUniqueName(DTEProject.UniqueName, ivsh)
                trs = mtps.GetTypeResolutionService(ivsh)
            End If

        Catch ex As Exception

        End Try
        Return trs
    End Function

    ''' <summary>
    ''' Creates a project named "Solution Items" of the type given by clsGuid through
    ''' IVsSolution.CreateProject, then returns its DTE Project. Failures throw through
    ''' ThrowOnFailure, and oServiceProv must already be set.
    ''' </summary>
    Public Function CreateSolutionItemsFolder() As EnvDTE.Project
        Dim sp As New Microsoft.VisualStudio.Shell.ServiceProvider(oServiceProv)
        Dim solution As IVsSolution = TryCast(sp.GetService(GetType(Microsoft.VisualStudio.Shell.Interop.SVsSolution)), IVsSolution)

        ' Receives the IUnknown pointer of the new hierarchy, requested through IVsHierarchy's
        ' interface GUID.
        Dim nullObject As IntPtr = IntPtr.Zero
        Dim clsGuid As Guid = New Guid("2150E333-8FDC-42a3-9474-1A3956D46DE8")
        ErrorHandler.ThrowOnFailure(solution.CreateProject(clsGuid, Nothing, Nothing, "Solution Items", 0, GetType(IVsHierarchy).GUID, nullObject))

        Dim newHierarchy As IVsHierarchy = CType(GetObjectForIUnknown(nullObject), IVsHierarchy)
        Dim ext As Object = Nothing
        ' The root item's ExtObject is its automation object; TryCast returns Nothing if it is not
        ' a Project.
        ErrorHandler.ThrowOnFailure(newHierarchy.GetProperty(VSConstants.VSITEMID_ROOT, __VSHPROPID.VSHPROPID_ExtObject, ext))

        Return TryCast(ext, EnvDTE.Project)

    End Function

End Module
