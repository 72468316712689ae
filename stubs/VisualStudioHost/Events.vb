' Stand-in for Visual Studio: the event objects of DTE.Events. One object serves every kind of event the add-in
' subscribes to (WithEvents); the host raises the solution, window, document and project item events.
' Nothing is ever built here, so build, code model, command and command bar events never fire.
Imports EnvDTE
Imports EnvDTE80

Partial Public Class Evts
    Implements Events2

    Private ReadOnly mSrc As EvSrc

    Friend Sub New(ByVal Src As EvSrc)
        mSrc = Src
    End Sub

    Public ReadOnly Property SolutionEvents As SolutionEvents Implements Events2.SolutionEvents, Events.SolutionEvents
        Get
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property WindowEvents(Optional ByVal WindowFilter As Window = Nothing) As WindowEvents Implements Events2.WindowEvents, Events.WindowEvents
        Get
            ' WindowFilter is ignored, so handlers hear about every window. In Visual Studio,
            ' events come only from the filtered window.
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property DocumentEvents(Optional ByVal Document As Document = Nothing) As DocumentEvents Implements Events2.DocumentEvents, Events.DocumentEvents
        Get
            ' The Document filter is ignored, so events come for all documents rather than only
            ' the given one.
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property BuildEvents As BuildEvents Implements Events2.BuildEvents, Events.BuildEvents
        Get
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property ProjectItemsEvents As ProjectItemsEvents Implements Events2.ProjectItemsEvents, Events2.SolutionItemsEvents, Events.SolutionItemsEvents, Events2.MiscFilesEvents, Events.MiscFilesEvents
        Get
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property CodeModelEvents(Optional ByVal Reserved As CodeElement = Nothing) As CodeModelEvents Implements Events2.CodeModelEvents
        Get
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property CommandEvents(Optional ByVal Guid As String = "{00000000-0000-0000-0000-000000000000}", Optional ByVal ID As Integer = 0) As CommandEvents Implements Events2.CommandEvents, Events.CommandEvents
        Get
            Return mSrc
        End Get
    End Property

    Public ReadOnly Property CommandBarEvents(ByVal CommandBarControl As Object) As CommandBarEvents Implements Events.CommandBarEvents
        Get
            Return mSrc
        End Get
    End Property

    Private ReadOnly Property CommandBarEvents2(ByVal CommandBarControl As Object) As Object Implements Events2.CommandBarEvents
        Get
            Return mSrc
        End Get
    End Property
End Class

Partial Public Class EvSrc
    Implements SolutionEvents, WindowEvents, BuildEvents, ProjectItemsEvents, CodeModelEvents, CommandEvents, CommandBarEvents, DocumentEvents

    Public Event Opened As _dispSolutionEvents_OpenedEventHandler Implements _dispSolutionEvents_Event.Opened
    Public Event BeforeClosing As _dispSolutionEvents_BeforeClosingEventHandler Implements _dispSolutionEvents_Event.BeforeClosing
    Public Event AfterClosing As _dispSolutionEvents_AfterClosingEventHandler Implements _dispSolutionEvents_Event.AfterClosing
    Public Event WindowActivated As _dispWindowEvents_WindowActivatedEventHandler Implements _dispWindowEvents_Event.WindowActivated
    Public Event WindowCreated As _dispWindowEvents_WindowCreatedEventHandler Implements _dispWindowEvents_Event.WindowCreated
    Public Event WindowClosing As _dispWindowEvents_WindowClosingEventHandler Implements _dispWindowEvents_Event.WindowClosing
    Public Event ItemAdded As _dispProjectItemsEvents_ItemAddedEventHandler Implements _dispProjectItemsEvents_Event.ItemAdded
    Public Event ItemRemoved As _dispProjectItemsEvents_ItemRemovedEventHandler Implements _dispProjectItemsEvents_Event.ItemRemoved
    Public Event DocumentOpening As _dispDocumentEvents_DocumentOpeningEventHandler Implements _dispDocumentEvents_Event.DocumentOpening
    Public Event DocumentOpened As _dispDocumentEvents_DocumentOpenedEventHandler Implements _dispDocumentEvents_Event.DocumentOpened
    Public Event DocumentClosing As _dispDocumentEvents_DocumentClosingEventHandler Implements _dispDocumentEvents_Event.DocumentClosing
    Public Event DocumentSaved As _dispDocumentEvents_DocumentSavedEventHandler Implements _dispDocumentEvents_Event.DocumentSaved
    Public Event Click As _dispCommandBarControlEvents_ClickEventHandler Implements _dispCommandBarControlEvents_Event.Click

    Friend Sub RaiseOpened()
        RaiseEvent Opened()
    End Sub

    Friend Sub RaiseClosing()
        RaiseEvent BeforeClosing()
        RaiseEvent AfterClosing()
    End Sub

    Friend Sub RaiseWindowActivated(ByVal GotFocus As Window, ByVal LostFocus As Window)
        RaiseEvent WindowActivated(GotFocus, LostFocus)
    End Sub

    Friend Sub RaiseWindowCreated(ByVal W As Window)
        RaiseEvent WindowCreated(W)
    End Sub

    Friend Sub RaiseWindowClosing(ByVal W As Window)
        RaiseEvent WindowClosing(W)
    End Sub

    Friend Sub RaiseItemAdded(ByVal Pit As ProjectItem)
        RaiseEvent ItemAdded(Pit)
    End Sub

    Friend Sub RaiseItemRemoved(ByVal Pit As ProjectItem)
        RaiseEvent ItemRemoved(Pit)
    End Sub

    Friend Sub RaiseDocumentOpening(ByVal Path As String)
        ' ReadOnly is always passed as False, where Visual Studio passes whether the file opens
        ' read-only.
        RaiseEvent DocumentOpening(Path, False)
    End Sub

    Friend Sub RaiseDocumentOpened(ByVal D As Document)
        RaiseEvent DocumentOpened(D)
    End Sub

    Friend Sub RaiseDocumentClosing(ByVal D As Document)
        RaiseEvent DocumentClosing(D)
    End Sub

    Friend Sub RaiseDocumentSaved(ByVal D As Document)
        RaiseEvent DocumentSaved(D)
    End Sub

    Friend Sub RaiseClick(ByVal Control As Object)
        RaiseEvent Click(Control, False, False)
    End Sub
End Class
