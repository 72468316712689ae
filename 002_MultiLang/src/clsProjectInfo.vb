''' <summary>
''' The &lt;Project&gt; section of an XML project store (clsXmlTranslationStore): the project's
''' attributes and, per component, its properties with their string IDs. Component names are
''' compared without regard to case, property names exactly.
''' </summary>
Friend Class clsProjectInfo
    Implements IProjectInfo

    Private mStore As clsXmlTranslationStore
    Private mProjectName As String
    Private mAttributes As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
    ''' <summary>
    ''' Keys are compared without regard to case, so "Form1" and "FORM1" share one property list;
    ''' the dictionary is sorted, so ToXml writes components in key order, while each list keeps the
    ''' order its properties were added in.
    ''' </summary>
    Private mComponents As New SortedDictionary(Of String, List(Of clsControlProperty))(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Passed to the store with every change; while it is True, the store receives the bulk flag,
    ''' and setting it back to False saves once.
    ''' </summary>
    Private mBulkUpdate As Boolean

    Friend Sub New(ByVal Store As clsXmlTranslationStore, ByVal ProjectName As String)
        mStore = Store
        mProjectName = ProjectName
    End Sub

    Friend ReadOnly Property ProjectName() As String
        Get
            Return mProjectName
        End Get
    End Property

    ''' <summary>
    ''' Builds the element FromXml reads back; the Boolean attributes are written by XAttribute as
    ''' "true"/"false", which CBool accepts on reading.
    ''' </summary>
    Friend Function ToXml() As XElement
        Dim pe As New XElement("Project", New XAttribute("Name", mProjectName))
        For Each a As KeyValuePair(Of String, String) In mAttributes
            pe.Add(New XElement("Attribute", New XAttribute("Name", a.Key), New XAttribute("Value", a.Value)))
        Next
        For Each c As KeyValuePair(Of String, List(Of clsControlProperty)) In mComponents
            Dim ce As New XElement("Component", New XAttribute("Name", c.Key))
            For Each p As clsControlProperty In c.Value
                ce.Add(New XElement("Property", New XAttribute("Name", p.mName), New XAttribute("StringID", p.mStringID), _
                                    New XAttribute("Selected", p.mSelected), New XAttribute("ResourceName", p.mResourceName), _
                                    New XAttribute("Hidden", p.mHidden)))
            Next
            pe.Add(ce)
        Next
        Return pe
    End Function

    ''' <summary>
    ''' Adds to what this object already holds: an attribute of the same name is overwritten,
    ''' properties are appended without a duplicate check. Changed is not called, so loading does
    ''' not report a change to the store.
    ''' </summary>
    Friend Sub FromXml(ByVal pe As XElement)
        For Each ae As XElement In pe.Elements("Attribute")
            mAttributes(ae.@Name) = ae.@Value
        Next
        For Each ce As XElement In pe.Elements("Component")
            Dim Props As List(Of clsControlProperty) = GetComponent(ce.@Name, True)
            For Each p As XElement In ce.Elements("Property")
                Props.Add(New clsControlProperty(ce.@Name, p.@Name, CInt(p.@StringID), CBool(p.@Selected), p.@ResourceName, CBool(p.@Hidden)))
            Next
        Next
    End Sub

    ''' <summary>
    ''' With Create False an unknown component gives Nothing; with Create True an empty list is
    ''' registered, so the component then exists and is written by ToXml even if it gets no
    ''' properties.
    ''' </summary>
    Private Function GetComponent(ByVal Component As String, ByVal Create As Boolean) As List(Of clsControlProperty)
        Dim Props As List(Of clsControlProperty) = Nothing
        If Not mComponents.TryGetValue(Component, Props) AndAlso Create Then
            Props = New List(Of clsControlProperty)
            mComponents.Add(Component, Props)
        End If
        Return Props
    End Function

    Private Sub Changed()
        mStore.Changed(mBulkUpdate)
    End Sub

#Region "IProjectInfo"

    ''' <summary>
    ''' Clearing the flag saves the store at once, so a batch of changes made while it was True ends
    ''' with a single save; setting it to True saves nothing.
    ''' </summary>
    Private Property BulkUpdate() As Boolean Implements IProjectInfo.BulkUpdate
        Get
            Return mBulkUpdate
        End Get
        Set(ByVal value As Boolean)
            mBulkUpdate = value
            If Not value Then mStore.Save()
        End Set
    End Property

    Private ReadOnly Property IsReadOnly() As Boolean Implements IProjectInfo.IsReadOnly
        Get
            Return DirectCast(mStore, ITranslationStore).IsReadOnly
        End Get
    End Property

    Private Function Components() As ICollection(Of String) Implements IProjectInfo.Components
        ' A copy of the keys, so callers may remove or rename components while they loop over the
        ' result.
        Return New List(Of String)(mComponents.Keys)
    End Function

    Private Function PropertiesForComponent(ByVal Component As String) As ICollection(Of IControlProperty) Implements IProjectInfo.PropertiesForComponent
        ' Always a new list, empty for an unknown component, never Nothing.
        Dim Result As New List(Of IControlProperty)
        Dim Props As List(Of clsControlProperty) = GetComponent(Component, False)
        If Props IsNot Nothing Then Result.AddRange(Props)
        Return Result
    End Function

    ''' <summary>
    ''' The component is found without regard to case; the first property whose name matches is
    ''' returned, Nothing when there is none.
    ''' </summary>
    Private Function FindProperty(ByVal Component As String, ByVal Name As String) As IControlProperty Implements IProjectInfo.FindProperty
        Dim Props As List(Of clsControlProperty) = GetComponent(Component, False)
        If Props IsNot Nothing Then
            For Each p As clsControlProperty In Props
                If p.mName = Name Then Return p
            Next
        End If
        Return Nothing
    End Function

    Private Function AddProperty(ByVal Component As String, ByVal Name As String, ByVal StringID As Integer, ByVal Selected As Boolean, ByVal ResourceName As String, ByVal Hidden As Boolean) As IControlProperty Implements IProjectInfo.AddProperty
        ' No duplicate check: a second property of an existing name is appended, and FindProperty
        ' keeps returning the first one.
        Dim p As New clsControlProperty(Component, Name, StringID, Selected, ResourceName, Hidden)
        GetComponent(Component, True).Add(p)
        Changed()
        Return p
    End Function

    Private Sub SetStringID(ByVal Prop As IControlProperty, ByVal StringID As Integer) Implements IProjectInfo.SetStringID
        ' Prop must be an object made by this class; any other IControlProperty throws
        ' InvalidCastException. Changed is called even when the value is the same.
        DirectCast(Prop, clsControlProperty).mStringID = StringID
        Changed()
    End Sub

    Private Sub SetName(ByVal Prop As IControlProperty, ByVal Name As String) Implements IProjectInfo.SetName
        DirectCast(Prop, clsControlProperty).mName = Name
        Changed()
    End Sub

    Private Sub SetResourceName(ByVal Prop As IControlProperty, ByVal ResourceName As String) Implements IProjectInfo.SetResourceName
        ' Nothing is kept as "", so mResourceName is never Nothing and StartsWith in RenameControl
        ' and the XAttribute in ToXml always get a string.
        DirectCast(Prop, clsControlProperty).mResourceName = If(ResourceName, "")
        Changed()
    End Sub

    Private Sub SetSelected(ByVal Prop As IControlProperty, ByVal Selected As Boolean) Implements IProjectInfo.SetSelected
        DirectCast(Prop, clsControlProperty).mSelected = Selected
        Changed()
    End Sub

    Private Sub RemoveSingleProperty(ByVal Component As String, ByVal Name As String) Implements IProjectInfo.RemoveSingleProperty
        Dim Props As List(Of clsControlProperty) = GetComponent(Component, False)
        ' The store is told of a change only when at least one property was removed.
        If Props IsNot Nothing AndAlso Props.RemoveAll(Function(p) p.mName = Name) > 0 Then Changed()
    End Sub

    Private Sub RemoveProperties(ByVal Component As String, ByVal Control As String) Implements IProjectInfo.RemoveProperties
        Dim Props As List(Of clsControlProperty) = GetComponent(Component, False)
        ' The "." keeps other controls apart: Control "Text1" removes "Text1.Caption" and
        ' "Text1.ToolTip" but neither "Text10.Caption" nor a property named just "Text1".
        If Props IsNot Nothing AndAlso Props.RemoveAll(Function(p) p.mName.StartsWith(Control & ".", StringComparison.Ordinal)) > 0 Then Changed()
    End Sub

    Private Sub RemoveComponent(ByVal Component As String) Implements IProjectInfo.RemoveComponent
        If mComponents.Remove(Component) Then Changed()
    End Sub

    ''' <summary>The properties of the old name are added to those the new name may already have.</summary>
    Private Sub RenameComponent(ByVal OldName As String, ByVal NewName As String) Implements IProjectInfo.RenameComponent
        Dim Props As List(Of clsControlProperty) = GetComponent(OldName, False)
        If Props IsNot Nothing Then
            ' The old key goes first, so a rename that only changes case registers the list again
            ' under NewName's spelling.
            mComponents.Remove(OldName)
            Dim Target As List(Of clsControlProperty) = GetComponent(NewName, True)
            For Each p As clsControlProperty In Props
                ' Each moved property also gets the new component name, so
                ' IControlProperty.Component agrees with the key it is stored under.
                p.mComponent = NewName
                Target.Add(p)
            Next
            Changed()
        End If
    End Sub

    ''' <summary>
    ''' The old control's properties and resource names take the new name; a property the new name
    ''' already has (one a rescan added) gives way, so the old string ID and its translations stay.
    ''' </summary>
    Private Sub RenameControl(ByVal Component As String, ByVal OldControl As String, ByVal NewControl As String) Implements IProjectInfo.RenameControl
        Dim Props As List(Of clsControlProperty) = GetComponent(Component, False)
        If Props IsNot Nothing Then
            ' FindAll returns a separate list, so the RemoveAll below can change Props without
            ' disturbing this loop.
            For Each p As clsControlProperty In Props.FindAll(Function(q) q.mName.StartsWith(OldControl & ".", StringComparison.Ordinal))
                ' Only the control prefix is replaced: OldControl "cmdOK", NewControl "btnOK"
                ' turns "cmdOK.Caption" into "btnOK.Caption".
                Dim NewName As String = NewControl & p.mName.Substring(OldControl.Length)
                ' Done before the rename, so exactly one property of the new name remains
                ' afterwards: the old one, with its string ID.
                Props.RemoveAll(Function(q) q.mName = NewName)
                p.mName = NewName
                ' A resource name not built on the old control's prefix is kept as it is.
                If p.mResourceName.StartsWith(OldControl & ".", StringComparison.Ordinal) Then
                    p.mResourceName = NewControl & p.mResourceName.Substring(OldControl.Length)
                End If
            Next
            Changed()
        End If
    End Sub

    Private Function IsIgnoredModule(ByVal Name As String) As Boolean Implements IProjectInfo.IsIgnoredModule
        ' The ignore flag is a Boolean project attribute named by prefix and module, e.g.
        ' "IgnoredModule:Module1"; absent means not ignored.
        Return GetBooleanAttribute("IgnoredModule:" & Name, False)
    End Function

    ''' <summary>Writes the pending changes of the store file now.</summary>
    Private Sub SaveProperties() Implements IProjectInfo.SaveProperties
        mStore.Save()
    End Sub

    Private Function GetBooleanAttribute(ByVal Name As String, ByVal DefaultValue As Boolean) As Boolean Implements IProjectInfo.GetBooleanAttribute
        Dim Value As String = Nothing
        ' SetBooleanAttribute stores Value.ToString ("True"/"False"), which CBool reads back.
        If mAttributes.TryGetValue(Name, Value) Then Return CBool(Value)
        Return DefaultValue
    End Function

    Private Sub SetBooleanAttribute(ByVal Name As String, ByVal Value As Boolean) Implements IProjectInfo.SetBooleanAttribute
        SetStringAttribute(Name, Value.ToString)
    End Sub

    Private Function GetStringAttribute(ByVal Name As String, ByVal DefaultValue As String) As String Implements IProjectInfo.GetStringAttribute
        Dim Value As String = Nothing
        If mAttributes.TryGetValue(Name, Value) Then Return Value
        Return DefaultValue
    End Function

    Private Sub SetStringAttribute(ByVal Name As String, ByVal Value As String) Implements IProjectInfo.SetStringAttribute
        Dim OldValue As String = Nothing
        ' A new name, or a value that differs from the stored one, is written and reported;
        ' setting the same value again causes no change and so no save.
        If Not mAttributes.TryGetValue(Name, OldValue) OrElse OldValue <> Value Then
            ' Nothing is stored as "", so every attribute has a value for ToXml.
            mAttributes(Name) = If(Value, "")
            Changed()
        End If
    End Sub

#End Region

End Class

''' <summary>One stored property of a component; changed only through clsProjectInfo.</summary>
Friend Class clsControlProperty
    Implements IControlProperty

    ''' <summary>
    ''' Friend fields, so clsProjectInfo writes them directly and reports each change to the store;
    ''' the interface exposes them read-only.
    ''' </summary>
    Friend mComponent As String
    Friend mName As String
    Friend mStringID As Integer
    Friend mSelected As Boolean
    Friend mResourceName As String
    Friend mHidden As Boolean

    Friend Sub New(ByVal Component As String, ByVal Name As String, ByVal StringID As Integer, ByVal Selected As Boolean, ByVal ResourceName As String, ByVal Hidden As Boolean)
        mComponent = Component
        mName = Name
        mStringID = StringID
        mSelected = Selected
        ' Same rule as SetResourceName: never Nothing.
        mResourceName = If(ResourceName, "")
        mHidden = Hidden
    End Sub

    ''' <summary>
    ''' The members are Private, so they are reached only through IControlProperty.
    ''' </summary>
    Private ReadOnly Property Component() As String Implements IControlProperty.Component
        Get
            Return mComponent
        End Get
    End Property

    Private ReadOnly Property Name() As String Implements IControlProperty.Name
        Get
            Return mName
        End Get
    End Property

    Private ReadOnly Property StringID() As Integer Implements IControlProperty.StringID
        Get
            Return mStringID
        End Get
    End Property

    Private ReadOnly Property Selected() As Boolean Implements IControlProperty.Selected
        Get
            Return mSelected
        End Get
    End Property

    Private ReadOnly Property ResourceName() As String Implements IControlProperty.ResourceName
        Get
            Return mResourceName
        End Get
    End Property

    Private ReadOnly Property Hidden() As Boolean Implements IControlProperty.Hidden
        Get
            Return mHidden
        End Get
    End Property
End Class
