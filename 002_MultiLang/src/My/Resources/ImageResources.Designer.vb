Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The small images of the grid columns and rows (manifest resource MultiLang.ImageResources).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Module ImageResources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MultiLang.ImageResources", GetType(ImageResources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Control() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Control", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CheckMarkSmall() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("CheckMarkSmall", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property RedCrossSmall() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("RedCrossSmall", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property UnChecked() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("UnChecked", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Checked() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Checked", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property UncheckedDisabled() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("UncheckedDisabled", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property CheckedLeftArrow() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("CheckedLeftArrow", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property RadioButtonChecked() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("RadioButtonChecked", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property RadioButtonUnchecked() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("RadioButtonUnchecked", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property filter() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("filter", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property filter_red_cross() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("filter_red_cross", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property WrapText() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("WrapText", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Verbatim() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Verbatim", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Escape() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Escape", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Attribute() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Attribute", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Alternative() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Alternative", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property SunSmall() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("SunSmall", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property MoonSmall() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("MoonSmall", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property StarsSmall() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("StarsSmall", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

    End Module

End Namespace
