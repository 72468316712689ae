' Builds the translation grid rows for one designer object by walking its properties through
' TypeDescriptor, and recurses into nested objects and collection items. Localizable, browsable
' String and String() properties become property rows or array element rows. Their original text
' comes from the translation store, the resource set or the live value, depending on
' Info.ScanResourceNames. New strings are registered with NewPropertyWithString. Object and
' collection properties get child rows filled by recursive calls, and those rows are dropped again
' when they end up empty. A final pass removes plain property rows whose name repeats an extender
' row. Option Strict Off allows the late-bound calls on Site, Category and Item.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports EnvDTE80
Imports EnvDTE
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources
Imports System.IO
Imports TreeGridViewVirtual

Partial Public Class ctlToolWindow
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Three name prefixes, each ending in a dot, are extended with every property name.
    ''' ControlNameDot builds the row's full display path, ShortNameDot the resource name and
    ''' CompilerNameDot the expression used in code. SortKeyPrefix is carried unchanged into every
    ''' row's sort key and every recursive call. Info supplies the scan mode, the resource set and
    ''' the bracket characters used for indexes; it is passed down the recursion and is only read
    ''' here.
    ''' </summary>
    Private Sub AddPropertyNodes( _
        ByVal ControlNameDot As String, ByVal ParentNode As clsLanguageGridRow, _
        ByVal Ctrl As Object, ByVal foc As clsFormOrControl, _
        ByVal ShortNameDot As String, ByVal SortKeyPrefix As Char, ByVal CompilerNameDot As String, _
        ByRef Info As typeControlsScanInfo)
        '
        'Add nodes to a control or object node for the control's or object's properties.
        '
        'If Info.ScanResourceNames is false, uses Info.ResSet to retrieve default values.
        '
        'This routine can be called recursively

        Dim ConCollInfo As ControlsNodeInfo
        ' All rows created below, at every recursion depth, use this project and foc.InternalName
        ' as their owner.
        Dim oProj As clsProject
        Dim ControlFullName As String  'Full name of control, e.g. Form1.Picturebox1
        Dim TypeBrowsable As Boolean   'True if a control is browsable
        Dim IsHidden As Boolean        'Value for clsLanguageGridRow.IsHidden
        Dim StringExists As Boolean
        ' When true, rows built for the current property are extender rows, and the compiler name
        ' is rewritten as a provider Set or Get call.
        Dim AddingNode As Boolean      'True if the property is provided by an extender
        ' This is not reset for each property; its value comes from the last GetStringID call or
        ' from the assignments after NewPropertyWithString.
        Dim AddedNode As Boolean       'True if we added (or could add) a child node
        Dim ResourceError As Boolean   'True if the original value could not be read
        Dim StringID As Integer        'String ID
        ' Passed as Nothing to the first GetStringID lookup in resource-name scan mode.
        Dim pName As String

        ' The flags below start false once per call. Inside the loop they are changed only through
        ' the GetStringID calls and the explicit assignments further down.
        oProj = foc.MLProject
        IsHidden = False
        StringExists = False
        AddedNode = False
        ControlFullName = foc.InternalName
        Dim ProgID As String

        Log("AddPropertyNodes() for " & ControlNameDot)

        ' Get the ProgID in case we don't have it.
        ConCollInfo = TryCast(ParentNode.AssociatedObject, ControlsNodeInfo) ' just top level control
        ' ParentNode has a ControlsNodeInfo only when it was created as a control or object row.
        ' Rows created by this routine always get one, so a recursive call inherits the child
        ' object's type name as its ProgID.
        If ConCollInfo Is Nothing Then
            ProgID = String.Empty
        Else
            ProgID = ConCollInfo.ProgID
        End If

        'Iterate through a control's properties. At this level we know if it is 
        'a string property (other type) or string array property.
        Dim p As PropertyDescriptor
        Dim PropType As Type
        Dim PropFullName As String
        Dim PropControlName As String
        Dim PropShortNameDot As String
        Dim PropCompilerNameDot As String
        Dim DisplayName As String
        Dim IsStringProp As Boolean, IsStringArrayProp As Boolean
        Dim ValueFromCtlStr As String ' the translated value from the control's string ID
        Dim ValueInCode As String ' the string value from the code or resource file
        Dim Ext As ExtenderProvidedPropertyAttribute
        Dim ExtenderProviderName As String
        Dim Done As Boolean  ' temporary boolean for controlling for each property loop.
        ' TypeDescriptor can also return extender-provided properties for a sited component. Those
        ' are recognised below by their ExtenderProvidedPropertyAttribute.
        For Each p In TypeDescriptor.GetProperties(Ctrl)
            'Is the property a string or string array?
            PropType = p.PropertyType
            PropFullName = p.Name
            DisplayName = p.DisplayName
            ' The display path uses DisplayName, but the resource and compiler names use the real
            ' property name. With ControlNameDot "Form1.Button1." and property Text,
            ' PropControlName becomes "Form1.Button1.Text".
            PropControlName = ControlNameDot & DisplayName
            PropShortNameDot = ShortNameDot & PropFullName
            PropCompilerNameDot = CompilerNameDot & PropFullName
            'are we going to add a node for this property?
            Done = False
            AddingNode = False
            ExtenderProviderName = Nothing
            If PropType Is Nothing Then
                Log("PropertyType of {0} is null reference", PropControlName)
            Else
                ' Only exact String and String() types match. Other collection or object types
                ' fall through to the non-string branch.
                IsStringProp = PropType Is GetType(System.String)
                IsStringArrayProp = PropType Is GetType(System.String())
                If IsStringProp OrElse IsStringArrayProp Then
                    'If property is browsable and localizable
                    If p.IsLocalizable AndAlso p.IsBrowsable Then
                        ' walk through string props of control
                        If IsStringProp Then
                            'Examine one string property
                            Log(DisplayName)
                            ' In resource-name scan mode the stored translation is compared with
                            ' the value currently in code. Otherwise the original text is read
                            ' from resources or from the live property.
                            If Info.ScanResourceNames Then
                                'Check if property is language-enabled
                                'Get its current value. If the value is legal and
                                'not blank and unequal to the translation, set the translation.
                                pName = Nothing
                                ' The first lookup identifies the string by the control path alone
                                ' (pName is Nothing, last argument False). The flags AddedNode,
                                ' IsHidden and StringExists used afterwards are the ones present
                                ' after this call.
                                StringID = GetStringID(oProj, ControlFullName, PropControlName, pName, AddedNode, IsHidden, StringExists, False, False, False)
                                ' This is the stored text of that string ID in the project's
                                ' original language; it is compared with the code value next.
                                ValueFromCtlStr = GetLangTextForCtrl(oProj.TranslationStore, StringID, oProj.OriginalIetfTag)       'translated value of string ID
                                ValueInCode = CType(p.GetValue(Ctrl), String)   'value of string property in code
                                ' For example, code value "OK" against stored text "Okay" triggers
                                ' a second lookup in which the code value itself is passed as the
                                ' resource name. An empty code value, or one equal to the stored
                                ' text, keeps the first ID.
                                If Not ValueInCode Is Nothing AndAlso ValueInCode.Length > 0 AndAlso ValueInCode <> ValueFromCtlStr Then
                                    PropShortNameDot = ValueInCode
                                    StringID = GetStringID(oProj, ControlFullName, PropControlName, PropShortNameDot, AddedNode, IsHidden, StringExists, False, False, True)
                                End If
                                ResourceError = False
                            Else
                                'Get original value from resources.
                                Try
                                    If Not Info.ResSet Is Nothing Then
                                        ' The resource key is the short dotted name, for example
                                        ' "Button1.Text" when ShortNameDot is "Button1.".
                                        ValueFromCtlStr = GetStringFromResourceSet(Info.ResSet, PropShortNameDot)
                                    Else
                                        ' Without a resource set, the live property value stands
                                        ' in as the original text.
                                        ValueFromCtlStr = CType(p.GetValue(Ctrl), String)
                                    End If
                                    ResourceError = False
                                Catch ex As Exception
                                    ' Any failure while reading the value leaves a localized error
                                    ' text as the original text. ResourceError then stops the
                                    ' string ID and registration steps below.
                                    ValueFromCtlStr = ml_string(247, "Error")
                                    ResourceError = True
                                End Try
                                ' The ninth argument tells GetStringID whether the original text
                                ' is empty.
                                StringID = GetStringID(oProj, ControlFullName, PropControlName, PropShortNameDot, AddedNode, IsHidden, StringExists, False, String.IsNullOrEmpty(ValueFromCtlStr), False)
                            End If
                            ' A row is created only when the string is already known or has some
                            ' text. An unknown, empty property produces no row.
                            If StringID <> -1 OrElse Not String.IsNullOrEmpty(ValueFromCtlStr) Then
                                'Add a node for the string property 
                                Dim pgr As New clsLanguageGridRow(enumNodeType.ntSimpleProperty, foc.MLProject, DisplayName, ControlFullName, Nothing)
                                ParentNode.Nodes.Add(pgr)
                                ' For the same prefix, the "A" marker separates string property
                                ' rows from child object rows, which use "B".
                                pgr.SortKey = CStr(SortKeyPrefix) & "A" & PropControlName
                                ConCollInfo = New ControlsNodeInfo
                                pgr.AssociatedObject = ConCollInfo
                                pgr.IsHidden = IsHidden
                                pgr.FullName = PropControlName
                                With ConCollInfo
                                    .SimpleName = DisplayName
                                    ' -1 marks a row that is not an array element. Array parent
                                    ' rows hold the element count, and element rows hold their
                                    ' index.
                                    .ArrayIndexOrCount = -1
                                    .ResourceName = PropShortNameDot
                                    .CompilerName = PropCompilerNameDot
                                    .ProgID = ProgID
                                End With
                                For Each Attr As Attribute In p.Attributes
                                    ' Only the first extender attribute is used. It rewrites the
                                    ' compiler name into a call on the provider component.
                                    If Attr.GetType Is GetType(ExtenderProvidedPropertyAttribute) Then
                                        'this is a property of an extender property, so
                                        'replace the compiler name with the extender property name
                                        Ext = CType(Attr, ExtenderProvidedPropertyAttribute)
                                        Dim oProvider As Object = Ext.Provider
                                        ExtenderProviderName = CType(oProvider.Site, ISite).Name
                                        AddingNode = True
                                        ' This strips the trailing dot, so ShortNameDot must be
                                        ' non-empty. With provider site "ToolTip1", property
                                        ' ToolTip and ShortNameDot "Button1.", the compiler name
                                        ' becomes "ToolTip1.SetToolTip(Button1,?)".
                                        Dim lcPropNoBracket As String = ShortNameDot.Substring(0, ShortNameDot.Length - 1)
                                        ConCollInfo.CompilerName = ExtenderProviderName & ".Set" & PropFullName & "(" & lcPropNoBracket & ",?)"
                                        Exit For
                                    End If
                                Next
                                pgr.OriginalText = ValueFromCtlStr
                                ' On a read error, no string ID is stored on the row, and the row
                                ' is forced to a disabled type.
                                If ResourceError Then
                                    'when the original value could not be read, only add the text
                                    AddedNode = False
                                Else
                                    'Set the string id. Add to the project if it is not present and the string isn't blank
                                    If (Not StringExists) AndAlso oProj.OriginalLanguageDefined AndAlso (Not String.IsNullOrEmpty(ValueFromCtlStr)) Then
                                        StringID = NewPropertyWithString(oProj, ControlFullName, PropControlName, PropShortNameDot, ValueFromCtlStr, foc)
                                        AddedNode = True
                                    End If
                                    pgr.StringId = StringID
                                End If
                                ' Node type depends on two flags: extender or plain property, and
                                ' enabled when AddedNode is true or disabled otherwise.
                                If AddingNode Then
                                    If AddedNode Then
                                        pgr.NodeType = enumNodeType.ntExtendedProperty
                                    Else
                                        pgr.NodeType = enumNodeType.ntExtendedPropertyDisabled
                                    End If
                                Else
                                    If AddedNode Then
                                        pgr.NodeType = enumNodeType.ntSimpleProperty
                                    Else
                                        pgr.NodeType = enumNodeType.ntSimplePropertyDisabled
                                    End If
                                End If
                            End If
                        ElseIf IsStringArrayProp Then
                            'For each element in the array:
                            'Check if property is language-enabled. If so, set the
                            'translation or the original text (if not translated yet).
                            'walk through string array properties of object
                            Try
                                ' The Try covers the whole array. Any exception stops at that
                                ' element, is reported to the output pane and leaves the nodes
                                ' already added. A Nothing or
                                ' empty array adds no node.
                                Dim a() As String = CType(p.GetValue(Ctrl), String())
                                ' A Nothing or empty array adds no row at all, not even the parent
                                ' row.
                                If Not a Is Nothing Then
                                    Dim n As Integer = a.Length
                                    If n > 0 Then
                                        'Add a node for the string array property
                                        Dim pgr As New clsLanguageGridRow(enumNodeType.ntStringArrayObject, foc.MLProject, DisplayName, ControlFullName, Nothing)
                                        pgr.ImageIndex = 87
                                        ParentNode.Nodes.Add(pgr)
                                        pgr.SortKey = CStr(SortKeyPrefix) & "A" & PropControlName
                                        ConCollInfo = New ControlsNodeInfo
                                        pgr.AssociatedObject = ConCollInfo
                                        pgr.FullName = PropControlName
                                        With ConCollInfo
                                            .SimpleName = DisplayName
                                            .ArrayIndexOrCount = -1
                                            .ResourceName = PropShortNameDot
                                            .CompilerName = PropCompilerNameDot
                                            .ProgID = ProgID
                                        End With
                                        ' The parent row records the element count, and each
                                        ' element row below records its own index.
                                        ConCollInfo.ArrayIndexOrCount = n
                                        For i As Integer = 0 To n - 1
                                            'Add each name string in the collection
                                            Dim elemName As String = PropFullName & Info.LeftBracket & CStr(i) & Info.RightBracket
                                            ' PropControlName is overwritten for each element, so
                                            ' the error message in the Catch names the element at
                                            ' which reading stopped.
                                            PropControlName = ControlNameDot & elemName

                                            'name property ShortNameDot.Name[X]
                                            PropShortNameDot = ShortNameDot & elemName

                                            'name property CompilerNameDot.Name[X]
                                            PropCompilerNameDot = CompilerNameDot & elemName

                                            ' Same two-mode logic as for a single string property,
                                            ' with the value taken from the array element instead
                                            ' of from the property.
                                            If Info.ScanResourceNames Then
                                                pName = Nothing
                                                StringID = GetStringID(oProj, ControlFullName, PropControlName, pName, AddedNode, IsHidden, StringExists, False, False, False)
                                                ValueFromCtlStr = GetLangTextForCtrl(oProj.TranslationStore, StringID, oProj.OriginalIetfTag)
                                                ValueInCode = a(i)
                                                If Not ValueInCode Is Nothing AndAlso ValueInCode.Length > 0 AndAlso ValueInCode <> ValueFromCtlStr Then
                                                    PropShortNameDot = ValueInCode
                                                    StringID = GetStringID(oProj, ControlFullName, PropControlName, PropShortNameDot, AddedNode, IsHidden, StringExists, False, False, True)
                                                End If
                                            Else
                                                'Get original value from the array.
                                                ValueFromCtlStr = a(i)
                                                StringID = GetStringID(oProj, ControlFullName, PropControlName, PropShortNameDot, AddedNode, IsHidden, StringExists, False, String.IsNullOrEmpty(ValueFromCtlStr), False)
                                            End If

                                            'Add a node for the string array element
                                            Dim pgrElem As New clsLanguageGridRow(enumNodeType.ntStringArrayElement, foc.MLProject, PropFullName, ControlFullName, Nothing)
                                            pgr.Nodes.Add(pgrElem)
                                            ' The zero-padded index keeps string order equal to
                                            ' array order: "Items(0009)" sorts before
                                            ' "Items(0010)".
                                            Dim kludgeSortKey As String = PropFullName & "(" & i.ToString("0000") & ")"
                                            pgrElem.SortKey = CStr(SortKeyPrefix) & kludgeSortKey
                                            ConCollInfo = New ControlsNodeInfo
                                            pgrElem.AssociatedObject = ConCollInfo
                                            pgrElem.IsHidden = IsHidden
                                            pgrElem.FullName = PropControlName
                                            With ConCollInfo
                                                .SimpleName = PropFullName
                                                .ArrayIndexOrCount = i
                                                .ResourceName = PropShortNameDot
                                                .CompilerName = PropCompilerNameDot
                                                .ProgID = ProgID
                                            End With
                                            pgrElem.OriginalText = ValueFromCtlStr
                                            ' Same registration rule as for single properties.
                                            ' Each element is registered separately under its own
                                            ' indexed path and resource name.
                                            If (Not StringExists) AndAlso oProj.OriginalLanguageDefined AndAlso (Not String.IsNullOrEmpty(ValueFromCtlStr)) Then
                                                StringID = NewPropertyWithString(oProj, ControlFullName, PropControlName, PropShortNameDot, ValueFromCtlStr, foc)
                                                AddedNode = True
                                            End If
                                            pgrElem.StringId = StringID
                                            ' The element row is enabled only when AddedNode is
                                            ' true.
                                            If AddedNode Then
                                                pgrElem.NodeType = enumNodeType.ntStringArrayElement
                                            Else
                                                pgrElem.NodeType = enumNodeType.ntStringArrayElementDisabled
                                            End If

                                        Next
                                    End If
                                End If
                            Catch ex As Exception
                                oOutputPane.OutputString("Error reading string array in AddPropertyNodes(): " & PropControlName & vbCrLf)
                            End Try
                        End If
                    End If
                Else
                    'Property is non-string
                    'Is property another control, e.g. DataGrid.DataSet?
                    'Does instance implement ICollection? If so, walk through objects ...
                    'Is property a value type? These are leaves, so stop.
                    'Else recursively process subcontrols.

                    'DesignerSerializationVisibility.Visible serializes an object as a single item.
                    'For a collection this will put the structure of the collection in
                    'but not the individual items of the collection.
                    'DesignerSerializationVisibility.Hidden does not serialize an object at all.
                    'DesignerSerializationVisibility.Content serializes the object's properties and sub
                    'collection items into code.

                    TypeBrowsable = False
                    ' Despite the name, this is true whenever the declared property type
                    ' implements ICollection, whatever its items are.
                    Dim CollectionOfValueTypes As Boolean = GetType(ICollection).IsAssignableFrom(PropType)
                    ' Design-time-only properties are never descended into, and TypeBrowsable
                    ' stays false for them.
                    If Not p.DesignTimeOnly Then
                        If p.SerializationVisibility = DesignerSerializationVisibility.Content AndAlso p.IsBrowsable Then
                            TypeBrowsable = True
                        ElseIf Not AddInSettings.ComponentsAtTopLevel AndAlso p.SerializationVisibility = DesignerSerializationVisibility.Content AndAlso _
                                CollectionOfValueTypes AndAlso PropFullName = "MenuItems" Then
                            TypeBrowsable = True
                        ElseIf RegExInfragistics.IsMatch(PropType.FullName) Then
                            If p.SerializationVisibility = DesignerSerializationVisibility.Content AndAlso RegExInfragisticsCol.IsMatch(PropType.FullName) Then
                                TypeBrowsable = True
                            ElseIf p.IsBrowsable AndAlso _
                                (CollectionOfValueTypes OrElse RegExInfragisticsCol.IsMatch(PropType.FullName)) Then
                                TypeBrowsable = True
                            ElseIf p.IsBrowsable Then
                                ' The category attribute is recognised by its full type name and
                                ' read late-bound. Only the first such attribute is checked, and
                                ' only the category "Data" qualifies.
                                For Each Attr As Attribute In p.Attributes
                                    If Attr.GetType.FullName = "Infragistics.Shared.LocalizedCategoryAttribute" Then
                                        Dim CategoryAttr As Object = Attr
                                        If CategoryAttr.Category = "Data" Then
                                            TypeBrowsable = True
                                        End If
                                        Exit For
                                    End If
                                Next
                                ' An extender attribute on such a property makes it walkable. It
                                ' also sets AddingNode, which turns the child row's compiler name
                                ' into a provider Get call further down.
                                For Each Attr As Attribute In p.Attributes
                                    If Attr.GetType Is GetType(ExtenderProvidedPropertyAttribute) Then
                                        'this is a property of an extender property, so
                                        'remember the extender provider name
                                        Ext = CType(Attr, ExtenderProvidedPropertyAttribute)
                                        Dim oProvider As Object = Ext.Provider
                                        ExtenderProviderName = CType(oProvider.Site, ISite).Name
                                        AddingNode = True
                                        TypeBrowsable = True
                                        Exit For
                                    End If
                                Next

                            End If
                        ElseIf RegExKliksoftForms.IsMatch(PropType.FullName) Then
                            'this is a property of a Kliksoft.Forms type, so let's look
                            'into it by serialization visibility (Visible makes items appear inside while None does not)
                            If p.SerializationVisibility = DesignerSerializationVisibility.Visible Then
                                TypeBrowsable = True
                            End If
                        End If
                    End If
                    ' Only properties marked walkable above are descended into. Every other
                    ' non-string property is skipped.
                    If TypeBrowsable Then
                        If CollectionOfValueTypes Then
                            'PropertyType is a collection (implements ICollection)
                            'Process each item in the collection
                            Dim oCol As ICollection, i As Integer
                            ' A Nothing collection is skipped silently.
                            oCol = CType(p.GetValue(Ctrl), ICollection)
                            If Not oCol Is Nothing Then
                                ' VB array bounds give Count+1 slots. CopyTo fills slots 0 to
                                ' Count-1, and the loop reads only those.
                                Dim rgObj(oCol.Count) As Object
                                ' An exception anywhere in the copy or the item loop ends the rest
                                ' of this collection. Rows already added stay.
                                Try
                                    oCol.CopyTo(rgObj, 0)
                                    For i = 0 To oCol.Count - 1
                                        ' Indexed suffixes, for example "Items[3]" with square
                                        ' brackets. They may later be replaced by a key form or by
                                        ' the item's site name.
                                        Dim lcSuffix As String = PropFullName & Info.LeftBracket & CStr(i) & Info.RightBracket
                                        Dim lcControlCollectionNameIndex As String = PropControlName & Info.LeftBracket & CStr(i) & Info.RightBracket
                                        Dim oChild As Object
                                        oChild = rgObj(i)
                                        If oChild Is Nothing Then
                                            Log("{0} is a null reference", lcControlCollectionNameIndex)
                                        Else
                                            Dim elementType As Type = oChild.GetType
                                            If elementType Is Nothing Then
                                                Log("Type of {0} is a null reference", lcControlCollectionNameIndex)
                                            ElseIf elementType.IsValueType OrElse elementType.IsAbstract OrElse GetType(Attribute).IsAssignableFrom(elementType) Then
                                                'Don't recurse Attributes like a ValueType
                                            ElseIf elementType Is GetType(String) Then
                                                'A collection can be Items() = "A","b"
                                                ValueFromCtlStr = CStr(oChild)

                                                ' Resource names for string items carry no brackets.
                                                ' With ShortNameDot "ListBox1." and Items, item 0 is
                                                ' "ListBox1.Items" and item 2 is "ListBox1.Items2".
                                                If i = 0 Then
                                                    PropShortNameDot = ShortNameDot & PropFullName
                                                Else
                                                    PropShortNameDot = ShortNameDot & PropFullName & CStr(i)
                                                End If
                                                PropCompilerNameDot = CompilerNameDot & lcSuffix

                                                StringID = GetStringID(oProj, ControlFullName, lcControlCollectionNameIndex, PropShortNameDot, AddedNode, IsHidden, StringExists, False, String.IsNullOrEmpty(ValueFromCtlStr), False)

                                                ' Unlike string arrays, string collection items are
                                                ' added directly under ParentNode, with no grouping
                                                ' row.
                                                If StringID <> -1 OrElse Not String.IsNullOrEmpty(ValueFromCtlStr) Then
                                                    'Add a node for the string property
                                                    Dim pgr As New clsLanguageGridRow(enumNodeType.ntStringArrayElement, foc.MLProject, lcControlCollectionNameIndex, ControlFullName, Nothing)
                                                    ParentNode.Nodes.Add(pgr)
                                                    pgr.SortKey = CStr(SortKeyPrefix) & "A" & lcControlCollectionNameIndex
                                                    ConCollInfo = New ControlsNodeInfo
                                                    pgr.AssociatedObject = ConCollInfo
                                                    pgr.IsHidden = IsHidden
                                                    pgr.FullName = lcControlCollectionNameIndex
                                                    With ConCollInfo
                                                        .SimpleName = PropFullName
                                                        .ArrayIndexOrCount = i
                                                        .ResourceName = PropShortNameDot
                                                        .CompilerName = PropCompilerNameDot
                                                        .ProgID = ProgID
                                                    End With
                                                    'Set the original text
                                                    pgr.OriginalText = ValueFromCtlStr
                                                    'Add the item to the database if necessary
                                                    If (Not StringExists) AndAlso oProj.OriginalLanguageDefined AndAlso (Not String.IsNullOrEmpty(ValueFromCtlStr)) Then
                                                        StringID = NewPropertyWithString(oProj, ControlFullName, lcControlCollectionNameIndex, PropShortNameDot, ValueFromCtlStr, foc)
                                                        AddedNode = True
                                                    End If
                                                    pgr.StringId = StringID
                                                    If AddedNode Then
                                                        pgr.NodeType = enumNodeType.ntStringArrayElement
                                                    Else
                                                        pgr.NodeType = enumNodeType.ntStringArrayElementDisabled
                                                    End If
                                                End If
                                            Else
                                                ' The collection type is not string so this could be 
                                                ' a control type that needs more scanning.
                                                Dim ProgIDOfChildControl As String = elementType.FullName

                                                'Replace the index of the control name with the dictionary key.
                                                Try
                                                    ' The "key" property is searched case-insensitively.
                                                    ' The key form is used only when the collection's
                                                    ' late-bound Item(Key) returns this very instance.
                                                    ' Any failure is swallowed and the index names are
                                                    ' kept.
                                                    Dim TypeDes As PropertyDescriptorCollection = TypeDescriptor.GetProperties(oChild)
                                                    Dim pd As PropertyDescriptor = TypeDes.Find("key", True)
                                                    If Not pd Is Nothing Then
                                                        Dim pdType As Type = pd.PropertyType
                                                        If pdType Is GetType(System.String) Then
                                                            Dim Key As String = CType(pd.GetValue(oChild), String)
                                                            Dim DictCtlObj As Object = oCol
                                                            If DictCtlObj.Item(Key) Is oChild Then
                                                                'The key returns this item, so use the key in the names
                                                                lcSuffix = PropFullName & Info.LeftBracket & """" & Key & """" & Info.RightBracket
                                                                lcControlCollectionNameIndex = PropControlName & Info.LeftBracket & """" & Key & """" & Info.RightBracket
                                                            End If
                                                        End If
                                                    End If
                                                Catch
                                                End Try
                                                Dim blnGetName As Boolean = False
                                                Dim sn As String = Nothing
                                                Dim ln As String = Nothing
                                                Dim AddedCtrl As System.ComponentModel.IComponent
                                                AddedCtrl = TryCast(oChild, System.ComponentModel.IComponent)
                                                ' A sited component is named by its site name alone,
                                                ' for example "TabPage1", so its children are
                                                ' addressed through that name. A component without a
                                                ' site is skipped entirely.
                                                If Not AddedCtrl Is Nothing Then
                                                    'This is a control or component
                                                    If AddedCtrl.Site Is Nothing Then
                                                        blnGetName = True
                                                    Else
                                                        sn = AddedCtrl.Site.Name
                                                        ln = sn
                                                        PropCompilerNameDot = sn
                                                        lcControlCollectionNameIndex = sn
                                                        lcSuffix = sn
                                                    End If
                                                Else
                                                    ' A plain object item keeps the indexed suffix,
                                                    ' extended with the short and compiler prefixes.
                                                    sn = lcSuffix
                                                    ln = ShortNameDot & lcSuffix
                                                    PropCompilerNameDot = CompilerNameDot & lcSuffix
                                                End If
                                                If Not blnGetName Then

                                                    'add multinode for control .TabControl.TabPages[x]
                                                    Dim pgr As New clsLanguageGridRow(enumNodeType.ntChildObject, foc.MLProject, sn, ControlFullName, Nothing)
                                                    pgr.SortKey = lcSuffix

                                                    pgr.ImageIndex = 87

                                                    ParentNode.Nodes.Add(pgr)
                                                    ' This padded index key replaces the sort key set
                                                    ' just above, so child object rows keep collection
                                                    ' order.
                                                    Dim kludgeSortKey As String = PropFullName & "(" & i.ToString("0000") & ")"
                                                    pgr.SortKey = CStr(SortKeyPrefix) & kludgeSortKey
                                                    ' For child types whose name starts with this
                                                    ' prefix, the compiler name is wrapped in a cast to
                                                    ' the item's type. The language comes from the main
                                                    ' file's extension, falling back to the project
                                                    ' setting for other extensions.
                                                    If ProgIDOfChildControl.StartsWith("Infragistics", True, Nothing) Then
                                                        Dim progLang As enumProgrammingLanguage = foc.MLProject.ProgrammingLanguage
                                                        'Override programming language by the extension of the main file
                                                        Dim strMainFileExt As String = foc.MainFile.DotExtension
                                                        If strMainFileExt = ".vb" Then
                                                            progLang = enumProgrammingLanguage.clVisualBasic
                                                        ElseIf strMainFileExt = ".cs" Then
                                                            progLang = enumProgrammingLanguage.clCSharp
                                                        ElseIf strMainFileExt = ".cpp" OrElse strMainFileExt = ".c" OrElse strMainFileExt = ".hpp" OrElse strMainFileExt = ".h" Then
                                                            progLang = enumProgrammingLanguage.clCpp
                                                        End If
                                                        Select Case progLang
                                                            Case enumProgrammingLanguage.clVisualBasic
                                                                ' For example, "CType(Tabs[0],Some.Type)" in Visual
                                                                ' Basic, or "((Some.Type)Tabs[0])" in C# and C++.
                                                                PropCompilerNameDot = "CType(" & PropCompilerNameDot & "," & ProgIDOfChildControl & ")"
                                                            Case enumProgrammingLanguage.clCSharp
                                                                PropCompilerNameDot = "((" & ProgIDOfChildControl & ")" & PropCompilerNameDot & ")"
                                                            Case enumProgrammingLanguage.clCpp
                                                                PropCompilerNameDot = "((" & ProgIDOfChildControl & ")" & PropCompilerNameDot & ")"
                                                        End Select
                                                    End If

                                                    ConCollInfo = New ControlsNodeInfo
                                                    pgr.AssociatedObject = ConCollInfo
                                                    pgr.FullName = lcControlCollectionNameIndex
                                                    With ConCollInfo
                                                        .SimpleName = lcSuffix
                                                        .ArrayIndexOrCount = -1
                                                        .ResourceName = ln
                                                        .ProgID = ProgIDOfChildControl
                                                        .CompilerName = PropCompilerNameDot
                                                    End With

                                                    ' The recursion appends a dot to each name, so the
                                                    ' child's properties extend these paths. Its errors
                                                    ' are reported without stopping the other items.
                                                    Try
                                                        'recurse through properties of subcontrol
                                                        AddPropertyNodes(lcControlCollectionNameIndex & ".", pgr, oChild, foc, ln & ".", SortKeyPrefix, PropCompilerNameDot & ".", Info)

                                                    Catch ex2 As Exception
                                                        oOutputPane.OutputString("Error reading collection in AddPropertyNodes(): " & PropControlName & vbCrLf)
                                                    End Try
                                                    ' A child row is kept only when the recursion added
                                                    ' at least one row under it.
                                                    If pgr.Nodes.Count = 0 Then
                                                        ' remove control if no child nodes
                                                        ParentNode.Nodes.Remove(pgr)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                Catch
                                    oOutputPane.OutputString("Error reading collection: " & PropControlName & vbCrLf)
                                End Try
                            End If
                        Else
                            'PropertyType is not a collection
                            'Recursive call to AddPropertyNodes for object-type property

                            If PropType.IsValueType Then
                                'Stop recursion on value types.
                            ElseIf PropType Is GetType(System.Type) Then
                                'A System.Type must not be processed as a generic Control.
                            ElseIf GetType(Attribute).IsAssignableFrom(PropType) Then
                                ' Attributes are too deep of a class level to look for text
                                ' or GUI classes.
                            Else

                                'PropertyType is a non-value type other than collection
                                Dim v As Object
                                ' A getter that throws is treated like a Nothing value, and the
                                ' property is skipped after logging.
                                Try
                                    v = p.GetValue(Ctrl)
                                Catch
                                    v = Nothing
                                End Try
                                If v Is Nothing Then
                                    Log("{0} is a null reference", PropControlName)
                                    Continue For
                                End If
                                Dim t As Type = v.GetType
                                If t Is Nothing Then
                                    Log("Type of {0} is a null reference", PropControlName)
                                    Continue For
                                End If
                                Dim ProgIDOfChildControl As String = t.FullName
                                Dim pgr As New clsLanguageGridRow(enumNodeType.ntChildObject, foc.MLProject, PropFullName, ControlFullName, Nothing)
                                pgr.ImageIndex = 87
                                ParentNode.Nodes.Add(pgr)
                                ' "B" groups object rows separately from string rows ("A") with
                                ' the same prefix.
                                pgr.SortKey = CStr(SortKeyPrefix) & "B" & PropControlName

                                ' AddingNode can be true here only through the extender check in
                                ' the pattern-matched branch above. For provider "ToolTip1", the
                                ' result is "ToolTip1.GetProp(Button1)", which again needs a
                                ' non-empty ShortNameDot.
                                If AddingNode Then
                                    Dim lcPropNoBracket As String = ShortNameDot.Substring(0, ShortNameDot.Length - 1)
                                    PropCompilerNameDot = ExtenderProviderName & ".Get" & PropFullName & "(" & lcPropNoBracket & ")"
                                End If
                                ConCollInfo = New ControlsNodeInfo
                                pgr.AssociatedObject = ConCollInfo
                                pgr.FullName = PropControlName
                                With ConCollInfo
                                    .SimpleName = PropFullName
                                    .ArrayIndexOrCount = -1
                                    .ResourceName = PropShortNameDot
                                    .ProgID = ProgIDOfChildControl
                                    .CompilerName = PropCompilerNameDot
                                End With

                                Try
                                    ' Recursion on the property's value. Errors are written to the
                                    ' output pane and do not end the scan of the remaining
                                    ' properties.
                                    AddPropertyNodes( _
                                        PropControlName & ".", _
                                        pgr, v, foc, PropShortNameDot & ".", SortKeyPrefix, _
                                        PropCompilerNameDot & ".", Info)
                                Catch ex2 As Exception
                                    oOutputPane.OutputString("Error reading child objects in AddPropertyNodes(): " & PropControlName & vbCrLf)
                                End Try

                                ' Same pruning as for collection items: an object row with no
                                ' descendants is removed.
                                If pgr.Nodes.Count = 0 Then
                                    ' remove property if no child nodes
                                    ParentNode.Nodes.Remove(pgr)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

        'Remove duplicate names from the control tree
        If ParentNode.Nodes.Count > 0 Then
            ' Walking backwards from the end lets rows be removed without skipping any. Only
            ' extender rows trigger a removal.
            For i As Integer = ParentNode.Nodes.Count - 1 To 0 Step -1
                Dim node As clsLanguageGridRow = CType(ParentNode.Nodes(i), clsLanguageGridRow)
                Select Case node.NodeType
                    Case enumNodeType.ntExtendedProperty, enumNodeType.ntExtendedPropertyDisabled
                        Dim nodeName As String = node.Name
                        ' For each extender row, only the first plain property sibling with the
                        ' same Name, compared case-insensitively and searched from the end, is
                        ' removed. The extender row is kept.
                        For j As Integer = ParentNode.Nodes.Count - 1 To 0 Step -1
                            Dim sibling As clsLanguageGridRow = CType(ParentNode.Nodes(j), clsLanguageGridRow)
                            Select Case sibling.NodeType
                                Case enumNodeType.ntSimpleProperty, enumNodeType.ntSimplePropertyDisabled
                                    Dim siblingName As String = sibling.Name
                                    If String.Compare(nodeName, siblingName, True) = 0 Then
                                        Log("Removing duplicate property: " & nodeName)
                                        ParentNode.Nodes.Remove(sibling)
                                        'removing a node before the current node shifts its index
                                        If j < i Then
                                            i = i - 1
                                        End If
                                        Exit For
                                    End If
                            End Select
                        Next
                End Select
            Next
        End If
    End Sub

End Class
