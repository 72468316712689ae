''' <summary>
''' Keeps an ArrayList of clsAction steps and walks it with a private cursor. NextStep moves the
''' cursor forward and reports whether a step is left, Current returns the step at the cursor,
''' PrevStep moves it back, and Clear empties the list and puts the cursor back before the first
''' step. The public fields hold shared context for the item being worked on: project item,
''' document, window, designer host, language and status flags. When WaitForLoad is set, the
''' designer host's LoadComplete is passed on once as this list's own LoadComplete event.
''' </summary>
Friend Class clsActionList
  Inherits ArrayList

  Public WithEvents oHost As System.ComponentModel.Design.IDesignerHost
  Public oPit As EnvDTE.ProjectItem
  Public oDoc As EnvDTE.Document
  Public oWnd As EnvDTE.Window
  Public Language As MyCultureInfo
  Public HasDesigner As Boolean = False
  Public WasOpen As Boolean = False
  Public CompCount As Integer
  Public WaitForLoad As Boolean = False
  Public OriginalTabIndex As Integer
  Public ResxWasOpen As Boolean = False

  ''' <summary>
  ''' -1 puts the cursor before the first step, so the first NextStep lands on index 0.
  ''' </summary>
  Private CurrentIndex As Integer = -1

  Public Event LoadComplete()
  Public Sub New()
    MyBase.New()
    WaitForLoad = False
    OriginalTabIndex = 0
  End Sub
  ''' <summary>
  ''' Typed wrapper that returns the ArrayList index of the new entry.
  ''' </summary>
  Public Overloads Function Add(ByVal Value As clsAction) As Integer
    Return MyBase.Add(CObj(Value))
  End Function
  ''' <summary>
  ''' The narrower AddNew helpers below call this and pass Nothing for each target they do not use.
  ''' </summary>
  Public Function AddNew(ByVal ActionType As enumActionType, ByVal AppliesToPit As EnvDTE.ProjectItem, ByVal Language As MyCultureInfo, ByVal Selected As clsProjectItemArray) As Integer
    Dim oAction As New clsAction
    oAction.ActionType = ActionType
    oAction.Pit = AppliesToPit
    oAction.Language = Language
    oAction.Selected = Selected
    Return Me.Add(oAction)
  End Function
  Public Function AddNewAction(ByVal ActionType As enumActionType) As Integer
    Return AddNew(ActionType, Nothing, Nothing, Nothing)
  End Function
  Public Function AddNewPitAction(ByVal ActionType As enumActionType, ByVal AppliesToPit As EnvDTE.ProjectItem) As Integer
    Return AddNew(ActionType, AppliesToPit, Nothing, Nothing)
  End Function
  Public Function AddNewLanguageAction(ByVal ActionType As enumActionType, ByVal Language As MyCultureInfo) As Integer
    Return AddNew(ActionType, Nothing, Language, Nothing)
  End Function
  Public Function AddNewSelectedAction(ByVal ActionType As enumActionType, ByVal Selected As clsProjectItemArray) As Integer
    Return AddNew(ActionType, Nothing, Nothing, Selected)
  End Function
  Default Public Overloads Property Item(ByVal Index As Integer) As clsAction
    Get
      Return CType(MyBase.Item(Index), clsAction)
    End Get
    Set(ByVal Value As clsAction)
      MyBase.Item(Index) = Value
    End Set
  End Property
  Public Overrides Sub Clear()
    MyBase.Clear()
    CurrentIndex = -1
  End Sub
  ''' <summary>
  ''' Increments before it checks. On an empty list the first call moves to 0 and returns False.
  ''' Further calls keep moving the cursor past Count.
  ''' </summary>
  Public Function NextStep() As Boolean
    CurrentIndex += 1
    Return (CurrentIndex < MyBase.Count)
  End Function
  ''' <summary>
  ''' Never goes below 0: from index 0 or from the initial -1 it returns False and leaves the cursor
  ''' where it is.
  ''' </summary>
  Public Function PrevStep() As Boolean
    If CurrentIndex > 0 Then
      CurrentIndex -= 1
      Return True
    End If
    Return False
  End Function
  ''' <summary>
  ''' Past the end it returns Nothing instead of reading out of range.
  ''' </summary>
  Public Function Current() As clsAction
    If CurrentIndex < MyBase.Count Then
      Return CType(MyBase.Item(CurrentIndex), clsAction)
    End If
    Return Nothing
  End Function
  ''' <summary>
  ''' Becomes True once NextStep has gone past the last step. On an empty list that happens after
  ''' the first NextStep.
  ''' </summary>
  Public ReadOnly Property Finished() As Boolean
    Get
      Return (CurrentIndex >= MyBase.Count)
    End Get
  End Property

  ''' <summary>
  ''' Clearing WaitForLoad before raising the event makes it fire once, so later host loads are
  ''' ignored until a caller sets the flag again.
  ''' </summary>
  Private Sub oHost_LoadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles oHost.LoadComplete
    If WaitForLoad Then
      WaitForLoad = False
      RaiseEvent LoadComplete()
    End If
  End Sub

End Class
