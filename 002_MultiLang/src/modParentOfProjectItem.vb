' Finds, by reference identity, the project item whose own ProjectItems directly contain a given
' item, and optionally the item one level above that. A depth-first walk runs over every top-level
' item of the item's containing project and stops at the first hit. Items at the top level have no
' parent item, so the search gives Nothing for them, as it does when no containing project is
' found.
Option Explicit On 

Imports EnvDTE

Module modParentOfProjectItem

#Region "Resource File to Class Mapping Functions"

    ''' <summary>
    ''' Returns the first parent found by walking each top-level item in turn.
    ''' </summary>
    Friend Function ParentOfProjectItem(ByVal SearchPit As ProjectItem) As ProjectItem

        Dim Prj As Project = ContainingProjectOrNothing(SearchPit)
        Dim Pit As ProjectItem
        Dim Parent As ProjectItem

        If Prj IsNot Nothing Then
            For Each Pit In Prj.ProjectItems
                Parent = RecursiveParentOfProjectItem(Pit, SearchPit)
                If Parent IsNot Nothing Then
                    Return Parent
                End If
            Next
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Checks all direct children before descending, so a direct parent is reported without walking
    ''' deeper branches first.
    ''' </summary>
    Private Function RecursiveParentOfProjectItem(ByVal CurrentPit As ProjectItem, ByVal SearchPit As ProjectItem) As ProjectItem

        Dim SubPit As ProjectItem
        Dim Parent As ProjectItem

        If CurrentPit.ProjectItems IsNot Nothing Then

            For Each SubPit In CurrentPit.ProjectItems
                If SubPit Is SearchPit Then Return CurrentPit
            Next

            For Each SubPit In CurrentPit.ProjectItems
                Parent = RecursiveParentOfProjectItem(SubPit, SearchPit)
                If Parent IsNot Nothing Then
                    Return Parent
                End If
            Next

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Both ByRef results are reset to Nothing first, because the recursion tests Parent to know
    ''' when to stop.
    ''' </summary>
    Friend Sub GrandParentOfProjectItem(ByVal SearchPit As ProjectItem, ByRef Parent As ProjectItem, ByRef GrandParent As ProjectItem)

        Dim Prj As Project = ContainingProjectOrNothing(SearchPit)
        Dim Pit As ProjectItem

        Parent = Nothing
        GrandParent = Nothing

        If Prj IsNot Nothing Then
            For Each Pit In Prj.ProjectItems
                RecursiveGrandParentOfProjectItem(Pit, SearchPit, Parent, GrandParent)
                If Parent IsNot Nothing Then
                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The level holding SearchPit sets Parent, and the next level up sets GrandParent while
    ''' unwinding. For Folder &gt; Form1.vb &gt; Form1.resx, a search for Form1.resx gives Parent
    ''' Form1.vb and GrandParent Folder. A hit directly under a top-level item leaves GrandParent as
    ''' Nothing.
    ''' </summary>
    Private Sub RecursiveGrandParentOfProjectItem(ByVal CurrentPit As ProjectItem, ByVal SearchPit As ProjectItem, ByRef Parent As ProjectItem, ByRef GrandParent As ProjectItem)

        Dim SubPit As ProjectItem

        If CurrentPit.ProjectItems IsNot Nothing Then

            For Each SubPit In CurrentPit.ProjectItems
                If SubPit Is SearchPit Then
                    Parent = CurrentPit
                    Exit Sub
                End If
            Next

            For Each SubPit In CurrentPit.ProjectItems
                RecursiveGrandParentOfProjectItem(SubPit, SearchPit, Parent, GrandParent)
                If Parent IsNot Nothing Then
                    ' Only the first level above the parent may set it; higher levels find it
                    ' already set.
                    If GrandParent Is Nothing Then GrandParent = CurrentPit
                    Exit Sub
                End If
            Next

        End If

    End Sub

#End Region

End Module
