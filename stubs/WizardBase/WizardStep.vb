' Stand-in for WizardBase.WizardStep (WizardBase wizard control library): one page of a wizard,
' with a header (Title, Subtitle, Icon), an optional gradient panel on the left (LeftPair,
' BindingImage) and the ContentPanel that holds the page's controls.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace WizardBase

    ''' <summary>The two colours and the angle of the left panel's gradient.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ColorPair
        Friend Event Changed As EventHandler
        Private mBackColor1 As Color = Color.White
        Private mBackColor2 As Color = Color.White
        Private mGradient As Integer = 90

        Public Property BackColor1 As Color
            Get
                Return mBackColor1
            End Get
            Set(value As Color)
                mBackColor1 = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor2 As Color
            Get
                Return mBackColor2
            End Get
            Set(value As Color)
                mBackColor2 = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Angle of the gradient in degrees.</summary>
        Public Property Gradient As Integer
            Get
                Return mGradient
            End Get
            Set(value As Integer)
                mGradient = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    <ToolboxItem(False)>
    Public Class WizardStep
        Inherits Control

        Private Const HeaderHeight As Integer = 80
        Private Const LeftWidth As Integer = 164

        Private ReadOnly mHeader As New Panel
        Private ReadOnly mLeft As New Panel
        Private ReadOnly mContent As New Panel
        Private ReadOnly mLeftPair As New ColorPair
        Private mTitle As String = ""
        Private mSubtitle As String = ""
        Private mIcon As Image
        Private mBindingImage As Image

        Public Sub New()
            mContent.Name = "ContentPanel"
            mContent.Dock = DockStyle.Fill
            mLeft.Dock = DockStyle.Left
            mLeft.Width = LeftWidth
            mHeader.Dock = DockStyle.Top
            mHeader.Height = HeaderHeight
            ' The last one added is docked first: header over the full width, then the left panel.
            Controls.Add(mContent)
            Controls.Add(mLeft)
            Controls.Add(mHeader)
            AddHandler mHeader.Paint, AddressOf PaintHeader
            AddHandler mLeft.Paint, AddressOf PaintLeft
            AddHandler mHeader.Resize, Sub() mHeader.Invalidate()
            AddHandler mLeft.Resize, Sub() mLeft.Invalidate()
            AddHandler mLeftPair.Changed, Sub() mLeft.Invalidate()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ContentPanel As Panel
            Get
                Return mContent
            End Get
        End Property

        Public Property Title As String
            Get
                Return mTitle
            End Get
            Set(value As String)
                mTitle = If(value, "")
                mHeader.Invalidate()
            End Set
        End Property

        Public Property Subtitle As String
            Get
                Return mSubtitle
            End Get
            Set(value As String)
                mSubtitle = If(value, "")
                mHeader.Invalidate()
            End Set
        End Property

        ''' <summary>Image shown at the right of the header.</summary>
        Public Property Icon As Image
            Get
                Return mIcon
            End Get
            Set(value As Image)
                mIcon = value
                mHeader.Invalidate()
            End Set
        End Property

        ''' <summary>Image drawn at the bottom of the left panel (none when Nothing).</summary>
        Public Property BindingImage As Image
            Get
                Return mBindingImage
            End Get
            Set(value As Image)
                mBindingImage = value
                mLeft.Invalidate()
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LeftPair As ColorPair
            Get
                Return mLeftPair
            End Get
        End Property

        Public Property LeftPanelVisible As Boolean
            Get
                Return mLeft.Visible
            End Get
            Set(value As Boolean)
                mLeft.Visible = value
            End Set
        End Property

        Private Sub PaintHeader(sender As Object, e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim right As Integer = mHeader.Width - 8
            If mIcon IsNot Nothing Then
                Dim h As Integer = Math.Min(mIcon.Height, HeaderHeight - 16)
                Dim w As Integer = CInt(mIcon.Width * h / Math.Max(1, mIcon.Height))
                right -= w
                g.DrawImage(mIcon, right, (HeaderHeight - h) \ 2, w, h)
                right -= 8
            End If
            Using titleFont As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(g, mTitle, titleFont, New Rectangle(12, 12, Math.Max(0, right - 12), titleFont.Height + 4), ForeColor, TextFormatFlags.EndEllipsis)
            End Using
            TextRenderer.DrawText(g, mSubtitle, Font, New Rectangle(24, 38, Math.Max(0, right - 24), HeaderHeight - 42), ForeColor, TextFormatFlags.WordBreak)
            g.DrawLine(SystemPens.ControlDark, 0, HeaderHeight - 1, mHeader.Width, HeaderHeight - 1)
        End Sub

        Private Sub PaintLeft(sender As Object, e As PaintEventArgs)
            Dim r As Rectangle = mLeft.ClientRectangle
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Using b As New LinearGradientBrush(r, mLeftPair.BackColor1, mLeftPair.BackColor2, mLeftPair.Gradient)
                e.Graphics.FillRectangle(b, r)
            End Using
            If mBindingImage IsNot Nothing Then
                e.Graphics.DrawImage(mBindingImage, 0, r.Height - mBindingImage.Height)
            End If
        End Sub
    End Class

End Namespace
