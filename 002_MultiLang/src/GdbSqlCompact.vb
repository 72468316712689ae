' Holds eight related tables (attributes, ids, texts, languages, words, word map, neutral texts
' and translation memory) in one typed DataSet, and serves as the IGlobalDatabase implementation
' by handing out two of those tables through the interface. The public constructor calls
' InitClass, which builds the tables and the seven DataRelations between them. The serialization
' constructor and ReadXmlSerializable instead rebuild the tables from a schema or XML stream.
' Every typed table and relation is also cached in a private field, and InitVars refreshes those
' fields from the Tables and Relations collections by name. SchemaChanged reruns InitVars whenever
' a table or relation is removed, so callers must go through the typed properties rather than keep
' their own references across such changes.
Imports System.Data.SqlServerCe

<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("GdbSqlCompact"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class GdbSqlCompact
    Inherits Global.System.Data.DataSet
    Implements IGlobalDatabase

    ''' <summary>
    ''' Cached reference to the table named "GeneralAttributes" in Tables, set by InitClass and
    ''' refreshed by InitVars. It is Nothing when deserialized data carried no table of that name;
    ''' the same holds for each table field below.
    ''' </summary>
    Private tableGeneralAttributes As GeneralAttributesDataTable

    Private tableGeneralIds As GeneralIdsDataTable

    Private tableGeneralTexts As GeneralTextsDataTable

    Private tableLanguages As LanguagesDataTable

    Private tableWordMap As WordMapDataTable

    Private tableWords As WordsDataTable

    Private tableGeneralTextsNeutral As GeneralTextsNeutralDataTable

    Private tableTranslationMemory As TranslationMemoryDataTable

    ''' <summary>
    ''' Parent is Languages.LanguageID and child is GeneralIds.OriginalLanguage; refreshed by name
    ''' in InitVars and Nothing if that relation is absent.
    ''' </summary>
    Private relationFK_GeneralIds_Languages As Global.System.Data.DataRelation

    Private relationFK_GeneralTexts_GeneralIds As Global.System.Data.DataRelation

    Private relationFK_GeneralTexts_Languages As Global.System.Data.DataRelation

    Private relationFK_WordMap_GeneralTexts As Global.System.Data.DataRelation

    Private relationFK_WordMap_Words As Global.System.Data.DataRelation

    ''' <summary>
    ''' Links the same child column, GeneralIds.OriginalLanguage, to a second parent,
    ''' GeneralTextsNeutral.LanguageID. One GeneralIds row can therefore have a parent row in both
    ''' Languages and GeneralTextsNeutral.
    ''' </summary>
    Private relationFK_GeneralIds_Languages1 As Global.System.Data.DataRelation

    ''' <summary>
    ''' Like the relation above but for GeneralTexts.LanguageID, whose second parent is
    ''' GeneralTextsNeutral.LanguageID.
    ''' </summary>
    Private relationFK_GeneralTexts_Languages1 As Global.System.Data.DataRelation

    ''' <summary>
    ''' Returned and set by the SchemaSerializationMode override, and copied by Clone; InitClass
    ''' sets it to IncludeSchema again.
    ''' </summary>
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema

    Private mConnectionString As String = ""             'the connectionstring for the connection that is used with this GlobalDatabase
    Private mConnection As SqlCeConnection = Nothing          'the SqlCeConnection that is used with this GlobalDatabase
    Private mAdapterLanguages As GdbSqlCompactTableAdapters.LanguagesTableAdapter         'the SqlCeDataAdapter for the Languages table
    Private mAdapterGeneralTexts As GdbSqlCompactTableAdapters.GeneralTextsTableAdapter     'the SqlCeDataAdapter for the GeneralTexts table
    Private mAdapterGeneralTextsNeutral As GdbSqlCompactTableAdapters.GeneralTextsNeutralTableAdapter     'the SqlCeDataAdapter for the GeneralTextsNeutral table
    Private mAdapterGeneralIds As GdbSqlCompactTableAdapters.GeneralIdsTableAdapter     'the SqlCeDataAdapter for the GeneralIds table
    Private mAdapterWords As GdbSqlCompactTableAdapters.WordsTableAdapter         'the SqlCeDataAdapter for the Words table
    Private mAdapterWordMap As GdbSqlCompactTableAdapters.WordMapTableAdapter     'the SqlCeDataAdapter for the WordMap table
    ''' <summary>
    ''' Typed adapter field for the GeneralAttributes table, declared with the same pattern as the
    ''' adapter fields above.
    ''' </summary>
    Private mAdapterGeneralAttributes As GdbSqlCompactTableAdapters.GeneralAttributesTableAdapter

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Sub New()
        MyBase.New()
        ' InitClass runs between BeginInit and EndInit so all tables and relations are added
        ' within one DataSet initialization.
        MyBase.BeginInit()
        Me.InitClass()
        ' The handler is attached only after InitClass has added the tables and relations, so
        ' building the schema never triggers SchemaChanged.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        MyBase.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        ' Passing False tells the base DataSet not to build the schema itself; the branches below
        ' do that depending on how the data was serialized.
        MyBase.New(info, context, False)
        ' For binary-serialized data, only the cached fields are rebound, with InitVars(False),
        ' which skips each table's own InitVars. The handlers are then attached and the method
        ' returns early.
        If (Me.IsBinarySerialized(info, context) = True) Then
            Me.InitVars(False)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' The XML path starts from the schema text stored under the "XmlSchema" entry.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)), String)
        ' With IncludeSchema, the schema is parsed into a plain DataSet first. Each of the eight
        ' known table names found there is then wrapped in its typed table class, and a name that
        ' is missing is skipped, so that field stays Nothing after InitVars.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("GeneralAttributes")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralAttributesDataTable(ds.Tables("GeneralAttributes")))
            End If
            If (Not (ds.Tables("GeneralIds")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralIdsDataTable(ds.Tables("GeneralIds")))
            End If
            If (Not (ds.Tables("GeneralTexts")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralTextsDataTable(ds.Tables("GeneralTexts")))
            End If
            If (Not (ds.Tables("Languages")) Is Nothing) Then
                MyBase.Tables.Add(New LanguagesDataTable(ds.Tables("Languages")))
            End If
            If (Not (ds.Tables("WordMap")) Is Nothing) Then
                MyBase.Tables.Add(New WordMapDataTable(ds.Tables("WordMap")))
            End If
            If (Not (ds.Tables("Words")) Is Nothing) Then
                MyBase.Tables.Add(New WordsDataTable(ds.Tables("Words")))
            End If
            If (Not (ds.Tables("GeneralTextsNeutral")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralTextsNeutralDataTable(ds.Tables("GeneralTextsNeutral")))
            End If
            If (Not (ds.Tables("TranslationMemory")) Is Nothing) Then
                MyBase.Tables.Add(New TranslationMemoryDataTable(ds.Tables("TranslationMemory")))
            End If
            ' DataSet-level settings are copied from the parsed schema before the merge, so the
            ' merge runs under the same locale, case sensitivity and constraint rules.
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' Merge with MissingSchemaAction.Add brings over whatever the typed tables did not
            ' already supply, such as relations and tables with other names.
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            ' InitVars() calls each table's InitVars as well, so column fields bind to the columns
            ' of the newly added tables.
            Me.InitVars()
        Else
            ' With ExcludeSchema, the schema is read straight into this instance without the
            ' typed-table wrapping above.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Row data is restored only now, once the tables it belongs to exist.
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        ' Attached last so the schema building above does not fire SchemaChanged.
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GeneralAttributes() As GeneralAttributesDataTable
        Get
            ' Returns the cached field and does no lookup. After a table is removed, or when
            ' deserialized data lacked it, this gives Nothing rather than throwing; the other
            ' table properties behave the same way.
            Return Me.tableGeneralAttributes
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GeneralIds() As GeneralIdsDataTable
        Get
            Return Me.tableGeneralIds
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GeneralTexts() As GeneralTextsDataTable
        Get
            Return Me.tableGeneralTexts
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Languages() As LanguagesDataTable
        Get
            Return Me.tableLanguages
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property WordMap() As WordMapDataTable
        Get
            Return Me.tableWordMap
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property Words() As WordsDataTable
        Get
            Return Me.tableWords
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GeneralTextsNeutral() As GeneralTextsNeutralDataTable
        Get
            Return Me.tableGeneralTextsNeutral
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property TranslationMemory() As TranslationMemoryDataTable
        Get
            Return Me.tableTranslationMemory
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.BrowsableAttribute(True), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            ' Backed by a private field so the mode chosen for this instance survives Clone and
            ' drives DetermineSchemaSerializationMode on the reading side.
            Return Me._schemaSerializationMode
        End Get
        Set(value As Global.System.Data.SchemaSerializationMode)
            Me._schemaSerializationMode = value
        End Set
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            ' Shadows the base Tables only to mark it Hidden for designer serialization; it
            ' returns the same collection.
            Return MyBase.Tables
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"), _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            ' Same shadowing as Tables, for the Relations collection.
            Return MyBase.Relations
        End Get
    End Property

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Protected Overrides Sub InitializeDerivedDataSet()
        ' Rebuilds the full typed schema through InitClass within the same BeginInit/EndInit
        ' bracket as the public constructor.
        MyBase.BeginInit()
        Me.InitClass()
        MyBase.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        ' The base Clone yields a schema-only copy of the same type. InitVars then points the
        ' clone's cached fields at the clone's own tables and relations, and the serialization
        ' mode is copied by hand because it lives in a private field.
        Dim cln As GdbSqlCompact = CType(MyBase.Clone, GdbSqlCompact)
        cln.InitVars()
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        ' Tables are left out of designer serialization, because InitClass recreates them whenever
        ' an instance is constructed.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' Relations are excluded for the same reason as the tables.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        ' Mirrors the XML branch of the serialization constructor, but reads schema and data from
        ' one XmlReader. Because ds.ReadXml loads rows too, the Merge below brings in the data as
        ' well as any extra schema.
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            ' Reset clears the existing tables and relations so the typed tables can be re-added
            ' without name clashes.
            Me.Reset()
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("GeneralAttributes")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralAttributesDataTable(ds.Tables("GeneralAttributes")))
            End If
            If (Not (ds.Tables("GeneralIds")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralIdsDataTable(ds.Tables("GeneralIds")))
            End If
            If (Not (ds.Tables("GeneralTexts")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralTextsDataTable(ds.Tables("GeneralTexts")))
            End If
            If (Not (ds.Tables("Languages")) Is Nothing) Then
                MyBase.Tables.Add(New LanguagesDataTable(ds.Tables("Languages")))
            End If
            If (Not (ds.Tables("WordMap")) Is Nothing) Then
                MyBase.Tables.Add(New WordMapDataTable(ds.Tables("WordMap")))
            End If
            If (Not (ds.Tables("Words")) Is Nothing) Then
                MyBase.Tables.Add(New WordsDataTable(ds.Tables("Words")))
            End If
            If (Not (ds.Tables("GeneralTextsNeutral")) Is Nothing) Then
                MyBase.Tables.Add(New GeneralTextsNeutralDataTable(ds.Tables("GeneralTextsNeutral")))
            End If
            If (Not (ds.Tables("TranslationMemory")) Is Nothing) Then
                MyBase.Tables.Add(New TranslationMemoryDataTable(ds.Tables("TranslationMemory")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars()
        Else
            ' Without an inline schema, the XML is read into the existing typed tables, and
            ' InitVars rebinds the fields afterwards.
            Me.ReadXml(reader)
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        ' Writes this DataSet's schema to an in-memory stream and then parses it back as an
        ' XmlSchema object. The rewind to position 0 is needed, or the reader would start at the
        ' end of the written data.
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Friend Overloads Sub InitVars()
        ' The parameterless form always refreshes each table's internal column fields too.
        Me.InitVars(True)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' Each table is looked up by name and cast to its typed class. A missing name gives
        ' Nothing and skips that table's InitVars, while a table of that name that is not the
        ' typed class makes the cast throw InvalidCastException.
        Me.tableGeneralAttributes = CType(MyBase.Tables("GeneralAttributes"), GeneralAttributesDataTable)
        If (initTable = True) Then
            If (Not (Me.tableGeneralAttributes) Is Nothing) Then
                Me.tableGeneralAttributes.InitVars()
            End If
        End If
        Me.tableGeneralIds = CType(MyBase.Tables("GeneralIds"), GeneralIdsDataTable)
        If (initTable = True) Then
            If (Not (Me.tableGeneralIds) Is Nothing) Then
                Me.tableGeneralIds.InitVars()
            End If
        End If
        Me.tableGeneralTexts = CType(MyBase.Tables("GeneralTexts"), GeneralTextsDataTable)
        If (initTable = True) Then
            If (Not (Me.tableGeneralTexts) Is Nothing) Then
                Me.tableGeneralTexts.InitVars()
            End If
        End If
        Me.tableLanguages = CType(MyBase.Tables("Languages"), LanguagesDataTable)
        If (initTable = True) Then
            If (Not (Me.tableLanguages) Is Nothing) Then
                Me.tableLanguages.InitVars()
            End If
        End If
        Me.tableWordMap = CType(MyBase.Tables("WordMap"), WordMapDataTable)
        If (initTable = True) Then
            If (Not (Me.tableWordMap) Is Nothing) Then
                Me.tableWordMap.InitVars()
            End If
        End If
        Me.tableWords = CType(MyBase.Tables("Words"), WordsDataTable)
        If (initTable = True) Then
            If (Not (Me.tableWords) Is Nothing) Then
                Me.tableWords.InitVars()
            End If
        End If
        Me.tableGeneralTextsNeutral = CType(MyBase.Tables("GeneralTextsNeutral"), GeneralTextsNeutralDataTable)
        If (initTable = True) Then
            If (Not (Me.tableGeneralTextsNeutral) Is Nothing) Then
                Me.tableGeneralTextsNeutral.InitVars()
            End If
        End If
        Me.tableTranslationMemory = CType(MyBase.Tables("TranslationMemory"), TranslationMemoryDataTable)
        If (initTable = True) Then
            If (Not (Me.tableTranslationMemory) Is Nothing) Then
                Me.tableTranslationMemory.InitVars()
            End If
        End If
        ' Relations are also found by name, and a name not present in Relations leaves the field
        ' Nothing.
        Me.relationFK_GeneralIds_Languages = Me.Relations("FK_GeneralIds_Languages")
        Me.relationFK_GeneralTexts_GeneralIds = Me.Relations("FK_GeneralTexts_GeneralIds")
        Me.relationFK_GeneralTexts_Languages = Me.Relations("FK_GeneralTexts_Languages")
        Me.relationFK_WordMap_GeneralTexts = Me.Relations("FK_WordMap_GeneralTexts")
        Me.relationFK_WordMap_Words = Me.Relations("FK_WordMap_Words")
        Me.relationFK_GeneralIds_Languages1 = Me.Relations("FK_GeneralIds_Languages1")
        Me.relationFK_GeneralTexts_Languages1 = Me.Relations("FK_GeneralTexts_Languages1")
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Sub InitClass()
        ' The DataSetName and Namespace set here become the root element name and target namespace
        ' of the XML schema that GetSchemaSerializable and GetTypedDataSetSchema produce.
        Me.DataSetName = "GdbSqlCompact"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/GdbSqlCompact.xsd"
        ' Although constraints are enforced, every relation below is created with
        ' createConstraints False. No foreign key or unique constraint comes from them, so rows
        ' with unmatched keys are accepted.
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' All tables are added before any relation, because each DataRelation refers to columns of
        ' tables that must already belong to this DataSet.
        Me.tableGeneralAttributes = New GeneralAttributesDataTable()
        MyBase.Tables.Add(Me.tableGeneralAttributes)
        Me.tableGeneralIds = New GeneralIdsDataTable()
        MyBase.Tables.Add(Me.tableGeneralIds)
        Me.tableGeneralTexts = New GeneralTextsDataTable()
        MyBase.Tables.Add(Me.tableGeneralTexts)
        Me.tableLanguages = New LanguagesDataTable()
        MyBase.Tables.Add(Me.tableLanguages)
        Me.tableWordMap = New WordMapDataTable()
        MyBase.Tables.Add(Me.tableWordMap)
        Me.tableWords = New WordsDataTable()
        MyBase.Tables.Add(Me.tableWords)
        Me.tableGeneralTextsNeutral = New GeneralTextsNeutralDataTable()
        MyBase.Tables.Add(Me.tableGeneralTextsNeutral)
        Me.tableTranslationMemory = New TranslationMemoryDataTable()
        MyBase.Tables.Add(Me.tableTranslationMemory)
        ' The first column array is the parent and the second the child. For example, a GeneralIds
        ' row whose OriginalLanguage equals a Languages row's LanguageID is returned among that
        ' Languages row's child rows.
        Me.relationFK_GeneralIds_Languages = New Global.System.Data.DataRelation("FK_GeneralIds_Languages", New Global.System.Data.DataColumn() {Me.tableLanguages.LanguageIDColumn}, New Global.System.Data.DataColumn() {Me.tableGeneralIds.OriginalLanguageColumn}, False)
        Me.Relations.Add(Me.relationFK_GeneralIds_Languages)
        Me.relationFK_GeneralTexts_GeneralIds = New Global.System.Data.DataRelation("FK_GeneralTexts_GeneralIds", New Global.System.Data.DataColumn() {Me.tableGeneralIds.StringIDColumn}, New Global.System.Data.DataColumn() {Me.tableGeneralTexts.StringIDColumn}, False)
        Me.Relations.Add(Me.relationFK_GeneralTexts_GeneralIds)
        Me.relationFK_GeneralTexts_Languages = New Global.System.Data.DataRelation("FK_GeneralTexts_Languages", New Global.System.Data.DataColumn() {Me.tableLanguages.LanguageIDColumn}, New Global.System.Data.DataColumn() {Me.tableGeneralTexts.LanguageIDColumn}, False)
        Me.Relations.Add(Me.relationFK_GeneralTexts_Languages)
        ' Links each GeneralTexts row to its WordMap rows through TextID, and the next relation
        ' links Words to WordMap through WordID. WordMap thus joins texts to words.
        Me.relationFK_WordMap_GeneralTexts = New Global.System.Data.DataRelation("FK_WordMap_GeneralTexts", New Global.System.Data.DataColumn() {Me.tableGeneralTexts.TextIDColumn}, New Global.System.Data.DataColumn() {Me.tableWordMap.TextIDColumn}, False)
        Me.Relations.Add(Me.relationFK_WordMap_GeneralTexts)
        Me.relationFK_WordMap_Words = New Global.System.Data.DataRelation("FK_WordMap_Words", New Global.System.Data.DataColumn() {Me.tableWords.WordIDColumn}, New Global.System.Data.DataColumn() {Me.tableWordMap.WordIDColumn}, False)
        Me.Relations.Add(Me.relationFK_WordMap_Words)
        ' A second parent for GeneralIds.OriginalLanguage, taken from
        ' GeneralTextsNeutral.LanguageID; relation names must be unique, hence the trailing 1.
        Me.relationFK_GeneralIds_Languages1 = New Global.System.Data.DataRelation("FK_GeneralIds_Languages1", New Global.System.Data.DataColumn() {Me.tableGeneralTextsNeutral.LanguageIDColumn}, New Global.System.Data.DataColumn() {Me.tableGeneralIds.OriginalLanguageColumn}, False)
        Me.Relations.Add(Me.relationFK_GeneralIds_Languages1)
        Me.relationFK_GeneralTexts_Languages1 = New Global.System.Data.DataRelation("FK_GeneralTexts_Languages1", New Global.System.Data.DataColumn() {Me.tableGeneralTextsNeutral.LanguageIDColumn}, New Global.System.Data.DataColumn() {Me.tableGeneralTexts.LanguageIDColumn}, False)
        Me.Relations.Add(Me.relationFK_GeneralTexts_Languages1)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeGeneralAttributes() As Boolean
        ' Each typed table property is likewise kept out of designer serialization; the same holds
        ' for the seven functions below.
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeGeneralIds() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeGeneralTexts() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeLanguages() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeWordMap() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeWords() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeGeneralTextsNeutral() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Function ShouldSerializeTranslationMemory() As Boolean
        Return False
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        ' Only removals matter. After a table or relation is removed, InitVars resets its cached
        ' field to Nothing so the typed properties stop returning a detached object.
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars()
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")> _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        ' Called through XmlSchemaProviderAttribute. It returns a complex type whose content is a
        ' sequence of xs:any in this DataSet's namespace, and it makes sure the full DataSet
        ' schema is present in the schema set xs.
        Dim ds As GdbSqlCompact = New GdbSqlCompact()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        ' When xs already holds schemas for the same target namespace, each one is serialized and
        ' compared with this DataSet's schema byte by byte. If an identical one is found, the type
        ' is returned without adding a duplicate.
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current, Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    ' Comparing lengths first skips any schema that cannot match, so the byte loop
                    ' only runs for schemas of equal size.
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0

                        ' The loop stops at the first differing byte. For two 1200-byte schemas
                        ' that differ at byte 40, s1 stops at position 41, which is not the
                        ' length, so the next schema is tried; if all 1200 bytes match, the
                        ' position reaches 1200 and the schemas count as equal.
                        Do While ((s1.Position <> s1.Length) _
                                    AndAlso (s1.ReadByte = s2.ReadByte))


                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If

                Loop
            Finally
                ' Both streams are closed on every exit path, including the early Return inside
                ' the loop.
                If (Not (s1) Is Nothing) Then
                    s1.Close()
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close()
                End If
            End Try
        End If
        ' Reached when no identical schema was found, including when xs holds a different schema
        ' for the same namespace; the new schema is then added next to it.
        xs.Add(dsSchema)
        Return type
    End Function

    ''' <summary>
    ''' Satisfies IGlobalDatabase.GeneralIds by returning the typed GeneralIds table as
    ''' IGdbGeneralIds. It is Nothing whenever the cached field is Nothing.
    ''' </summary>
    Private ReadOnly Property IGlobalDatabase_GeneralIds() As IGdbGeneralIds Implements IGlobalDatabase.GeneralIds
        Get
            Return Me.GeneralIds
        End Get
    End Property

    ''' <summary>
    ''' Satisfies IGlobalDatabase.GeneralTexts the same way, through the typed GeneralTexts
    ''' property.
    ''' </summary>
    Private ReadOnly Property IGlobalDatabase_GeneralTexts() As IGdbGeneralTexts Implements IGlobalDatabase.GeneralTexts
        Get
            Return Me.GeneralTexts
        End Get
    End Property

End Class
