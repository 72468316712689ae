''' <summary>
''' The tab control of the tool window: the Controls, Source Code and Resources pages.
''' </summary>
Public Class FixedTabControl
    Inherits TabControl
End Class
