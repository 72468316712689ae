Imports System.ComponentModel

''' <summary>
''' Flat progress bar of the tool window and the dialogs: fills Value between Minimum and Maximum
''' in ProgressBarColor and draws its Text centred on the bar.
''' </summary>
Public Class SmoothProgress
    Inherits Control

    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 100
    Private mValue As Integer = 0
    Private mProgressBarColor As Color = SystemColors.Highlight

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint leaves all drawing, background included, to OnPaint;
        ' double buffering avoids flicker, and ResizeRedraw repaints on resize because the fill
        ' width depends on the control width.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Integer)
            mMinimum = value
            ' Keeps Minimum no greater than Maximum; reassigning Value then clamps it into the new
            ' range, e.g. range 0..100 with Value 10 and Minimum set to 20 gives Value 20.
            If mMaximum < mMinimum Then mMaximum = mMinimum
            Me.Value = mValue
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Integer)
            mMaximum = value
            ' Same rule from the other side: a Maximum below Minimum pulls Minimum down to it, and
            ' Value is clamped again.
            If mMinimum > mMaximum Then mMinimum = mMaximum
            Me.Value = mValue
        End Set
    End Property

    ' Values outside the range are clamped to it.
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal value As Integer)
            mValue = Math.Min(Math.Max(value, mMinimum), mMaximum)
            Invalidate()
        End Set
    End Property

    Public Property ProgressBarColor() As Color
        Get
            Return mProgressBarColor
        End Get
        Set(ByVal value As Color)
            mProgressBarColor = value
            Invalidate()
        End Set
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            ' Repaints because the text is drawn on the bar itself.
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim r As Rectangle = ClientRectangle
        e.Graphics.Clear(BackColor)
        ' An empty range (Maximum equal to Minimum) draws no fill, which also avoids dividing by
        ' zero.
        If mMaximum > mMinimum Then
            ' Multiplying as Long avoids Integer overflow; integer division rounds down, e.g.
            ' width 200 and Value 30 in 0..120 give 50 pixels.
            Dim w As Integer = CInt(CLng(r.Width) * (mValue - mMinimum) \ (mMaximum - mMinimum))
            Using b As New SolidBrush(mProgressBarColor)
                e.Graphics.FillRectangle(b, r.X, r.Y, w, r.Height)
            End Using
        End If
        ' The text is drawn after the fill and the border last, so both stay visible over it.
        TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid)
    End Sub

End Class
