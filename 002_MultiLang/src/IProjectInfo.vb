''' <summary>
''' What a project's store keeps besides the translations: for every component (form, control,
''' resource file) the properties with their string IDs, and the project's named attributes
''' (settings). Property names have the form "control.property", e.g. "btOK.Text".
''' </summary>
Interface IProjectInfo
    ''' <summary>While True, changes are kept in memory; setting it back to False writes them.</summary>
    Property BulkUpdate() As Boolean
    ReadOnly Property IsReadOnly() As Boolean

    Function Components() As ICollection(Of String)
    Function PropertiesForComponent(ByVal Component As String) As ICollection(Of IControlProperty)
    Function FindProperty(ByVal Component As String, ByVal Name As String) As IControlProperty
    Function AddProperty(ByVal Component As String, ByVal Name As String, ByVal StringID As Integer, ByVal Selected As Boolean, ByVal ResourceName As String, ByVal Hidden As Boolean) As IControlProperty
    Sub SetStringID(ByVal Prop As IControlProperty, ByVal StringID As Integer)
    Sub SetName(ByVal Prop As IControlProperty, ByVal Name As String)
    Sub SetResourceName(ByVal Prop As IControlProperty, ByVal ResourceName As String)
    Sub SetSelected(ByVal Prop As IControlProperty, ByVal Selected As Boolean)
    Sub RemoveSingleProperty(ByVal Component As String, ByVal Name As String)
    ''' <summary>Removes every property of one control ("Control.*") of a component.</summary>
    Sub RemoveProperties(ByVal Component As String, ByVal Control As String)
    Sub RemoveComponent(ByVal Component As String)
    Sub RenameComponent(ByVal OldName As String, ByVal NewName As String)
    Sub RenameControl(ByVal Component As String, ByVal OldControl As String, ByVal NewControl As String)
    ''' <summary>True for a component the user excluded from scanning (attribute "IgnoredModule:" &amp; Name).</summary>
    Function IsIgnoredModule(ByVal Name As String) As Boolean
    Sub SaveProperties()

    Function GetBooleanAttribute(ByVal Name As String, ByVal DefaultValue As Boolean) As Boolean
    Sub SetBooleanAttribute(ByVal Name As String, ByVal Value As Boolean)
    Function GetStringAttribute(ByVal Name As String, ByVal DefaultValue As String) As String
    Sub SetStringAttribute(ByVal Name As String, ByVal Value As String)
End Interface
