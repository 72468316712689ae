' Stand-in for WizardBase.WizardControl and GHPWizNavMoveDirection (WizardBase wizard control
' library): a WinForms control that pages through its WizardSteps with Back/Next (Finish)/Cancel/
' Help buttons and a "Page x of n" label, and raises BeforeMovePage/AfterMovePage and the button
' events.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace WizardBase

    Public Enum GHPWizNavMoveDirection
        Forward
        Backward
    End Enum

    ''' <summary>The steps of a wizard in page order; each one is hosted by the wizard.</summary>
    Public Class WizardStepCollection
        Inherits Collection(Of WizardStep)

        Private ReadOnly mOwner As WizardControl

        Friend Sub New(owner As WizardControl)
            mOwner = owner
        End Sub

        Public Sub AddRange(steps As WizardStep())
            For Each s As WizardStep In steps
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As WizardStep)
            MyBase.InsertItem(index, item)
            mOwner.StepAdded(item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As WizardStep)
            Dim old As WizardStep = Me(index)
            MyBase.SetItem(index, item)
            mOwner.StepRemoved(old, index)
            mOwner.StepAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim old As WizardStep = Me(index)
            MyBase.RemoveItem(index)
            mOwner.StepRemoved(old, index)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim old As New List(Of WizardStep)(Me)
            MyBase.ClearItems()
            For Each s As WizardStep In old
                mOwner.StepRemoved(s, 0)
            Next
        End Sub
    End Class

    Public Class WizardControl
        Inherits Control

        Public Event BeforeMovePage(Direction As GHPWizNavMoveDirection, WizPageCurrent As WizardStep, WizPageMoveTo As WizardStep, PageCurrentNum As Integer, ByRef PageMoveToNum As Integer, ByRef Cancel As Boolean)
        Public Event AfterMovePage(Direction As GHPWizNavMoveDirection, WizPageLast As WizardStep, WizPageCurrent As WizardStep, PageMoveFromNum As Integer, PageCurrentNum As Integer)
        Public Event CancelButtonClick As EventHandler
        Public Event FinishButtonClick As EventHandler
        Public Event HelpButtonClick As EventHandler

        Private ReadOnly mSteps As WizardStepCollection
        Private ReadOnly mHost As New Panel
        Private ReadOnly mBar As New Panel
        Private ReadOnly mBack As New Button
        Private ReadOnly mNext As New Button
        Private ReadOnly mCancel As New Button
        Private ReadOnly mHelp As New Button
        Private ReadOnly mPageInfo As New Label
        Private mCurrent As WizardStep
        Private mButtonHeight As Integer = 24
        Private mButtonWidth As Integer = 75
        Private mButtonSpacing As Integer = 8
        ' Own visibility: Control.Visible reads False while the form is not shown yet.
        Private mCancelVisible As Boolean = True, mHelpVisible As Boolean = True
        Private mNextCaption As String = "Next >"
        Private mFinishCaption As String = "Finish"
        Private mPageInformationMask As String = "Page {0} of {1}"

        Public Sub New()
            mSteps = New WizardStepCollection(Me)
            mBack.Text = "< Back"
            mCancel.Text = "Cancel"
            mHelp.Text = "Help"
            mPageInfo.AutoSize = True
            mBar.Controls.AddRange(New Control() {mHelp, mPageInfo, mBack, mNext, mCancel})
            mHost.Dock = DockStyle.Fill
            mBar.Dock = DockStyle.Bottom
            ' The bar is docked first because it is added last.
            Controls.Add(mHost)
            Controls.Add(mBar)
            ' On Layout, not Resize: it comes after the form's auto-scaling has moved the buttons.
            AddHandler mBar.Layout, Sub() LayoutButtons()
            AddHandler mBar.Paint, Sub(s, e) e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, mBar.Width, 0)
            AddHandler mBack.Click, Sub() MoveBy(-1)
            AddHandler mNext.Click, AddressOf NextClicked
            AddHandler mCancel.Click, Sub() RaiseEvent CancelButtonClick(Me, EventArgs.Empty)
            AddHandler mHelp.Click, Sub() RaiseEvent HelpButtonClick(Me, EventArgs.Empty)
            LayoutButtons()
            UpdateButtons()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property WizardSteps As WizardStepCollection
            Get
                Return mSteps
            End Get
        End Property

#Region "Buttons"
        Public Property BackEnabled As Boolean
            Get
                Return mBack.Enabled
            End Get
            Set(value As Boolean)
                mBack.Enabled = value
            End Set
        End Property

        Public Property NextFinishEnabled As Boolean
            Get
                Return mNext.Enabled
            End Get
            Set(value As Boolean)
                mNext.Enabled = value
            End Set
        End Property

        Public Property CancelEnabled As Boolean
            Get
                Return mCancel.Enabled
            End Get
            Set(value As Boolean)
                mCancel.Enabled = value
            End Set
        End Property

        Public Property CancelVisible As Boolean
            Get
                Return mCancelVisible
            End Get
            Set(value As Boolean)
                mCancelVisible = value
                mCancel.Visible = value
                LayoutButtons()
            End Set
        End Property

        Public Property HelpEnabled As Boolean
            Get
                Return mHelp.Enabled
            End Get
            Set(value As Boolean)
                mHelp.Enabled = value
            End Set
        End Property

        Public Property HelpVisible As Boolean
            Get
                Return mHelpVisible
            End Get
            Set(value As Boolean)
                mHelpVisible = value
                mHelp.Visible = value
                LayoutButtons()
            End Set
        End Property

        Public Property BackCaption As String
            Get
                Return mBack.Text
            End Get
            Set(value As String)
                mBack.Text = value
            End Set
        End Property

        Public Property NextCaption As String
            Get
                Return mNextCaption
            End Get
            Set(value As String)
                mNextCaption = value
                UpdateButtons()
            End Set
        End Property

        Public Property FinishCaption As String
            Get
                Return mFinishCaption
            End Get
            Set(value As String)
                mFinishCaption = value
                UpdateButtons()
            End Set
        End Property

        Public Property CancelCaption As String
            Get
                Return mCancel.Text
            End Get
            Set(value As String)
                mCancel.Text = value
            End Set
        End Property

        Public Property HelpCaption As String
            Get
                Return mHelp.Text
            End Get
            Set(value As String)
                mHelp.Text = value
            End Set
        End Property

        ''' <summary>Format of the page label: {0} is the page number, {1} the page count.</summary>
        Public Property PageInformationMask As String
            Get
                Return mPageInformationMask
            End Get
            Set(value As String)
                mPageInformationMask = value
                UpdateButtons()
            End Set
        End Property

        Public Property ButtonHeight As Integer
            Get
                Return mButtonHeight
            End Get
            Set(value As Integer)
                mButtonHeight = value
                LayoutButtons()
            End Set
        End Property

        Public Property ButtonWidth As Integer
            Get
                Return mButtonWidth
            End Get
            Set(value As Integer)
                mButtonWidth = value
                LayoutButtons()
            End Set
        End Property

        Public Property ButtonSpacing As Integer
            Get
                Return mButtonSpacing
            End Get
            Set(value As Integer)
                mButtonSpacing = value
                LayoutButtons()
            End Set
        End Property

        ''' <summary>Cancel at the right, Next and Back to its left, Help and the page label at the left.</summary>
        Private Sub LayoutButtons()
            mBar.Height = mButtonHeight + 2 * mButtonSpacing
            Dim x As Integer = mBar.Width - mButtonSpacing
            For Each b As Button In New Button() {mCancel, mNext, mBack}
                If b IsNot mCancel OrElse mCancelVisible Then
                    x -= mButtonWidth
                    b.SetBounds(x, mButtonSpacing, mButtonWidth, mButtonHeight)
                    x -= If(b Is mCancel, mButtonSpacing, 0)
                End If
            Next
            mHelp.SetBounds(mButtonSpacing, mButtonSpacing, mButtonWidth, mButtonHeight)
            Dim left As Integer = If(mHelpVisible, mHelp.Right + mButtonSpacing, mButtonSpacing)
            mPageInfo.Location = New Point(left, mButtonSpacing + (mButtonHeight - mPageInfo.Height) \ 2)
        End Sub
#End Region

#Region "Paging"
        Friend Sub StepAdded(s As WizardStep)
            s.Dock = DockStyle.Fill
            s.Visible = False
            mHost.Controls.Add(s)
            If mCurrent IsNot Nothing Then UpdateButtons()
        End Sub

        Friend Sub StepRemoved(s As WizardStep, index As Integer)
            mHost.Controls.Remove(s)
            If s Is mCurrent Then
                mCurrent = Nothing
                If mSteps.Count > 0 Then ShowStep(mSteps(Math.Min(index, mSteps.Count - 1)))
            End If
            UpdateButtons()
        End Sub

        ''' <summary>The first step is entered (and AfterMovePage raised) when the control is first shown.</summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            PerformLayout()
            If mCurrent Is Nothing AndAlso mSteps.Count > 0 Then
                ShowStep(mSteps(0))
                RaiseEvent AfterMovePage(GHPWizNavMoveDirection.Forward, Nothing, mCurrent, 0, 1)
            End If
        End Sub

        Private Sub NextClicked(sender As Object, e As EventArgs)
            If mCurrent IsNot Nothing AndAlso mSteps.IndexOf(mCurrent) = mSteps.Count - 1 Then
                RaiseEvent FinishButtonClick(Me, EventArgs.Empty)
            Else
                MoveBy(1)
            End If
        End Sub

        ''' <summary>
        ''' Moves to the neighbouring step. BeforeMovePage may cancel the move or pick another page
        ''' number (1-based, clamped to the page range).
        ''' </summary>
        Private Sub MoveBy(delta As Integer)
            If mCurrent Is Nothing Then Return
            Dim fromNum As Integer = mSteps.IndexOf(mCurrent) + 1
            Dim toNum As Integer = fromNum + delta
            If toNum < 1 OrElse toNum > mSteps.Count Then Return
            Dim direction As GHPWizNavMoveDirection = If(delta > 0, GHPWizNavMoveDirection.Forward, GHPWizNavMoveDirection.Backward)
            Dim cancel As Boolean = False
            RaiseEvent BeforeMovePage(direction, mCurrent, mSteps(toNum - 1), fromNum, toNum, cancel)
            If cancel Then Return
            toNum = Math.Max(1, Math.Min(mSteps.Count, toNum))
            If toNum = fromNum Then Return
            Dim last As WizardStep = mCurrent
            ShowStep(mSteps(toNum - 1))
            RaiseEvent AfterMovePage(direction, last, mCurrent, fromNum, toNum)
        End Sub

        Private Sub ShowStep(s As WizardStep)
            If mCurrent IsNot Nothing Then mCurrent.Visible = False
            mCurrent = s
            s.Visible = True
            s.BringToFront()
            UpdateButtons()
        End Sub

        Private Sub UpdateButtons()
            Dim index As Integer = If(mCurrent Is Nothing, -1, mSteps.IndexOf(mCurrent))
            If index >= 0 Then mBack.Enabled = index > 0
            mNext.Text = If(index >= 0 AndAlso index = mSteps.Count - 1, mFinishCaption, mNextCaption)
            mPageInfo.Text = If(index >= 0 AndAlso Not String.IsNullOrEmpty(mPageInformationMask),
                                String.Format(mPageInformationMask, index + 1, mSteps.Count), "")
        End Sub
#End Region

    End Class

End Namespace
