Option Explicit On

Imports System
Imports Microsoft.VisualStudio.CommandBars
Imports EnvDTE
Imports EnvDTE80
Imports VSLangProj
Imports System.Reflection
Imports System.IO

Module modVSNetUtil

    ''' <summary>
    ''' For items with a file code model, finds the document's text window or opens one. HasText
    ''' says a window was sought, and WasOpen says one was already showing before the call.
    ''' Otherwise the outputs stay Nothing or False, except Wnd, which is not reset.
    ''' </summary>
    Friend Sub GetTextWindow(ByVal Pit As EnvDTE.ProjectItem, ByRef TW As EnvDTE.TextWindow, ByRef Doc As EnvDTE.Document, ByRef Wnd As EnvDTE.Window, ByRef HasText As Boolean, ByRef WasOpen As Boolean)
        HasText = False
        WasOpen = False
        TW = Nothing
        Doc = Nothing

        If SupportsFileCodeModel(Pit) Then
            HasText = True

            Dim strPITFileName As String = Pit.FileNames(0)

            ' see if it was open
            Doc = Pit.Document
            ' When the item reports no document, the DTE documents collection is searched by path.
            ' Item throws when the path is absent, and that is treated as not open.
            If Doc Is Nothing Then
                Try
                    Doc = oDte.Documents.Item(strPITFileName)
                Catch ex As Exception
                    Doc = Nothing
                End Try
            End If

            If Not Doc Is Nothing Then
                For Each vsw As EnvDTE.Window In Doc.Windows
                    ' Only a window whose Object is a TextWindow counts; other windows of the
                    ' document are skipped.
                    If TypeOf (vsw.Object) Is TextWindow Then
                        WasOpen = True
                        Wnd = vsw
                        TW = CType(Wnd.Object, TextWindow)
                        Exit For
                    End If
                Next
            End If

            If Not WasOpen Then
                ' Opens the file with the File.OpenFile command, quoting the path so spaces
                ' survive, then fetches the new document by the same path.
                oDte.ExecuteCommand("File.OpenFile """ & strPITFileName & """", "")
                Doc = oDte.Documents.Item(strPITFileName)
                For Each vsw As EnvDTE.Window In Doc.Windows
                    If TypeOf (vsw.Object) Is TextWindow Then
                        Wnd = vsw
                        TW = CType(Wnd.Object, TextWindow)
                        Exit For
                    End If
                Next
            End If

        End If
    End Sub

    ' same as GetPit, but expects FileName to be a file in the project
    Friend Function GetPitRecursive(ByVal Pits As ProjectItems, ByVal FileName As String) As ProjectItem

        Dim Pit As ProjectItem

        ' Item throws for a name that is not directly in this collection. The exception becomes
        ' Nothing, which starts the recursive search.
        Try
            Pit = Pits.Item(FileName)
        Catch
            Pit = Nothing
        End Try

        If Pit Is Nothing Then

            ' Searches depth-first through children that have sub-items; the first match wins.
            For Each ChildPit As ProjectItem In Pits
                If Not ChildPit.ProjectItems Is Nothing AndAlso ChildPit.ProjectItems.Count > 0 Then
                    Pit = GetPitRecursive(ChildPit.ProjectItems, FileName)
                    If Not Pit Is Nothing Then
                        Exit For
                    End If
                End If
            Next

        End If

        Return Pit
    End Function

    ''' <summary>
    ''' Finds an item whose ItemType property is "ApplicationDefinition". All items at one level are
    ''' checked before any child is entered, so a shallower match beats a deeper one.
    ''' </summary>
    Friend Function GetApplicationDefinitionPitRecursive(ByVal Pits As ProjectItems) As ProjectItem

        Dim Pit As ProjectItem

        For Each Pit In Pits
            ' Items without an ItemType property throw and are skipped.
            Try
                If Pit.Properties.Item("ItemType").Value = "ApplicationDefinition" Then
                    Return Pit
                End If
            Catch ex As Exception
            End Try
        Next

        Dim Child As ProjectItem
        For Each Pit In Pits
            If Pit.ProjectItems Is Nothing Then Continue For
            Child = GetApplicationDefinitionPitRecursive(Pit.ProjectItems)
            If Not Child Is Nothing Then
                Return Child
            End If
        Next

        Return Nothing
    End Function

End Module
