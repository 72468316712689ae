' Drives the shared progress bar spProgressGlobal from a count held in module state.
' InitProgressBar must run first. ProgressInternal is the true count and ProgressVisible the last
' value shown, and the bar is only redrawn when they differ by at least ProgressStep, about a
' thousandth of the maximum.
Option Explicit On

Module modProgress

    Public ProgressVisible As Integer
    Public ProgressInternal As Integer
    Public ProgressMax As Integer
    Public ProgressStep As Integer

    Friend Sub InitProgressBar(ByVal Max As Integer, ByVal Caption As String)

        ProgressMax = Max
        ProgressInternal = 0
        ProgressVisible = 0
        ' CInt rounds to even, so a maximum of 2500 gives a step of 2. A maximum below 500 gives
        ' 0, which becomes 1.
        ProgressStep = CInt(ProgressMax / 1000)
        If ProgressStep = 0 Then ProgressStep = 1

        With Global.MultiLang.spProgressGlobal
            .Text = Caption
            .Value = 0
            .Maximum = Max
            .Minimum = 0
            .Refresh()
        End With

    End Sub

    Friend Sub IncrementProgressMax(ByVal Difference As Integer)
        Call AdjustProgressMax(ProgressMax + Difference)
    End Sub

    Friend Sub AdjustProgressMax(ByVal Max As Integer)

        ProgressMax = Max
        ProgressStep = CInt(ProgressMax / 1000)
        ' The count is clamped to a lowered maximum before Maximum is set, so the shown value
        ' never exceeds either the old or the new maximum.
        If ProgressInternal > ProgressMax Then
            ProgressInternal = ProgressMax
            ProgressVisible = ProgressInternal
            Global.MultiLang.spProgressGlobal.Value = ProgressVisible
        End If
        Global.MultiLang.spProgressGlobal.Maximum = ProgressMax

        ProgressVisible = ProgressInternal
        Global.MultiLang.spProgressGlobal.Value = ProgressVisible
        Global.MultiLang.spProgressGlobal.Refresh()

    End Sub

    Friend Sub IncrementProgressBar()
        Call SetProgressBar(ProgressInternal + 1)
    End Sub

    ''' <summary>
    ''' With a maximum of 5000 and a step of 5, a move from 10 to 14 is not drawn, but 15 is.
    ''' Reaching the maximum is always shown so that the bar completes.
    ''' </summary>
    Friend Sub SetProgressBar(ByVal Value As Integer)

        ProgressInternal = Value

        If ProgressInternal > ProgressMax Then
            Exit Sub
        ElseIf ProgressInternal = ProgressMax Then
            ProgressVisible = ProgressMax
            Global.MultiLang.spProgressGlobal.Value = ProgressVisible
        ElseIf ProgressInternal - ProgressVisible < ProgressStep AndAlso ProgressInternal - ProgressVisible > -ProgressStep Then
            ' Do Nothing
        Else
            ProgressVisible = ProgressInternal
            Global.MultiLang.spProgressGlobal.Value = ProgressVisible
        End If

    End Sub

End Module
