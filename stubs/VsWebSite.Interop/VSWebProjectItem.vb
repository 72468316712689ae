' Stand-in for VsWebSite.VSWebProjectItem (VsWebSite.Interop, Visual Studio web-site projects): the
' interface the VS host hands in as ProjectItem.Object of a web-site item. Only the members called.
Namespace VsWebSite

    Public Interface VSWebProjectItem
        ''' <summary>Loads the item's code so its code model can be read.</summary>
        Sub Load()
        ''' <summary>Releases what Load loaded.</summary>
        Sub Unload()
    End Interface

End Namespace
