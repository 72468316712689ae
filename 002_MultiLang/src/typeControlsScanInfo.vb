''' <summary>
''' Settings for one scan of a component's control properties (ctlToolWindow.7): whether resource
''' names are scanned or the default values read from ResSet, and the brackets written around an
''' element index or key in property names, as in Items(0).
''' </summary>
Friend Structure typeControlsScanInfo
    Public ScanResourceNames As Boolean
    Public ResSet As System.Resources.ResourceSet
    Public LeftBracket As String
    Public RightBracket As String
End Structure
