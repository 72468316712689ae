''' <summary>
''' Holds one row of the action grids: a fixed action code and name, plus a state and description
''' for before the change and another for after it. Callers set each pair after construction with
''' SetInitialState or SetFinalState. Until then the states are 0 (asNotApplicable) and the texts
''' are Nothing. Initial and Final package each pair for display.
''' </summary>
Friend Class clsActionListItem
  Private mActionName As String
  Private mInitialState As enumActionState
  Private mFinalState As enumActionState
  Private mInitialText As String
  Private mFinalText As String
  Private mActionCode As enumActionCode

  ''' <summary>
  ''' Every value is distinct, and 0 means no action.
  ''' </summary>
  Enum enumActionCode
    ac_NoAction = 0

    'Language selection actions
    ac_LangSelect_AddForm = 1
    ac_LangSelect_AddSubMain = 2
    ac_LangSelect_ShowFromSubMain = 3
    ac_LangSelect_SubMainStartup = 4
    ac_LangSelect_StartApplication = 5
    ac_LangSelect_AddAppEventsVB = 6
    ac_LangSelect_AddStartupHandler = 7
    ac_LangSelect_ShowFromStartupHandler = 8
    ac_LangSelect_AddAppDefnXaml = 9
    ac_LangSelect_AddAppDefnCodeVB = 10
    ac_LangSelect_AddAppDefnStartupHandlerVB = 11
    ac_LangSelect_ShowFromWpfStartupHandlerVB = 12
    ac_LangSelect_AddAppDefnCodeCS = 13
    ac_LangSelect_AddAppDefnStartupHandlerCS = 14
    ac_LangSelect_ShowFromWpfStartupHandlerCS = 15
    ac_LangSelect_AddOnLaunchedVB = 16
    ac_LangSelect_ShowFromOnLaunchedVB = 17
    ac_LangSelect_AddOnLaunchedCS = 18
    ac_LangSelect_ShowFromOnLaunchedCS = 19

  End Enum
  ''' <summary>
  ''' Some names share a value: asNotProcessed and asNotDone are both 2, asNoChangeNeeded and asDone
  ''' are both 1, and cNothing and asNotApplicable are both 0. A comparison cannot tell these pairs
  ''' apart, and turning a value into its name may give either alias.
  ''' </summary>
  Enum enumActionState
    asNotApplicable = 0
    asDone = 1
    asNotDone = 2
    ' The state of a step in the action grids: still to do, found done, done now.
    asNotProcessed = asNotDone
    asNoChangeNeeded = asDone
    ''' <summary>
    ''' 3, 4 and 5 are the only values with no alias.
    ''' </summary>
    asChangeImplemented = 3
    ' The state a check-box cell shows: no icon, cross, tick.
    cNothing = asNotApplicable
    cDisabled = 4
    cEnabled = 5
  End Enum

  Public Sub New(ByVal ActionCode As enumActionCode, ByVal ActionName As String)
    mActionCode = ActionCode
    mActionName = ActionName
  End Sub
  Public ReadOnly Property ActionName() As String
    Get
      Return mActionName
    End Get
  End Property
  Public ReadOnly Property InitialState() As enumActionState
    Get
      Return mInitialState
    End Get
  End Property
  Public ReadOnly Property InitialText() As String
    Get
      Return mInitialText
    End Get
  End Property
  Public ReadOnly Property FinalState() As enumActionState
    Get
      Return mFinalState
    End Get
  End Property
  Public ReadOnly Property FinalText() As String
    Get
      Return mFinalText
    End Get
  End Property
  ''' <summary>
  ''' A new object is built on each read from the current state and text.
  ''' </summary>
  Public ReadOnly Property Initial() As clsStatusAndText
    Get
      Return New clsStatusAndText(mInitialState, mInitialText)
    End Get
  End Property

  Public ReadOnly Property Final() As clsStatusAndText
    Get
      Return New clsStatusAndText(mFinalState, mFinalText)
    End Get
  End Property

  ''' <summary>
  ''' State and text are always set together, so the grid never shows a state with a stale
  ''' description.
  ''' </summary>
  Public Sub SetInitialState(ByVal State As enumActionState, ByVal Description As String)
    mInitialState = State
    mInitialText = Description
  End Sub
  Public Sub SetFinalState(ByVal State As enumActionState, ByVal Description As String)
    mFinalState = State
    mFinalText = Description
  End Sub
  Public ReadOnly Property ActionCode() As enumActionCode
    Get
      Return mActionCode
    End Get
  End Property
End Class
