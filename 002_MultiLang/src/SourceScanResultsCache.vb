' Keeps scan results in memory as a DataSet with one typed table, whose rows are keyed by a unique
' integer SourceScanID and carry a module name, position numbers, a string ID, text, three flags,
' a code element and a named resource. The outer class builds that table on construction, or
' rebuilds it from binary or XML serialized data, and caches it in a field that InitVars refreshes
' whenever a table is removed. The nested table class defines the columns and caches them in
' fields that the typed row properties index through. It also turns base row events into typed
' events.
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Xml
Imports System.Runtime.Serialization
Imports System.Collections
Imports System.Collections.Generic
Imports System.Diagnostics


''' <summary>
''' The XmlSchemaProvider attribute points XML serialization at the shared GetTypedDataSetSchema
''' method for this type's schema. XmlRoot fixes the root element name used when an instance is
''' written as XML.
''' </summary>
<System.Serializable(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.ComponentModel.ToolboxItem(true),  _
 System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 System.Xml.Serialization.XmlRootAttribute("SourceScanResultsCache"),  _
 System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Public Class SourceScanResultsCache
    Inherits System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the typed table held in the base Tables collection, so the
    ''' SourceScanResults property needs no lookup. InitVars resets it by looking the table up by
    ''' name, and it is Nothing whenever no table named SourceScanResults is present, for example
    ''' after that table is removed.
    ''' </summary>
    Private tableSourceScanResults As SourceScanResultsDataTable
    
    ''' <summary>
    ''' Backs the overridden SchemaSerializationMode property. It starts at IncludeSchema and
    ''' InitClass sets the same value again. Clone copies it to the clone because it lives in this
    ''' field rather than in the schema.
    ''' </summary>
    Private _schemaSerializationMode As System.Data.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
    
    ''' <summary>
    ''' Builds an empty set holding its one table. BeginInit and EndInit bracket InitClass so that
    ''' the table is added while the set is initializing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        ' The handler is attached only after InitClass, so adding the table above does not reach
        ' SchemaChanged. One delegate serves both collections, and SchemaChanged acts only on
        ' removals.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Rebuilds an instance during runtime serialization, which stores either a binary form or an
    ''' XML schema string plus data. The branch below picks the path by checking which form the info
    ''' holds.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The false argument tells the base constructor not to build the schema itself, leaving
        ' that work to the branches below.
        MyBase.New(info, context, false)
        ' In binary form the base has already restored the tables, and the table's own
        ' serialization constructor has bound its columns. InitVars(false) therefore only rebinds
        ' this set's table field before returning.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' In XML form the schema arrives as a string under the key XmlSchema, and it is parsed
        ' before any row data is loaded.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema the schema is first read into a scratch DataSet. This lets the typed
        ' table be created from the scratch table, and the set-level settings be copied, before
        ' the two sets are merged.
        If (Me.DetermineSchemaSerializationMode(info, context) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ds.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
            ' If the schema holds no SourceScanResults table, none is added here, and the table
            ' field stays Nothing after InitVars.
            If (Not (ds.Tables("SourceScanResults")) Is Nothing) Then
                ' The Friend table constructor copies only the table name and settings, not the
                ' columns; the columns arrive through the Merge below.
                MyBase.Tables.Add(New SourceScanResultsDataTable(ds.Tables("SourceScanResults")))
            End If
            ' Name, prefix, namespace, locale, case sensitivity and the constraint setting are
            ' taken from the serialized schema, so the rebuilt set follows what was stored rather
            ' than the values InitClass would set.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add adds the scratch set's missing columns to the
            ' typed table added above, with preserveChanges false. InitVars then binds the table
            ' field and its column fields to the merged columns.
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an inline schema, the schema string is read straight into this instance and
            ' no scratch set is used.
            Me.ReadXmlSchema(New System.Xml.XmlTextReader(New System.IO.StringReader(strSchema)))
        End If
        ' Row data is loaded last because it needs the columns built by the schema steps above.
        Me.GetSerializationData(info, context)
        ' Handlers are attached only after loading, so the table adds made during loading do not
        ' run SchemaChanged.
        Dim schemaChangedHandler As System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Typed access to the one table. It returns the cached field, which is Nothing when the loaded
    ''' schema had no SourceScanResults table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property SourceScanResults() As SourceScanResultsDataTable
        Get
            Return Me.tableSourceScanResults
        End Get
    End Property
    
    ''' <summary>
    ''' Overrides the base mode so that it is stored in this instance's own field. Browsable(true)
    ''' and Visible expose it in the designer, unlike Tables and Relations.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadows the base Tables only to hide it from designer serialization; the collection returned
    ''' is the base one.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Like Tables, this is hidden from designer serialization and returns the base Relations
    ''' collection, which InitClass leaves empty.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' Called by the base DataSet when it needs the default schema rebuilt for a derived instance.
    ''' It repeats the public constructor's InitClass step, bracketed by BeginInit and EndInit, but
    ''' attaches no SchemaChanged handlers.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Base Clone copies the schema into a new instance of this type. InitVars then rebinds the
    ''' clone's table field and column fields to the objects the clone holds. The serialization mode
    ''' is copied by hand because it is kept in a field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As System.Data.DataSet
        Dim cln As SourceScanResultsCache = CType(MyBase.Clone,SourceScanResultsCache)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returns false so designer serialization skips the Tables collection; the table is reached
    ''' through the typed SourceScanResults property instead.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Returns false for the same reason as ShouldSerializeTables, and this set defines no
    ''' relations.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Reads this set from XML during XML serialization, detecting the mode from the reader. With
    ''' IncludeSchema the XML carries its own schema and data, which are loaded into a scratch set
    ''' and merged in. Otherwise the XML is read straight into this instance.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables first. Without it, adding the rebuilt
            ' SourceScanResults table would clash with the table the constructor already created.
            Me.Reset
            Dim ds As System.Data.DataSet = New System.Data.DataSet()
            ' Unlike the serialization constructor, this step reads schema and rows together, so
            ' the Merge below copies the rows as well as the columns.
            ds.ReadXml(reader)
            If (Not (ds.Tables("SourceScanResults")) Is Nothing) Then
                MyBase.Tables.Add(New SourceScanResultsDataTable(ds.Tables("SourceScanResults")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' Without an inline schema, ReadXml fills the existing typed table. InitVars rebinds
            ' the fields in case the read changed the table collection.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Produces this set's XML schema as an XmlSchema object by writing it to a memory stream and
    ''' parsing it back. Both schema provider methods use it to register the schema.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As System.Xml.Schema.XmlSchema
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Me.WriteXmlSchema(New System.Xml.XmlTextWriter(stream, Nothing))
        ' Rewinds the stream so that the reader parses from the first byte; left at the end, the
        ' reader would see no content.
        stream.Position = 0
        Return System.Xml.Schema.XmlSchema.Read(New System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' Performs a full rebind, refreshing the table field and then the table's column fields.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' Finds the table by name in the base collection and casts it to the typed class; the field
    ''' becomes Nothing when no table has that name. Passing false skips the column rebind, which
    ''' the binary deserialization path relies on because the table has already bound its columns.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType throws InvalidCastException if a table named SourceScanResults exists but is a
        ' plain DataTable rather than the typed class.
        Me.tableSourceScanResults = CType(MyBase.Tables("SourceScanResults"),SourceScanResultsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSourceScanResults) Is Nothing) Then
                Me.tableSourceScanResults.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Sets the set's name, empty prefix, XML namespace and serialization mode, then adds a freshly
    ''' built typed table. It runs from the public constructor and from InitializeDerivedDataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "SourceScanResultsCache"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/SourceScanResults.xsd"
        ' With constraints enforced, the unique key on SourceScanID is checked as rows are added
        ' or changed, so a duplicate ID fails at that point.
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        ' The field is assigned directly here rather than through InitVars, because the new table
        ' object is already at hand.
        Me.tableSourceScanResults = New SourceScanResultsDataTable()
        MyBase.Tables.Add(Me.tableSourceScanResults)
    End Sub
    
    ''' <summary>
    ''' Returns false so designer serialization does not write out the contents of the
    ''' SourceScanResults property, matching ShouldSerializeTables.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeSourceScanResults() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Runs on changes to Tables or Relations, and only removals trigger a rebind. Removing the
    ''' SourceScanResults table makes the lookup in InitVars return Nothing, so the field no longer
    ''' points at a detached table.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Schema provider for the set. It returns a complex type whose content is a sequence with one
    ''' any element in the set's namespace. It also adds the set's full schema to xs, unless a
    ''' schema already in xs for that target namespace passes the length-and-bytes comparison below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
        ' A fresh instance supplies the namespace and schema, because this shared method has no
        ' instance of its own.
        Dim ds As SourceScanResultsCache = New SourceScanResultsCache()
        Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
        Dim any As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already has schemas for this target namespace, each one is written out and
        ' compared with the set's own schema, so the same schema is not added twice.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
            Try 
                Dim schema As System.Xml.Schema.XmlSchema = Nothing
                ' The set's schema is written to s1 once, and each candidate schema goes to s2.
                dsSchema.Write(s1)
                Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                    ' SetLength(0) empties s2 before each candidate, so bytes from the previous
                    ' candidate cannot affect the length check.
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Equal lengths are required before any byte comparison, so a schema of a
                    ' different length is skipped at once.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        ' Reads both streams in step until s1 is exhausted or two bytes differ.
                        ' ReadByte advances s1 even on the differing byte. With two 500-byte
                        ' schemas that differ at index 120, the loop exits with s1.Position at
                        ' 121, which is not the end, and the next candidate is tried.
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        ' Reaching the end of s1 is treated as a match, and the type is returned
                        ' without adding the schema again.
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                ' The Finally block closes both streams on every exit, including the early Return
                ' inside the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        ' Reached when xs has no schema for the namespace or when no candidate matched. The set's
        ' schema is then added, and the same complex type is returned.
        xs.Add(dsSchema)
        Return type
    End Function
    
    ''' <summary>
    ''' Handler signature for the four typed row events that the table raises.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Delegate Sub SourceScanResultsRowChangeEventHandler(ByVal sender As Object, ByVal e As SourceScanResultsRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <System.Serializable(),  _
     System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class SourceScanResultsDataTable
        Inherits System.Data.TypedTableBase(Of SourceScanResultsRow)
        
        ''' <summary>
        ''' Fields for the fifteen columns, one per row property. InitClass creates them when a
        ''' table is built, and InitVars finds them again by name after cloning or deserialization.
        ''' Row properties index through the column properties that return these fields, so a field
        ''' left Nothing breaks its property.
        ''' </summary>
        Private columnSourceScanID As System.Data.DataColumn
        
        Private columnModuleName As System.Data.DataColumn
        
        Private columnLineNumber As System.Data.DataColumn
        
        Private columnColumnNumber As System.Data.DataColumn
        
        Private columnStringID As System.Data.DataColumn
        
        Private columnOriginalText As System.Data.DataColumn
        
        Private columnIsHidden As System.Data.DataColumn
        
        Private columnIndexOnLine As System.Data.DataColumn
        
        Private columnStartOfStatement As System.Data.DataColumn
        
        Private columnEndOfStatement As System.Data.DataColumn
        
        Private columnIsVerbatim As System.Data.DataColumn
        
        Private columnIsHiddenBlock As System.Data.DataColumn
        
        Private columnCodeElement As System.Data.DataColumn
        
        Private columnRelativeLineNumber As System.Data.DataColumn
        
        Private columnNamedResource As System.Data.DataColumn
        
        ''' <summary>
        ''' Builds a table named SourceScanResults with every column and the key constraint, running
        ''' InitClass inside BeginInit and EndInit.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            ' The name must stay SourceScanResults, because the set's InitVars finds the table by
            ' that name.
            Me.TableName = "SourceScanResults"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Creates an empty typed table that mirrors another table's name and settings, for use
        ''' when the set is rebuilt from a schema. Columns are not copied; the caller merges them in
        ''' afterwards. The source table must belong to a DataSet, because its settings are compared
        ''' with that set's settings.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' Case sensitivity, locale and namespace are set only when the source table differs
            ' from its set. Otherwise this table keeps taking those values from the set it joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names, so two CultureInfo objects for the same
            ' culture count as equal.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and minimum capacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        ''' <summary>
        ''' Deserialization constructor. The base restores the columns and rows, and then InitVars
        ''' binds the column fields to them by name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' The column properties expose the fields, so row properties and callers can index rows by
        ''' DataColumn instead of by name.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SourceScanIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnSourceScanID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ModuleNameColumn() As System.Data.DataColumn
            Get
                Return Me.columnModuleName
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property LineNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnLineNumber
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ColumnNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnColumnNumber
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property StringIDColumn() As System.Data.DataColumn
            Get
                Return Me.columnStringID
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property OriginalTextColumn() As System.Data.DataColumn
            Get
                Return Me.columnOriginalText
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IsHiddenColumn() As System.Data.DataColumn
            Get
                Return Me.columnIsHidden
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IndexOnLineColumn() As System.Data.DataColumn
            Get
                Return Me.columnIndexOnLine
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property StartOfStatementColumn() As System.Data.DataColumn
            Get
                Return Me.columnStartOfStatement
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property EndOfStatementColumn() As System.Data.DataColumn
            Get
                Return Me.columnEndOfStatement
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IsVerbatimColumn() As System.Data.DataColumn
            Get
                Return Me.columnIsVerbatim
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IsHiddenBlockColumn() As System.Data.DataColumn
            Get
                Return Me.columnIsHiddenBlock
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CodeElementColumn() As System.Data.DataColumn
            Get
                Return Me.columnCodeElement
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property RelativeLineNumberColumn() As System.Data.DataColumn
            Get
                Return Me.columnRelativeLineNumber
            End Get
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NamedResourceColumn() As System.Data.DataColumn
            Get
                Return Me.columnNamedResource
            End Get
        End Property
        
        ''' <summary>
        ''' Number of rows in the Rows collection. Rows marked deleted but not yet accepted still
        ''' count.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Typed indexer over Rows, valid for an index from 0 to Count minus 1. Each row is cast to
        ''' SourceScanResultsRow, the row type that NewRowFromBuilder makes this table create.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As SourceScanResultsRow
            Get
                Return CType(Me.Rows(index),SourceScanResultsRow)
            End Get
        End Property
        
        ''' <summary>
        ''' The four typed events are raised from the OnRowChanging, OnRowChanged, OnRowDeleting and
        ''' OnRowDeleted overrides, each after the matching base event.
        ''' </summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event SourceScanResultsRowChanging As SourceScanResultsRowChangeEventHandler
        
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event SourceScanResultsRowChanged As SourceScanResultsRowChangeEventHandler
        
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event SourceScanResultsRowDeleting As SourceScanResultsRowChangeEventHandler
        
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event SourceScanResultsRowDeleted As SourceScanResultsRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row made by NewSourceScanResultsRow. SourceScanID must be set first, because the
        ''' column forbids DBNull. It must also not repeat an existing ID, because of the unique
        ''' constraint.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddSourceScanResultsRow(ByVal row As SourceScanResultsRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Creates, fills and adds a row in one call, returning the added row. Values are assigned
        ''' by position, so the argument order must follow the column order in InitClass.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddSourceScanResultsRow( _
                    ByVal SourceScanID As Integer,  _
                    ByVal ModuleName As String,  _
                    ByVal LineNumber As Integer,  _
                    ByVal ColumnNumber As Integer,  _
                    ByVal StringID As Integer,  _
                    ByVal OriginalText As String,  _
                    ByVal IsHidden As Boolean,  _
                    ByVal IndexOnLine As Integer,  _
                    ByVal StartOfStatement As Integer,  _
                    ByVal EndOfStatement As Integer,  _
                    ByVal IsVerbatim As Boolean,  _
                    ByVal IsHiddenBlock As Boolean,  _
                    ByVal CodeElement As String,  _
                    ByVal RelativeLineNumber As Integer,  _
                    ByVal NamedResource As String) As SourceScanResultsRow
            Dim rowSourceScanResultsRow As SourceScanResultsRow  = CType(Me.NewRow,SourceScanResultsRow)
            ' Array positions map to columns: element 0 goes to SourceScanID, element 1 to
            ' ModuleName, and so on up to element 14 for NamedResource. Reordering the columns in
            ' InitClass without changing this array would put values in the wrong columns or fail
            ' the type conversion.
            Dim columnValuesArray() As Object  = New Object() {SourceScanID, ModuleName, LineNumber, ColumnNumber, StringID, OriginalText, IsHidden, IndexOnLine, StartOfStatement, EndOfStatement, IsVerbatim, IsHiddenBlock, CodeElement, RelativeLineNumber, NamedResource}
            ' Values are stored on the detached row before it is added, so the key check at Add
            ' sees the final SourceScanID.
            rowSourceScanResultsRow.ItemArray = columnValuesArray
            ' Rows.Add enforces the key. Adding a second row with SourceScanID 7 while 7 is
            ' already present throws, and the row is not added.
            Me.Rows.Add(rowSourceScanResultsRow)
            Return rowSourceScanResultsRow
        End Function
        
        ''' <summary>
        ''' Looks up a row by primary key, which is SourceScanID because InitClass creates its
        ''' unique constraint as the primary key. Returns Nothing when no row has that ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindBySourceScanID(ByVal SourceScanID As Integer) As SourceScanResultsRow
            ' Find takes the key values as an object array with a single element, because the key
            ' has one column.
            Return CType(Me.Rows.Find(New Object() {SourceScanID}),SourceScanResultsRow)
        End Function
        
        ''' <summary>
        ''' The clone's column fields are rebound to the clone's own columns, so its rows index the
        ''' right DataColumn objects.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As System.Data.DataTable
            Dim cln As SourceScanResultsDataTable = CType(MyBase.Clone,SourceScanResultsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets base methods such as Clone create a new instance of the typed table instead of a
        ''' plain DataTable.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As System.Data.DataTable
            Return New SourceScanResultsDataTable()
        End Function
        
        ''' <summary>
        ''' Rebinds each column field by name from the base Columns collection. A column missing
        ''' from the loaded schema leaves its field Nothing, and the matching row property then
        ''' cannot index the row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnSourceScanID = MyBase.Columns("SourceScanID")
            Me.columnModuleName = MyBase.Columns("ModuleName")
            Me.columnLineNumber = MyBase.Columns("LineNumber")
            Me.columnColumnNumber = MyBase.Columns("ColumnNumber")
            Me.columnStringID = MyBase.Columns("StringID")
            Me.columnOriginalText = MyBase.Columns("OriginalText")
            Me.columnIsHidden = MyBase.Columns("IsHidden")
            Me.columnIndexOnLine = MyBase.Columns("IndexOnLine")
            Me.columnStartOfStatement = MyBase.Columns("StartOfStatement")
            Me.columnEndOfStatement = MyBase.Columns("EndOfStatement")
            Me.columnIsVerbatim = MyBase.Columns("IsVerbatim")
            Me.columnIsHiddenBlock = MyBase.Columns("IsHiddenBlock")
            Me.columnCodeElement = MyBase.Columns("CodeElement")
            Me.columnRelativeLineNumber = MyBase.Columns("RelativeLineNumber")
            Me.columnNamedResource = MyBase.Columns("NamedResource")
        End Sub
        
        ''' <summary>
        ''' Creates the fifteen columns in a fixed order, which is the order that
        ''' AddSourceScanResultsRow's values follow, and sets the key and length limits.
        ''' MappingType.Element writes each column as a child element in XML.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnSourceScanID = New System.Data.DataColumn("SourceScanID", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSourceScanID)
            Me.columnModuleName = New System.Data.DataColumn("ModuleName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnModuleName)
            Me.columnLineNumber = New System.Data.DataColumn("LineNumber", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLineNumber)
            Me.columnColumnNumber = New System.Data.DataColumn("ColumnNumber", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnColumnNumber)
            Me.columnStringID = New System.Data.DataColumn("StringID", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStringID)
            Me.columnOriginalText = New System.Data.DataColumn("OriginalText", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOriginalText)
            Me.columnIsHidden = New System.Data.DataColumn("IsHidden", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsHidden)
            Me.columnIndexOnLine = New System.Data.DataColumn("IndexOnLine", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIndexOnLine)
            Me.columnStartOfStatement = New System.Data.DataColumn("StartOfStatement", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStartOfStatement)
            Me.columnEndOfStatement = New System.Data.DataColumn("EndOfStatement", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEndOfStatement)
            Me.columnIsVerbatim = New System.Data.DataColumn("IsVerbatim", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsVerbatim)
            Me.columnIsHiddenBlock = New System.Data.DataColumn("IsHiddenBlock", GetType(Boolean), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIsHiddenBlock)
            Me.columnCodeElement = New System.Data.DataColumn("CodeElement", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodeElement)
            Me.columnRelativeLineNumber = New System.Data.DataColumn("RelativeLineNumber", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRelativeLineNumber)
            Me.columnNamedResource = New System.Data.DataColumn("NamedResource", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNamedResource)
            ' Passing true makes this unique constraint the primary key, which is what
            ' FindBySourceScanID searches.
            Me.Constraints.Add(New System.Data.UniqueConstraint("Constraint1", New System.Data.DataColumn() {Me.columnSourceScanID}, true))
            ' SourceScanID is the only column that forbids DBNull. Every other column accepts
            ' DBNull, and their row getters turn it into a StrongTypingException.
            Me.columnSourceScanID.AllowDBNull = false
            Me.columnSourceScanID.Unique = true
            ' String length limits apply: assigning a ModuleName of 256 characters is rejected
            ' because it exceeds 255. CodeElement has no limit set.
            Me.columnModuleName.MaxLength = 255
            Me.columnOriginalText.MaxLength = 536870910
            Me.columnNamedResource.MaxLength = 255
        End Sub
        
        ''' <summary>
        ''' Creates a detached typed row with default values. It joins the table only through
        ''' AddSourceScanResultsRow, after SourceScanID has been set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewSourceScanResultsRow() As SourceScanResultsRow
            Return CType(Me.NewRow,SourceScanResultsRow)
        End Function
        
        ''' <summary>
        ''' Base NewRow calls this, so the rows this table creates are SourceScanResultsRow objects,
        ''' which the CType casts in this class depend on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New SourceScanResultsRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports the typed row class to the base table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(SourceScanResultsRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first, then the typed event. The event's hidden backing field is
        ''' checked so that no event argument is built when nobody is subscribed. e.Action tells
        ''' listeners whether the row was added, changed, committed and so on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SourceScanResultsRowChangedEvent) Is Nothing) Then
                RaiseEvent SourceScanResultsRowChanged(Me, New SourceScanResultsRowChangeEvent(CType(e.Row,SourceScanResultsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern for the Changing phase, which the base raises before the change takes
        ''' effect.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SourceScanResultsRowChangingEvent) Is Nothing) Then
                RaiseEvent SourceScanResultsRowChanging(Me, New SourceScanResultsRowChangeEvent(CType(e.Row,SourceScanResultsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Typed RowDeleted event, raised after the base handler once a row is deleted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SourceScanResultsRowDeletedEvent) Is Nothing) Then
                RaiseEvent SourceScanResultsRowDeleted(Me, New SourceScanResultsRowChangeEvent(CType(e.Row,SourceScanResultsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Typed RowDeleting event, raised before the deletion completes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SourceScanResultsRowDeletingEvent) Is Nothing) Then
                RaiseEvent SourceScanResultsRowDeleting(Me, New SourceScanResultsRowChangeEvent(CType(e.Row,SourceScanResultsRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from the collection outright, so it is no longer counted or found.
        ''' DataRow.Delete would instead leave it marked deleted until changes are accepted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveSourceScanResultsRow(ByVal row As SourceScanResultsRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Schema provider for the table type when it is serialized on its own. The complex type
        ''' allows an optional, repeatable element from the XML Schema namespace, followed by a
        ''' required diffgram element, both processed laxly. It also fixes two attributes naming the
        ''' set's namespace and this table type.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As System.Xml.Schema.XmlSchemaSet) As System.Xml.Schema.XmlSchemaComplexType
            Dim type As System.Xml.Schema.XmlSchemaComplexType = New System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As System.Xml.Schema.XmlSchemaSequence = New System.Xml.Schema.XmlSchemaSequence()
            Dim ds As SourceScanResultsCache = New SourceScanResultsCache()
            Dim any1 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            ' Lax processing validates these wildcard elements only where a matching schema is
            ' known.
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' Decimal.MaxValue stands for an unbounded maximum occurrence.
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As System.Xml.Schema.XmlSchemaAny = New System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs 1 makes the diffgram element required, while the schema element above may
            ' be absent.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            ' Both attribute values are fixed: namespace to the set's namespace and tableTypeName
            ' to SourceScanResultsDataTable.
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As System.Xml.Schema.XmlSchemaAttribute = New System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "SourceScanResultsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            ' The rest matches GetTypedDataSetSchema: the set's schema is added to xs only when no
            ' schema already there for its target namespace passes the length-and-bytes
            ' comparison.
            Dim dsSchema As System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As System.IO.MemoryStream = New System.IO.MemoryStream()
                Dim s2 As System.IO.MemoryStream = New System.IO.MemoryStream()
                Try 
                    Dim schema As System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class SourceScanResultsRow
        Inherits System.Data.DataRow
        
        ''' <summary>
        ''' Cached typed table, taken from Me.Table when the row is built, so every property reaches
        ''' its column through the table's column fields.
        ''' </summary>
        Private tableSourceScanResults As SourceScanResultsDataTable
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The cast relies on the row being built by this table type through NewRowFromBuilder;
            ' a builder from another table would make it throw.
            Me.tableSourceScanResults = CType(Me.Table,SourceScanResultsDataTable)
        End Sub
        
        ''' <summary>
        ''' The key value. Unlike the other properties, the getter has no DBNull translation, so a
        ''' DBNull here surfaces as the raw cast exception. Setting a value already used by another
        ''' row in the table fails the unique constraint.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SourceScanID() As Integer
            Get
                Return CType(Me(Me.tableSourceScanResults.SourceScanIDColumn),Integer)
            End Get
            Set
                Me(Me.tableSourceScanResults.SourceScanIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reads the string through the table's column field. A DBNull value fails the cast with
        ''' InvalidCastException, which is rethrown as a StrongTypingException naming the column;
        ''' call IsModuleNameNull first to avoid it. The setter rejects strings longer than 255
        ''' characters.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ModuleName() As String
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.ModuleNameColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ModuleName' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.ModuleNameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Integer getter. DBNull fails the conversion and is reported as a StrongTypingException,
        ''' so check IsLineNumberNull before reading a row whose line was never set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property LineNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.LineNumberColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'LineNumber' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.LineNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same DBNull rule as LineNumber, and IsColumnNumberNull tests for it first.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ColumnNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.ColumnNumberColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'ColumnNumber' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.ColumnNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' StringID is an ordinary integer column with no key or uniqueness rule, so many rows may
        ''' share a value.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StringID() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.StringIDColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'StringID' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.StringIDColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' OriginalText has a MaxLength set in InitClass, so assignments beyond it are rejected. A
        ''' DBNull read is rethrown as a StrongTypingException.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property OriginalText() As String
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.OriginalTextColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'OriginalText' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.OriginalTextColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean getter. A row whose flag was never set holds DBNull, and reading it throws a
        ''' StrongTypingException rather than returning False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IsHidden() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.IsHiddenColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'IsHidden' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.IsHiddenColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' IndexOnLine, StartOfStatement, EndOfStatement and RelativeLineNumber have no range check
        ''' and no ordering rule between them; any Integer is stored as given.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IndexOnLine() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.IndexOnLineColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'IndexOnLine' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.IndexOnLineColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property StartOfStatement() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.StartOfStatementColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'StartOfStatement' in table 'SourceScanResults' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.StartOfStatementColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property EndOfStatement() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.EndOfStatementColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'EndOfStatement' in table 'SourceScanResults' is DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.EndOfStatementColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same rule as IsHidden: reading an unset IsVerbatim flag throws a
        ''' StrongTypingException instead of returning False.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IsVerbatim() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.IsVerbatimColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'IsVerbatim' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.IsVerbatimColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IsHiddenBlock() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.IsHiddenBlockColumn),Boolean)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'IsHiddenBlock' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.IsHiddenBlockColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' CodeElement has no length limit in InitClass, unlike ModuleName and NamedResource.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodeElement() As String
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.CodeElementColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'CodeElement' in table 'SourceScanResults' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.CodeElementColumn) = value
            End Set
        End Property
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property RelativeLineNumber() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.RelativeLineNumberColumn),Integer)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'RelativeLineNumber' in table 'SourceScanResults' is DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.RelativeLineNumberColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The setter rejects strings over 255 characters, the MaxLength set in InitClass.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NamedResource() As String
            Get
                Try 
                    Return CType(Me(Me.tableSourceScanResults.NamedResourceColumn),String)
                Catch e As System.InvalidCastException
                    Throw New System.Data.StrongTypingException("The value for column 'NamedResource' in table 'SourceScanResults' is DBNull."& _ 
                            "", e)
                End Try
            End Get
            Set
                Me(Me.tableSourceScanResults.NamedResourceColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each Is...Null and Set...Null pair works on one nullable column. Test with the Is method
        ''' before calling the getter, which throws on DBNull, and use the Set method to clear a
        ''' value. Assigning Nothing to an Integer or Boolean property stores 0 or False, not
        ''' DBNull. SourceScanID has no such pair because its column forbids DBNull.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsModuleNameNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.ModuleNameColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetModuleNameNull()
            ' Convert.DBNull is the same value as DBNull.Value.
            Me(Me.tableSourceScanResults.ModuleNameColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsLineNumberNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.LineNumberColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetLineNumberNull()
            Me(Me.tableSourceScanResults.LineNumberColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsColumnNumberNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.ColumnNumberColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetColumnNumberNull()
            Me(Me.tableSourceScanResults.ColumnNumberColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsStringIDNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.StringIDColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetStringIDNull()
            Me(Me.tableSourceScanResults.StringIDColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsOriginalTextNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.OriginalTextColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetOriginalTextNull()
            Me(Me.tableSourceScanResults.OriginalTextColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIsHiddenNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.IsHiddenColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIsHiddenNull()
            Me(Me.tableSourceScanResults.IsHiddenColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIndexOnLineNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.IndexOnLineColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIndexOnLineNull()
            Me(Me.tableSourceScanResults.IndexOnLineColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsStartOfStatementNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.StartOfStatementColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetStartOfStatementNull()
            Me(Me.tableSourceScanResults.StartOfStatementColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsEndOfStatementNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.EndOfStatementColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetEndOfStatementNull()
            Me(Me.tableSourceScanResults.EndOfStatementColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIsVerbatimNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.IsVerbatimColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIsVerbatimNull()
            Me(Me.tableSourceScanResults.IsVerbatimColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsIsHiddenBlockNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.IsHiddenBlockColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetIsHiddenBlockNull()
            Me(Me.tableSourceScanResults.IsHiddenBlockColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsCodeElementNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.CodeElementColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetCodeElementNull()
            Me(Me.tableSourceScanResults.CodeElementColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsRelativeLineNumberNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.RelativeLineNumberColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetRelativeLineNumberNull()
            Me(Me.tableSourceScanResults.RelativeLineNumberColumn) = System.Convert.DBNull
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function IsNamedResourceNull() As Boolean
            Return Me.IsNull(Me.tableSourceScanResults.NamedResourceColumn)
        End Function
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub SetNamedResourceNull()
            Me(Me.tableSourceScanResults.NamedResourceColumn) = System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Class SourceScanResultsRowChangeEvent
        Inherits System.EventArgs
        
        ''' <summary>
        ''' Row and action are set once in the constructor and are exposed only through read-only
        ''' properties.
        ''' </summary>
        Private eventRow As SourceScanResultsRow
        
        Private eventAction As System.Data.DataRowAction
        
        ''' <summary>
        ''' Wraps the typed row and the base action. The table passes e.Row cast to the typed row,
        ''' and e.Action unchanged.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New(ByVal row As SourceScanResultsRow, ByVal action As System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Row() As SourceScanResultsRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' The DataRowAction from the base event, such as Add, Change or Delete.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property Action() As System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
