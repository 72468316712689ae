''' <summary>
''' Gathers the physical files of an EnvDTE project into a list by walking its ProjectItems tree and
''' keeping only the files that pass the chosen filter. The constructor starts the walk. AddChildren
''' tests each item, then recurses into that item's children whether or not the item itself was
''' kept. AddInternal skips items whose file is missing on disk or already listed. The Find and
''' Contains methods search the collected items, ignoring case.
''' </summary>
Friend Class clsProjectItemArray
  Inherits List(Of EnvDTE.ProjectItem)

  Public Enum enumFilter
    AbsolutelyAllFiles
    AllExceptResX
    AllExceptAspX
    AllExceptAspXOrResX
    AllExceptDesigner
    WithFileCodeModel
    WithFileCodeModelExceptDesigner
    OnlyResX
  End Enum

  ''' <summary>
  ''' Creates an empty list that callers fill through the inherited List methods.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' When no filter is given, AllExceptResX applies, so .resx and .resw files are left out.
  ''' </summary>
  Public Sub New(ByVal Proj As EnvDTE.Project, Optional ByVal Filter As enumFilter = enumFilter.AllExceptResX)
    Me.AddChildren(Proj.ProjectItems, Filter)
  End Sub

  Public Function FindByName(ByVal PitName As String) As EnvDTE.ProjectItem
    For Each Pit As EnvDTE.ProjectItem In Me
      ' The first match in list order is returned, and Nothing is returned if no name matches.
      If String.Compare(Pit.Name, PitName, True) = 0 Then
        Return Pit
      End If
    Next
    Return Nothing
  End Function

  Public Function FindByFullPath(ByVal FullPath As String) As EnvDTE.ProjectItem
    For Each Pit As EnvDTE.ProjectItem In Me
      ' FileNames is read from index 1 to FileCount, so an item matches if any of its file paths
      ' equals FullPath, ignoring case.
      For F As Integer = 1 To Pit.FileCount
        If String.Compare(Pit.FileNames(CShort(F)), FullPath, True) = 0 Then
          Return Pit
        End If
      Next
    Next
    Return Nothing
  End Function

  Public Function ContainsName(ByVal PitName As String) As Boolean
    For Each Pit As EnvDTE.ProjectItem In Me
      If String.Compare(Pit.Name, PitName, True) = 0 Then
        Return True
      End If
    Next
    Return False
  End Function

  Private Sub AddChildren(ByVal Pits As EnvDTE.ProjectItems, ByVal Filter As enumFilter)
    For Each Pit As EnvDTE.ProjectItem In Pits
      Dim IsPhysicalFile As Boolean = False
      ' Reading Kind can throw for some items. Such items count as non-files and are not added,
      ' but their children are still walked below.
      Try
        If Pit.Kind = EnvDTE.Constants.vsProjectItemKindPhysicalFile Then
          IsPhysicalFile = True
        End If
      Catch ex As Exception
        IsPhysicalFile = False
      End Try
      If IsPhysicalFile Then
        Select Case Filter
          Case enumFilter.AbsolutelyAllFiles
            Me.AddInternal(Pit)
          Case enumFilter.AllExceptDesigner
            If ProjectItemNameContains(Pit, ".designer.") = False Then
              Me.AddInternal(Pit)
            End If
          Case enumFilter.AllExceptResX
            Dim Ext As String = DotExtension(Pit)

            If String.Compare(Ext, ".resx", True) <> 0 AndAlso _
               String.Compare(Ext, ".resw", True) <> 0 Then

              Me.AddInternal(Pit)
            End If
          Case enumFilter.AllExceptAspX
            Dim Ext As String = DotExtension(Pit)
            If String.Compare(Ext, ".aspx", True) <> 0 Then
              Me.AddInternal(Pit)
            End If
          Case enumFilter.AllExceptAspXOrResX
            Dim Ext As String = DotExtension(Pit)
            If String.Compare(Ext, ".aspx", True) <> 0 AndAlso _
               String.Compare(Ext, ".resx", True) <> 0 AndAlso _
               String.Compare(Ext, ".resw", True) <> 0 Then
              Me.AddInternal(Pit)
            End If
          Case enumFilter.WithFileCodeModel
            If SupportsFileCodeModel(Pit) Then
              Me.AddInternal(Pit)
            End If
          Case enumFilter.WithFileCodeModelExceptDesigner
            If SupportsFileCodeModel(Pit) Then
              If ProjectItemNameContains(Pit, ".designer.") = False Then
                Me.AddInternal(Pit)
              End If
            End If
          Case enumFilter.OnlyResX
            Dim Ext As String = DotExtension(Pit)
            If String.Compare(Ext, ".resx", True) = 0 OrElse _
               String.Compare(Ext, ".resw", True) = 0 Then

              Me.AddInternal(Pit)
            End If
        End Select
      End If
      ' Errors while recursing are swallowed, so one unreadable subtree does not stop the walk of
      ' the remaining siblings.
      Try
        If Not (Pit.ProjectItems Is Nothing) Then
          Me.AddChildren(Pit.ProjectItems, Filter)
        End If
      Catch ex As Exception

      End Try
    Next
  End Sub

  Private Sub AddInternal(ByVal Pit As EnvDTE.ProjectItem)
    ' Only the path at FileNames(0) is checked for existence before the item is added.
    If Not System.IO.File.Exists(Pit.FileNames(0)) Then
      Exit Sub
    End If
    If Me.Contains(Pit) Then
      Exit Sub
    End If
    Me.Add(Pit)
  End Sub

End Class
